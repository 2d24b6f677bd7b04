#region Using directives

using System;
using System.Drawing;
using System.Windows.Forms;
using System.ComponentModel;
using System.Timers;
using SmartLibrary.Common;

#endregion

namespace SmartLibrary.Common
{
	/// <summary>
	///   Popup Notification Windows
	/// </summary>
	internal partial class LTNotificationBoxForm : System.Windows.Forms.Form
	{
		#region Class Variables

		private System.Windows.Forms.PictureBox PictureBoxClose;
		private System.Windows.Forms.PictureBox PictureBoxMenu;
		public System.Windows.Forms.ContextMenu ContextMenuMe;
		private System.Timers.Timer TimerClose;
		private System.Timers.Timer TimerFade;
		public System.Windows.Forms.LinkLabel LinkLabelText;
		/// <remarks>
		///   Required designer variable.
		/// </remarks>
		private System.ComponentModel.Container components = null;
		private bool ixFade = true;
		private bool ixOpen = true;
		private System.Drawing.Point ixMouseOffset;
		private SmartLibrary.Common.LTEventHandler ixEventMessageClicked = null;
		private int ixMessageID = -1;

		SmartLibrary.Objects.LTThemeNotificationBox ixTheme = null;
		Image ixNotificationBoxImage = null;

		#endregion

		#region Common methods

		/// <summary>
		///   Default constructor
		/// </summary>
		public LTNotificationBoxForm() {
			// Required for Win Form Designer support
			InitializeComponent();
		}

		/// <summary>
		///   Clean up any resources being used.
		/// </summary>
		protected override void Dispose(bool Disposing) {
			if (Disposing && (components != null)) {
				components.Dispose();
			}
			// The timers belong to no container: stopped here, neither fires on the closed form.
			if (Disposing) {
				TimerClose.Dispose();
				TimerFade.Dispose();
			}
			base.Dispose(Disposing);
		}

		/// <summary>
		///   Required method for Designer support - do not modify the contents
		///   of this method with the code editor.
		/// </summary>
		private void InitializeComponent() {
			PictureBoxClose = new System.Windows.Forms.PictureBox();
			PictureBoxMenu = new System.Windows.Forms.PictureBox();
			ContextMenuMe = new System.Windows.Forms.ContextMenu();
			TimerClose = new System.Timers.Timer();
			TimerFade = new System.Timers.Timer();
			LinkLabelText = new System.Windows.Forms.LinkLabel();
			((System.ComponentModel.ISupportInitialize)TimerClose).BeginInit();
			((System.ComponentModel.ISupportInitialize)TimerFade).BeginInit();
			SuspendLayout();
			// 
			// PictureBoxClose
			// 
			PictureBoxClose.Anchor = AnchorStyles.Top | AnchorStyles.Right;
			PictureBoxClose.Location = new System.Drawing.Point(311, 8);
			PictureBoxClose.Name = "PictureBoxClose";
			PictureBoxClose.Size = new System.Drawing.Size(18, 18);
			PictureBoxClose.TabIndex = 1;
			PictureBoxClose.TabStop = false;
			PictureBoxClose.MouseUp += new System.Windows.Forms.MouseEventHandler(PictureBoxClose_MouseUp);
			PictureBoxClose.MouseMove += new System.Windows.Forms.MouseEventHandler(PictureBoxClose_MouseMove);
			PictureBoxClose.MouseLeave += new System.EventHandler(PictureBoxClose_MouseLeave);
			// 
			// PictureBoxMenu
			// 
			PictureBoxMenu.Anchor = AnchorStyles.Top | AnchorStyles.Right;
			PictureBoxMenu.Location = new System.Drawing.Point(293, 8);
			PictureBoxMenu.Name = "PictureBoxMenu";
			PictureBoxMenu.Size = new System.Drawing.Size(18, 18);
			PictureBoxMenu.TabIndex = 2;
			PictureBoxMenu.TabStop = false;
			PictureBoxMenu.Visible = false;
			PictureBoxMenu.MouseUp += new System.Windows.Forms.MouseEventHandler(PictureBoxMenu_MouseUp);
			PictureBoxMenu.MouseMove += new System.Windows.Forms.MouseEventHandler(PictureBoxMenu_MouseMove);
			// 
			// TimerClose
			// 
			TimerClose.SynchronizingObject = this;
			TimerClose.Elapsed += new System.Timers.ElapsedEventHandler(TimerClose_Elapsed);
			// 
			// TimerFade
			// 
			TimerFade.SynchronizingObject = this;
			TimerFade.Elapsed += new System.Timers.ElapsedEventHandler(TimerFade_Elapsed);
			// 
			// LinkLabelText
			// 
			LinkLabelText.BackColor = Color.Transparent;
			LinkLabelText.Location = new System.Drawing.Point(48, 12);
			LinkLabelText.Name = "LinkLabelText";
			LinkLabelText.Size = new System.Drawing.Size(244, 56);
			LinkLabelText.TabIndex = 10;
			LinkLabelText.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			LinkLabelText.LinkClicked += new System.Windows.Forms.LinkLabelLinkClickedEventHandler(LinkLabelText_LinkClicked);
			LinkLabelText.MouseMove += new System.Windows.Forms.MouseEventHandler(LTNotificationBoxForm_MouseMove);
			LinkLabelText.MouseLeave += new System.EventHandler(LTNotificationBoxForm_MouseLeave);
			LinkLabelText.MouseDown += new System.Windows.Forms.MouseEventHandler(LTNotificationBoxForm_MouseDown);
			// 
			// LTNotificationBoxForm
			// 
			AutoScaleBaseSize = new System.Drawing.Size(5, 13);
			BackColor = System.Drawing.SystemColors.Info;
			ClientSize = new System.Drawing.Size(330, 74);
			ControlBox = false;
			Controls.Add(PictureBoxMenu);
			Controls.Add(PictureBoxClose);
			Controls.Add(LinkLabelText);
			FormBorderStyle = System.Windows.Forms.FormBorderStyle.None;
			MaximizeBox = false;
			MinimizeBox = false;
			Name = "LTNotificationBoxForm";
			ShowInTaskbar = false;
			SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide;
			TopMost = true;
			MouseDown += new System.Windows.Forms.MouseEventHandler(LTNotificationBoxForm_MouseDown);
			MouseMove += new System.Windows.Forms.MouseEventHandler(LTNotificationBoxForm_MouseMove);
			MouseLeave += new System.EventHandler(LTNotificationBoxForm_MouseLeave);
			((System.ComponentModel.ISupportInitialize)TimerClose).EndInit();
			((System.ComponentModel.ISupportInitialize)TimerFade).EndInit();
			ResumeLayout(false);
		}

