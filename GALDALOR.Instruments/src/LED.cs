// LED: a custom-drawn row of lamps; Value lamps are lit, counted from index 0 (left, or bottom when vertical).
namespace GALDALOR.Instruments.LED
{
    using System;
    using System.Collections.Generic;
    using System.ComponentModel;
    using System.Drawing;
    using System.Drawing.Drawing2D;
    using System.Windows.Forms;
    using GALDALOR.Instruments.Common;

    /// <summary>A named lamp style: its on and off colours and its shape.</summary>
    public class LEDStyle
    {
        private readonly Control owner;
        private Color onColor, offColor;
        private LEDShapeStyle shapeStyle;

        internal LEDStyle(Control owner, string name, Color onColor, Color offColor, LEDShapeStyle shapeStyle)
        {
            this.owner = owner;
            Name = name;
            this.onColor = onColor;
            this.offColor = offColor;
            this.shapeStyle = shapeStyle;
        }

        internal string Name { get; private set; }

        /// <summary>Outline as x,y pairs in 0..1 of the lamp area, y pointing up.</summary>
        internal PointF[] CustomPoints { get; private set; }

        /// <summary>The colour of a lit lamp.</summary>
        public Color OnColor { get { return onColor; } set { onColor = value; Changed(); } }
        /// <summary>The colour of an unlit lamp.</summary>
        public Color OffColor { get { return offColor; } set { offColor = value; Changed(); } }
        /// <summary>The shape the lamp is drawn in.</summary>
        public LEDShapeStyle ShapeStyle { get { return shapeStyle; } set { shapeStyle = value; Changed(); } }

        /// <summary>Sets the CustomShape outline from x,y pairs in 0..1 of the lamp area.</summary>
        public void SetCustomShape(float[] points)
        {
            var list = new PointF[points.Length / 2];
            for (int i = 0; i < list.Length; i++) list[i] = new PointF(points[2 * i], points[2 * i + 1]);
            CustomPoints = list;
            Changed();
        }

        private void Changed()
        {
            if (owner != null) owner.Invalidate();
        }
    }

    /// <summary>The lamp styles of an LED control.</summary>
    public class LEDStyleCollection
    {
        private readonly Control owner;
        private readonly List<LEDStyle> styles = new List<LEDStyle>();

        internal LEDStyleCollection(Control owner) { this.owner = owner; }

        /// <summary>The style at index, in order of creation.</summary>
        public LEDStyle this[int index] { get { return styles[index]; } }

        internal int Count { get { return styles.Count; } }

        /// <summary>The image names are "[none]" in every caller: lamps are drawn in their colours.</summary>
        public void Create(string name, string onImage, string offImage, Color onColor, Color offColor, LEDShapeStyle shapeStyle)
        {
            styles.Add(new LEDStyle(owner, name, onColor, offColor, shapeStyle));
            owner.Invalidate();
        }

        internal LEDStyle Find(string name)
        {
            return styles.Find(s => s.Name == name);
        }
    }

    /// <summary>The style name of each lamp, by index.</summary>
    public class LEDItemCollection
    {
        private readonly Control owner;
        private readonly List<string> names = new List<string>();

        internal LEDItemCollection(Control owner) { this.owner = owner; }

        /// <summary>Gives the lamp at index the named style.</summary>
        public void UpdateItem(int index, string styleName)
        {
            while (names.Count <= index) names.Add(null);
            names[index] = styleName;
            owner.Invalidate();
        }

        internal string StyleName(int index)
        {
            return index < names.Count ? names[index] : null;
        }
    }

    /// <summary>A row of lamps, of which the first Value are lit.</summary>
    [DefaultEvent("Change")]
    public class LED : Control, ISupportInitialize
    {
        #region Fields

        private static readonly LEDStyle DefaultStyle = new LEDStyle(null, null, Color.Red, Color.DarkRed, LEDShapeStyle.Round);

        private int numLeds = 1, value, borderWidth;
        private DisplayOrientation orientation;
        private BevelTypeEnum borderType;
        private Color borderColor = Color.Black;
        private SmoothingMode smoothingMode;
        private bool initializing, dragging;

        #endregion

        #region Constructor

        /// <summary>Creates a single lamp with no styles.</summary>
        public LED()
        {
            SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.ResizeRedraw | ControlStyles.UserPaint, true);
            Styles = new LEDStyleCollection(this);
            LEDs = new LEDItemCollection(this);
            BackPicture = new Picture(this);
        }

        #endregion

        #region Events

