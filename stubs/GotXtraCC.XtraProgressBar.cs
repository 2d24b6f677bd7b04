// Stand-in for the GotXtraCC XtraProgressBar control (not served by any registry):
// a control that draws its bar and text from BarMin, BarMax, BarValue and BarStep.
using System;
using System.Drawing;
using System.Windows.Forms;

namespace GotXtraCC
{
    public class XtraProgressBar : Control
    {
        private int barMin, barMax = 100, barValue, barStep = 1;
        private Color textBackColor = Color.Black, textBarColor = Color.Black;
        private string textBegin = "";

        public XtraProgressBar()
        {
            SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.ResizeRedraw | ControlStyles.UserPaint, true);
            ForeColor = SystemColors.Highlight;
        }

        public int BarMin { get { return barMin; } set { barMin = value; Changed(); } }
        public int BarMax { get { return barMax; } set { barMax = value; Changed(); } }
        public int BarValue { get { return barValue; } set { barValue = value; Changed(); } }
        public int BarStep { get { return barStep; } set { barStep = value; } }
        public Color TextBackColor { get { return textBackColor; } set { textBackColor = value; Invalidate(); } }
        public Color TextBarColor { get { return textBarColor; } set { textBarColor = value; Invalidate(); } }
        public string TextBegin { get { return textBegin; } set { textBegin = value ?? ""; Invalidate(); } }

        /// <summary>Moves the bar one step, forward or (reverse) back, within BarMin..BarMax.</summary>
        public void BarPerformStep(bool reverse)
        {
            BarValue = barValue + (reverse ? -barStep : barStep);
        }

        private int Percent
        {
            get { return barMax <= barMin ? 0 : (int)(100L * (barValue - barMin) / (barMax - barMin)); }
        }

        private void Changed()
        {
            barValue = Math.Max(barMin, Math.Min(Math.Max(barMin, barMax), barValue));
            if (IsHandleCreated && InvokeRequired)
                BeginInvoke((MethodInvoker)Invalidate);
            else
                Invalidate();
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            Rectangle all = ClientRectangle;
            e.Graphics.Clear(BackColor);
            Rectangle bar = new Rectangle(all.X, all.Y, all.Width * Percent / 100, all.Height);
            using (Brush b = new SolidBrush(ForeColor)) e.Graphics.FillRectangle(b, bar);
            ControlPaint.DrawBorder(e.Graphics, all, SystemColors.ControlDark, ButtonBorderStyle.Solid);
            string text = textBegin + Percent + "%";
            TextFormatFlags centred = TextFormatFlags.HorizontalCenter | TextFormatFlags.VerticalCenter;
            TextRenderer.DrawText(e.Graphics, text, Font, all, textBackColor, centred);
            e.Graphics.SetClip(bar);
            TextRenderer.DrawText(e.Graphics, text, Font, all, textBarColor == textBackColor ? BackColor : textBarColor, centred);
        }
    }
}
