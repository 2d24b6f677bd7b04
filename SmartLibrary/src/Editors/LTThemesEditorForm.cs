using System;
using System.IO;
using System.Drawing;
using System.Windows.Forms;
using System.ComponentModel;
using System.Runtime.Serialization;
using System.Runtime.Serialization.Formatters.Binary;

using EnvDTE;

using SmartLibrary.Common;
using SmartLibrary.Resources;
using SmartLibrary.Collections;
using SmartLibrary.Interfaces;
using SmartLibrary.Objects;

namespace SmartLibrary.Editors
{
	/// <summary>
	/// The class responsible for createing the Themes editor form.
	/// </summary>
	public class LTThemesEditorForm : Form
	{
		private System.ComponentModel.IContainer components;
		private System.Windows.Forms.StatusBar StatusBarMy;
		private System.Windows.Forms.MainMenu MainMenuMy;
		private System.Windows.Forms.MenuItem MenuFile;
		private System.Windows.Forms.MenuItem MenuFileClose;
		private System.Windows.Forms.MenuItem MenuHelp;
		private System.Windows.Forms.MenuItem MenuHelpAbout;
		private System.Windows.Forms.ToolBar ToolBarMe;
		private System.Windows.Forms.ImageList ImageListToolbar;
		private System.Windows.Forms.Panel PanelLeft;
		private System.Windows.Forms.Panel PanelRight;
		private System.Windows.Forms.Splitter SplitterMe;
		private System.Windows.Forms.MenuItem MenuFileNew;
		private System.Windows.Forms.MenuItem MenuFileSave;
		private System.Windows.Forms.MenuItem MenuFileExport;
		private System.Windows.Forms.MenuItem MenuFileImport;
		private System.Windows.Forms.MenuItem MenuThemes;
		private System.Windows.Forms.MenuItem MenuThemesRemove;
		private System.Windows.Forms.MenuItem MenuFileSep1;
		private System.Windows.Forms.MenuItem MenuFileSep2;
		private System.Windows.Forms.MenuItem MenuThemesAddRButton;
		private System.Windows.Forms.MenuItem MenuThemesSep1;
		private System.Windows.Forms.ListView ListViewThemes;
		private System.Windows.Forms.ToolBarButton ToolBarSep1;
		private System.Windows.Forms.ToolBarButton ToolBarImport;
		private System.Windows.Forms.ToolBarButton ToolBarExport;
		private System.Windows.Forms.ToolBarButton ToolBarSep2;
		private System.Windows.Forms.ToolBarButton ToolBarSep3;
		private System.Windows.Forms.ToolBarButton ToolBarRemove;
		private System.Windows.Forms.SaveFileDialog SaveFileDialogThemes;
		private System.Windows.Forms.OpenFileDialog OpenFileDialogThemes;
		private System.Windows.Forms.MenuItem MenuThemesPreview;
		private System.Windows.Forms.MenuItem MenuThemesSep2;
		private System.Windows.Forms.ToolBarButton ToolBarSep4;
		private System.Windows.Forms.ToolBarButton ToolBarPreview;
		private System.Windows.Forms.ColumnHeader ColumnHeaderIcon;
		private System.Windows.Forms.ColumnHeader ColumnHeaderName;
		private System.Windows.Forms.MenuItem MenuThemesAddNotificationBox;
		private System.Windows.Forms.ToolBarButton ToolBarAddNotification;
		private System.Windows.Forms.TabControl TabControlMiddle;
		private System.Windows.Forms.TabPage TabPageProperties;
		private System.Windows.Forms.TabPage TabPageDetails;
		private System.Windows.Forms.PropertyGrid PropertyGridThemes;
		private System.Windows.Forms.PictureBox PictureBoxDtNotification;
		private System.Windows.Forms.ToolBarButton ToolBarAddButton;
		private System.Windows.Forms.PictureBox PictureBoxDtButton;
		private MenuItem MenuHelpSmartLibrary;
		private MenuItem MenuHelpSep1;

		/// <summary>
		/// Initializes a new instance of the ThemesEditorForm class.
		/// </summary>
        public LTThemesEditorForm()
		{
			// creates all the componenets in the form.
			InitializeComponent();

			// sets the form icon to the SmartLibrary Icon.
			this.Icon = new Icon(typeof(SmartLibrary.Resources.Resources), "App.ico");
			
			// sets the theme detials picture box location to 0,0
			// and sets its size to the same as its image size
			PictureBoxDtNotification.Top = 0;
			PictureBoxDtNotification.Left = 0;
			PictureBoxDtNotification.Size = PictureBoxDtNotification.Image.Size;
			PictureBoxDtButton.Top = 0;
			PictureBoxDtButton.Left = 0;
			PictureBoxDtButton.Size = PictureBoxDtButton.Image.Size;
		}

		#region Global Variables

		/* Declared Gloabal Variables */
		private LTIObjectCollection ixThemes = new LTIObjectCollection();
		string ixSelectedThemeName = "";
		PictureBox ixSelectedDetail = null;
		Project ixDTEProject = null;

		#endregion

		#region Cleanup code.

		/// <summary>
		/// Releases all resources used by this Form.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				if (components != null) 
				{
					components.Dispose();
				}
			}