        /// <summary>Raised when the mouse button is released after changing the value with the mouse.</summary>
        [Category("Action"), Description("Occurs when the mouse button is released after changing the value with the mouse.")]
        public event EventHandler Change;

        #endregion

        #region Public Properties

        protected override Size DefaultSize { get { return new Size(16, 16); } }

        /// <summary>The lamp styles.</summary>
        [Category("Appearance"), Description("The styles the lamps are drawn in.")]
        public LEDStyleCollection Styles { get; private set; }
        /// <summary>The style of each lamp.</summary>
        [Category("Appearance"), Description("The style name of each lamp.")]
        public LEDItemCollection LEDs { get; private set; }
        /// <summary>The image drawn behind the lamps.</summary>
        [Category("Appearance"), Description("The image object used to render the background of the control.")]
        public Picture BackPicture { get; private set; }
        /// <summary>The images the designers saved with the control.</summary>
        [Category("Appearance"), Description("The image collection of the control.")]
        public ImageCollection Images { get; set; }
        /// <summary>Whether the mouse changes the value.</summary>
        [Category("Behavior"), Description("Enables value changes with mouse input.")]
        public bool MouseControl { get; set; }
        /// <summary>How the mouse changes the value.</summary>
        [Category("Behavior"), Description("Normal lights the lamps up to the one clicked; Toggle switches between 0 and 1.")]
        public LEDMode Mode { get; set; }

        /// <summary>Outside BeginInit/EndInit, a new count keeps each lamp's size: the row grows or shrinks.</summary>
        [Category("Appearance"), Description("The number of lamps.")]
        public int NumLeds
        {
            get { return numLeds; }
            set
            {
                int n = Math.Max(1, value);
                if (!initializing && n != numLeds)
                {
                    if (orientation == DisplayOrientation.Horizontal) Width = Width * n / numLeds;
                    else Height = Height * n / numLeds;
                }
                numLeds = n;
                Invalidate();
            }
        }

        /// <summary>Setting the value in code raises no event; only the mouse raises Change.</summary>
        [Category("Appearance"), Description("The number of lit lamps.")]
        public int Value { get { return value; } set { this.value = value; Invalidate(); } }

        /// <summary>Whether the lamps run left to right or bottom to top.</summary>
        [Category("Appearance"), Description("The direction in which the lamps run.")]
        public DisplayOrientation Orientation { get { return orientation; } set { orientation = value; Invalidate(); } }
        /// <summary>The border's line style.</summary>
        [Category("Appearance"), Description("The line style used to render the outline of the object.")]
        public BevelTypeEnum BorderType { get { return borderType; } set { borderType = value; Invalidate(); } }
        /// <summary>The border's colour.</summary>
        [Category("Appearance"), Description("The border color.")]
        public Color BorderColor { get { return borderColor; } set { borderColor = value; Invalidate(); } }
        /// <summary>The border's width in pixels; 0 draws none.</summary>
        [Category("Appearance"), Description("The border width.")]
        public int BorderWidth { get { return borderWidth; } set { borderWidth = Math.Max(0, value); Invalidate(); } }
        /// <summary>The rendering quality.</summary>
        [Category("Appearance"), Description("The rendering quality for this control.")]
        public SmoothingMode SmoothingMode { get { return smoothingMode; } set { smoothingMode = value; Invalidate(); } }

        #endregion

        #region ISupportInitialize Members

        /// <summary>Starts initialisation: NumLeds changes leave the size alone until EndInit.</summary>
        public void BeginInit() { initializing = true; }

        /// <summary>Ends initialisation and repaints.</summary>
        public void EndInit() { initializing = false; Invalidate(); }

        #endregion

        #region Layout and painting

        internal LEDStyle StyleOf(int index)
        {
            return Styles.Find(LEDs.StyleName(index)) ?? (Styles.Count > 0 ? Styles[0] : DefaultStyle);
        }

        private Rectangle LampArea()
        {
            int inset = borderWidth + (borderType == BevelTypeEnum.Etched && borderWidth > 0 ? 1 : 0);
            var r = ClientRectangle;
            r.Inflate(-inset, -inset);
            return r;
        }

        private RectangleF Cell(Rectangle area, int index)
        {
            if (orientation == DisplayOrientation.Horizontal)
            {
                float w = area.Width / (float)numLeds;
                return new RectangleF(area.X + index * w, area.Y, w, area.Height);
            }
            float h = area.Height / (float)numLeds;
            return new RectangleF(area.X, area.Bottom - (index + 1) * h, area.Width, h);
        }

