/*
 * A designer-visible component that holds appearance, link-label and placement settings, and
 * builds a new LTNotificationBoxForm from them on each Show call. ThemeName looks a theme up by
 * name in the shared theme store. Assigning that theme also resets the remembered location. Show()
 * picks a location, which is the remembered one or one derived from the theme or screen size, and
 * hands it to Show(Point). Show(Point) copies the settings onto the form, renders the theme image,
 * wires the events and returns a random handle. When a form closes, its top-left corner becomes
 * the remembered location, and clicks on any shown form are re-raised through EventMessageClicked.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.ComponentModel.Design.Serialization;
using System.Windows.Forms;

using SmartLibrary.Common;
using SmartLibrary.Converters;
using SmartLibrary.Objects;
using SmartLibrary.Serializers;
using SmartLibrary.Designers;

namespace SmartLibrary
{
	[ToolboxItem(true)]
	[ToolboxBitmap(typeof(LTNotificationBox), "Resources.LTNotificationBox.bmp")]
	[DesignerSerializer(typeof(LTNotificationBoxSerializer), typeof(System.ComponentModel.Design.Serialization.CodeDomSerializer))]
	[Designer(typeof(LTComponentDesigner))]
	public class LTNotificationBox : System.ComponentModel.Component
	{
		#region "VARIABLES"
		private System.ComponentModel.Container components = null;
		/// <summary>
		/// Location that Show() uses when RememberLocation is true. It is overwritten by a theme
		/// assignment, by every Show(Point) call and by every form's Closed event.
		/// </summary>
		private Point ixLastLocation;
		/// <summary>
		/// Backing delegate for EventMessageClicked; it is null while nothing is subscribed.
		/// </summary>
		private LTEventHandler ixEventMessageClicked;

		private LTThemeNotificationBox ixTheme;
		private string ixThemeName;
		private bool ixFade;
		private bool ixRememberLocation;
		private int ixVisibleFor;
		private Image ixIcon;
		private Image ixSmallIcon1;
		private Image ixSmallIcon2;
		private ContextMenu ixMenu;

		private Color ixActiveLinkColor;
		private Color ixDisabledLinkColor;
		private Color ixLinkColor;
		private Color ixVisitedLinkColor;
		private bool ixLinkVisited;
		private LinkArea ixLinkArea;
		private LinkBehavior ixLinkBehavior;
		private Font ixFont;
		private Color ixForeColor;
		private string ixText;
		private ContentAlignment ixTextAlign;
		/// <summary>
		/// Static, so every instance draws handles from one shared generator.
		/// </summary>
		private static Random ixRandom = new Random();
		#endregion "VARIABLES"

		#region "DISPOSE & INITIALIZE"
		/// <summary>
		/// Registers the component with the given container, so disposing the container also
		/// disposes this component.
		/// </summary>
		public LTNotificationBox(System.ComponentModel.IContainer container) : this()
		{
			container.Add(this);
		}

		/// <summary>
		/// Applies the defaults the properties' attributes state.
		/// </summary>
		public LTNotificationBox()
		{
			InitializeComponent();
			ixFade = true;
			ixRememberLocation = true;
			ixVisibleFor = 5000;
			// Fields not set here keep their CLR defaults: DisabledLinkColor is Color.Empty,
			// LinkArea is (0,0), LinkBehavior is SystemDefault, LinkVisited is false, and Font and
			// Text are null.
			ixActiveLinkColor = Color.Red;
			ixLinkColor = Color.Blue;
			ixVisitedLinkColor = Color.Purple;
			ixForeColor = SystemColors.MenuText;
			ixTextAlign = ContentAlignment.MiddleCenter;
		}

		/// <summary>
		/// Only the internal components container is released; forms already shown are not tracked
		/// here.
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
			base.Dispose( disposing );
		}
		
		private void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
		}
		#endregion "DISPOSE & INITIALIZE"

		#region "PROPERTIES"
		/// <summary>
		/// Assigning a theme also moves the remembered location to the theme's base location. With
		/// Base_Location_Bottom_Right, Base_Location is added to the virtual screen's width and
		/// height, so a 1920x1080 screen with offset (-390,-140) gives (1530,940). A null theme
		/// leaves the location unchanged.
		/// </summary>
		internal LTThemeNotificationBox Theme
		{
			get
			{
				return ixTheme;
			}
			set
			{
				ixTheme = value;
				if (ixTheme != null)
				{
					if (ixTheme.Base_Location_Bottom_Right == true)
					{ 
						ixLastLocation.X = SystemInformation.VirtualScreen.Width + ixTheme.Base_Location.X;
						ixLastLocation.Y = SystemInformation.VirtualScreen.Height + ixTheme.Base_Location.Y;
					}
					else
					{
						ixLastLocation.X = ixTheme.Base_Location.X;
						ixLastLocation.Y = ixTheme.Base_Location.Y;
					}
				}
			}
		}
		
		[Category("SmartLibrary"),
		DefaultValue(null),
		Description("Get/Set the theme name. (The theme must be present in the shared theme store)."),
		TypeConverter(typeof(LTThemeConverter))]
		public string ThemeName
		{
			set
			{
				ixThemeName = value;
				
				// The theme library is initialized with the entry assembly on every assignment,
				// before the lookup.
				LTThemesLibrary.Initialize(null, System.Reflection.Assembly.GetEntryAssembly());
				// The stored value is cast directly, so an entry of another theme type throws
				// instead of being skipped.
				Theme = (LTThemeNotificationBox)LTThemesLibrary.SharedThemesStore[value];
			} 
			get 
			{
				return ixThemeName;
			}
		}
		
		[Category("Appearance"),
		DefaultValue(true),
		Description("Enable / Disable the fade effect.")]
		public bool Fade
		{
			set {ixFade = value;}
			get {return ixFade;}
		}
		
		[Category("Appearance"),
		DefaultValue(true),
		Description("True: remember the last location of the previous notification box, and show the new box around that location, False: don’t remember the location and use the default.")]
		public bool RememberLocation
		{
			set {ixRememberLocation = value;}
			get {return ixRememberLocation;}
		}
		
		[Category("Appearance"),
		DefaultValue(5000),
		Description("Visible for a specific amount of time, usually it is 5 seconds (5000).")]
		public int VisibleFor
		{
			// Passed unchanged to the form's Show on each call; no range check is made here.
			set {ixVisibleFor = value;}
			get {return ixVisibleFor;}
		}

		[Category("Appearance"),
		Description("Get/Set the main icon of the notification box."),
		DefaultValue(null)]
		public Image Icon
		{
			set {ixIcon = value;}
			get {return ixIcon;}
		}
		
		[Category("Appearance"),
		Description("Get/Set the first small icon of the notification box."),
		DefaultValue(null)]
		public Image SmallIcon1
		{
			set {ixSmallIcon1 = value;}
			get {return ixSmallIcon1;}
		}

		[Category("Appearance"),
		Description("Get/Set the first small icon of the notification box."),
		DefaultValue(null)]
		public Image SmallIcon2
		{
			set {ixSmallIcon2 = value;}
			get {return ixSmallIcon2;}
		}
		
		[Category("Behavior"),
		Description("Get/Set the notification box menu using a standard context menu."),
		DefaultValue(null)]
		public ContextMenu Menu
		{
			// Handed to each new form as its ContextMenuMe.
			set {ixMenu = value;}
			get {return ixMenu;}
		}
		#endregion "PROPERTIES"

		#region "LABEL PROPERTIES"
		[Category("Link"),
		DefaultValue(typeof(System.Drawing.Color), "Red"),
		Description("Gets or sets the color used to display an active link.")]
		public Color ActiveLinkColor 
		{ 
			set 
			{
				ixActiveLinkColor = value;
			}
			get 
			{
				return ixActiveLinkColor; 
			}
		}

		[Category("Link"),
		DefaultValue(typeof(System.Drawing.Color), ""),
		Description("Gets or sets the color used when displaying a disabled link.")]
		public Color DisabledLinkColor
		{	    
			set 
			{
				ixDisabledLinkColor = value;
			}
			get 
			{
				return ixDisabledLinkColor; 
			}
		}

		[Category("Link"),
		DefaultValue(typeof(System.Drawing.Color), "Blue"),
		Description("Gets or sets the color used when displaying a normal link.")]
		public Color LinkColor 
		{
			set
			{
				ixLinkColor = value;
			}
			get 
			{
				return ixLinkColor; 
			}
		}

		[Category("Link"),
		DefaultValue(typeof(System.Drawing.Color), "Purple"),
		Description("Gets or sets the color used when displaying a link that that has been previously visited.")]
		public Color VisitedLinkColor 
		{
			set 
			{
				ixVisitedLinkColor = value;
			}
			get 
			{
				return ixVisitedLinkColor; 
			}
		}

		[Category("Link"),
		DefaultValue(false),
		Description("Gets or sets a value indicating whether a link should be displayed as though it were visited.")]
		public bool LinkVisited 
		{
			set 
			{
				ixLinkVisited = value;
			}
			get 
			{
				return ixLinkVisited;
			}
		}

		[Category("Link"),
		DefaultValue(typeof(System.Windows.Forms.LinkArea), "0,0"),
		Description("Gets or sets the range in the text to treat as a link.")]
		public LinkArea LinkArea 
		{
			set 
			{
				ixLinkArea = value;
			}
			get 
			{
				return ixLinkArea; 
			}
		}

		[Category("Link"),
		Description("Gets or sets a value that represents the behavior of a link.")]
		public LinkBehavior LinkBehavior 
		{
			set 
			{
				ixLinkBehavior = value;
			}
			get 
			{
				return ixLinkBehavior;
			}
		}

		/// <summary>
		/// LinkBehavior has no DefaultValue attribute, so this method makes the designer write it
		/// only when it differs from SystemDefault.
		/// </summary>
		private bool ShouldSerializeLinkBehavior() 
		{
			if (ixLinkBehavior != LinkBehavior.SystemDefault)
				return true;

			return false;
		}

		[Category("Link"),
		DefaultValue(null),
		Description("Gets or sets the font of the text displayed by the notification box.")]
		public Font Font 
		{
			set 
			{
				ixFont = value;
			}
			get 
			{
				return ixFont; 
			}
		}

		[Category("Link"),
		Description("Gets or sets the color of the text.")]
		public Color ForeColor 
		{
			set 
			{
				ixForeColor = value;
			}
			get 
			{
				return ixForeColor;
			}
		}

		/// <summary>
		/// Makes the designer write ForeColor only when it differs from the constructor's
		/// SystemColors.MenuText.
		/// </summary>
		private bool ShouldSerializeForeColor() 
		{
			if (ixForeColor != SystemColors.MenuText)
				return true;

			return false;
		}

		[Category("Link"),
		DefaultValue(null),
		Description("Gets or sets the text of the notification box.")]
		public string Text 
		{
			set 
			{
				ixText = value;
			}
			get 
			{
				return ixText;
			}
		}

		[Category("Link")]
		[Description("Gets or sets the alignment of text in the label.")]
		public ContentAlignment TextAlign 
		{
			set 
			{
				ixTextAlign = value;
			}
			get 
			{
				return ixTextAlign;
			}
		}

		/// <summary>
		/// Makes the designer write TextAlign only when it differs from the constructor's
		/// MiddleCenter.
		/// </summary>
		private bool ShouldSerializeTextAlign() 
		{
			if (ixTextAlign != ContentAlignment.MiddleCenter)
				return true;

			return false;
		}
		#endregion "LABEL PROPERTIES"

		#region "EVENTS"
		/// <summary>
		/// Handlers are stored in ixEventMessageClicked, which ixNotify_EventMessageClicked invokes
		/// for clicks on any form this component has shown.
		/// </summary>
		public event LTEventHandler EventMessageClicked
		{
			add
			{
				ixEventMessageClicked += value;
			}
			remove
			{
				ixEventMessageClicked -= value;
			}
		}
		#endregion "EVENTS"

		#region "METHODS"
		/// <summary>
		/// With RememberLocation on, the remembered location is used as is. Otherwise the fallback
		/// sits 390 by 140 in from the virtual screen size, so 1920x1080 gives (1530,940). A set
		/// theme replaces that fallback, computed as in the Theme setter.
		/// </summary>
		public int Show()
		{
			if (ixRememberLocation)
				return this.Show(ixLastLocation);

			Point ixLocation = new Point(SystemInformation.VirtualScreen.Width - 390, SystemInformation.VirtualScreen.Height - 140);
			if (ixTheme != null)
			{
				if (ixTheme.Base_Location_Bottom_Right == true)
				{ 
					ixLocation.X = SystemInformation.VirtualScreen.Width + ixTheme.Base_Location.X;
					ixLocation.Y = SystemInformation.VirtualScreen.Height + ixTheme.Base_Location.Y;
				}
				else
				{
					ixLocation.X = ixTheme.Base_Location.X;
					ixLocation.Y = ixTheme.Base_Location.Y;
				}
			}

			return this.Show(ixLocation);
		}

		/// <summary>
		/// Records the position first, so a later Show() with RememberLocation reuses it even
		/// before this box closes. Each call creates a separate form.
		/// </summary>
		public int Show(Point ioPosition)
		{
			ixLastLocation = ioPosition;
			
			LTNotificationBoxForm ixNotify = new LTNotificationBoxForm();
			ixNotify.Theme = ixTheme;
			ixNotify.ContextMenuMe = Menu;
			
			// With null or empty text the label is hidden and none of the label settings are
			// copied.
			if (ixText != null && ixText.Length > 0)
			{ 
				ixNotify.LinkLabelText.ActiveLinkColor = ixActiveLinkColor;
				ixNotify.LinkLabelText.DisabledLinkColor = ixDisabledLinkColor;
				// A null Font leaves the label with its own font.
				if (ixFont != null)
					ixNotify.LinkLabelText.Font = ixFont;
				ixNotify.LinkLabelText.ForeColor = ixForeColor;
				ixNotify.LinkLabelText.LinkArea = ixLinkArea;
				ixNotify.LinkLabelText.LinkBehavior = ixLinkBehavior;
				ixNotify.LinkLabelText.LinkColor = ixLinkColor;
				ixNotify.LinkLabelText.LinkVisited = ixLinkVisited;
				ixNotify.LinkLabelText.Text = ixText;
				ixNotify.LinkLabelText.TextAlign = ixTextAlign;
				ixNotify.LinkLabelText.VisitedLinkColor = ixVisitedLinkColor;
			}
			else
			{ 
				ixNotify.LinkLabelText.Visible = false;				
			}

			// Without a theme, no background image is rendered for the form.
			if (ixTheme != null)
			{
				ixNotify.NotificationBoxImage = LTRenderEngine.DrawNotificationBox(ixTheme, ixIcon, ixSmallIcon1, ixSmallIcon2);
			}

			ixNotify.EventMessageClicked += new LTEventHandler(ixNotify_EventMessageClicked);
			// The Closed handler overwrites the remembered location, so the next Show() follows
			// where the last box was when it closed. When several boxes are open, the last one to
			// close wins.
			ixNotify.Closed += new EventHandler(ixNotify_Closed);

			// One Random for all boxes: a new one per call, seeded from the clock, would give two
			// boxes shown in quick succession the same handle.
			int ixHandle = ixRandom.Next();
			ixNotify.Show(ixVisibleFor, ioPosition, ixFade, ixHandle);

			// Random.Next returns a non-negative value below int.MaxValue, so callers can tell
			// boxes apart, though two boxes can rarely share a handle.
			return ixHandle;
		}

		/// <summary>
		/// Re-raises a form's click with that form as sender; it does nothing when no handler is
		/// subscribed.
		/// </summary>
		private void ixNotify_EventMessageClicked(object ioSender, LTEvent ioEvent)
		{
			if (ixEventMessageClicked != null)
				ixEventMessageClicked(ioSender, ioEvent);
		}

		/// <summary>
		/// Casts the sender to Form, relying on this handler being attached only to the Closed
		/// event of forms created in Show(Point).
		/// </summary>
		private void ixNotify_Closed(object ioSender, EventArgs ioEvent)
		{
			ixLastLocation.X = ((Form)ioSender).Left;
			ixLastLocation.Y = ((Form)ioSender).Top;
		}
		#endregion "METHODS"
	}
}
