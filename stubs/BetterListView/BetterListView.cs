// Stand-in for ComponentOwl.BetterListView, written from this program's calls: a WinForms ListView in
// tile view with keyed items, an ImageList for the tiles and a selection-changed event.
using System;
using System.ComponentModel;
using System.Windows.Forms;

namespace ComponentOwl.BetterListView
{
    public enum BetterListViewView { Tile }

    public class BetterListViewItem : ListViewItem { }

    public class BetterListViewItemSelectionChangedEventArgs : EventArgs { }

    public class BetterListViewItemCollection
    {
        readonly ListView.ListViewItemCollection items;
        internal BetterListViewItemCollection(ListView.ListViewItemCollection items) => this.items = items;

        public BetterListViewItem this[string key] => items[key] as BetterListViewItem;

        public BetterListViewItem Add(string key, string text, string imageKey)
        {
            var item = new BetterListViewItem { Name = key, Text = text, ImageKey = imageKey };
            items.Add(item);
            return item;
        }

        public void Remove(BetterListViewItem item) => items.Remove(item);
        public void Clear() => items.Clear();
    }

    public class BetterListViewSelectedItemCollection
    {
        readonly ListView.SelectedListViewItemCollection items;
        internal BetterListViewSelectedItemCollection(ListView.SelectedListViewItemCollection items) => this.items = items;

        public int Count => items.Count;
        public BetterListViewItem this[int index] => (BetterListViewItem)items[index];
    }

    public class BetterListView : ListView, ISupportInitialize
    {
        public BetterListView()
        {
            Items = new BetterListViewItemCollection(base.Items);
            SelectedItems = new BetterListViewSelectedItemCollection(base.SelectedItems);
        }

        public new BetterListViewItemCollection Items { get; }
        public new BetterListViewSelectedItemCollection SelectedItems { get; }
        public ImageList ImageList { get => LargeImageList; set => LargeImageList = value; }

        /// <summary>
        /// The getter always gives Tile and the setter ignores its value and sets the WinForms view
        /// to Tile, unlike the library, where View switches among several views.
        /// </summary>
        public new BetterListViewView View
        {
            get => BetterListViewView.Tile;
            set => base.View = System.Windows.Forms.View.Tile;
        }

        public new event EventHandler<BetterListViewItemSelectionChangedEventArgs> ItemSelectionChanged;

        protected override void OnItemSelectionChanged(ListViewItemSelectionChangedEventArgs e)
        {
            base.OnItemSelectionChanged(e);
            ItemSelectionChanged?.Invoke(this, new BetterListViewItemSelectionChangedEventArgs());
        }

        public void BeginInit() => BeginUpdate();
        public void EndInit() => EndUpdate();
    }
}
