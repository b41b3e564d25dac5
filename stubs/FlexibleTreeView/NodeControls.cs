// Stand-in for ARMSoft FlexibleTreeView, written from this program's calls: the columns and the
// node controls. Each control shows, in its column, the node's public field or property named by
// DataFieldName (Text or Image when none), and an editable one gives the in-place editor for it.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Globalization;
using System.Reflection;
using System.Windows.Forms;

namespace ARMSoft.FlexibleTreeView
{
    /// <summary>
    /// Columns only hold settings. Each node control draws into a column by reading, through
    /// reflection, the public field or, failing that, the readable property of the node named by
    /// its binding. Text controls align their text from ContentAlign. The numeric control shows
    /// DecimalPlaces fixed decimals. The combo box shows the drop-down item whose key, compared as
    /// invariant text with enums as their number, matches the value. Editable controls build a
    /// WinForms editor primed with the current value and return a result, which SetValue converts
    /// to the member's type before storing. A missing member reads as null and ignores writes.
    /// </summary>
    public class TreeColumn
    {
        public int Id { get; set; }
        public string Name { get; set; }
        public string Text { get; set; }
        public int Width { get; set; } = 50;
        public ContentAlignment TextAlign { get; set; } = ContentAlignment.MiddleLeft;
        public eColumnImageAlign ImageAlign { get; set; }
        public SortOrder SortOrder { get; set; }
        public eStringTrimming TextTrimming { get; set; }
    }

    public abstract class NodeControl
    {
        public int ColumnId { get; set; }
        public ContentAlignment ContentAlign { get; set; } = ContentAlignment.MiddleLeft;
        public bool ExcludeFromSelection { get; set; }
        public bool FillFreeSpace { get; set; }

        internal abstract int MeasureWidth(Node node, Font font, int rowHeight);
        internal abstract void Draw(Graphics g, Node node, Rectangle bounds, Font font, Color foreColor);

        internal static TextFormatFlags AlignFlags(ContentAlignment a)
        {
            TextFormatFlags f = TextFormatFlags.VerticalCenter | TextFormatFlags.SingleLine | TextFormatFlags.NoPrefix | TextFormatFlags.EndEllipsis;
            if ((a & (ContentAlignment.TopCenter | ContentAlignment.MiddleCenter | ContentAlignment.BottomCenter)) != 0) f |= TextFormatFlags.HorizontalCenter;
            if ((a & (ContentAlignment.TopRight | ContentAlignment.MiddleRight | ContentAlignment.BottomRight)) != 0) f |= TextFormatFlags.Right;
            return f;
        }
    }

    public abstract class BindableControl : NodeControl
    {
        private const BindingFlags Members = BindingFlags.Public | BindingFlags.Instance;
        public string DataFieldName { get; set; } = "";
        internal abstract string DefaultField { get; }

        private string Field { get { return string.IsNullOrEmpty(DataFieldName) ? DefaultField : DataFieldName; } }

        internal object GetValue(Node node)
        {
            FieldInfo f = node.GetType().GetField(Field, Members);
            if (f != null) return f.GetValue(node);
            PropertyInfo p = node.GetType().GetProperty(Field, Members);
            return p != null && p.CanRead ? p.GetValue(node, null) : null;
        }

        // Converts value to the member's type (enums from their number) and stores it.
        internal void SetValue(Node node, object value)
        {
            FieldInfo f = node.GetType().GetField(Field, Members);
            if (f != null) { f.SetValue(node, ConvertTo(value, f.FieldType)); return; }
            PropertyInfo p = node.GetType().GetProperty(Field, Members);
            if (p != null && p.CanWrite) p.SetValue(node, ConvertTo(value, p.PropertyType), null);
        }

        private static object ConvertTo(object value, Type type)
        {
            if (value == null || type.IsInstanceOfType(value)) return value;
            if (type.IsEnum) return Enum.ToObject(type, Convert.ToInt64(value, CultureInfo.CurrentCulture));
            return Convert.ChangeType(value, type, CultureInfo.CurrentCulture);
        }
    }

    public class NodeImage : BindableControl
    {
        internal override string DefaultField { get { return "Image"; } }

        internal override int MeasureWidth(Node node, Font font, int rowHeight)
        {
            Image img = GetValue(node) as Image;
            return img == null ? 0 : Math.Min(img.Width, rowHeight - 2) + 2;
        }

