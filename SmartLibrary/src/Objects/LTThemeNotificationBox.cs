/*
 * Holds the settings that shape a notification box as one serializable theme object: its size, an
 * anchor point and which screen corner the point is measured from, images for the close and menu
 * buttons in normal and hover states, a background and four edge images each with its own wrap
 * mode, button visibility, and positions for the buttons, icons and text area. Every property is a
 * plain get/set over a private field, so setting one raises no event and checks nothing.
 * Designed_For links the theme to the LTNotificationBox type, and Clone yields a copy whose layout
 * values can change independently.
 */
using System;
using System.ComponentModel;
using System.Drawing;

namespace SmartLibrary.Objects
{

  #region Serialized class

  /// <summary>
  /// Runtime serialization writes every private field below, images included, so any field added
  /// later must also be of a serializable type or serializing the theme fails.
  /// </summary>
  [Serializable()]
  public class LTThemeNotificationBox : LTObject, Interfaces.LTIThemeType
  {

    #region Private memebers

    /// <summary>
    /// Width and height start at 0, and any int, negative values included, is stored as given.
    /// </summary>
    private int ixWidth;
    private int ixHeight;
    /// <summary>
    /// Starts at (0,0); this class only stores the point and does no screen arithmetic with it.
    /// </summary>
    private Point ixBase_Location;
    /// <summary>
    /// Starts false, which by the Base_Location_Bottom_Right Description means measuring from the
    /// screen's upper left corner (0, 0).
    /// </summary>
    private bool ixBase_Location_Bottom_Right;

    /// <summary>
    /// Any of these images may be null, since no setter here checks its value.
    /// </summary>
    private Image ixClose_Button_Normal;
    private Image ixClose_Button_Hover;
    private Image ixMenu_Button_Normal;
    private Image ixMenu_Button_Hover;

    private Image ixBackground;
    /// <summary>
    /// Each WrapMode field starts at 0, which is WrapMode.Tile, so background and edge images are
    /// set to tile until another mode is chosen.
    /// </summary>
    private System.Drawing.Drawing2D.WrapMode ixBackground_WrapMode;

    private Image ixLeft_Corner;
    private System.Drawing.Drawing2D.WrapMode ixLeft_Corner_WrapMode;
    private Image ixRight_Corner;
    private System.Drawing.Drawing2D.WrapMode ixRight_Corner_WrapMode;
    private Image ixTop_Corner;
    private System.Drawing.Drawing2D.WrapMode ixTop_Corner_WrapMode;
    private Image ixBottom_Corner;
    private System.Drawing.Drawing2D.WrapMode ixBottom_Corner_WrapMode;


    /// <summary>
    /// Both buttons start hidden because bool fields default to false.
    /// </summary>
    private bool ixMenu_Button_Visible;
    private bool ixClose_Button_Visible;

    private Point ixClose_Button_Location;
    private Point ixMenu_Button_Location;

    private Point ixIcon_Location;
    private Point ixSmallIcon1_Location;
    private Point ixSmallIcon2_Location;

    /// <summary>
    /// Starts as Rectangle.Empty, a 0 by 0 area at (0,0).
    /// </summary>
    private Rectangle ixText_Label_Display_Area;

    #endregion

    #region Props

    #region LTThemeAttributes

    /// <summary>
    /// Hidden from the property grid because it is a fixed fact about the theme rather than a
    /// setting; it always returns the LTNotificationBox type.
    /// </summary>
    [Browsable(false)]
    public Type Designed_For
    {
      get { return typeof(SmartLibrary.LTNotificationBox); }
    }
    #endregion

    #region Dimensions

    /// <summary>
    /// The number prefixes in the Category names order the groups in the property grid, which sorts
    /// categories by name, so "2: Dimension" appears before "3: Appearance".
    /// </summary>
    [Category("2: Dimension")]
    [Description("Get / set the notification box width in pixels.")]
    public int Width
    {
      get { return this.ixWidth; }
      set { this.ixWidth = value; }
    }

