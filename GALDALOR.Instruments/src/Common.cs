// Shared types of the instrument controls: enums, the image collection, and the gauge parts.
namespace GALDALOR.Instruments.Common
{
    using System;
    using System.Collections.Generic;
    using System.ComponentModel;
    using System.Drawing;
    using System.Windows.Forms;

    #region Enumerations

    // Value 1 has no name: the start-light designers pass it as a number; it draws like Round.
    /// <summary>The shape a lamp of an LED control is drawn in.</summary>
    public enum LEDShapeStyle : byte { Round = 0, Circle = 2, Ellipse, Square, Rhomb, LEDReduced, CustomShape }

    // Normal: a click or drag lights the lamps up to the one under the mouse. Toggle: a click flips 0/1.
    /// <summary>How mouse input changes the value of an LED control.</summary>
    public enum LEDMode { Normal, Toggle }

    /// <summary>The direction in which a row of lamps runs.</summary>
    public enum DisplayOrientation { Horizontal, Vertical }

    /// <summary>The line style of a control's border.</summary>
    public enum BevelTypeEnum { None, Etched }

    /// <summary>Whether tick labels show the tick value or an item of a text list.</summary>
    public enum LabelType { Numeric, DiscreteText }

    /// <summary>The shape a gauge needle is drawn in.</summary>
    public enum NeedleStyle { Rectangle, Wedge }

    #endregion

    #region Image collection and picture

    /// <summary>The saved form of an image collection, as the designers keep it in a .resx.</summary>
    [Serializable]
    public class XMLDataType
    {
        /// <summary>The saved collection, as XML text.</summary>
        public string Xml;
    }

    /// <summary>A component holding the saved images of a control.</summary>
    public class ImageCollection : Component
    {
        /// <summary>The saved form of the collection.</summary>
        [Category("Data"), Description("The saved form of the image collection.")]
        public XMLDataType DataStream { get; set; }
    }

    /// <summary>A background image holder; changing the image repaints the owner.</summary>
    public class Picture
    {
        private readonly Control owner;
        private Image image;

        internal Picture(Control owner) { this.owner = owner; }

        /// <summary>The image drawn behind the control's contents.</summary>
        public Image Image
        {
            get { return image; }
            set { image = value; owner.Invalidate(); }
        }
    }

    /// <summary>Implemented by controls that set the range of the FlashTrackBar editing their properties.</summary>
    public interface IFlashTrackInfo
    {
        /// <summary>Sets the bar's range for the property named by context.</summary>
        void Configure(string context, FlashTrackBar bar);
    }

    #endregion

    #region Gauge parts

    /// <summary>
    /// Gauge coordinates: the origin is the gauge centre, Y points up, and one unit is
    /// min(width, height) / 2.5 pixels. Angles are compass degrees: 0 is up, clockwise.
    /// </summary>
    public class Position
    {
        private float x, y;
        internal GaugeItem Item;

        /// <summary>The horizontal coordinate, in gauge units.</summary>
        public float X { get { return x; } set { x = value; if (Item != null) Item.Changed(); } }
        /// <summary>The vertical coordinate, in gauge units, Y pointing up.</summary>
        public float Y { get { return y; } set { y = value; if (Item != null) Item.Changed(); } }
    }

    /// <summary>A part drawn by a gauge; the gauge sets Owner when it paints, so changes repaint it.</summary>
    public abstract class GaugeItem
    {
        internal Control Owner;

        internal void Changed()
        {
            if (Owner != null) Owner.Invalidate();
        }
    }

    /// <summary>A text drawn on a gauge, centred on its position.</summary>
    public class Caption : GaugeItem
    {
        private string text = "";
        private Font font = Control.DefaultFont;
        private Color color = Color.Black;

        /// <summary>Creates a caption at the gauge centre.</summary>
        public Caption() { Position = new Position { Item = this }; }

        /// <summary>The centre of the text, in gauge coordinates.</summary>
        public Position Position { get; private set; }
        /// <summary>Extra space between lines, as a fraction of the line height.</summary>
        public float MultilineSpacing { get; set; }
        /// <summary>The text; a line break starts a new line.</summary>
        public string Text { get { return text; } set { text = value ?? ""; Changed(); } }
        /// <summary>The font of the text.</summary>
        public Font Font { get { return font; } set { font = value; Changed(); } }
        /// <summary>The colour of the text.</summary>
        public Color Color { get { return color; } set { color = value; Changed(); } }
    }

    /// <summary>A coloured band between two radii, from StartValue to StopValue of its scale.</summary>
    public class Annular : GaugeItem
    {
        private Color backColor = Color.Black;
        private float innerRadius = 1f;
        private float outerRadius = 1.1f;
        private double stopValue = 10;

        /// <summary>The colour of the band.</summary>
        public Color BackColor { get { return backColor; } set { backColor = value; } }
        /// <summary>The inner radius, in gauge units.</summary>
        public float InnerRadius { get { return innerRadius; } set { innerRadius = value; } }
        /// <summary>The outer radius, in gauge units.</summary>
        public float OuterRadius { get { return outerRadius; } set { outerRadius = value; } }
        /// <summary>The scale value where the band starts.</summary>
        public double StartValue { get; set; }
        /// <summary>The scale value where the band stops.</summary>
        public double StopValue { get { return stopValue; } set { stopValue = value; } }
    }

    /// <summary>Tick marks every Delta from StartValue to StopValue, with optional labels.</summary>
    public class AngularTick : Annular
    {
        private float delta = 1f;
        private float width = 0.05f;
        private Font font = Control.DefaultFont;
        private Color labelColor = Color.Black;
        private bool labelVisible = true;
        private float labelRadius = 0.8f;
        private string textLabel = "";

        /// <summary>The scale step between ticks.</summary>
        public float Delta { get { return delta; } set { delta = value; } }
        /// <summary>The thickness of a tick, in gauge units.</summary>
        public float Width { get { return width; } set { width = value; } }
        /// <summary>The font of the labels.</summary>
        public Font Font { get { return font; } set { font = value; } }
        /// <summary>The colour of the labels.</summary>
        public Color LabelColor { get { return labelColor; } set { labelColor = value; } }
        /// <summary>Whether the ticks are labelled.</summary>
        public bool LabelVisible { get { return labelVisible; } set { labelVisible = value; } }
        /// <summary>The radius the labels are centred on, in gauge units.</summary>
        public float LabelRadius { get { return labelRadius; } set { labelRadius = value; } }
        /// <summary>Whether labels show the value or an item of TextLabel.</summary>
        public LabelType LabelType { get; set; }
        /// <summary>The comma-separated label texts for DiscreteText labels.</summary>
        public string TextLabel { get { return textLabel; } set { textLabel = value; } }

        /// <summary>The tick values; a small tolerance keeps the last one despite float steps.</summary>
        internal List<double> Values()
        {
            var values = new List<double>();
            if (Delta <= 0) return values;
            for (int i = 0; StartValue + i * Delta <= StopValue + Delta * 1e-6; i++)
                values.Add(StartValue + i * Delta);
            return values;
        }

        /// <summary>Numeric labels show the value; DiscreteText labels take the i-th item of TextLabel.</summary>
        internal string Label(int index, double value)
        {
            if (LabelType == LabelType.Numeric) return value.ToString("0.##");
            string[] items = TextLabel.Split(',');
            return index < items.Length ? items[index].Trim() : "";
        }
    }

    #endregion
}
