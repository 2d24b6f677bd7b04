// Stand-in for the SteepValley XP controls library (SteepValley.Windows.Forms and its ThemedControls),
// which no registry serves: only the controls and members PersonalWebmasterXP uses, drawn plainly with the theme's colours.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;
using SteepValley.Windows.Forms.ThemedControls;

namespace SteepValley.Windows.Forms
{
    /// <summary>A pane with a caption strip docked at its top.</summary>
    public class BasePane : UserControl
    {
        private readonly Label caption = new Label { Dock = DockStyle.Top, Height = 20, TextAlign = ContentAlignment.MiddleLeft, BackColor = Color.FromArgb(40, 91, 197), ForeColor = Color.White, Font = new Font("Tahoma", 8.25f, FontStyle.Bold) };

        public BasePane()
        {
            Controls.Add(caption);
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public Control CaptionControl { get { return caption; } }

        public string CaptionText { get { return caption.Text; } set { caption.Text = value; } }
    }

    public class XPOutlookPane : BasePane { }

    /// <summary>A link label with an icon at its left (Mono's LinkLabel draws text only when aligned left).</summary>
    public class XPLinkedLabelIcon : LinkLabel
    {
        private Icon icon;

        public XPLinkedLabelIcon()
        {
            ImageAlign = ContentAlignment.MiddleLeft;
        }

        public Icon Icon
        {
            get { return icon; }
            set { icon = value; Image = value == null ? null : new Bitmap(value.ToBitmap(), 16, 16); }
        }
    }

    /// <summary>A text box in a themed frame; key presses of the inner box are raised as its own.</summary>
    [DefaultEvent("TextChanged")]
    public class XPTextBox : UserControl
    {
        private readonly TextBox box = new TextBox { Dock = DockStyle.Fill, BorderStyle = BorderStyle.FixedSingle };

        public XPTextBox()
        {
            Controls.Add(box);
            Height = box.PreferredHeight;
            box.KeyPress += (s, e) => OnKeyPress(e);
            box.TextChanged += (s, e) => OnTextChanged(e);
        }

        [Browsable(true), Bindable(true), DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
        public override string Text { get { return box.Text; } set { box.Text = value; } }

        public int MaxLength { get { return box.MaxLength; } set { box.MaxLength = value; } }

        public char PasswordChar { get { return box.PasswordChar; } set { box.PasswordChar = value; } }
    }

    /// <summary>A label drawn on the themed background.</summary>
    public class XPLabel : UserControl
    {
        private readonly Label label = new Label { Dock = DockStyle.Fill, BackColor = Color.Transparent };

        public XPLabel()
        {
            Controls.Add(label);
        }

        [Browsable(true), DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
        public override string Text { get { return label.Text; } set { label.Text = value; } }

        public ContentAlignment TextAlign { get { return label.TextAlign; } set { label.TextAlign = value; } }

        public FlatStyle FlatStyle { get { return label.FlatStyle; } set { label.FlatStyle = value; } }
    }

    public enum ExtendedView { LargeIcon = View.LargeIcon, Details = View.Details, SmallIcon = View.SmallIcon, List = View.List }

    public class XPListView : ListView
    {
        public new ExtendedView View { get { return (ExtendedView)base.View; } set { base.View = (View)value; } }
    }

    public class XPListViewItem : ListViewItem { }
}

namespace SteepValley.Windows.Forms.ThemedControls
{
    public enum ThemeStyle
    {
        NormalColor, HomeStead, Metallic, Unthemed, Arctic, ArcticOrange, Flamingo, MediaPlayer, ExplorerBar,
        SilverGrayGreen, SilverGrayMauve, SilverGrayRed, Blue, Green, Purple, Silver
    }

    public interface IThemed
    {
        ThemeStyle Theme { get; set; }
    }

