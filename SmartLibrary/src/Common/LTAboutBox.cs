using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;

namespace SmartLibrary.Common
{
	public partial class LTAboutBox : System.Windows.Forms.Form
	{
		private System.Windows.Forms.Panel PanelBackground;
		private System.Windows.Forms.Label LabelDescription;
		private System.Windows.Forms.Panel PanelCaption;
		private System.Windows.Forms.Label LabelCaption;
		/// <summary>
		/// Holds the Close label's faces at 100 by 22: the handlers use index 0 as the normal face
		/// and index 1 as the pressed face.
		/// </summary>
		private System.Windows.Forms.ImageList ImageListButtons;
		private System.Windows.Forms.LinkLabel LinkLabelClose;
		private System.Windows.Forms.Label LabelCopyright;
		private System.Windows.Forms.LinkLabel LinkLabelZenroDor;

		/// <summary>
		/// Required designer variable.
		/// </summary>
		private System.ComponentModel.Container components = null;

		#region Constructor and Destructor

		/// <summary>
		/// The Icon(Type, string) constructor finds "App.ico" as a manifest resource in the
		/// namespace of the Resources type.
		/// </summary>
		public LTAboutBox() 
		{
			//
			// Required for Windows Form Designer support
			//
			InitializeComponent();

			//
			// Set the properties that cannot be set with the Forms Designer
			//
			Icon = new Icon( typeof( SmartLibrary.Resources.Resources ), "App.ico" );

		}

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing ) 
		{
			if( disposing ) 
			{
				// The ImageList is built with this container, so disposing the container disposes
				// it as well.
				if( components != null ) 
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}

		#endregion

		#region Windows Form Designer generated code

		/// <summary>
		/// Required method for Designer support - do not modify 
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent() 
		{
			this.components = new System.ComponentModel.Container();
			System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(LTAboutBox));
			this.PanelBackground = new System.Windows.Forms.Panel();
			this.LinkLabelZenroDor = new System.Windows.Forms.LinkLabel();
			this.LabelCopyright = new System.Windows.Forms.Label();
			this.LinkLabelClose = new System.Windows.Forms.LinkLabel();
			this.ImageListButtons = new System.Windows.Forms.ImageList(this.components);
			this.PanelCaption = new System.Windows.Forms.Panel();
			this.LabelCaption = new System.Windows.Forms.Label();
			this.LabelDescription = new System.Windows.Forms.Label();
			this.PanelBackground.SuspendLayout();
			this.PanelCaption.SuspendLayout();
			this.SuspendLayout();
			// 
			// PanelBackground
			// 
			this.PanelBackground.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("PanelBackground.BackgroundImage")));
			this.PanelBackground.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
			this.PanelBackground.Controls.Add(this.LinkLabelZenroDor);
			this.PanelBackground.Controls.Add(this.LabelCopyright);
			this.PanelBackground.Controls.Add(this.LinkLabelClose);
			this.PanelBackground.Controls.Add(this.PanelCaption);
			this.PanelBackground.Controls.Add(this.LabelDescription);
			this.PanelBackground.Location = new System.Drawing.Point(0, 0);
			this.PanelBackground.Name = "PanelBackground";
			this.PanelBackground.Size = new System.Drawing.Size(352, 222);
			this.PanelBackground.TabIndex = 0;
			// 
			// LinkLabelZenroDor
			// 
			this.LinkLabelZenroDor.BackColor = System.Drawing.Color.Transparent;
			this.LinkLabelZenroDor.Location = new System.Drawing.Point(77, 140);
			this.LinkLabelZenroDor.Name = "LinkLabelZenroDor";
			this.LinkLabelZenroDor.Size = new System.Drawing.Size(196, 16);
			this.LinkLabelZenroDor.TabIndex = 3;
			this.LinkLabelZenroDor.TabStop = true;
			this.LinkLabelZenroDor.Text = "www.vendor.example";
			this.LinkLabelZenroDor.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			this.LinkLabelZenroDor.LinkClicked += new System.Windows.Forms.LinkLabelLinkClickedEventHandler(this.LinkLabelZenroDor_LinkClicked);
			// 
			// LabelCopyright
			// 
			this.LabelCopyright.BackColor = System.Drawing.Color.Transparent;
			this.LabelCopyright.Location = new System.Drawing.Point(18, 104);
			this.LabelCopyright.Name = "LabelCopyright";
			this.LabelCopyright.Size = new System.Drawing.Size(312, 28);
			this.LabelCopyright.TabIndex = 2;
			this.LabelCopyright.Text = "Copyright(C) 2002-2003 Sample Vendor Inc. (www.vendor.example) all righ" +
				"ts reserved.";
			// 
			// LinkLabelClose
			// 
			this.LinkLabelClose.ForeColor = System.Drawing.Color.FromArgb(((System.Byte)(0)), ((System.Byte)(0)), ((System.Byte)(192)));
			this.LinkLabelClose.ImageIndex = 0;
			this.LinkLabelClose.ImageList = this.ImageListButtons;
			this.LinkLabelClose.LinkArea = new System.Windows.Forms.LinkArea(0, 1);
			this.LinkLabelClose.Location = new System.Drawing.Point(125, 184);
			this.LinkLabelClose.Name = "LinkLabelClose";
			this.LinkLabelClose.Size = new System.Drawing.Size(100, 22);
			this.LinkLabelClose.TabIndex = 4;
			this.LinkLabelClose.TabStop = true;
			this.LinkLabelClose.Text = "&Close";
			this.LinkLabelClose.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			this.LinkLabelClose.LinkClicked += new System.Windows.Forms.LinkLabelLinkClickedEventHandler(this.LinkLabelClose_LinkClicked);
			this.LinkLabelClose.MouseUp += new System.Windows.Forms.MouseEventHandler(this.LinkLabelClose_MouseUp);
			this.LinkLabelClose.MouseEnter += new System.EventHandler(this.LinkLabelClose_MouseEnter);
			this.LinkLabelClose.MouseLeave += new System.EventHandler(this.LinkLabelClose_MouseLeave);
			this.LinkLabelClose.MouseDown += new System.Windows.Forms.MouseEventHandler(this.LinkLabelClose_MouseDown);
			// 
			// ImageListButtons
			// 
			this.ImageListButtons.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit;
			this.ImageListButtons.ImageSize = new System.Drawing.Size(100, 22);
			this.ImageListButtons.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("ImageListButtons.ImageStream")));
			this.ImageListButtons.TransparentColor = System.Drawing.Color.Transparent;
			// 
			// PanelCaption
			// 
			this.PanelCaption.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("PanelCaption.BackgroundImage")));
			this.PanelCaption.Controls.Add(this.LabelCaption);
			this.PanelCaption.Location = new System.Drawing.Point(20, 20);
			this.PanelCaption.Name = "PanelCaption";
			this.PanelCaption.Size = new System.Drawing.Size(310, 24);
			this.PanelCaption.TabIndex = 3;
			// 
			// LabelCaption
			// 
			this.LabelCaption.BackColor = System.Drawing.Color.Transparent;
			this.LabelCaption.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
			this.LabelCaption.Font = new System.Drawing.Font("Verdana", 9F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.LabelCaption.ForeColor = System.Drawing.Color.FromArgb(((System.Byte)(0)), ((System.Byte)(0)), ((System.Byte)(192)));
			this.LabelCaption.Location = new System.Drawing.Point(0, 0);
			this.LabelCaption.Name = "LabelCaption";
			this.LabelCaption.Size = new System.Drawing.Size(310, 24);
			this.LabelCaption.TabIndex = 0;
			this.LabelCaption.Text = "The SmartLibrary 0.2";
			this.LabelCaption.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			this.LabelCaption.MouseMove += new System.Windows.Forms.MouseEventHandler(this.LabelCaption_MouseMove);
			this.LabelCaption.MouseDown += new System.Windows.Forms.MouseEventHandler(this.LabelCaption_MouseDown);
			// 
			// LabelDescription
			// 
			this.LabelDescription.BackColor = System.Drawing.Color.Transparent;
			this.LabelDescription.Location = new System.Drawing.Point(18, 56);
			this.LabelDescription.Name = "LabelDescription";
			this.LabelDescription.Size = new System.Drawing.Size(312, 44);
			this.LabelDescription.TabIndex = 1;
			this.LabelDescription.Text = "The SmartLibrary is a collection of free controls and components for Microsoft Vi" +
				"sual Studio.NET, designed to help you improve your Software projects.";
			// 
			// LTAboutBox
			// 
			this.AutoScaleBaseSize = new System.Drawing.Size(6, 14);
			this.ClientSize = new System.Drawing.Size(352, 222);
			this.ControlBox = false;
			this.Controls.Add(this.PanelBackground);
			this.Font = new System.Drawing.Font("Verdana", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.Name = "LTAboutBox";
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
			this.Text = "The SmartLibrary 0.2";
			this.PanelBackground.ResumeLayout(false);
			this.PanelCaption.ResumeLayout(false);
			this.ResumeLayout(false);

		}
		#endregion

		#region Event Handlers for Visual Controls /////////////////////////////

		private void LinkLabelZenroDor_LinkClicked(object sender, System.Windows.Forms.LinkLabelLinkClickedEventArgs e)
		{
			// open our website when site is clicked
			System.Diagnostics.Process.Start( "http://www.vendor.example" );
		}

		private void LinkLabelClose_MouseEnter(object sender, System.EventArgs e)
		{
			// draw thin border around label when mouse go over it
			LinkLabelClose.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
		}

		private void LinkLabelClose_MouseLeave(object sender, System.EventArgs e)
		{
			// erase thin border around label when mouse go out of it
			LinkLabelClose.BorderStyle = System.Windows.Forms.BorderStyle.None;

			// be sure that label is not shown as pressed
			LinkLabelClose.ImageIndex = 0;
		}

		/// <summary>
		/// This is the press half of the button behaviour; MouseUp closes the form only if it finds
		/// index 1 set here.
		/// </summary>
		private void LinkLabelClose_MouseDown(object sender, System.Windows.Forms.MouseEventArgs e)
		{
			// if left mouse button was pressed then set proper image index
			if( ( e.Button == MouseButtons.Left && ! SystemInformation.MouseButtonsSwapped ) ||
				( e.Button == MouseButtons.Right && SystemInformation.MouseButtonsSwapped ) )
			{
				LinkLabelClose.ImageIndex = 1;
			}
		}

		private void LinkLabelClose_MouseUp(object sender, System.Windows.Forms.MouseEventArgs e)
		{
			// if left mouse button was pressed then close the window
			if( ( e.Button == MouseButtons.Left && ! SystemInformation.MouseButtonsSwapped ) ||
				( e.Button == MouseButtons.Right && SystemInformation.MouseButtonsSwapped ) )
			{
				// Index 1 means the press began on this label and the pointer has not left it
				// since, because MouseLeave resets the index to 0; a release after leaving
				// therefore does not close the form.
				if( LinkLabelClose.ImageIndex == 1 )
				{
					this.Close();
				}
			}
		}

		//
		// this variable hold current location of mouse when it is pressed over form
		//
		private System.Drawing.Point ixMouseOffset= new Point();

		/// <summary>
		/// The offset is the form's place less the pointer's screen position, so the form moves with the
		/// pointer, without a jump, while LabelCaption_MouseMove drags it.
		/// </summary>
		private void LabelCaption_MouseDown(object sender, MouseEventArgs e)
		{
			ixMouseOffset = new System.Drawing.Point(Left - Control.MousePosition.X, Top - Control.MousePosition.Y);
		}

		private void LabelCaption_MouseMove(object sender, System.Windows.Forms.MouseEventArgs e)
		{
			// if left mouse button was pressed then move the window
			if( ( e.Button == MouseButtons.Left && ! SystemInformation.MouseButtonsSwapped ) ||
				( e.Button == MouseButtons.Right && SystemInformation.MouseButtonsSwapped ) )
			{
				System.Drawing.Point mousePosNow;

				// take current position of mouse and calculate new position of window
				mousePosNow = Control.MousePosition;
				// Example: with the form at (100, 50) and the press at (130, 60), the offset is
				// (-30, -10); if the pointer then moves to (200, 90), the form goes to (170, 80),
				// so the grabbed point stays under the pointer.
				mousePosNow.Offset( ixMouseOffset.X, ixMouseOffset.Y );
				Location = mousePosNow;
			}
		}

		private void LinkLabelClose_LinkClicked(object sender, System.Windows.Forms.LinkLabelLinkClickedEventArgs e)
		{
			// obligatory handler for LinkLabel to bypass file browser !!
			this.Close();
		}
		#endregion

	}
}