    [Category("2: Dimension")]
    [Description("Get / set the notification box height in pixels.")]
    public int Height
    {
      get { return this.ixHeight; }
      set { this.ixHeight = value; }
    }


    /// <summary>
    /// Only stores the point; by its Description, a value of (10, 20) on a 1920 by 1080 screen with
    /// Base_Location_Bottom_Right true gives a base of (1910, 1060).
    /// </summary>
    [Category("2: Dimension")]
    [Description("Get/Set the base location of the notification box according to the right bottom cornet of the screen, the base location is the bottom cornet + (- the entered value).")]
    public Point Base_Location
    {
      get { return this.ixBase_Location; }
      set { this.ixBase_Location = value; }
    }

    [Category("2: Dimension")]
    [Description("If true the base location is calculated according the bottom right cornet of  the screen, if false the calculation is according the left upper corner (0, 0).")]
    public bool Base_Location_Bottom_Right
    {
      get { return this.ixBase_Location_Bottom_Right; }
      set { this.ixBase_Location_Bottom_Right = value; }
    }



    #endregion

    #region Appearance

    /// <summary>
    /// The button size rule in the Description is not enforced here; the image is only stored.
    /// </summary>
    [Category("3: Appearance")]
    [Description("Get / set the close button image. (The size of the button will be equal to the size of the image)")]
    public Image Close_Button_Normal
    {
      get { return this.ixClose_Button_Normal; }
      set { this.ixClose_Button_Normal = value; }
    }

    [Category("3: Appearance")]
    [Description("Get / set the close button image when the mouse if over the button. (The size of the button will be equal to the size of the image)")]
    public Image Close_Button_Hover
    {
      get { return this.ixClose_Button_Hover; }
      set { this.ixClose_Button_Hover = value; }
    }

    [Category("3: Appearance")]
    [Description("Get / set the menu button image. (The size of the button will be equal to the size of the image)")]
    public Image Menu_Button_Normal
    {
      get { return this.ixMenu_Button_Normal; }
      set { this.ixMenu_Button_Normal = value; }
    }

    [Category("3: Appearance")]
    [Description("Get / set the menu button image when the mouse is over the button. (The size of the button will be equal to the size of the image)")]
    public Image Menu_Button_Hover
    {
      get { return this.ixMenu_Button_Hover; }
      set { this.ixMenu_Button_Hover = value; }
    }




    /// <summary>
    /// The wrap mode for this image is stored separately in Background_WrapMode, and the same
    /// image-plus-mode pairing holds for each corner below.
    /// </summary>
    [Category("3: Appearance")]
    [Description("Get/set the notification box’s background image.")]
    public Image Background
    {
      get { return this.ixBackground; }
      set { this.ixBackground = value; }
    }

    [Category("3: Appearance")]
    [Description("Get/set the wrap mode for the notification box’s background image.")]
    public System.Drawing.Drawing2D.WrapMode Background_WrapMode
    {
      get { return this.ixBackground_WrapMode; }
      set { this.ixBackground_WrapMode = value; }
    }



    [Category("3: Appearance")]
    [Description("Get/set the notification box’s left corner image.")]
    public Image Left_Corner
    {
      get { return this.ixLeft_Corner; }
      set { this.ixLeft_Corner = value; }
    }

    [Category("3: Appearance")]
    [Description("Get/set the wrap mode for the notification box’s left corner image.")]
    public System.Drawing.Drawing2D.WrapMode Left_Corner_WrapMode
    {
      get { return this.ixLeft_Corner_WrapMode; }
      set { this.ixLeft_Corner_WrapMode = value; }
    }

    [Category("3: Appearance")]
    [Description("Get/set the notification box’s right corner image.")]
    public Image Right_Corner
    {
      get { return this.ixRight_Corner; }
      set { this.ixRight_Corner = value; }
    }

    [Category("3: Appearance")]
    [Description("Get/set the wrap mode for the notification box’s right corner image.")]
    public System.Drawing.Drawing2D.WrapMode Right_Corner_WrapMode
    {
      get { return this.ixRight_Corner_WrapMode; }
      set { this.ixRight_Corner_WrapMode = value; }
    }