    /// <summary>The base colour of each theme; the controls derive their shades from it.</summary>
    internal static class ThemeColors
    {
        private static readonly Color[] bases =
        {
            Color.FromArgb(40, 91, 197), Color.FromArgb(120, 140, 70), Color.FromArgb(130, 135, 155), SystemColors.ControlDark,
            Color.FromArgb(95, 160, 215), Color.FromArgb(225, 125, 40), Color.FromArgb(215, 90, 140), Color.FromArgb(60, 70, 100),
            Color.FromArgb(50, 100, 200), Color.FromArgb(110, 150, 110), Color.FromArgb(150, 115, 140), Color.FromArgb(170, 90, 90),
            Color.FromArgb(30, 80, 180), Color.FromArgb(50, 140, 60), Color.FromArgb(110, 70, 160), Color.FromArgb(150, 150, 160)
        };

        public static Color Base(ThemeStyle theme) { return bases[(int)theme]; }

        public static Color Mix(Color color, Color with, double share)
        {
            return Color.FromArgb((int)(color.R + (with.R - color.R) * share), (int)(color.G + (with.G - color.G) * share), (int)(color.B + (with.B - color.B) * share));
        }
    }

    /// <summary>Keeps track of a control for theme changes.</summary>
    public class ThemeListener
    {
        /// <summary>
        /// Only stores the control here and watches nothing, unlike the library's ThemeListener,
        /// which follows Windows theme changes.
        /// </summary>
        public ThemeListener(Control control) { Control = control; }

        public Control Control { get; private set; }
    }

    public class TaskPanelFormat
    {
        public Color TopColor { get; set; }
        public Color BottomColor { get; set; }
    }

    /// <summary>The panel behind the task boxes, painted as a vertical gradient.</summary>
    public class XPTaskPanel : Panel, IThemed
    {
        private readonly TaskPanelFormat format = new TaskPanelFormat();
        private ThemeStyle theme;

        public XPTaskPanel()
        {
            SetStyle(ControlStyles.ResizeRedraw | ControlStyles.OptimizedDoubleBuffer, true);
            Theme = ThemeStyle.NormalColor;
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public TaskPanelFormat ThemeFormat { get { return format; } }

        public ThemeStyle Theme
        {
            get { return theme; }
            set
            {
                theme = value;
                format.BottomColor = ThemeColors.Base(value);
                format.TopColor = ThemeColors.Mix(format.BottomColor, Color.White, 0.3);
                Invalidate(true);
            }
        }

        protected override void OnPaintBackground(PaintEventArgs e)
        {
            if (ClientRectangle.Width == 0 || ClientRectangle.Height == 0) return;
            using (Brush b = new LinearGradientBrush(ClientRectangle, format.TopColor, format.BottomColor, 90f))
                e.Graphics.FillRectangle(b, ClientRectangle);
        }
    }

    public class TaskBoxFormat
    {
        public Color BodyColor { get; set; }
        public Color BodyTextColor { get; set; }
        public Color BorderColor { get; set; }
        public Color HeaderTextColor { get; set; }
        public Color HeaderTextHighlightColor { get; set; }
        public Color LeftHeaderColor { get; set; }
        public Color RightHeaderColor { get; set; }
        public Font BodyFont { get; set; }
        public Font HeaderFont { get; set; }
        public Bitmap ChevronDown { get; set; }
        public Bitmap ChevronDownHighlight { get; set; }
        public Bitmap ChevronUp { get; set; }
        public Bitmap ChevronUpHighlight { get; set; }
    }

    /// <summary>A box with a header that a click expands or collapses; its children form the body.</summary>
    public class XPTaskBox : Panel, IThemed
    {
        public const int HeaderHeight = 25;
        /// <summary>
        /// The chevron bitmaps start null, and Theme never sets them, so OnPaint draws no chevron
        /// until a caller assigns one. The library's task box draws its own chevrons without them
        /// being assigned.
        /// </summary>
        private readonly TaskBoxFormat format = new TaskBoxFormat { BodyFont = new Font("Tahoma", 8f), HeaderFont = new Font("Tahoma", 8f, FontStyle.Bold) };
        private ThemeStyle theme;
        private bool expanded = true, hover;
        private int expandedHeight;
        private string headerText;
        private Icon icon;

        public event EventHandler Expanded;

