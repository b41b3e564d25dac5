// Shared types of the instrument controls: enums, the image collection, and the gauge parts.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace GALDALOR.Instruments.Common
{
    // Value 1 has no name: the start-light designers pass it as a number; it draws like Round.
    public enum LEDShapeStyle : byte { Round = 0, Circle = 2, Ellipse, Square, Rhomb, LEDReduced, CustomShape }

    // Normal: a click or drag lights the lamps up to the one under the mouse. Toggle: a click flips 0/1.
    public enum LEDMode { Normal, Toggle }

    public enum DisplayOrientation { Horizontal, Vertical }

    public enum BevelTypeEnum { None, Etched }

    public enum LabelType { Numeric, DiscreteText }

    public enum NeedleStyle { Rectangle, Wedge }

    /// <summary>The saved form of an image collection, as the designers keep it in a .resx.</summary>
    [Serializable]
    public class XMLDataType
    {
        public string Xml;
    }

    public class ImageCollection : Component
    {
        public XMLDataType DataStream { get; set; }
    }

    /// <summary>A background image holder; changing the image repaints the owner.</summary>
    public class Picture
    {
        private readonly Control owner;
        private Image image;

        internal Picture(Control owner) { this.owner = owner; }

        public Image Image
        {
            get { return image; }
            set { image = value; owner.Invalidate(); }
        }
    }

    public interface IFlashTrackInfo
    {
        void Configure(string context, FlashTrackBar bar);
    }

    /// <summary>
    /// Gauge coordinates: the origin is the gauge centre, Y points up, and one unit is
    /// min(width, height) / 2.5 pixels. Angles are compass degrees: 0 is up, clockwise.
    /// </summary>
    public class Position
    {
        private float x, y;
        internal GaugeItem Item;

        public float X { get { return x; } set { x = value; Item?.Changed(); } }
        public float Y { get { return y; } set { y = value; Item?.Changed(); } }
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

    public class Caption : GaugeItem
    {
        private string text = "";
        private Font font = Control.DefaultFont;
        private Color color = Color.Black;

        public Caption() { Position = new Position { Item = this }; }

        public Position Position { get; private set; }
        public float MultilineSpacing { get; set; }
        public string Text { get { return text; } set { text = value ?? ""; Changed(); } }
        public Font Font { get { return font; } set { font = value; Changed(); } }
        public Color Color { get { return color; } set { color = value; Changed(); } }
    }

    /// <summary>A coloured band between two radii, from StartValue to StopValue of its scale.</summary>
    public class Annular : GaugeItem
    {
        public Color BackColor { get; set; } = Color.Black;
        public float InnerRadius { get; set; } = 1f;
        public float OuterRadius { get; set; } = 1.1f;
        public double StartValue { get; set; }
        public double StopValue { get; set; } = 10;
    }

    /// <summary>Tick marks every Delta from StartValue to StopValue, with optional labels.</summary>
    public class AngularTick : Annular
    {
        public float Delta { get; set; } = 1f;
        public float Width { get; set; } = 0.05f;
        public Font Font { get; set; } = Control.DefaultFont;
        public Color LabelColor { get; set; } = Color.Black;
        public bool LabelVisible { get; set; } = true;
        public float LabelRadius { get; set; } = 0.8f;
        public LabelType LabelType { get; set; }
        public string TextLabel { get; set; } = "";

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
}
