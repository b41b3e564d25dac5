// Stand-in for LBSoft.IndustrialCtrls.Knobs.LBKnob, written from this program's calls: a round knob
// turned with the mouse (drag or wheel) between MinValue and MaxValue in StepValue steps.
using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;

namespace LBSoft.IndustrialCtrls.Knobs
{
    /// <summary>
    /// The knob clamps its value to MinValue..MaxValue, reclamping when either bound changes. It
    /// paints the value's fraction of the range onto a 270-degree arc from 135 degrees. A left
    /// press or drag turns the pointer's angle into whole steps from MinValue, and the wheel adds
    /// one StepValue. Every change goes through the Value setter, which raises the event only on a
    /// real change.
    /// </summary>
    public class LBKnobEventArgs : EventArgs { }

    public class LBKnobRenderer
    {
        // The scale runs clockwise through 270 degrees, from bottom left (MinValue) to bottom right.
        public virtual void Draw(Graphics g, LBKnob knob)
        {
            g.SmoothingMode = SmoothingMode.AntiAlias;
            float d = Math.Min(knob.Width, knob.Height) - 2, r = d / 2;
            var c = new PointF(knob.Width / 2f, knob.Height / 2f);
            using (var pen = new Pen(knob.ScaleColor, 2))
                g.DrawArc(pen, c.X - r, c.Y - r, d, d, 135, 270);
            float kr = r * 0.8f;
            var rect = new RectangleF(c.X - kr, c.Y - kr, 2 * kr, 2 * kr);
            using (var b = new LinearGradientBrush(rect, ControlPaint.Light(knob.KnobColor), ControlPaint.Dark(knob.KnobColor), 45f))
                g.FillEllipse(b, rect);
            float a = (float)((135 + 270 * knob.Fraction) * Math.PI / 180), ir = Math.Max(kr - knob.IndicatorOffset, 0), dot = Math.Max(kr / 5, 2);
            var ind = knob.Enabled ? knob.IndicatorColor : SystemColors.GrayText;
            using (var b = new SolidBrush(ind))
                g.FillEllipse(b, c.X + ir * (float)Math.Cos(a) - dot, c.Y + ir * (float)Math.Sin(a) - dot, 2 * dot, 2 * dot);
        }
    }

    public class LBKnob : Control
    {
        public enum KnobStyle { Circular }

        static readonly LBKnobRenderer DefaultRenderer = new LBKnobRenderer();
        float value, minValue, maxValue = 100, stepValue = 1;
        Color knobColor = Color.Black, scaleColor = Color.Green, indicatorColor = Color.Red;
        float indicatorOffset = 10;

        public LBKnob()
        {
            SetStyle(ControlStyles.SupportsTransparentBackColor | ControlStyles.OptimizedDoubleBuffer | ControlStyles.AllPaintingInWmPaint | ControlStyles.ResizeRedraw | ControlStyles.UserPaint, true);
        }

        public event EventHandler<LBKnobEventArgs> KnobChangeValue;

        public float MinValue { get => minValue; set { minValue = value; Value = this.value; Invalidate(); } }
        public float MaxValue { get => maxValue; set { maxValue = value; Value = this.value; Invalidate(); } }
        public float StepValue { get => stepValue; set => stepValue = value; }
        public Color KnobColor { get => knobColor; set { knobColor = value; Invalidate(); } }
        public Color ScaleColor { get => scaleColor; set { scaleColor = value; Invalidate(); } }
        public Color IndicatorColor { get => indicatorColor; set { indicatorColor = value; Invalidate(); } }
        public float IndicatorOffset { get => indicatorOffset; set { indicatorOffset = value; Invalidate(); } }
        public LBKnobRenderer Renderer { get; set; }
        public KnobStyle Style { get; set; }

        // The event is raised only when the value really changes.
        public float Value
        {
            get => value;
            set
            {
                float v = Math.Max(minValue, Math.Min(maxValue, value));
                if (v == this.value) return;
                this.value = v;
                Invalidate();
                KnobChangeValue?.Invoke(this, new LBKnobEventArgs());
            }
        }

        internal float Fraction => maxValue > minValue ? (value - minValue) / (maxValue - minValue) : 0;

        protected override void OnPaint(PaintEventArgs e) => (Renderer ?? DefaultRenderer).Draw(e.Graphics, this);

        protected override void OnEnabledChanged(EventArgs e)
        {
            base.OnEnabledChanged(e);
            Invalidate();
        }

        void Turn(Point p)
        {
            double a = Math.Atan2(p.Y - Height / 2.0, p.X - Width / 2.0) * 180 / Math.PI;
            double rel = (a - 135 + 720) % 360;
            if (rel > 270) rel = rel > 315 ? 0 : 270;
            double steps = Math.Round(rel / 270 * (maxValue - minValue) / stepValue);
            Value = (float)(minValue + steps * stepValue);
        }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            base.OnMouseDown(e);
            Focus();
            if (e.Button == MouseButtons.Left) Turn(e.Location);
        }

        protected override void OnMouseMove(MouseEventArgs e)
        {
            base.OnMouseMove(e);
            if (e.Button == MouseButtons.Left) Turn(e.Location);
        }

        protected override void OnMouseWheel(MouseEventArgs e)
        {
            base.OnMouseWheel(e);
            Value += Math.Sign(e.Delta) * stepValue;
        }
    }
}
