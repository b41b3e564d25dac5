// Stand-in for WeifenLuo.WinFormsUI.Docking.DockContent, written from this program's calls: a Form that,
// once shown in a DockPanel, lives borderless in a tab of the area for its DockState.
using System.Windows.Forms;

namespace WeifenLuo.WinFormsUI.Docking
{
    public class DockContent : Form
    {
        internal DockState state, lastShown;
        TabPage page;

        public DockPanel DockPanel { get; private set; }

        internal TabPage Page
        {
            get
            {
                if (page == null)
                {
                    TopLevel = false;
                    FormBorderStyle = FormBorderStyle.None;
                    Dock = DockStyle.Fill;
                    page = new TabPage(Text) { AutoScroll = true, Tag = this };
                    page.Controls.Add(this);
                    TextChanged += (s, e) => page.Text = Text;
                    Enter += (s, e) => DockPanel?.SetActive(this);
                }
                return page;
            }
        }

        internal string PersistString => GetPersistString();

        protected virtual string GetPersistString() => GetType().ToString();

        public DockState DockState
        {
            get => state;
            set
            {
                if (DockPanel != null) DockPanel.Place(this, value);
                else if ((state = value) == DockState.Hidden) base.Hide();
            }
        }

        public void Show(DockPanel dockPanel, DockState dockState)
        {
            DockPanel = dockPanel;
            dockPanel.Place(this, dockState);
        }

        // Shows the content again where it last was; outside a DockPanel it is a plain form.
        public new void Show()
        {
            if (DockPanel == null) base.Show();
            else DockPanel.Place(this, lastShown == DockState.Unknown ? DockState.Document : lastShown);
        }

        public new void Hide() => DockState = DockState.Hidden;

        public new void Activate()
        {
            if (DockPanel == null || state == DockState.Hidden) base.Activate();
            else DockPanel.SelectContent(this);
        }
    }
}