        /// <summary>The number of lamps lit when the mouse is at p: all up to and including the lamp under it.</summary>
        internal int LevelAt(Point p)
        {
            var area = LampArea();
            float along = orientation == DisplayOrientation.Horizontal
                ? (p.X - area.X) / (area.Width / (float)numLeds)
                : (area.Bottom - p.Y) / (area.Height / (float)numLeds);
            return Math.Max(0, Math.Min(numLeds, (int)Math.Floor(along) + 1));
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            var g = e.Graphics;
            if (BackPicture.Image != null) g.DrawImage(BackPicture.Image, ClientRectangle);
            g.SmoothingMode = smoothingMode;
            var area = LampArea();
            for (int i = 0; i < numLeds; i++)
            {
                var style = StyleOf(i);
                DrawLamp(g, Cell(area, i), style, i < value ? style.OnColor : style.OffColor);
            }
            if (borderWidth > 0)
            {
                float half = borderWidth / 2f;
                using (var pen = new Pen(borderColor, borderWidth))
                    g.DrawRectangle(pen, half, half, Width - borderWidth, Height - borderWidth);
                if (borderType == BevelTypeEnum.Etched)
                    using (var pen = new Pen(ControlPaint.Light(borderColor)))
                        g.DrawRectangle(pen, borderWidth, borderWidth, Width - 2 * borderWidth - 1, Height - 2 * borderWidth - 1);
            }
            base.OnPaint(e);
        }

        private static void DrawLamp(Graphics g, RectangleF cell, LEDStyle style, Color color)
        {
            float pad = Math.Max(1f, Math.Min(cell.Width, cell.Height) * 0.1f);
            var r = RectangleF.Inflate(cell, -pad, -pad);
            if (r.Width <= 0 || r.Height <= 0) return;
            float side = Math.Min(r.Width, r.Height);
            var circle = new RectangleF(r.X + (r.Width - side) / 2, r.Y + (r.Height - side) / 2, side, side);
            using (var brush = new SolidBrush(color))
            {
                switch (style.ShapeStyle)
                {
                    case LEDShapeStyle.Square:
                        g.FillRectangle(brush, r);
                        break;
                    case LEDShapeStyle.Ellipse:
                        g.FillEllipse(brush, r);
                        break;
                    case LEDShapeStyle.Circle:
                        g.FillEllipse(brush, circle);
                        break;
                    case LEDShapeStyle.LEDReduced:
                        g.FillEllipse(brush, RectangleF.Inflate(circle, -side * 0.2f, -side * 0.2f));
                        break;
                    case LEDShapeStyle.Rhomb:
                        g.FillPolygon(brush, new[] {
                            new PointF(r.X + r.Width / 2, r.Y), new PointF(r.Right, r.Y + r.Height / 2),
                            new PointF(r.X + r.Width / 2, r.Bottom), new PointF(r.X, r.Y + r.Height / 2) });
                        break;
                    case LEDShapeStyle.CustomShape:
                        if (style.CustomPoints == null || style.CustomPoints.Length < 3) { g.FillEllipse(brush, r); break; }
                        var points = Array.ConvertAll(style.CustomPoints, p => new PointF(r.X + p.X * r.Width, r.Bottom - p.Y * r.Height));
                        g.FillPolygon(brush, points);
                        break;
                    default:
                        // Round (and the unnamed value 1): a lamp shaded from a bright spot up and to the left.
                        using (var path = new GraphicsPath())
                        {
                            path.AddEllipse(circle);
                            using (var shade = new PathGradientBrush(path))
                            {
                                shade.CenterPoint = new PointF(circle.X + side * 0.35f, circle.Y + side * 0.35f);
                                shade.CenterColor = ControlPaint.Light(color);
                                shade.SurroundColors = new[] { color };
                                g.FillPath(shade, path);
                            }
                        }
                        break;
                }
            }
        }

        #endregion

        #region Mouse handling

        protected override void OnMouseDown(MouseEventArgs e)
        {
            base.OnMouseDown(e);
            if (MouseControl && e.Button == MouseButtons.Left && Mode == LEDMode.Normal)
            {
                dragging = true;
                Value = LevelAt(e.Location);
            }
        }

        protected override void OnMouseMove(MouseEventArgs e)
        {
            base.OnMouseMove(e);
            if (dragging) Value = LevelAt(e.Location);
        }

        protected override void OnMouseUp(MouseEventArgs e)
        {
            base.OnMouseUp(e);
            if (!MouseControl || e.Button != MouseButtons.Left) return;
            dragging = false;
            if (Mode == LEDMode.Toggle) Value = value == 0 ? 1 : 0;
            if (Change != null) Change(this, EventArgs.Empty);
        }

        #endregion
    }
}
