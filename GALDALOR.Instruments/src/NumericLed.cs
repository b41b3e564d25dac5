// NumericLed: a value shown as seven-segment digits; LEDCountdownClock: a countdown shown the same way.
namespace GALDALOR.Instruments.NumericLed
{
    using System;
    using System.Collections.Generic;
    using System.ComponentModel;
    using System.Diagnostics;
    using System.Drawing;
    using System.Drawing.Drawing2D;
    using System.Globalization;
    using System.Windows.Forms;

    /// <summary>A number shown as seven-segment digits.</summary>
    public class NumericLed : Control
    {
        #region Fields

        // Segments a (top), b, c, d, e, f (clockwise), g (middle), as bits 0..6.
        private static readonly Dictionary<char, int> Glyphs = new Dictionary<char, int> {
            { '0', 0x3F }, { '1', 0x06 }, { '2', 0x5B }, { '3', 0x4F }, { '4', 0x66 }, { '5', 0x6D },
            { '6', 0x7D }, { '7', 0x07 }, { '8', 0x7F }, { '9', 0x6F }, { '-', 0x40 }, { ' ', 0 } };

        private double value;
        private int digits = 6, decimals = 1, segmentWidth = 3, spacing = 2;
        private bool fixedDecimal;
        private Color onColor = Color.Red, offColor = Color.FromArgb(64, 0, 0);
        private Image backPicture;
        private SmoothingMode smoothingMode;

        #endregion

        #region Constructor

        /// <summary>Creates a six-digit display showing 0.</summary>
        public NumericLed()
        {
            SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.ResizeRedraw | ControlStyles.UserPaint, true);
        }

        #endregion

        #region Public Properties

        protected override Size DefaultSize { get { return new Size(150, 50); } }

        /// <summary>The number shown.</summary>
        [Category("Appearance"), Description("The value shown.")]
        public double Value { get { return value; } set { this.value = value; Invalidate(); } }
        /// <summary>Number of digit cells; a minus sign takes one, a decimal point none.</summary>
        [Category("Appearance"), Description("The number of digits.")]
        public int Digits { get { return digits; } set { digits = Math.Max(1, value); Invalidate(); } }
        /// <summary>The number of decimal places.</summary>
        [Category("Appearance"), Description("The number of decimal places.")]
        public int Decimals { get { return decimals; } set { decimals = Math.Max(0, value); Invalidate(); } }
        /// <summary>True: always Decimals places. False: trailing zeros of the decimals are dropped.</summary>
        [Category("Appearance"), Description("Always shows all decimal places, trailing zeros included.")]
        public bool FixedDecimal { get { return fixedDecimal; } set { fixedDecimal = value; Invalidate(); } }
        /// <summary>The colour of a lit segment.</summary>
        [Category("Appearance"), Description("The 'ON' color of the segments.")]
        public Color OnColor { get { return onColor; } set { onColor = value; Invalidate(); } }
        /// <summary>The colour of an unlit segment.</summary>
        [Category("Appearance"), Description("The 'OFF' color of the segments.")]
        public Color OffColor { get { return offColor; } set { offColor = value; Invalidate(); } }
        /// <summary>The image drawn behind the digits.</summary>
        [Category("Appearance"), Description("The image object used to render the background of the control.")]
        public Image BackPicture { get { return backPicture; } set { backPicture = value; Invalidate(); } }
        /// <summary>Segment thickness in pixels.</summary>
        [Category("Appearance"), Description("The segment thickness in pixels.")]
        public int SegmentWidth { get { return segmentWidth; } set { segmentWidth = Math.Max(1, value); Invalidate(); } }
        /// <summary>Gap in pixels between digit cells and around them.</summary>
        [Category("Appearance"), Description("The gap in pixels between digits.")]
        public int Spacing { get { return spacing; } set { spacing = Math.Max(0, value); Invalidate(); } }
        /// <summary>The rendering quality.</summary>
        [Category("Appearance"), Description("The rendering quality for this control.")]
        public SmoothingMode SmoothingMode { get { return smoothingMode; } set { smoothingMode = value; Invalidate(); } }

        #endregion

        #region Formatting and painting

        /// <summary>
        /// The text shown, right-aligned in Digits cells. A value that does not fit shows a dash in
        /// every cell, as a real display shows an overflow.
        /// </summary>
        internal virtual string FormatValue()
        {
            string s = value.ToString("F" + decimals, CultureInfo.InvariantCulture);
            if (!fixedDecimal && s.Contains(".")) s = s.TrimEnd('0').TrimEnd('.');
            int cells = s.Replace(".", "").Length;
            return cells > digits ? new string('-', digits) : new string(' ', digits - cells) + s;
        }

