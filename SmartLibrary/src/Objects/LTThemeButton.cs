/*
 * Holds the data of a button theme as kept in the serialized themes store. LTButtonState carries
 * the four colours of one state, and LTThemeButton carries five such states together with size
 * limits, an outline path and drawing quality settings. Category and Description attributes group
 * and describe them in a property grid. LTRenderEngine.DrawButton fills each face with a vertical
 * gradient from Top_Color to Bottom_Color and draws a one-pixel Border_Color rectangle. It writes
 * the text in Text_Color unless the button supplies its own colour.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Text;

using SmartLibrary.Collections;

namespace SmartLibrary.Objects
{
  /// <summary>
  /// The look of a button in one state: a vertical gradient, a border and the text colour.
  /// </summary>
  [Serializable()]
  [TypeConverter(typeof(ExpandableObjectConverter))]
  public class LTButtonState
  {
    /// <summary>
    /// Field types here and below must be ones LTThemesBinder accepts (Color, the listed drawing
    /// enums, SmartLibrary types); any other type makes reading a project's themes file fail, and
    /// the shared store is then left empty.
    /// </summary>
    private Color ixTop_Color;
    private Color ixBottom_Color;
    private Color ixBorder_Color;
    private Color ixText_Color;

    /// <summary>
    /// Argument order is top, bottom, border, text, as the defaults in LTThemeButton pass them.
    /// </summary>
    public LTButtonState(Color ioTop, Color ioBottom, Color ioBorder, Color ioText)
    {
      ixTop_Color = ioTop;
      ixBottom_Color = ioBottom;
      ixBorder_Color = ioBorder;
      ixText_Color = ioText;
    }

    [Description("Get / set the colour at the top of the button face.")]
    public Color Top_Color
    {
      get { return this.ixTop_Color; }
      set { this.ixTop_Color = value; }
    }

    [Description("Get / set the colour at the bottom of the button face.")]
    public Color Bottom_Color
    {
      get { return this.ixBottom_Color; }
      set { this.ixBottom_Color = value; }
    }

    [Description("Get / set the border colour.")]
    public Color Border_Color
    {
      get { return this.ixBorder_Color; }
      set { this.ixBorder_Color = value; }
    }

    [Description("Get / set the text colour, used when the button sets no colour of its own for this state.")]
    public Color Text_Color
    {
      get { return this.ixText_Color; }
      set { this.ixText_Color = value; }
    }

    /// <summary>
    /// Shows the two gradient ends in the grid; Color.White with FromArgb(214, 208, 197) gives
    /// "White / ffd6d0c5".
    /// </summary>
    public override string ToString()
    {
      return ixTop_Color.Name + " / " + ixBottom_Color.Name;
    }
  }

  /// <summary>
  /// Theme data for LTButtonExtender: the five state looks, size limits, an optional outline path
  /// given against Base_Width x Base_Height, and the drawing quality settings.
  /// </summary>
  [Serializable()]
  public class LTThemeButton : LTObject, Interfaces.LTIThemeType
  {
    /// <summary>
    /// Defaults for a new theme. DrawButton builds faces 0 to 4 from Normal, Hover, Selected,
    /// Clicked and Disabled in that order.
    /// </summary>
    private LTButtonState ixNormal = new LTButtonState(Color.White, Color.FromArgb(214, 208, 197), Color.FromArgb(0, 60, 116), Color.Black);
    private LTButtonState ixHover = new LTButtonState(Color.White, Color.FromArgb(236, 233, 216), Color.FromArgb(248, 179, 48), Color.Black);
    private LTButtonState ixSelected = new LTButtonState(Color.White, Color.FromArgb(214, 208, 197), Color.FromArgb(105, 130, 238), Color.Black);
    private LTButtonState ixClicked = new LTButtonState(Color.FromArgb(209, 204, 193), Color.FromArgb(240, 240, 234), Color.FromArgb(0, 60, 116), Color.Black);
    /// <summary>
    /// Top and bottom are equal, so the disabled gradient is flat, with greyer text and border.
    /// </summary>
    private LTButtonState ixDisabled = new LTButtonState(Color.FromArgb(245, 244, 234), Color.FromArgb(245, 244, 234), Color.FromArgb(201, 199, 186), Color.FromArgb(161, 161, 146));

    /// <summary>
    /// Zero, the default, means no limit; the preview takes the larger of Minimum_Width and 90 for
    /// its sample width.
    /// </summary>
    private int ixMaximum_Width;
    private int ixMinimum_Width;
    private int ixMaximum_Height;
    private int ixMinimum_Height;
    private int ixBase_Width;
    private int ixBase_Height;
    /// <summary>
    /// Created here and exposed read-only, so callers add to or clear this collection rather than
    /// replace it; empty means a plain rectangle outline.
    /// </summary>
    private LTObjectCollection ixPath = new LTObjectCollection();
    private FillMode ixPath_FillMode = FillMode.Alternate;
    /// <summary>
    /// DrawButton applies SmoothingMode and TextRenderingHint to each face's Graphics before
    /// painting.
    /// </summary>
    private SmoothingMode ixSmoothingMode = SmoothingMode.AntiAlias;
    private TextRenderingHint ixTextRenderingHint = TextRenderingHint.AntiAlias;
    private CompositingQuality ixCompositingQuality = CompositingQuality.HighQuality;
    private InterpolationMode ixInterpolationMode = InterpolationMode.HighQualityBicubic;

    /// <summary>
    /// LTThemeConverter lists this theme's name only when the edited object is a Button, by testing
    /// IsInstanceOfType against this type; Browsable(false) keeps it out of the grid.
    /// </summary>
    [Browsable(false)]
    public Type Designed_For
    {
      get { return typeof(System.Windows.Forms.Button); }
    }

    /// <summary>
    /// Categories carry number prefixes so the grid's alphabetical sort shows them in this order.
    /// </summary>
    [Category("2: States")]
    [Description("Get / set the look of the button in its normal state.")]
    public LTButtonState Normal { get { return ixNormal; } set { ixNormal = value; } }

    [Category("2: States")]
    [Description("Get / set the look of the button when the mouse is over it.")]
    public LTButtonState Hover { get { return ixHover; } set { ixHover = value; } }

    [Category("2: States")]
    [Description("Get / set the look of the button when it has the focus.")]
    public LTButtonState Selected { get { return ixSelected; } set { ixSelected = value; } }

    [Category("2: States")]
    [Description("Get / set the look of the button while it is pressed.")]
    public LTButtonState Clicked { get { return ixClicked; } set { ixClicked = value; } }

    [Category("2: States")]
    [Description("Get / set the look of the button when it is disabled.")]
    public LTButtonState Disabled { get { return ixDisabled; } set { ixDisabled = value; } }

    [Category("3: Dimension")]
    [Description("Get / set the largest width of a themed button in pixels (0: no limit).")]
    public int Maximum_Width { get { return ixMaximum_Width; } set { ixMaximum_Width = value; } }

    [Category("3: Dimension")]
    [Description("Get / set the smallest width of a themed button in pixels (0: no limit).")]
    public int Minimum_Width { get { return ixMinimum_Width; } set { ixMinimum_Width = value; } }

    [Category("3: Dimension")]
    [Description("Get / set the largest height of a themed button in pixels (0: no limit).")]
    public int Maximum_Height { get { return ixMaximum_Height; } set { ixMaximum_Height = value; } }

    [Category("3: Dimension")]
    [Description("Get / set the smallest height of a themed button in pixels (0: no limit).")]
    public int Minimum_Height { get { return ixMinimum_Height; } set { ixMinimum_Height = value; } }

    [Category("4: Shape")]
    [Description("Get / set the width the path coordinates are given against.")]
    public int Base_Width { get { return ixBase_Width; } set { ixBase_Width = value; } }

    [Category("4: Shape")]
    [Description("Get / set the height the path coordinates are given against.")]
    public int Base_Height { get { return ixBase_Height; } set { ixBase_Height = value; } }

    [Category("4: Shape")]
    [Description("Get the lines, arcs and ellipses that outline the button (empty: a rectangle).")]
    public LTObjectCollection Path { get { return ixPath; } }

    [Category("4: Shape")]
    [Description("Get / set how the outline path is filled.")]
    public FillMode Path_FillMode { get { return ixPath_FillMode; } set { ixPath_FillMode = value; } }

    [Category("5: Quality")]
    public SmoothingMode SmoothingMode { get { return ixSmoothingMode; } set { ixSmoothingMode = value; } }

    [Category("5: Quality")]
    public TextRenderingHint TextRenderingHint { get { return ixTextRenderingHint; } set { ixTextRenderingHint = value; } }

    [Category("5: Quality")]
    public CompositingQuality CompositingQuality { get { return ixCompositingQuality; } set { ixCompositingQuality = value; } }

    [Category("5: Quality")]
    public InterpolationMode InterpolationMode { get { return ixInterpolationMode; } set { ixInterpolationMode = value; } }
  }
}
