// Stand-in for DevComponents DotNetBar: the DevComponents.DotNetBar.Controls editors and the side navigation.
using System;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

namespace DevComponents.DotNetBar.Controls
{
    public class TextBoxX : TextBox
    {
        public ElementStyle Border { get; } = new ElementStyle();
        public string WatermarkText { get; set; } = "";
        public Color DisabledBackColor { get; set; }
    }

    public class CheckBoxX : CheckBox
    {
        public ElementStyle BackgroundStyle { get; } = new ElementStyle();
        public eDotNetBarStyle Style { get; set; }

        /// <summary>The check state as a value: "Y" when checked, "N" when not (the DotNetBar defaults).</summary>
        public object CheckValue
        {
            get { return Checked ? "Y" : "N"; }
            set { Checked = value is bool b ? b : string.Equals(Convert.ToString(value), "Y", StringComparison.OrdinalIgnoreCase); }
        }
    }

    public class ComboBoxEx : ComboBox
    {
        /// <summary>
        /// The column settings are only stored here, so the drop-down lists only the item text,
        /// where the DotNetBar ComboBoxEx shows the given columns.
        /// </summary>
        public string DropDownColumns { get; set; } = "";
        public string DropDownColumnsHeaders { get; set; } = "";
        public bool EnablePopupResize { get; set; }
        public eDotNetBarStyle Style { get; set; }

        /// <summary>Owner-drawn (the designer files set DrawMode OwnerDrawFixed), each item shows its text.</summary>
        protected override void OnDrawItem(DrawItemEventArgs e)
        {
            e.DrawBackground();
            if (e.Index >= 0) TextRenderer.DrawText(e.Graphics, GetItemText(Items[e.Index]), e.Font, e.Bounds, e.ForeColor, TextFormatFlags.VerticalCenter);
            base.OnDrawItem(e);
        }
    }

    /// <summary>Side navigation: a column of item buttons; clicking one selects it and shows its panel.</summary>
    public class SideNav : Control
    {
        private readonly ItemPanel strip = new ItemPanel { Dock = DockStyle.Left, Width = 140, FlowDirection = FlowDirection.TopDown, WrapContents = false };
        private SideNavItem selectedItem;

        public SideNav()
        {
            Controls.Add(strip);
        }

        public event EventHandler SelectedItemChanged;
        public SubItemsCollection Items { get { return strip.Items; } }
        /// <summary>
        /// EnableClose, EnableMaximize, EnableSplitter and IsMenuExpanded are only stored in this
        /// stub, whereas the DotNetBar SideNav shows the matching buttons, the splitter and a
        /// collapsed menu.
        /// </summary>
        public bool EnableClose { get; set; }
        public bool EnableMaximize { get; set; }
        public bool EnableSplitter { get; set; }
        public bool IsMenuExpanded { get; set; } = true;

        public SideNavItem SelectedItem
        {
            get { return selectedItem ?? Items.OfType<SideNavItem>().FirstOrDefault(i => i.Checked); }
            set
            {
                if (SelectedItem == value) return;
                selectedItem = value;
                foreach (BaseItem item in Items)
                {
                    if (!(item is SideNavItem navItem)) continue;
                    navItem.Checked = navItem == value;
                    if (navItem.Panel != null) navItem.Panel.Visible = navItem == value;
                }
                value?.Panel?.BringToFront();
                SelectedItemChanged?.Invoke(this, EventArgs.Empty);
            }
        }

        internal void Select(SideNavItem item) { SelectedItem = item; }

        protected override void OnControlAdded(ControlEventArgs e)
        {
            base.OnControlAdded(e);
            // In front of the strip, a panel fills the room the strip leaves.
            if (e.Control is SideNavPanel) { e.Control.Dock = DockStyle.Fill; e.Control.BringToFront(); }
        }
    }

    public class SideNavItem : ButtonItem
    {
        public SideNavPanel Panel { get; set; }
        public string Symbol { get; set; } = "";
        public eSymbolSet SymbolSet { get; set; }
        public bool Checked { get; set; }

        protected override void OnClick(EventArgs e)
        {
            (Owner?.Parent as SideNav)?.Select(this);
            base.OnClick(e);
        }
    }

    public class SideNavPanel : Panel
    {
    }
}