        public XPTaskBox()
        {
            SetStyle(ControlStyles.ResizeRedraw | ControlStyles.OptimizedDoubleBuffer | ControlStyles.SupportsTransparentBackColor, true);
            Theme = ThemeStyle.NormalColor;
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public TaskBoxFormat ThemeFormat { get { return format; } }

        public string HeaderText { get { return headerText; } set { headerText = value; Invalidate(); } }

        public Icon Icon { get { return icon; } set { icon = value; Invalidate(); } }

        public bool IsExpanded { get { return expanded; } }

        protected virtual bool Special { get { return false; } }

        public ThemeStyle Theme
        {
            get { return theme; }
            set
            {
                theme = value;
                Color b = ThemeColors.Base(value);
                format.LeftHeaderColor = Special ? b : Color.White;
                format.RightHeaderColor = Special ? ThemeColors.Mix(b, Color.White, 0.3) : ThemeColors.Mix(b, Color.White, 0.75);
                format.HeaderTextColor = Special ? Color.White : ThemeColors.Mix(b, Color.Black, 0.1);
                format.HeaderTextHighlightColor = Special ? ThemeColors.Mix(b, Color.White, 0.7) : ThemeColors.Mix(b, Color.White, 0.3);
                format.BodyColor = ThemeColors.Mix(b, Color.White, 0.8);
                format.BodyTextColor = ThemeColors.Mix(b, Color.Black, 0.1);
                format.BorderColor = Color.White;
                Invalidate();
            }
        }

        public void Expand()
        {
            if (expanded) return;
            expanded = true;
            Height = expandedHeight;
            Invalidate();
            if (Expanded != null) Expanded(this, EventArgs.Empty);
        }

        public void Collapse()
        {
            if (!expanded) return;
            expandedHeight = Height;
            expanded = false;
            Height = HeaderHeight;
            Invalidate();
        }

        protected override void OnMouseClick(MouseEventArgs e)
        {
            base.OnMouseClick(e);
            if (e.Y >= HeaderHeight) return;
            if (expanded) Collapse(); else Expand();
        }

        protected override void OnMouseMove(MouseEventArgs e)
        {
            base.OnMouseMove(e);
            if (hover != e.Y < HeaderHeight) { hover = !hover; Invalidate(new Rectangle(0, 0, Width, HeaderHeight)); }
        }

        protected override void OnMouseLeave(EventArgs e)
        {
            base.OnMouseLeave(e);
            hover = false;
            Invalidate();
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            Graphics g = e.Graphics;
            Rectangle header = new Rectangle(0, 0, Width, HeaderHeight);
            if (Width <= 0) return;
            using (Brush b = new LinearGradientBrush(header, format.LeftHeaderColor, format.RightHeaderColor, 0f)) g.FillRectangle(b, header);
            if (expanded && Height > HeaderHeight)
            {
                Rectangle body = new Rectangle(0, HeaderHeight, Width - 1, Height - HeaderHeight - 1);
                using (Brush b = new SolidBrush(format.BodyColor)) g.FillRectangle(b, body);
                using (Pen p = new Pen(format.BorderColor)) g.DrawRectangle(p, body);
            }
            int x = 6;
            if (icon != null) { g.DrawIcon(icon, new Rectangle(2, 2, 21, 21)); x = 26; }
            Bitmap chevron = expanded ? (hover ? format.ChevronUpHighlight : format.ChevronUp) : (hover ? format.ChevronDownHighlight : format.ChevronDown);
            if (chevron != null) g.DrawImage(chevron, Width - chevron.Width - 4, (HeaderHeight - chevron.Height) / 2);
            TextRenderer.DrawText(g, headerText ?? "", format.HeaderFont, new Rectangle(x, 0, Width - x - 24, HeaderHeight),
                hover ? format.HeaderTextHighlightColor : format.HeaderTextColor, TextFormatFlags.VerticalCenter | TextFormatFlags.EndEllipsis);
        }
    }

    /// <summary>A task box whose header is drawn in the theme's strong colour.</summary>
    public class XPTaskBoxSpecial : XPTaskBox
    {
        protected override bool Special { get { return true; } }
    }
}