        /// <summary>The lit segments of a character (bits as in Glyphs); unknown characters light none.</summary>
        internal static int Segments(char c)
        {
            int bits;
            return Glyphs.TryGetValue(c, out bits) ? bits : 0;
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            var g = e.Graphics;
            if (backPicture != null) g.DrawImage(backPicture, ClientRectangle);
            g.SmoothingMode = smoothingMode;

            // Cells: a character, and a mark ('.' or ':') drawn at its right.
            var chars = new List<char>();
            var marks = new List<char>();
            foreach (char c in FormatValue())
            {
                if ((c == '.' || c == ':') && chars.Count > 0) marks[chars.Count - 1] = c;
                else { chars.Add(c); marks.Add(' '); }
            }
            if (chars.Count == 0) return;

            float cellW = (Width - spacing * (chars.Count + 1f)) / chars.Count, cellH = Height - 2f * spacing;
            float t = Math.Max(1f, Math.Min(segmentWidth, Math.Min(cellW / 4, cellH / 6)));
            float glyphW = cellW - 2 * t;
            if (glyphW <= 0 || cellH <= 0) return;
            using (var on = new SolidBrush(onColor))
            using (var off = new SolidBrush(offColor))
                for (int i = 0; i < chars.Count; i++)
                {
                    float x = spacing + i * (cellW + spacing), y = spacing;
                    int bits = Segments(chars[i]);
                    float x0 = x + t / 2, x1 = x + glyphW - t / 2, y0 = y + t / 2, ym = y + cellH / 2, y1 = y + cellH - t / 2;
                    var ends = new[] {
                        new[] { x0, y0, x1, y0 }, new[] { x1, y0, x1, ym }, new[] { x1, ym, x1, y1 }, new[] { x0, y1, x1, y1 },
                        new[] { x0, ym, x0, y1 }, new[] { x0, y0, x0, ym }, new[] { x0, ym, x1, ym } };
                    for (int s = 0; s < 7; s++)
                        g.FillPolygon((bits & (1 << s)) != 0 ? on : off, Segment(ends[s][0], ends[s][1], ends[s][2], ends[s][3], t));
                    float mx = x + glyphW + t / 2;
                    if (marks[i] == ':')
                    {
                        g.FillRectangle(on, mx, y + cellH / 3 - t / 2, t, t);
                        g.FillRectangle(on, mx, y + 2 * cellH / 3 - t / 2, t, t);
                    }
                    else g.FillRectangle(marks[i] == '.' ? on : off, mx, y + cellH - t, t, t);
                }
            base.OnPaint(e);
        }

        /// <summary>A segment from (xa,ya) to (xb,yb), t thick, with pointed ends and a small gap at each.</summary>
        private static PointF[] Segment(float xa, float ya, float xb, float yb, float t)
        {
            float h = t / 2, gap = Math.Max(1f, t / 4);
            if (ya == yb)
            {
                xa += gap; xb -= gap;
                return new[] { new PointF(xa, ya), new PointF(xa + h, ya - h), new PointF(xb - h, ya - h),
                               new PointF(xb, ya), new PointF(xb - h, ya + h), new PointF(xa + h, ya + h) };
            }
            ya += gap; yb -= gap;
            return new[] { new PointF(xa, ya), new PointF(xa + h, ya + h), new PointF(xa + h, yb - h),
                           new PointF(xa, yb), new PointF(xa - h, yb - h), new PointF(xa - h, ya + h) };
        }

        #endregion
    }

    /// <summary>Counts Time down to zero while Enabled, then stops (Enabled turns false).</summary>
    public class LEDCountdownClock : NumericLed
    {
        #region Fields

        private readonly Timer timer = new Timer { Interval = 100 };
        private readonly Stopwatch watch = new Stopwatch();
        private TimeSpan time;

        #endregion

        #region Constructor, Dispose

        /// <summary>Creates a stopped clock at zero.</summary>
        public LEDCountdownClock()
        {
            timer.Tick += (s, e) => { CountDown(watch.Elapsed); watch.Restart(); };
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing) timer.Dispose();
            base.Dispose(disposing);
        }

        #endregion

        #region Public Properties

        /// <summary>The time left; negative times count as zero.</summary>
        [Category("Behavior"), Description("The time left on the clock.")]
        public TimeSpan Time { get { return time; } set { time = value < TimeSpan.Zero ? TimeSpan.Zero : value; Invalidate(); } }

        /// <summary>Runs the countdown; this hides Control.Enabled, so the display never greys out.</summary>
        [Category("Behavior"), Description("Indicates whether the clock is counting down.")]
        public new bool Enabled
        {
            get { return timer.Enabled; }
            set { watch.Restart(); timer.Enabled = value; }
        }

        #endregion

        #region Counting

        internal void CountDown(TimeSpan elapsed)
        {
            Time = time - elapsed;
            if (time == TimeSpan.Zero) Enabled = false;
        }

        /// <summary>Whole seconds, rounded up, as MM:SS (H:MM:SS from an hour up).</summary>
        internal override string FormatValue()
        {
            var t = TimeSpan.FromSeconds(Math.Ceiling(time.TotalSeconds));
            return t.TotalHours >= 1 ? string.Format("{0}:{1:00}:{2:00}", (int)t.TotalHours, t.Minutes, t.Seconds)
                                     : string.Format("{0:00}:{1:00}", t.Minutes, t.Seconds);
        }

        #endregion
    }
}