			// calls the base Dispose() class.
			base.Dispose( disposing );
		}

		#endregion
		
		#region Initialize the Designer generated code.

		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
            this.components = new System.ComponentModel.Container();
            global::System.Resources.ResourceManager resources = new global::System.Resources.ResourceManager(typeof(LTThemesEditorForm));
            this.StatusBarMy = new System.Windows.Forms.StatusBar();
            this.MainMenuMy = new System.Windows.Forms.MainMenu();
            this.MenuFile = new System.Windows.Forms.MenuItem();
            this.MenuFileNew = new System.Windows.Forms.MenuItem();
            this.MenuFileSave = new System.Windows.Forms.MenuItem();
            this.MenuFileSep1 = new System.Windows.Forms.MenuItem();
            this.MenuFileImport = new System.Windows.Forms.MenuItem();
            this.MenuFileExport = new System.Windows.Forms.MenuItem();
            this.MenuFileSep2 = new System.Windows.Forms.MenuItem();
            this.MenuFileClose = new System.Windows.Forms.MenuItem();
            this.MenuThemes = new System.Windows.Forms.MenuItem();
            this.MenuThemesAddRButton = new System.Windows.Forms.MenuItem();
            this.MenuThemesAddNotificationBox = new System.Windows.Forms.MenuItem();
            this.MenuThemesSep1 = new System.Windows.Forms.MenuItem();
            this.MenuThemesPreview = new System.Windows.Forms.MenuItem();
            this.MenuThemesSep2 = new System.Windows.Forms.MenuItem();
            this.MenuThemesRemove = new System.Windows.Forms.MenuItem();
            this.MenuHelp = new System.Windows.Forms.MenuItem();
            this.MenuHelpAbout = new System.Windows.Forms.MenuItem();
            this.ToolBarMe = new System.Windows.Forms.ToolBar();
            this.ToolBarSep1 = new System.Windows.Forms.ToolBarButton();
            this.ToolBarImport = new System.Windows.Forms.ToolBarButton();
            this.ToolBarExport = new System.Windows.Forms.ToolBarButton();
            this.ToolBarSep2 = new System.Windows.Forms.ToolBarButton();
            this.ToolBarAddButton = new System.Windows.Forms.ToolBarButton();
            this.ToolBarAddNotification = new System.Windows.Forms.ToolBarButton();
            this.ToolBarSep3 = new System.Windows.Forms.ToolBarButton();
            this.ToolBarPreview = new System.Windows.Forms.ToolBarButton();
            this.ToolBarSep4 = new System.Windows.Forms.ToolBarButton();
            this.ToolBarRemove = new System.Windows.Forms.ToolBarButton();
            this.ImageListToolbar = new System.Windows.Forms.ImageList(this.components);
            this.PanelLeft = new System.Windows.Forms.Panel();
            this.ListViewThemes = new System.Windows.Forms.ListView();
            this.ColumnHeaderIcon = new System.Windows.Forms.ColumnHeader();
            this.ColumnHeaderName = new System.Windows.Forms.ColumnHeader();
            this.PanelRight = new System.Windows.Forms.Panel();
            this.TabControlMiddle = new System.Windows.Forms.TabControl();
            this.TabPageProperties = new System.Windows.Forms.TabPage();
            this.PropertyGridThemes = new System.Windows.Forms.PropertyGrid();
            this.TabPageDetails = new System.Windows.Forms.TabPage();
            this.PictureBoxDtButton = new System.Windows.Forms.PictureBox();
            this.PictureBoxDtNotification = new System.Windows.Forms.PictureBox();
            this.SplitterMe = new System.Windows.Forms.Splitter();
            this.SaveFileDialogThemes = new System.Windows.Forms.SaveFileDialog();
            this.OpenFileDialogThemes = new System.Windows.Forms.OpenFileDialog();
            this.MenuHelpSmartLibrary = new System.Windows.Forms.MenuItem();
            this.MenuHelpSep1 = new System.Windows.Forms.MenuItem();
            this.PanelLeft.SuspendLayout();
            this.PanelRight.SuspendLayout();
            this.TabControlMiddle.SuspendLayout();
            this.TabPageProperties.SuspendLayout();
            this.TabPageDetails.SuspendLayout();
            this.SuspendLayout();
            // 
            // StatusBarMy
            // 
            this.StatusBarMy.Location = new System.Drawing.Point(0, 443);
            this.StatusBarMy.Name = "StatusBarMy";
            this.StatusBarMy.ShowPanels = true;
            this.StatusBarMy.Size = new System.Drawing.Size(558, 22);
            this.StatusBarMy.TabIndex = 0;
            // 
            // MainMenuMy
            // 
            this.MainMenuMy.MenuItems.AddRange(new System.Windows.Forms.MenuItem[] {
            this.MenuFile,
            this.MenuThemes,
            this.MenuHelp});
            // 
            // MenuFile
            // 
            this.MenuFile.Index = 0;
            this.MenuFile.MenuItems.AddRange(new System.Windows.Forms.MenuItem[] {
            this.MenuFileNew,
            this.MenuFileSave,
            this.MenuFileSep1,
            this.MenuFileImport,
            this.MenuFileExport,
            this.MenuFileSep2,
            this.MenuFileClose});
            this.MenuFile.Text = "&File";
            // 
            // MenuFileNew
            // 
            this.MenuFileNew.Index = 0;
            this.MenuFileNew.Shortcut = System.Windows.Forms.Shortcut.CtrlN;
            this.MenuFileNew.Text = "&New";
            this.MenuFileNew.Click += new System.EventHandler(this.MenuFileNew_Click);
            // 
            // MenuFileSave
            // 
            this.MenuFileSave.Index = 1;
            this.MenuFileSave.Shortcut = System.Windows.Forms.Shortcut.CtrlS;
            this.MenuFileSave.Text = "&Save";
            this.MenuFileSave.Click += new System.EventHandler(this.MenuFileSave_Click);
            // 
            // MenuFileSep1
            // 
            this.MenuFileSep1.Index = 2;
            this.MenuFileSep1.Text = "-";
            // 
            // MenuFileImport
            // 
            this.MenuFileImport.Index = 3;
            this.MenuFileImport.Text = "&Import...";
            this.MenuFileImport.Click += new System.EventHandler(this.MenuFileImport_Click);
            // 
            // MenuFileExport
            // 
            this.MenuFileExport.Index = 4;
            this.MenuFileExport.Text = "&Export...";
            this.MenuFileExport.Click += new System.EventHandler(this.MenuFileExport_Click);
            // 
            // MenuFileSep2
            // 
            this.MenuFileSep2.Index = 5;
            this.MenuFileSep2.Text = "-";
            // 
            // MenuFileClose
            // 
            this.MenuFileClose.Index = 6;
            this.MenuFileClose.Shortcut = System.Windows.Forms.Shortcut.CtrlX;
            this.MenuFileClose.Text = "&Close";
            this.MenuFileClose.Click += new System.EventHandler(this.MenuFileClose_Click);
            // 
            // MenuThemes
            // 
            this.MenuThemes.Index = 1;
            this.MenuThemes.MenuItems.AddRange(new System.Windows.Forms.MenuItem[] {
            this.MenuThemesAddRButton,
            this.MenuThemesAddNotificationBox,
            this.MenuThemesSep1,
            this.MenuThemesPreview,
            this.MenuThemesSep2,
            this.MenuThemesRemove});
            this.MenuThemes.Text = "&Themes";
            // 
            // MenuThemesAddRButton
            // 
            this.MenuThemesAddRButton.Index = 0;
            this.MenuThemesAddRButton.Text = "Add (&Button Theme)";
            this.MenuThemesAddRButton.Click += new System.EventHandler(this.MenuThemesAddRButton_Click);
            // 
            // MenuThemesAddNotificationBox
            // 
            this.MenuThemesAddNotificationBox.Index = 1;
            this.MenuThemesAddNotificationBox.Text = "Add (Notification Box Theme)";
            this.MenuThemesAddNotificationBox.Click += new System.EventHandler(this.MenuThemesAddNotificationBox_Click);
            // 
            // MenuThemesSep1
            // 
            this.MenuThemesSep1.Index = 2;
            this.MenuThemesSep1.Text = "-";
            // 
            // MenuThemesPreview
            // 
            this.MenuThemesPreview.Index = 3;
            this.MenuThemesPreview.Text = "&Preview...";
            this.MenuThemesPreview.Click += new System.EventHandler(this.MenuThemesPreview_Click);
            // 
            // MenuThemesSep2
            // 
            this.MenuThemesSep2.Index = 4;
            this.MenuThemesSep2.Text = "-";
            // 
            // MenuThemesRemove
            // 
            this.MenuThemesRemove.Index = 5;
            this.MenuThemesRemove.Shortcut = System.Windows.Forms.Shortcut.CtrlR;
            this.MenuThemesRemove.Text = "&Remove";
            this.MenuThemesRemove.Click += new System.EventHandler(this.MenuThemesRemove_Click);
            // 
            // MenuHelp
            // 
            this.MenuHelp.Index = 2;
            this.MenuHelp.MenuItems.AddRange(new System.Windows.Forms.MenuItem[] {
            this.MenuHelpSmartLibrary,
            this.MenuHelpSep1,
            this.MenuHelpAbout});
            this.MenuHelp.Text = "&Help";
            // 
            // MenuHelpAbout
            // 
            this.MenuHelpAbout.Index = 2;
            this.MenuHelpAbout.Text = "&About";
            this.MenuHelpAbout.Click += new System.EventHandler(this.MenuHelpAbout_Click);
            // 
            // ToolBarMe
            // 
            this.ToolBarMe.Appearance = System.Windows.Forms.ToolBarAppearance.Flat;
            this.ToolBarMe.Buttons.AddRange(new System.Windows.Forms.ToolBarButton[] {
            this.ToolBarSep1,
            this.ToolBarImport,
            this.ToolBarExport,
            this.ToolBarSep2,
            this.ToolBarAddButton,
            this.ToolBarAddNotification,
            this.ToolBarSep3,
            this.ToolBarPreview,
            this.ToolBarSep4,
            this.ToolBarRemove});
            this.ToolBarMe.DropDownArrows = true;
            this.ToolBarMe.ImageList = this.ImageListToolbar;
            this.ToolBarMe.Location = new System.Drawing.Point(0, 0);
            this.ToolBarMe.Name = "ToolBarMe";
            this.ToolBarMe.ShowToolTips = true;
            this.ToolBarMe.Size = new System.Drawing.Size(558, 28);
            this.ToolBarMe.TabIndex = 1;
            this.ToolBarMe.TextAlign = System.Windows.Forms.ToolBarTextAlign.Right;
            this.ToolBarMe.ButtonClick += new System.Windows.Forms.ToolBarButtonClickEventHandler(this.ToolBarMe_ButtonClick);
            // 
            // ToolBarSep1
            // 
            this.ToolBarSep1.Style = System.Windows.Forms.ToolBarButtonStyle.Separator;
            // 
            // ToolBarImport
            // 
            this.ToolBarImport.ImageIndex = 0;
            this.ToolBarImport.Text = "Import";
            // 
            // ToolBarExport
            // 
            this.ToolBarExport.ImageIndex = 1;
            this.ToolBarExport.Text = "Export";
            // 
            // ToolBarSep2
            // 
            this.ToolBarSep2.Style = System.Windows.Forms.ToolBarButtonStyle.Separator;
            // 
            // ToolBarAddButton
            // 
            this.ToolBarAddButton.ImageIndex = 2;
            // 
            // ToolBarAddNotification
            // 
            this.ToolBarAddNotification.ImageIndex = 5;
            // 
            // ToolBarSep3
            // 
            this.ToolBarSep3.Style = System.Windows.Forms.ToolBarButtonStyle.Separator;
            // 
            // ToolBarPreview
            // 
            this.ToolBarPreview.ImageIndex = 4;
            this.ToolBarPreview.Text = "Preview";
            // 
            // ToolBarSep4
            // 
            this.ToolBarSep4.Style = System.Windows.Forms.ToolBarButtonStyle.Separator;
            // 
            // ToolBarRemove
            // 
            this.ToolBarRemove.ImageIndex = 3;
            this.ToolBarRemove.Text = "Remove";
            // 
            // ImageListToolbar
            // 
            this.ImageListToolbar.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit;
            this.ImageListToolbar.ImageSize = new System.Drawing.Size(16, 16);
            this.ImageListToolbar.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("ImageListToolbar.ImageStream")));
            this.ImageListToolbar.TransparentColor = System.Drawing.Color.White;
            // 
            // PanelLeft
            // 
            this.PanelLeft.Controls.Add(this.ListViewThemes);
            this.PanelLeft.Dock = System.Windows.Forms.DockStyle.Left;
            this.PanelLeft.Location = new System.Drawing.Point(0, 28);
            this.PanelLeft.Name = "PanelLeft";
            this.PanelLeft.Size = new System.Drawing.Size(203, 415);
            this.PanelLeft.TabIndex = 2;
            // 
            // ListViewThemes
            // 
            this.ListViewThemes.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
            this.ColumnHeaderIcon,
            this.ColumnHeaderName});
            this.ListViewThemes.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ListViewThemes.FullRowSelect = true;
            this.ListViewThemes.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable;
            this.ListViewThemes.HideSelection = false;
            this.ListViewThemes.Location = new System.Drawing.Point(0, 0);
            this.ListViewThemes.Name = "ListViewThemes";
            this.ListViewThemes.Size = new System.Drawing.Size(203, 415);
            this.ListViewThemes.SmallImageList = this.ImageListToolbar;
            this.ListViewThemes.TabIndex = 0;
            this.ListViewThemes.View = System.Windows.Forms.View.Details;
            this.ListViewThemes.SelectedIndexChanged += new System.EventHandler(this.ListViewThemes_SelectedIndexChanged);
            // 
            // ColumnHeaderIcon
            // 
            this.ColumnHeaderIcon.Text = "";
            this.ColumnHeaderIcon.Width = 20;
            // 
            // ColumnHeaderName
            // 
            this.ColumnHeaderName.Text = "Theme Name";
            this.ColumnHeaderName.Width = 160;
            // 
            // PanelRight
            // 
            this.PanelRight.Controls.Add(this.TabControlMiddle);
            this.PanelRight.Dock = System.Windows.Forms.DockStyle.Fill;
            this.PanelRight.Location = new System.Drawing.Point(203, 28);
            this.PanelRight.Name = "PanelRight";
            this.PanelRight.Size = new System.Drawing.Size(355, 415);
            this.PanelRight.TabIndex = 3;
            // 
            // TabControlMiddle
            // 
            this.TabControlMiddle.Alignment = System.Windows.Forms.TabAlignment.Bottom;
            this.TabControlMiddle.Controls.Add(this.TabPageProperties);
            this.TabControlMiddle.Controls.Add(this.TabPageDetails);
            this.TabControlMiddle.Dock = System.Windows.Forms.DockStyle.Fill;
            this.TabControlMiddle.HotTrack = true;
            this.TabControlMiddle.Location = new System.Drawing.Point(0, 0);
            this.TabControlMiddle.Name = "TabControlMiddle";
            this.TabControlMiddle.SelectedIndex = 0;
            this.TabControlMiddle.Size = new System.Drawing.Size(355, 415);
            this.TabControlMiddle.TabIndex = 1;
            // 
            // TabPageProperties
            // 
            this.TabPageProperties.Controls.Add(this.PropertyGridThemes);
            this.TabPageProperties.Location = new System.Drawing.Point(4, 4);
            this.TabPageProperties.Name = "TabPageProperties";
            this.TabPageProperties.Size = new System.Drawing.Size(347, 389);
            this.TabPageProperties.TabIndex = 0;
            this.TabPageProperties.Text = "Properties";
            // 
            // PropertyGridThemes
            // 
            this.PropertyGridThemes.CommandsVisibleIfAvailable = true;
            this.PropertyGridThemes.Dock = System.Windows.Forms.DockStyle.Fill;
            this.PropertyGridThemes.LargeButtons = false;
            this.PropertyGridThemes.LineColor = System.Drawing.SystemColors.ScrollBar;
            this.PropertyGridThemes.Location = new System.Drawing.Point(0, 0);
            this.PropertyGridThemes.Name = "PropertyGridThemes";
            this.PropertyGridThemes.Size = new System.Drawing.Size(347, 389);
            this.PropertyGridThemes.TabIndex = 1;
            this.PropertyGridThemes.Text = "PropertyGrid";
            this.PropertyGridThemes.ViewBackColor = System.Drawing.SystemColors.Window;
            this.PropertyGridThemes.ViewForeColor = System.Drawing.SystemColors.WindowText;
            this.PropertyGridThemes.PropertyValueChanged += new System.Windows.Forms.PropertyValueChangedEventHandler(this.PropertyGridThemes_PropertyValueChanged);
            // 
            // TabPageDetails
            // 
            this.TabPageDetails.AutoScroll = true;
            this.TabPageDetails.Controls.Add(this.PictureBoxDtButton);
            this.TabPageDetails.Controls.Add(this.PictureBoxDtNotification);
            this.TabPageDetails.Location = new System.Drawing.Point(4, 4);
            this.TabPageDetails.Name = "TabPageDetails";
            this.TabPageDetails.Size = new System.Drawing.Size(347, 389);
            this.TabPageDetails.TabIndex = 1;
            this.TabPageDetails.Text = "Details";
            // 
            // PictureBoxDtButton
            // 
            this.PictureBoxDtButton.Image = ((System.Drawing.Image)(resources.GetObject("PictureBoxDtButton.Image")));
            this.PictureBoxDtButton.Location = new System.Drawing.Point(22, 76);
            this.PictureBoxDtButton.Name = "PictureBoxDtButton";
            this.PictureBoxDtButton.Size = new System.Drawing.Size(306, 54);
            this.PictureBoxDtButton.TabIndex = 1;
            this.PictureBoxDtButton.TabStop = false;
            this.PictureBoxDtButton.Visible = false;
            // 
            // PictureBoxDtNotification
            // 
            this.PictureBoxDtNotification.Image = ((System.Drawing.Image)(resources.GetObject("PictureBoxDtNotification.Image")));
            this.PictureBoxDtNotification.Location = new System.Drawing.Point(22, 10);
            this.PictureBoxDtNotification.Name = "PictureBoxDtNotification";
            this.PictureBoxDtNotification.Size = new System.Drawing.Size(312, 52);
            this.PictureBoxDtNotification.TabIndex = 0;
            this.PictureBoxDtNotification.TabStop = false;
            this.PictureBoxDtNotification.Visible = false;
            // 
            // SplitterMe
            // 
            this.SplitterMe.Location = new System.Drawing.Point(203, 28);
            this.SplitterMe.Name = "SplitterMe";
            this.SplitterMe.Size = new System.Drawing.Size(3, 415);
            this.SplitterMe.TabIndex = 4;
            this.SplitterMe.TabStop = false;
            // 
            // SaveFileDialogThemes
            // 
            this.SaveFileDialogThemes.DefaultExt = "themes";
            this.SaveFileDialogThemes.Filter = "SmartLibrary Themes|*.themes";
            // 
            // OpenFileDialogThemes
            // 
            this.OpenFileDialogThemes.DefaultExt = "themes";
            this.OpenFileDialogThemes.Filter = "SmartLibrary Themes|*.themes";
            // 
            // MenuHelpSmartLibrary
            // 
            this.MenuHelpSmartLibrary.Index = 0;
            this.MenuHelpSmartLibrary.Text = "&SmartLibrary Help (Internet...)";
            this.MenuHelpSmartLibrary.Click += new System.EventHandler(this.MenuHelpSmartLibrary_Click);
            // 
            // MenuHelpSep1
            // 
            this.MenuHelpSep1.Index = 1;
            this.MenuHelpSep1.Text = "-";
            // 
            // LTThemesEditorForm
            // 
            this.AutoScaleBaseSize = new System.Drawing.Size(6, 14);
            this.ClientSize = new System.Drawing.Size(558, 465);
            this.Controls.Add(this.SplitterMe);
            this.Controls.Add(this.PanelRight);
            this.Controls.Add(this.PanelLeft);
            this.Controls.Add(this.ToolBarMe);
            this.Controls.Add(this.StatusBarMy);
            this.Font = new System.Drawing.Font("Verdana", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.Menu = this.MainMenuMy;
            this.MinimizeBox = false;
            this.Name = "LTThemesEditorForm";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "The SmartLibrary Themes Editor";
            this.Closing += new System.ComponentModel.CancelEventHandler(this.LTThemesEditorForm_Closing);
            this.PanelLeft.ResumeLayout(false);
            this.PanelRight.ResumeLayout(false);
            this.TabControlMiddle.ResumeLayout(false);
            this.TabPageProperties.ResumeLayout(false);
            this.TabPageDetails.ResumeLayout(false);
            this.ResumeLayout(false);
        }
		#endregion

		#region Form events

		/// <summary>
		/// Retrieves a reference to the project that is currently beeing used by the SmartLibrary.
		/// </summary>
		public Project DTEProject
		{
			get
			{
				return ixDTEProject;
			}
			set
			{
				ixDTEProject = value;
				LoadTheSharedThemesStore();
			}
		}

		void MenuHelpAbout_Click(object ioSender, System.EventArgs ioEvent)
		{
			Common.LTAboutBox lTAboutBox = new Common.LTAboutBox();
			lTAboutBox.ShowDialog();
		}


		private void LoadTheSharedThemesStore()
		{
			// available if the project is different than null
			if(ixDTEProject != null)
			{
				// local variable declaration, to save the loaded themes from it.

				String lSolutionFolder = ixDTEProject.Properties.Item("FullPath").Value.ToString();

				FileStream lFStream = null;

				// try statement to get any generated exceptions.
				try
				{
					// check if its the first time.
					if(File.Exists(lSolutionFolder + "SmartLibrary.themes") == true)
					{
						lFStream = new FileStream(lSolutionFolder + "SmartLibrary.themes", FileMode.Open, FileAccess.Read);	

						IFormatter lBinaryFormatter = new BinaryFormatter();
						lBinaryFormatter.Binder = new LTThemesBinder();
						ixThemes = (LTIObjectCollection)lBinaryFormatter.Deserialize(lFStream);

						ixDTEProject.ProjectItems.Item("SmartLibrary.themes");
						ixDTEProject.ProjectItems.Item("SmartLibrary.themes").Properties.Item("BuildAction").Value = 3;

						/* loop to fill the theme selector tree with themes that
						 * are reloaded from , has the shared themes store. */
						int lImageIndex = 0;
						for(int i = 0; i < ixThemes.Count; i++)
						{
							// select the right icon for each theme, depending on the type.
							if(ixThemes[i] is LTThemeButton)
							{
								lImageIndex = 2;
							}
							if(ixThemes[i] is LTThemeNotificationBox)
							{
								lImageIndex = 5;
							}
							// create, specify and add the item to the list.
							ListViewItem lListItem = new ListViewItem(new String[]{"", ((LTIObject)ixThemes[i]).Name}, lImageIndex);
							ListViewThemes.Items.Add(lListItem);
						}
							
						if(ixThemes.Count == 0)
						{
							// Disable the export, preview and delete menu, and toolbar buttons.
							MenuThemesRemove.Enabled = false;
							MenuThemesPreview.Enabled = false;
							MenuFileExport.Enabled = false;
							ToolBarRemove.Enabled = false;
							ToolBarPreview.Enabled = false;
							ToolBarExport.Enabled = false;
						}
						else
						{
							ListViewThemes.Items[0].Selected = true;
						}
					}
					else
					{
						lFStream = new FileStream(lSolutionFolder + "SmartLibrary.themes", FileMode.CreateNew);	

						IFormatter lBinaryFormatter = new BinaryFormatter();

						lBinaryFormatter.Serialize(lFStream, ixThemes);

						// add the themes from to the projects
						ixDTEProject.ProjectItems.AddFromFile(lSolutionFolder + "SmartLibrary.themes");

						ixDTEProject.ProjectItems.Item("SmartLibrary.themes").Properties.Item("BuildAction").Value = 3;
					}

				}
				// catch exception.
				catch(Exception lEx)
				{
					MessageBox.Show("This error usually appears if you are trying to use a theme store that " +
						"is not compatible with the SmartLibrary, for more information review the read me file; Error Details: " +
						lEx.Message, "Error: Couldn’t load / generate the shared themes store.", MessageBoxButtons.OK, MessageBoxIcon.Stop);

					// so it does not cause the form to fail later.
					ixThemes = new LTIObjectCollection();
				}
				// finally close the stream.
				finally
				{
					if(lFStream != null)
					{
						lFStream.Close();
					}
				}
			}
			// if for some reason the project is null
			else
			{
				// Message to the developer;

				MessageBox.Show("Unable to retrieve a reference to the project in order to create or load the shared themes store, you may not " +
					"be able to save your changes to the project!", "Warning !", MessageBoxButtons.OK, MessageBoxIcon.Warning);
			}
		}

		#region Main Menu Items

		private void MenuFileNew_Click(object ioSender, System.EventArgs ioEvent)
		{
			if(ixThemes.Count > 0)
			{
				DialogResult lMessageResult = MessageBox.Show("Would you like to clear all the themes? Note: this will not affect " +
					"the original themes store if you don’t save the changes", "Are you sure?", MessageBoxButtons.YesNo, MessageBoxIcon.Question);

				if(lMessageResult == DialogResult.Yes)
				{
					// initialize new, empty collection.
					ixThemes = new LTIObjectCollection();
					ListViewThemes.Items.Clear();

					// Disable the export, preview and delete menu, and toolbar buttons.
					MenuThemesRemove.Enabled = false;
					MenuThemesPreview.Enabled = false;
					MenuFileExport.Enabled = false;
					ToolBarRemove.Enabled = false;
					ToolBarPreview.Enabled = false;
					ToolBarExport.Enabled = false;
				}
			}
		}

		private void MenuFileSave_Click(object ioSender, System.EventArgs ioEvent)
		{
			// without a project there is no folder to save the store in (the editor warned of it when it opened).
			if(ixDTEProject == null)
			{
				MessageBox.Show("Unable to retrieve a reference to the project, the shared themes store was not saved!", "Warning !", MessageBoxButtons.OK, MessageBoxIcon.Warning);
				return;
			}

			String lSolutionFolder = ixDTEProject.Properties.Item("FullPath").Value.ToString();

			FileStream lFStream = null;

			// try statement for exception handling
			try
			{
				lFStream = new FileStream(lSolutionFolder + "SmartLibrary.themes", FileMode.OpenOrCreate);

				IFormatter lBinaryFormatter = new BinaryFormatter();

				lBinaryFormatter.Serialize(lFStream, ixThemes);
			}
			catch(Exception lEx)
			{
				MessageBox.Show(lEx.Message, "Error !", MessageBoxButtons.OK, MessageBoxIcon.Stop);
			}
			finally
			{
				/* close the stream. */
				if(lFStream != null)
				{
					lFStream.Close();
				}
			}

			// add the themes from to the projects
			ixDTEProject.ProjectItems.AddFromFile(lSolutionFolder + "SmartLibrary.themes");
			
			ixDTEProject.ProjectItems.Item("SmartLibrary.themes").Properties.Item("BuildAction").Value = 3;
		
		}

		private void MenuFileImport_Click(object ioSender, System.EventArgs ioEvent)
		{
			if(OpenFileDialogThemes.ShowDialog() == DialogResult.OK)
			{
				String lWarningMessage = "";

				Random lRandom = new Random();

				// variable declaration, to save the loaded themes from it.
				// will will add them to the loaded themes afterward.
				FileStream lFStream = null;

				// try statement for exception handling
				try
				{
					LTIObjectCollection lThemes = new LTIObjectCollection();

					/* check if it files. */
					if(File.Exists(OpenFileDialogThemes.FileName) == true)
					{
						/* open the stream for reading operation. */
						lFStream = new FileStream(OpenFileDialogThemes.FileName, FileMode.Open, FileAccess.Read);
						
						/* create a binary formatter to serialize the LTThemes object. */
						IFormatter lBinaryFormatter = new BinaryFormatter();
						// only themes: the file may come from someone else.
						lBinaryFormatter.Binder = new LTThemesBinder();

						/* read the data from the file into the object local variable. */
						lThemes = (LTIObjectCollection)lBinaryFormatter.Deserialize(lFStream);
										
						int lImageIndex = 0;

						/* loop to add all the button themes loaded from the shared themes store into
						 * the object. */ 
						for(int i = 0; i < lThemes.Count; i++)
						{
							// check if one of the themes to be imported already existe with the same name
							if(ixThemes[((LTIObject)lThemes[i]).Name] != null)
							{
								lWarningMessage += "[OLD NAME: " + ((LTIObject)lThemes[i]).Name;
								// Change the name to avoid, shortcomets.
								((LTIObject)lThemes[i]).Name = ((LTIObject)lThemes[i]).Name + lRandom.NextDouble();
								lWarningMessage += "  NEW NAME: " + ((LTIObject)lThemes[i]).Name + "]  ";
							}

							// add the themes to the collection.
							ixThemes.Add(lThemes[i]);

							// select the right icon for each theme, depending on the type.
							if(lThemes[i] is LTThemeButton)
							{
								lImageIndex = 2;
							}
							if(lThemes[i] is LTThemeNotificationBox)
							{
								lImageIndex = 5;
							}
							// create, specify and add the item to the list.
							ListViewItem lListItem = new ListViewItem(new String[]{"", ((LTIObject)lThemes[i]).Name}, lImageIndex);
							ListViewThemes.Items.Add(lListItem);
						}
						
						// show any warnign message meaning so far.
						if(lWarningMessage.Length != 0)
						{
							MessageBox.Show(lWarningMessage, "The following themes were renamed during import to avoid name conflict:");
						}
					}
					// show an error if it does not exist.
					else
					{
						MessageBox.Show("The specified file does not exist", "Error !", MessageBoxButtons.OK, MessageBoxIcon.Stop);
					}

				}
				// catch any exception raised.
				catch(Exception lEx)
				{
					MessageBox.Show(lEx.Message, "Error !", MessageBoxButtons.OK, MessageBoxIcon.Stop);
				}
				// finally close the stream.
				finally
				{
					if(lFStream != null)
					{
						lFStream.Close();
					}
				}

				// enable the export button and menu.
				if(ixThemes.Count > 0)
				{
					// enable the export button.
					MenuFileExport.Enabled = true;
					ToolBarExport.Enabled = true;
				}
			}
		}

		private void MenuFileExport_Click(object ioSender, System.EventArgs ioEvent)
		{
			// display the save dialog
			if(SaveFileDialogThemes.ShowDialog() == DialogResult.OK)
			{
				// Variable declaration for open / close stream operations.		
				FileStream lFStream = null;

				// try statement for exception handling
				try
				{
					lFStream = new FileStream(SaveFileDialogThemes.FileName, FileMode.OpenOrCreate);

					/* create a binary formatter to serialize the LTThemes object. */
					IFormatter lBinaryFormatter = new BinaryFormatter();

					/* write the object to the file stream to save it. */
					lBinaryFormatter.Serialize(lFStream, ixThemes);
				}
				catch(Exception lEx)
				{
					MessageBox.Show(lEx.Message, "Error !", MessageBoxButtons.OK, MessageBoxIcon.Stop);
				}
				finally
				{
					/* close the stream. */
					if(lFStream != null)
					{
						lFStream.Close();
					}
				}
			}
		}

		private void MenuFileClose_Click(object ioSender, System.EventArgs ioEvent)
		{
			Close();
		}

		private void LTThemesEditorForm_Closing(object ioSender, System.ComponentModel.CancelEventArgs ioEvent)
		{
			DialogResult lMessageResult = MessageBox.Show("Would you like to save the changes to the shared themes store?", "Save Dialog", MessageBoxButtons.YesNo, MessageBoxIcon.Question);


			if(lMessageResult == DialogResult.Yes)
			{
				// call the save method
				MenuFileSave_Click(ioSender, ioEvent);

				// Initialize the library and force it to recalculate the theme values
				// and re-parse the theme namespace from the themes umbrella class
				// (without a project nothing was saved, and the store is kept).
				if(ixDTEProject != null)
				{
					LTThemesLibrary.ixIsInitialized = false;
					LTThemesLibrary.Initialize(ixDTEProject, null);
				}
			}
		}

		#endregion

		#region Toolbar and Tree Related Fields
		
		/* event handler after the button is clicked for each button */
		private void ToolBarMe_ButtonClick(object ioSender, System.Windows.Forms.ToolBarButtonClickEventArgs ioEvent)
		{
			// calls the relative method for the button that has been clicked.
			switch (ioEvent.Button.ImageIndex)
			{
				case 0:
					MenuFileImport_Click(ioSender, new EventArgs());
					break;
				case 1:
					MenuFileExport_Click(ioSender, new EventArgs());
					break;
				case 2:
					MenuThemesAddRButton_Click(ioSender, new EventArgs());
					break;
				case 3:
					MenuThemesRemove_Click(ioSender, new EventArgs());
					break;
				case 4:
					MenuThemesPreview_Click(ioSender, new EventArgs());
					break;
				case 5:
					MenuThemesAddNotificationBox_Click(ioSender, new EventArgs());
					break;

			}
		}

		private void MenuThemesAddRButton_Click(object ioSender, System.EventArgs ioEvent)
		{
			Random lRandom = new Random();

			LTThemeButton lButtonTheme = new LTThemeButton();

			lButtonTheme.Name = "R_Button_" + lRandom.NextDouble();

			ixThemes.Add(lButtonTheme);

			// create, specify and add the item to the list.
			ListViewItem lListItem = new ListViewItem(new String[]{"", lButtonTheme.Name}, 2);
			ListViewThemes.Items.Add(lListItem);

			// enable the export button and menu (it could be the first theme added to the themes list).
			MenuFileExport.Enabled = true;
			ToolBarExport.Enabled = true;
		}

		private void MenuThemesRemove_Click(object ioSender, System.EventArgs ioEvent)
		{
			// nothing to remove until a theme is selected (on a first run the button is enabled with none).
			if(ListViewThemes.SelectedItems.Count == 0)
			{
				return;
			}

			// de-reference the theme.
			PropertyGridThemes.SelectedObject = null;

			// remove from the collection.
			ixThemes.Remove(ixThemes[ListViewThemes.SelectedItems[0].SubItems[1].Text] as LTIObject);

			// remove from the list.
			ListViewThemes.Items.Remove(ListViewThemes.SelectedItems[0]);

			// check if the collection is empty, means there are no more themes.
			if(ixThemes.Count == 0)
			{
				// there is no more themes o disable the Export button / menu option.
				MenuFileExport.Enabled = false;
				ToolBarExport.Enabled = false;
			}
		}

		private void ListViewThemes_SelectedIndexChanged(object ioSender, System.EventArgs ioEvent)
		{
			/* set the ixSelectedThemeName field */
			if(ListViewThemes.SelectedItems.Count == 1)
			{
				// select the theme and show it in the property grid.
				PropertyGridThemes.SelectedObject = ixThemes[ListViewThemes.SelectedItems[0].SubItems[1].Text] as LTIObject;

				/* change the preview picture that is visible */
				if(ixSelectedDetail != null)
				{
					ixSelectedDetail.Visible = false;
				}
				/* show the preview pciture for the button theme */
				if(PropertyGridThemes.SelectedObject.GetType() == typeof(LTThemeButton))
				{
					ixSelectedDetail = PictureBoxDtButton;
				}
				/* show the preview picture for the notification box */
				if(PropertyGridThemes.SelectedObject.GetType() == typeof(LTThemeNotificationBox))
				{
					ixSelectedDetail = PictureBoxDtNotification;
				}
				/* make the details visible */
				ixSelectedDetail.Visible = true;

				// Enable the menu and tool bar options at this point.
				MenuThemesRemove.Enabled = true;
				MenuThemesPreview.Enabled = true;
				ToolBarRemove.Enabled = true;
				ToolBarPreview.Enabled = true;
				
				ixSelectedThemeName = ListViewThemes.SelectedItems[0].SubItems[1].Text;
			}
			else
			{
				// Disable the preview and delete menu, and toolbar buttons.
				MenuThemesRemove.Enabled = false;
				MenuThemesPreview.Enabled = false;
				ToolBarRemove.Enabled = false;
				ToolBarPreview.Enabled = false;

				// de reference the theme to prevent the user from trying to modify it
				PropertyGridThemes.SelectedObject = null;

				/* remove the bitmap that was showing the previewed theme */
				if(ixSelectedDetail != null)
				{
					ixSelectedDetail.Visible = false;
				}
				ixSelectedDetail = null;

				ixSelectedThemeName = "";
			}
		}

		private void MenuThemesPreview_Click(object ioSender, System.EventArgs ioEvent)
		{
			// check if the selected object to preview is the notification box theme
			if(PropertyGridThemes.SelectedObject is LTThemeNotificationBox)
			{
				// create the new preview theme form and set it up
				LTPreviewNotificationBox lPreview = new LTPreviewNotificationBox();
				lPreview.Theme = (LTThemeNotificationBox)PropertyGridThemes.SelectedObject;

				// preview the theme.
				lPreview.ShowDialog();
			}
			// check if the selected object to preview is the button theme
			if(PropertyGridThemes.SelectedObject is LTThemeButton)
			{
				// create the new preview theme form and set it up
				LTPreviewButton lPreview = new LTPreviewButton();
				lPreview.Theme = (LTThemeButton)PropertyGridThemes.SelectedObject;

				// preview the theme.
				lPreview.ShowDialog();
			}
		}

		/// <summary>
		/// Make sure that the theme name is unique whenever a change occures
		/// in the name feild of the property grid.
		/// </summary>
		private void PropertyGridThemes_PropertyValueChanged(object ioSender, System.Windows.Forms.PropertyValueChangedEventArgs ioEvent)
		{
			// verify the name of the theme, to avoid duplicate name that would mess the
			// ListViewThemes selection.
			if(ixSelectedThemeName != (PropertyGridThemes.SelectedObject as LTIObject).Name)
			{

				string lNewName = (PropertyGridThemes.SelectedObject as LTIObject).Name;
				
				int lVerifier = 0;

				if(lNewName.Trim().Length > 0)
				{
					for(int i = 0; i < ixThemes.Count; i++)
					{
						if(lNewName == ((LTIObject)ixThemes[i]).Name)
						{
							lVerifier++;
						}
					}
				}
				else
				{
					lVerifier = 2;
				}

				if(lVerifier == 1)
				{
					ixSelectedThemeName = (PropertyGridThemes.SelectedObject as LTIObject).Name;
					ListViewThemes.SelectedItems[0].SubItems[1].Text = ixSelectedThemeName;
				}
				else
				{
					// gets back here if there was more than one theme with the same name.
					MessageBox.Show("Invalid theme name", "Warning !", MessageBoxButtons.OK, MessageBoxIcon.Warning);
					
					(PropertyGridThemes.SelectedObject as LTIObject).Name = ixSelectedThemeName;
				}
			}
		}

		#endregion

		#endregion

		private void MenuThemesAddNotificationBox_Click(object ioSender, EventArgs ioEvent)
		{
			Random lRandom = new Random();

			LTThemeNotificationBox lNotificationBoxTheme = new LTThemeNotificationBox();

			lNotificationBoxTheme.Name = "Notification_" + lRandom.NextDouble();

			ixThemes.Add(lNotificationBoxTheme);

			// create, specify and add the item to the list.
			ListViewItem lListItem = new ListViewItem(new String[]{"", lNotificationBoxTheme.Name}, 5);
			ListViewThemes.Items.Add(lListItem);

			// enable the export button and menu (it could be the first theme added to the themes list).
			MenuFileExport.Enabled = true;
			ToolBarExport.Enabled = true;
		}

		private void MenuHelpSmartLibrary_Click(object ioSender, EventArgs ioEvent)
		{
			System.Diagnostics.Process.Start("http://www.smartlibrary-help.example/SmartLibraryHelp/");
		}
	}
}
