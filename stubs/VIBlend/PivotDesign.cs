// Stand-in for VIBlend's pivot design panel, written from this program's calls (frmAnalytics):
// shows the bound grid's fields and its pivot rows, columns and values areas.
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

namespace VIBlend.WinForms.DataGridView
{
    public class PivotDesignPanelLocalization { }

    public class vDataGridViewPivotDesign : Control
    {
        private vDataGridView grid;
        private Orientation orientation;

        public vDataGridViewPivotDesign()
        {
            SetStyle(ControlStyles.ResizeRedraw | ControlStyles.OptimizedDoubleBuffer, true);
        }

        public PivotDesignPanelLocalization Localization { get; set; }
        public VIBlend.Utilities.VIBLEND_THEME VIBlendTheme { get; set; }
        public Orientation AreasOrientation { get => orientation; set { orientation = value; Invalidate(); } }

        public vDataGridView DataGridView
        {
            get => grid;
            set
            {
                if (grid != null) grid.BindingComplete -= GridBound;
                grid = value;
                if (grid != null) grid.BindingComplete += GridBound;
                Invalidate();
            }
        }

        private void GridBound(object sender, System.EventArgs e) => Invalidate();

        /// <summary>
        /// Only paints the captions of the four field lists; unlike VIBlend's design panel, users
        /// cannot drag fields between areas here, and Localization and the theme are ignored.
        /// </summary>
        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            if (grid == null) return;
            var areas = new[] {
                ("Fields", grid.BoundFields.AsEnumerable()), ("Rows", grid.BoundPivotRows),
                ("Columns", grid.BoundPivotColumns), ("Values", grid.BoundPivotValues) };
            int line = Font.Height + 2, w = orientation == Orientation.Vertical ? Width : Width / areas.Length;
            int h = orientation == Orientation.Vertical ? Height / areas.Length : Height;
            using (var bold = new Font(Font, FontStyle.Bold))
                for (int k = 0; k < areas.Length; k++)
                {
                    var box = orientation == Orientation.Vertical ? new Rectangle(0, k * h, w - 1, h - 2) : new Rectangle(k * w, 0, w - 2, h - 1);
                    e.Graphics.DrawRectangle(SystemPens.ControlDark, box);
                    e.Graphics.DrawString(areas[k].Item1, bold, SystemBrushes.ControlText, box.X + 4, box.Y + 2);
                    int y = box.Y + 2 + line;
                    foreach (var f in areas[k].Item2)
                    {
                        if (y + line > box.Bottom) break;
                        e.Graphics.DrawString(f.Text, Font, SystemBrushes.ControlText, box.X + 12, y);
                        y += line;
                    }
                }
        }
    }
}
