// Stand-in for DevComponents DotNetBar: the items (buttons, labels, tiles, separators...) that item containers hold.
using System;
using System.Collections.ObjectModel;
using System.Drawing;
using System.Windows.Forms;

namespace DevComponents.DotNetBar
{
    /// <summary>The items of a control or of an item; when it changes, the control that shows them shows them again.</summary>
    public class SubItemsCollection : Collection<BaseItem>
    {
        private readonly Control ownerControl;
        private readonly BaseItem parentItem;
        public SubItemsCollection() { }
        internal SubItemsCollection(Control owner) { ownerControl = owner; }
        internal SubItemsCollection(BaseItem parent) { parentItem = parent; }

        public void AddRange(BaseItem[] items) { foreach (var item in items) Add(item); }

        protected override void InsertItem(int index, BaseItem item) { Adopt(item); base.InsertItem(index, item); Refresh(); }
        protected override void RemoveItem(int index) { base.RemoveItem(index); Refresh(); }
        protected override void SetItem(int index, BaseItem item) { Adopt(item); base.SetItem(index, item); Refresh(); }
        protected override void ClearItems() { base.ClearItems(); Refresh(); }

        private void Adopt(BaseItem item) { item.OwnerControl = ownerControl; item.Parent = parentItem; }

        private void Refresh()
        {
            var owner = ownerControl ?? parentItem?.Owner;
            if (owner is ItemPanel panel) panel.Refill();
            else if (owner is ListBoxAdv list) list.Refill();
        }
    }

    public class BaseItem : System.ComponentModel.Component
    {
        private string text = "";
        private bool visible = true, enabled = true;
        /// <summary>The WinForms control that shows this item, once an item panel has made it.</summary>
        internal Control View;

        public BaseItem() { SubItems = new SubItemsCollection(this); }

        public event EventHandler Click;
        public string Name { get; set; } = "";
        public string Text { get { return text; } set { text = value ?? ""; if (View != null) View.Text = DisplayText; } }
        public bool Visible { get { return visible; } set { visible = value; if (View != null) View.Visible = value; } }
        public bool Enabled { get { return enabled; } set { enabled = value; if (View != null) View.Enabled = value; } }
        public bool GlobalItem { get; set; }
        /// <summary>
        /// Only menu items made by CreateMenuItem show this text. Views from CreateControl get no
        /// tooltip, unlike DotNetBar items, which show it on hover.
        /// </summary>
        public string Tooltip { get; set; } = "";
        public Cursor Cursor { get; set; }
        public eItemAlignment ItemAlignment { get; set; }
        public SubItemsCollection SubItems { get; }

        internal Control OwnerControl { get; set; }
        internal BaseItem Parent { get; set; }
        /// <summary>The control whose Items hold this item, directly or through its parent items.</summary>
        internal Control Owner { get { return OwnerControl ?? Parent?.Owner; } }

        protected virtual string DisplayText { get { return Text; } }

        public void RaiseClick() { if (Enabled) OnClick(EventArgs.Empty); }
        protected virtual void OnClick(EventArgs e) { Click?.Invoke(this, e); }

        internal Control MakeView()
        {
            View = CreateControl();
            View.Visible = Visible;
            View.Enabled = Enabled;
            if (Cursor != null) View.Cursor = Cursor;
            return View;
        }

        /// <summary>Makes the WinForms control that shows this item inside an item panel.</summary>
        protected virtual Control CreateControl()
        {
            var button = new Button { Text = DisplayText, AutoSize = true };
            button.Click += (s, e) => RaiseClick();
            return button;
        }

        internal ToolStripMenuItem CreateMenuItem()
        {
            var menuItem = new ToolStripMenuItem(Text) { Enabled = Enabled, ToolTipText = Tooltip };
            menuItem.Click += (s, e) => RaiseClick();
            return menuItem;
        }

        public override string ToString() { return Text; }
    }

    public class ButtonItem : BaseItem
    {
    }

    public class LabelItem : BaseItem
    {
        public StringAlignment TextAlignment { get; set; }

        /// <summary>
        /// TextAlignment is not read, so the label always sits middle-left. DotNetBar's LabelItem
        /// aligns its text by it.
        /// </summary>
        protected override Control CreateControl()
        {
            var label = new Label { Text = Text, AutoSize = true, TextAlign = ContentAlignment.MiddleLeft };
            label.Click += (s, e) => RaiseClick();
            return label;
        }
    }

    public class CircularProgressItem : BaseItem
    {
        public int Diameter { get; set; }
        public bool IsRunning { get; set; }
        public Color ProgressColor { get; set; }

        /// <summary>
        /// This is a marquee bar that keeps moving, and IsRunning and ProgressColor are never read.
        /// DotNetBar's circular progress animates only while IsRunning is true and draws in
        /// ProgressColor.
        /// </summary>
        protected override Control CreateControl()
        {
            return new ProgressBar { Style = ProgressBarStyle.Marquee, Width = Math.Max(16, Diameter), Height = Math.Max(16, Diameter) };
        }
    }

    public class ItemContainer : BaseItem
    {
        public bool MultiLine { get; set; }
        public ElementStyle BackgroundStyle { get; } = new ElementStyle();
        public ElementStyle TitleStyle { get; } = new ElementStyle();

        protected override Control CreateControl()
        {
            var flow = new FlowLayoutPanel { AutoSize = true, WrapContents = MultiLine };
            foreach (BaseItem item in SubItems)
                flow.Controls.Add(item.MakeView());
            return flow;
        }
    }

    public class Separator : BaseItem
    {
        public Size FixedSize { get; set; }
        public ItemPadding Padding { get; } = new ItemPadding();
        public eDesignMarkerOrientation SeparatorOrientation { get; set; }

        protected override Control CreateControl()
        {
            return new Label { AutoSize = false, Width = Math.Max(2, FixedSize.Width), Height = Math.Max(2, FixedSize.Height) };
        }
    }

    /// <summary>Item padding whose sides the designer sets one by one.</summary>
    public class ItemPadding
    {
        public int Left { get; set; }
        public int Right { get; set; }
        public int Top { get; set; }
        public int Bottom { get; set; }
    }

    public class ListBoxItem : BaseItem
    {
        public CheckState CheckState { get; set; }
    }

    public class SuperTabItem : BaseItem
    {
    }
}

namespace DevComponents.DotNetBar.Metro
{
    public class MetroTileItem : BaseItem
    {
        public Color SymbolColor { get; set; }
        public eMetroTileColor TileColor { get; set; }
        public Size TileSize { get; set; } = new Size(150, 80);
        public ElementStyle TileStyle { get; } = new ElementStyle();
        public string TitleText { get; set; } = "";
        public ContentAlignment TitleTextAlignment { get; set; }
        protected override string DisplayText { get { return string.IsNullOrEmpty(TitleText) ? Text : Text + Environment.NewLine + TitleText; } }

        /// <summary>
        /// TitleText is joined below Text on one flat button, and TitleTextAlignment, TileColor and
        /// SymbolColor are not read. A DotNetBar tile draws its title separately at
        /// TitleTextAlignment and colours itself from TileColor.
        /// </summary>
        protected override Control CreateControl()
        {
            var tile = new Button { Text = DisplayText, Size = TileSize, FlatStyle = FlatStyle.Flat };
            if (!TileStyle.BackColor.IsEmpty) { tile.BackColor = TileStyle.BackColor; tile.ForeColor = Color.White; }
            tile.Click += (s, e) => RaiseClick();
            return tile;
        }
    }
}
