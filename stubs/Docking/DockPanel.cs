// Stand-in for WeifenLuo.WinFormsUI.Docking (DockPanelSuite), written from this program's calls.
// A DockPanel holds four side areas (with splitters) around a document area; each area is a tab strip
// showing one DockContent at a time. AutoHide states sit docked at their side. Layout round-trips as XML.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;
using System.Xml.Linq;

namespace WeifenLuo.WinFormsUI.Docking
{
    public enum DockState { Unknown, DockTopAutoHide, DockLeftAutoHide, DockBottomAutoHide, DockRightAutoHide, Document, DockTop, DockLeft, DockBottom, DockRight, Hidden }

    public delegate DockContent DeserializeDockContent(string persistString);

    public class DockPanel : Panel
    {
        // Area 0 is the document area, then top, right, bottom, left.
        static readonly DockStyle[] Sides = { DockStyle.Fill, DockStyle.Top, DockStyle.Right, DockStyle.Bottom, DockStyle.Left };
        static readonly string[] PortionNames = { null, "Top", "Right", "Bottom", "Left" };
        readonly TabControl[] panes = new TabControl[5];
        readonly Splitter[] splitters = new Splitter[5];
        readonly double[] portions = { 0, 0.25, 0.25, 0.25, 0.25 };
        readonly List<DockContent> contents = new List<DockContent>();
        DockContent active;

        public DockPanel()
        {
            // Controls dock in reverse order of adding: top and bottom span the full width.
            foreach (int i in new[] { 0, 4, 2, 3, 1 })
            {
                var tc = new TabControl { Dock = Sides[i], Visible = false, DrawMode = TabDrawMode.OwnerDrawFixed, Alignment = i == 0 ? TabAlignment.Top : TabAlignment.Bottom };
                tc.DrawItem += DrawTab;
                tc.SelectedIndexChanged += (s, e) => { if (tc.SelectedTab != null) active = (DockContent)tc.SelectedTab.Tag; };
                panes[i] = tc;
                if (i > 0)
                {
                    splitters[i] = new Splitter { Dock = Sides[i], Visible = false };
                    splitters[i].SplitterMoved += (s, e) => portions[i] = (double)Extent(tc, i) / Extent(this, i);
                    Controls.Add(splitters[i]);
                }
                Controls.Add(tc);
            }
        }

        public DockPanelSkin Skin { get; set; }
        public Color DockBackColor { get => BackColor; set => BackColor = value; }
        public DockContent ActiveContent => active;

        public DockContent ActiveAutoHideContent
        {
            get => active != null && active.DockState >= DockState.DockTopAutoHide && active.DockState <= DockState.DockRightAutoHide ? active : null;
            set => value?.Activate();
        }

        public double DockTopPortion { get => portions[1]; set { portions[1] = value; ApplySizes(); } }
        public double DockRightPortion { get => portions[2]; set { portions[2] = value; ApplySizes(); } }

        static int Extent(Control c, int area) => area % 2 == 1 ? c.Height : c.Width;

        void ApplySizes()
        {
            for (int i = 1; i < 5; i++)
            {
                int px = (int)(portions[i] > 1 ? portions[i] : portions[i] * Extent(this, i));
                if (i % 2 == 1) panes[i].Height = px; else panes[i].Width = px;
            }
        }

        protected override void OnResize(EventArgs e)
        {
            base.OnResize(e);
            ApplySizes();
        }

        static int AreaOf(DockState s)
        {
            switch (s)
            {
                case DockState.DockTop: case DockState.DockTopAutoHide: return 1;
                case DockState.DockRight: case DockState.DockRightAutoHide: return 2;
                case DockState.DockBottom: case DockState.DockBottomAutoHide: return 3;
                case DockState.DockLeft: case DockState.DockLeftAutoHide: return 4;
                default: return 0;
            }
        }

        internal void Place(DockContent c, DockState s)
        {
            if (!contents.Contains(c)) contents.Add(c);
            var tc = s == DockState.Hidden ? null : panes[AreaOf(s)];
            if (c.Page.Parent != tc)
            {
                (c.Page.Parent as TabControl)?.TabPages.Remove(c.Page);
                tc?.TabPages.Add(c.Page);
            }
            c.state = s;
            if (tc == null)
            {
                c.Visible = false;
                if (active == c) active = null;
            }
            else
            {
                c.lastShown = s;
                c.Visible = true;
                tc.SelectedTab = c.Page;
                active = c;
            }
            for (int i = 0; i < 5; i++)
            {
                panes[i].Visible = panes[i].TabCount > 0;
                if (i > 0) splitters[i].Visible = panes[i].Visible;
            }
        }

        internal void SelectContent(DockContent c)
        {
            ((TabControl)c.Page.Parent).SelectedTab = c.Page;
            active = c;
        }

        internal void SetActive(DockContent c) => active = c;

        void DrawTab(object sender, DrawItemEventArgs e)
        {
            var tc = (TabControl)sender;
            var strip = tc == panes[0] ? Skin?.DockPaneStripSkin?.DocumentGradient : Skin?.DockPaneStripSkin?.ToolWindowGradient;
            var g = e.Index == tc.SelectedIndex ? strip?.ActiveTabGradient : strip?.InactiveTabGradient;
            if (g != null && e.Bounds.Width > 0 && e.Bounds.Height > 0)
                using (var b = new LinearGradientBrush(e.Bounds, g.StartColor, g.EndColor, g.LinearGradientMode))
                    e.Graphics.FillRectangle(b, e.Bounds);
            TextRenderer.DrawText(e.Graphics, tc.TabPages[e.Index].Text, Font, e.Bounds, g?.TextColor ?? SystemColors.ControlText);
        }

        public void SaveAsXml(string fileName)
        {
            var root = new XElement("DockPanel");
            for (int i = 1; i < 5; i++) root.SetAttributeValue(PortionNames[i] + "Portion", portions[i]);
            foreach (var c in contents)
            {
                var tc = c.Page.Parent as TabControl;
                root.Add(new XElement("Content",
                    new XAttribute("PersistString", c.PersistString),
                    new XAttribute("DockState", c.DockState),
                    new XAttribute("LastShown", c.lastShown),
                    new XAttribute("Selected", tc != null && tc.SelectedTab == c.Page),
                    new XAttribute("Active", c == active)));
            }
            root.Save(fileName);
        }

        public void LoadFromXml(string fileName, DeserializeDockContent deserializeContent)
        {
            var root = XElement.Load(fileName);
            for (int i = 1; i < 5; i++) portions[i] = (double?)root.Attribute(PortionNames[i] + "Portion") ?? portions[i];
            ApplySizes();
            var selected = new List<DockContent>();
            DockContent act = null;
            foreach (var e in root.Elements("Content"))
            {
                var c = deserializeContent((string)e.Attribute("PersistString"));
                if (c == null) continue;
                c.Show(this, (DockState)Enum.Parse(typeof(DockState), (string)e.Attribute("DockState")));
                c.lastShown = (DockState)Enum.Parse(typeof(DockState), (string)e.Attribute("LastShown"));
                if ((bool)e.Attribute("Selected")) selected.Add(c);
                if ((bool)e.Attribute("Active")) act = c;
            }
            foreach (var c in selected) SelectContent(c);
            act?.Activate();
        }
    }
}