		#endregion

		#region Objects

		public SmartLibrary.Objects.LTThemeNotificationBox Theme {
			get { return ixTheme; }
			set {
				ixTheme = value;

				if (value != null) {
					this.SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.UserPaint | ControlStyles.DoubleBuffer | ControlStyles.SupportsTransparentBackColor | ControlStyles.ResizeRedraw | ControlStyles.Opaque, true);
					this.UpdateStyles();

					Width = ixTheme.Width;
					Height = ixTheme.Height;

					LinkLabelText.Top = ixTheme.Text_Label_Display_Area.Y;
					LinkLabelText.Left = ixTheme.Text_Label_Display_Area.X;
					LinkLabelText.Width = ixTheme.Text_Label_Display_Area.Width;
					LinkLabelText.Height = ixTheme.Text_Label_Display_Area.Height;

					PictureBoxClose.Location = ixTheme.Close_Button_Location;
					if (ixTheme.Close_Button_Normal != null) {
						PictureBoxClose.Width = ixTheme.Close_Button_Normal.Width;
						PictureBoxClose.Height = ixTheme.Close_Button_Normal.Height;
					}

					PictureBoxMenu.Location = ixTheme.Menu_Button_Location;
					if (ixTheme.Menu_Button_Normal != null) {
						PictureBoxMenu.Width = ixTheme.Menu_Button_Normal.Width;
						PictureBoxMenu.Height = ixTheme.Menu_Button_Normal.Height;
					}

					PictureBoxClose.Image = ixTheme.Close_Button_Normal;
					PictureBoxClose.Visible = ixTheme.Close_Button_Visible;

					PictureBoxMenu.Image = ixTheme.Menu_Button_Normal;
					PictureBoxMenu.Visible = ixTheme.Menu_Button_Visible;
				}
			}
		}

		public Image NotificationBoxImage {
			get { return ixNotificationBoxImage; }
			set { ixNotificationBoxImage = value; }
		}

		#endregion

		#region LT Events

		public event SmartLibrary.Common.LTEventHandler EventMessageClicked {
			add { ixEventMessageClicked += value; }
			remove { ixEventMessageClicked -= value; }
		}

		#endregion

		#region Load / Close Events

		protected override void OnPaint(System.Windows.Forms.PaintEventArgs e) {
			if (ixTheme != null) {
				using (TextureBrush texture = new TextureBrush(ixNotificationBoxImage, DisplayRectangle))
					e.Graphics.FillRectangle(texture, 0, 0, this.Width, this.Height);
			}

			base.OnPaint(e);
		}

		#endregion

		#region Methods - LTNotificationBoxForm

		public void Show(int ioTimeVisible, System.Drawing.Point ioPosition, bool ioFade, int ioMessageID) {
			TimerClose.Interval = ioTimeVisible;
			TimerClose.Enabled = true;

			ixFade = ioFade;
			ixMessageID = ioMessageID;

			if (ContextMenuMe != null) {
				PictureBoxMenu.Visible = true;
			}

			Opacity = 0;
			Show();
			SetDesktopLocation(ioPosition.X, ioPosition.Y);

			if (ioFade == true) {
				TimerFade.Enabled = true;
			} else {
				Opacity = 1;
			}
		}

		private void TimerClose_Elapsed(object ioSender, System.Timers.ElapsedEventArgs ioEvent) {
			TimerClose.Enabled = false;
			if (ixFade == true) {
				ixOpen = false;
				TimerFade.Enabled = true;
			} else {
				this.Close();
			}
		}