    [Category("3: Appearance")]
    [Description("Get/set the notification box’s top corner image.")]
    public Image Top_Corner
    {
      get { return this.ixTop_Corner; }
      set { this.ixTop_Corner = value; }
    }

    [Category("3: Appearance")]
    [Description("Get/set the wrap mode for the notification box’s top corner image.")]
    public System.Drawing.Drawing2D.WrapMode Top_Corner_WrapMode
    {
      get { return this.ixTop_Corner_WrapMode; }
      set { this.ixTop_Corner_WrapMode = value; }
    }

    [Category("3: Appearance")]
    [Description("Get/set the notification box’s bottom corner image.")]
    public Image Bottom_Corner
    {
      get { return this.ixBottom_Corner; }
      set { this.ixBottom_Corner = value; }
    }

    [Category("3: Appearance")]
    [Description("Get/set the wrap mode for the notification box’s bottom corner image.")]
    public System.Drawing.Drawing2D.WrapMode Bottom_Corner_WrapMode
    {
      get { return this.ixBottom_Corner_WrapMode; }
      set { this.ixBottom_Corner_WrapMode = value; }
    }



    /// <summary>
    /// Visibility is kept apart from the button images, so a button can be hidden while its images
    /// stay set.
    /// </summary>
    [Category("3: Appearance")]
    [Description("Show or hide the menu button of the notification box.")]
    public bool Menu_Button_Visible
    {
      get { return this.ixMenu_Button_Visible; }
      set { this.ixMenu_Button_Visible = value; }
    }

    [Category("3: Appearance")]
    [Description("Show or hide the close button of the notification box.")]
    public bool Close_Button_Visible
    {
      get { return this.ixClose_Button_Visible; }
      set { this.ixClose_Button_Visible = value; }
    }

    /// <summary>
    /// These positions are grouped under "2: Dimension" in the grid even though they sit in the
    /// Appearance region, because only the Category attribute decides the grid group.
    /// </summary>
    [Category("2: Dimension")]
    [Description("The location of the close button in the notification box.")]
    public Point Close_Button_Location
    {
      get { return this.ixClose_Button_Location; }
      set { this.ixClose_Button_Location = value; }
    }

    [Category("2: Dimension")]
    [Description("The location of the menu button in the notification box.")]
    public Point Menu_Button_Location
    {
      get { return this.ixMenu_Button_Location; }
      set { this.ixMenu_Button_Location = value; }
    }

    [Category("2: Dimension")]
    [Description("The location of the main icon in the notification box.")]
    public Point Icon_Location
    {
      get { return this.ixIcon_Location; }
      set { this.ixIcon_Location = value; }
    }

    [Category("2: Dimension")]
    [Description("The location of the small icon 1 in the notification box.")]
    public Point SmallIcon1_Location
    {
      get { return this.ixSmallIcon1_Location; }
      set { this.ixSmallIcon1_Location = value; }
    }

    [Category("2: Dimension")]
    [Description("The location of the small icon 2 in the notification box.")]
    public Point SmallIcon2_Location
    {
      get { return this.ixSmallIcon2_Location; }
      set { this.ixSmallIcon2_Location = value; }
    }

    /// <summary>
    /// Unlike the icon positions, the text label gets a full rectangle, so both its origin and its
    /// size come from the theme.
    /// </summary>
    [Category("2: Dimension")]
    [Description("The display area of the text label in the notification box.")]
    public Rectangle Text_Label_Display_Area
    {
      get { return this.ixText_Label_Display_Area; }
      set { this.ixText_Label_Display_Area = value; }
    }
    #endregion

    #endregion

    /// <summary>
    /// A copy of the whole theme, of the same type; the images are shared, since the theme never
    /// changes or disposes them.
    /// </summary>
    public override object Clone()
    {
      // MemberwiseClone copies the ints, bools, Points, the Rectangle and the WrapModes by value,
      // so changing a size or location on the copy leaves the original unchanged; the result is
      // typed object, so callers must cast it back.
      return this.MemberwiseClone();
    }

  }
  #endregion

}