        internal override void Draw(Graphics g, Node node, Rectangle bounds, Font font, Color foreColor)
        {
            Image img = GetValue(node) as Image;
            if (img == null) return;
            int size = Math.Min(Math.Min(img.Width, img.Height), bounds.Height - 2);
            g.DrawImage(img, bounds.X + 1, bounds.Y + (bounds.Height - size) / 2, size, size);
        }
    }

    public abstract class EditableControl : BindableControl
    {
        public bool Editable { get; set; }
        public eEditStartMode EditStartMode { get; set; }
        public Keys EditHotKey { get; set; }
        public bool ApplyChangesOnLostFocus { get; set; }

        internal abstract Control CreateEditor(Node node);
        // The value to store, or null to leave the node as it is.
        internal abstract object EditorValue(Control editor);
    }

    public abstract class TextControl : EditableControl
    {
        public eStringTrimming Trimming { get; set; }
        internal override string DefaultField { get { return "Text"; } }

        internal virtual string DisplayText(Node node)
        {
            object v = GetValue(node);
            return v == null ? "" : v.ToString();
        }

        internal override int MeasureWidth(Node node, Font font, int rowHeight)
        {
            return TextRenderer.MeasureText(DisplayText(node), font).Width + 4;
        }

        internal override void Draw(Graphics g, Node node, Rectangle bounds, Font font, Color foreColor)
        {
            TextRenderer.DrawText(g, DisplayText(node), font, bounds, foreColor, AlignFlags(ContentAlign));
        }
    }

    public class NodeTextBox : TextControl
    {
        public eTextWrapMode TextWrapMode { get; set; }
        public TextFormat DisplayFormat { get; } = new TextFormat();

        internal override string DisplayText(Node node)
        {
            IFormattable v = GetValue(node) as IFormattable;
            if (v != null && !string.IsNullOrEmpty(DisplayFormat.FormatText)) return v.ToString(DisplayFormat.FormatText, null);
            return base.DisplayText(node);
        }

        internal override Control CreateEditor(Node node)
        {
            object v = GetValue(node);
            return new TextBox { Text = v == null ? "" : v.ToString(), TextAlign = HorizontalAlignment.Left };
        }

        internal override object EditorValue(Control editor) { return editor.Text; }
    }

    public class NodeComboBox : TextControl
    {
        // Items the program puts here (DBListItem) are matched to the node's value by their Key
        // property and shown by ToString; an item without Key is matched and stored as itself.
        public List<object> DropDownItems { get; } = new List<object>();

        private static object KeyOf(object item)
        {
            PropertyInfo p = item == null ? null : item.GetType().GetProperty("Key");
            return p != null ? p.GetValue(item, null) : item;
        }

        private static string Plain(object v)
        {
            return Convert.ToString(v is Enum ? Convert.ToInt64(v) : v, CultureInfo.InvariantCulture);
        }

        private object FindItem(object value)
        {
            string key = Plain(value);
            return DropDownItems.Find(item => Plain(KeyOf(item)) == key);
        }

        internal override string DisplayText(Node node)
        {
            object item = FindItem(GetValue(node));
            return item == null ? "" : Convert.ToString(item);
        }

        internal override Control CreateEditor(Node node)
        {
            ComboBox box = new ComboBox { DropDownStyle = ComboBoxStyle.DropDownList };
            box.Items.AddRange(DropDownItems.ToArray());
            box.SelectedItem = FindItem(GetValue(node));
            return box;
        }

        internal override object EditorValue(Control editor)
        {
            object item = ((ComboBox)editor).SelectedItem;
            return item == null ? null : KeyOf(item);
        }
    }

    public class NodeNumeric : TextControl
    {
        public int DecimalPlaces { get; set; }
        public decimal Minimum { get; set; }
        public decimal Maximum { get; set; } = 100;

        internal override string DisplayText(Node node)
        {
            object v = GetValue(node);
            return v == null ? "" : Convert.ToDecimal(v).ToString("F" + DecimalPlaces);
        }

        internal override Control CreateEditor(Node node)
        {
            object v = GetValue(node);
            decimal d = v == null ? Minimum : Math.Max(Minimum, Math.Min(Maximum, Convert.ToDecimal(v)));
            return new NumericUpDown { DecimalPlaces = DecimalPlaces, Minimum = Minimum, Maximum = Maximum, Value = d };
        }

        internal override object EditorValue(Control editor)
        {
            NumericUpDown box = (NumericUpDown)editor;
            decimal d;
            if (!decimal.TryParse(box.Text, out d)) d = box.Value;
            return Math.Round(Math.Max(Minimum, Math.Min(Maximum, d)), DecimalPlaces);
        }
    }
}