		private void TimerFade_Elapsed(object ioSender, System.Timers.ElapsedEventArgs ioEvent) {
			if (ixOpen == true) {
				if (Opacity < 1.0f) {
					Opacity = Opacity + 0.05;
				} else {
					TimerFade.Enabled = false;
				}
			} else {
				if (Opacity > 0.0f) {
					Opacity = Opacity - 0.05;
				} else {
					TimerFade.Enabled = false;
					this.Close();
				}
			}
		}

		#endregion

		#region UI Events - LTNotificationBoxForm

		private void LTNotificationBoxForm_MouseMove(object ioSender, System.Windows.Forms.MouseEventArgs ioEvent) {
			if ((ioEvent.Button == System.Windows.Forms.MouseButtons.Left && !System.Windows.Forms.SystemInformation.MouseButtonsSwapped) || (ioEvent.Button == System.Windows.Forms.MouseButtons.Right && System.Windows.Forms.SystemInformation.MouseButtonsSwapped)) {
				System.Drawing.Point ScreenMousePosition = System.Windows.Forms.Control.MousePosition;
				ScreenMousePosition.Offset(ixMouseOffset.X, ixMouseOffset.Y);
				Location = ScreenMousePosition;
			}

			if (ixOpen == false) {
				Opacity = 1;
				TimerFade.Enabled = false;
			}

			PictureBoxMenu.Image = (ixTheme != null ? ixTheme.Menu_Button_Normal : null);
			PictureBoxClose.Image = (ixTheme != null ? ixTheme.Close_Button_Normal : null);
		}

		private void LTNotificationBoxForm_MouseLeave(object Sender, System.EventArgs ioEvent) {
			PictureBoxMenu.Image = (ixTheme != null ? ixTheme.Menu_Button_Normal : null);

			if ((System.Windows.Forms.Control.MousePosition.X <= Location.X) || (System.Windows.Forms.Control.MousePosition.X >= Location.X + this.Width) || (System.Windows.Forms.Control.MousePosition.Y <= Location.Y) || (System.Windows.Forms.Control.MousePosition.Y >= Location.Y + this.Height)) {
				TimerFade.Enabled = true;
			}
		}

		private void PictureBoxClose_MouseUp(object ioSender, System.Windows.Forms.MouseEventArgs ioEvent) {
			if ((ioEvent.Button == System.Windows.Forms.MouseButtons.Left && !System.Windows.Forms.SystemInformation.MouseButtonsSwapped) || (ioEvent.Button == System.Windows.Forms.MouseButtons.Right && System.Windows.Forms.SystemInformation.MouseButtonsSwapped)) {
				this.Close();
			}
		}

		private void PictureBoxMenu_MouseUp(object ioSender, System.Windows.Forms.MouseEventArgs ioEvent) {
			if ((ioEvent.Button == System.Windows.Forms.MouseButtons.Left && !System.Windows.Forms.SystemInformation.MouseButtonsSwapped) || (ioEvent.Button == System.Windows.Forms.MouseButtons.Right && System.Windows.Forms.SystemInformation.MouseButtonsSwapped)) {
				ixOpen = false;
				TimerFade.Enabled = false;
				TimerClose.Enabled = false;

				if (ContextMenuMe != null) {
					ContextMenuMe.Show((System.Windows.Forms.Control)ioSender, new System.Drawing.Point(ioEvent.X, ioEvent.Y));
				}
			}
		}

		private void PictureBoxMenu_MouseMove(object ioSender, System.Windows.Forms.MouseEventArgs ioEvent) {
			if (ixOpen == false) {
				Opacity = 1;
				TimerFade.Enabled = false;
			}

			PictureBoxMenu.Image = (ixTheme != null ? ixTheme.Menu_Button_Hover : null);
		}

		private void PictureBoxClose_MouseMove(object ioSender, System.Windows.Forms.MouseEventArgs ioEvent) {
			if (ixOpen == false) {
				Opacity = 1;
				TimerFade.Enabled = false;
			}

			PictureBoxMenu.Image = (ixTheme != null ? ixTheme.Menu_Button_Normal : null);
			PictureBoxClose.Image = (ixTheme != null ? ixTheme.Close_Button_Hover : null);
		}

		private void PictureBoxClose_MouseLeave(object Sender, System.EventArgs ioEvent) {
			PictureBoxMenu.Image = (ixTheme != null ? ixTheme.Menu_Button_Normal : null);
			PictureBoxClose.Image = (ixTheme != null ? ixTheme.Close_Button_Normal : null);
		}

		private void LinkLabelText_LinkClicked(object ioSender, System.Windows.Forms.LinkLabelLinkClickedEventArgs ioEvent) {
			if (ixEventMessageClicked != null) {
				SmartLibrary.Common.LTEvent lEvent = new SmartLibrary.Common.LTEvent();
				lEvent.ObjRef1 = ixMessageID;
				lEvent.ObjRef2 = ioEvent;
				ixEventMessageClicked(ioSender, lEvent);
			}
		}

		#endregion
	}
}
