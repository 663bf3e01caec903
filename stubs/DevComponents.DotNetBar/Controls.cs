// Stand-in for DevComponents DotNetBar: the labels, buttons and panels, as plain WinForms controls.
using System;
using System.Drawing;
using System.Windows.Forms;

namespace DevComponents.DotNetBar
{
    public class LabelX : Label
    {
        public ElementStyle BackgroundStyle { get; } = new ElementStyle();
        /// <summary>
        /// Style, TextLineAlignment and WordWrap are only stored in this stub and change nothing on
        /// screen, whereas the DotNetBar LabelX uses them to draw and wrap its text.
        /// </summary>
        public eDotNetBarStyle Style { get; set; }
        public StringAlignment TextLineAlignment { get; set; }
        public bool WordWrap { get; set; }

        public StringAlignment TextAlignment
        {
            get { return textAlignment; }
            set { textAlignment = value; TextAlign = value == StringAlignment.Center ? ContentAlignment.MiddleCenter : value == StringAlignment.Far ? ContentAlignment.MiddleRight : ContentAlignment.MiddleLeft; }
        }
        private StringAlignment textAlignment;

        public bool FontBold
        {
            get { return Font.Bold; }
            set { Font = new Font(Font, value ? Font.Style | FontStyle.Bold : Font.Style & ~FontStyle.Bold); }
        }
    }

    /// <summary>A button; with SubItems it is a split button whose items open as a drop-down menu.</summary>
    public class ButtonX : Button
    {
        /// <summary>
        /// ColorTable and Style are only stored here, whereas the DotNetBar ButtonX paints with
        /// them.
        /// </summary>
        public eButtonColor ColorTable { get; set; }
        public eDotNetBarStyle Style { get; set; }
        public SubItemsCollection SubItems { get; } = new SubItemsCollection();

        protected override void OnClick(EventArgs e)
        {
            if (SubItems.Count > 0)
            {
                var menu = new ContextMenuStrip();
                foreach (BaseItem item in SubItems)
                    if (item.Visible) menu.Items.Add(item.CreateMenuItem());
                menu.Show(this, new Point(0, Height));
            }
            base.OnClick(e);
        }
    }

    public class PanelEx : Panel
    {
        /// <summary>
        /// These style settings are only stored in this stub and do not paint the panel as they do
        /// in DotNetBar.
        /// </summary>
        public Color CanvasColor { get; set; }
        public eDotNetBarStyle ColorSchemeStyle { get; set; }
        public Color DisabledBackColor { get; set; }
        public ItemStyle Style { get; } = new ItemStyle();
    }

    /// <summary>A list of BaseItems shown as a list box (with check boxes when CheckBoxesVisible).</summary>
    public class ListBoxAdv : CheckedListBox
    {
        public ListBoxAdv() { Items = new SubItemsCollection(this); }
        public new SubItemsCollection Items { get; }
        public bool CheckBoxesVisible { get; set; } = true;
        public new eSelectionMode SelectionMode { get; set; }
        public bool ContainerControlProcessDialogKey { get; set; }
        public bool DragDropSupport { get; set; }
        public ElementStyle BackgroundStyle { get; } = new ElementStyle();
        public bool AutoScroll { get; set; }

        internal void Refill()
        {
            base.Items.Clear();
            foreach (BaseItem item in Items)
                if (item.Visible) base.Items.Add(item, (item as ListBoxItem)?.CheckState == CheckState.Checked);
        }

        protected override void OnItemCheck(ItemCheckEventArgs ice)
        {
            if (base.Items[ice.Index] is ListBoxItem item) item.CheckState = ice.NewValue;
            base.OnItemCheck(ice);
        }
    }

    public class SuperTooltipInfo
    {
        public SuperTooltipInfo(string headerText, string footerText, string bodyText, Image bodyImage, Image footerImage, eTooltipColor color)
        {
            HeaderText = headerText; FooterText = footerText; BodyText = bodyText; BodyImage = bodyImage; FooterImage = footerImage; Color = color;
        }
        public string HeaderText { get; set; }
        public string FooterText { get; set; }
        public string BodyText { get; set; }
        public Image BodyImage { get; set; }
        public Image FooterImage { get; set; }
        public eTooltipColor Color { get; set; }
    }

    /// <summary>Shows the header and body of a SuperTooltipInfo in a WinForms ToolTip.</summary>
    public class SuperTooltip : System.ComponentModel.Component
    {
        private readonly ToolTip tip = new ToolTip();
        public SuperTooltip() { }
        public SuperTooltip(System.ComponentModel.IContainer container) : this() { container.Add(this); }
        public SuperTooltipInfo DefaultTooltipSettings { get; set; }
        public int TooltipDuration { get { return tip.AutoPopDelay / 1000; } set { tip.AutoPopDelay = value * 1000; } }

        /// <summary>Sets the tooltip of a control, or of an item (shown on the item's control).</summary>
        public void SetSuperTooltip(object target, SuperTooltipInfo info)
        {
            // Only the header and body reach the screen in this stub; the footer, the images, the
            // colour and DefaultTooltipSettings are not shown, unlike the DotNetBar SuperTooltip,
            // which draws them.
            string text = info == null ? null : (info.HeaderText + Environment.NewLine + info.BodyText).Trim();
            var item = target as BaseItem;
            if (item != null) item.Tooltip = text ?? "";
            var control = item != null ? item.View : target as Control;
            if (control != null) tip.SetToolTip(control, text);
        }
    }

    public class StyleManager : System.ComponentModel.Component
    {
        public StyleManager() { }
        public StyleManager(System.ComponentModel.IContainer container) : this() { container.Add(this); }
        /// <summary>
        /// ManagerStyle and MetroColorParameters are only stored here, whereas the DotNetBar
        /// StyleManager restyles the application's controls when they are set.
        /// </summary>
        public eStyle ManagerStyle { get; set; }
        public Metro.ColorTables.MetroColorGeneratorParameters MetroColorParameters { get; set; }
    }

    /// <summary>A short message shown over the form that goes away after the given time.</summary>
    public static class ToastNotification
    {
        public static IntPtr Show(Control parent, string message, int timeoutInterval)
        {
            return Show(parent, message, timeoutInterval, eToastPosition.MiddleCenter);
        }

        public static IntPtr Show(Control parent, string message, int timeoutInterval, eToastPosition toastPosition)
        {
            var label = new Label
            {
                Text = message, AutoSize = true, BackColor = Color.FromArgb(64, 64, 64), ForeColor = Color.White,
                Padding = new Padding(12), MaximumSize = new Size(Math.Max(100, parent.ClientSize.Width - 20), 0)
            };
            parent.Controls.Add(label);
            var size = label.PreferredSize;
            int col = (int)toastPosition % 3, row = (int)toastPosition / 3;
            label.Location = new Point(
                col == 0 ? 10 : col == 1 ? (parent.ClientSize.Width - size.Width) / 2 : parent.ClientSize.Width - size.Width - 10,
                row == 0 ? 10 : row == 1 ? (parent.ClientSize.Height - size.Height) / 2 : parent.ClientSize.Height - size.Height - 10);
            label.BringToFront();
            var timer = new Timer { Interval = Math.Max(1, timeoutInterval) };
            timer.Tick += (s, e) => { timer.Dispose(); parent.Controls.Remove(label); label.Dispose(); };
            timer.Start();
            return label.Handle;
        }
    }
}

namespace DevComponents.DotNetBar.Metro.ColorTables
{
    public class MetroColorGeneratorParameters
    {
        public MetroColorGeneratorParameters(System.Drawing.Color canvasColor, System.Drawing.Color baseColor)
        {
            CanvasColor = canvasColor; BaseColor = baseColor;
        }
        public System.Drawing.Color CanvasColor { get; }
        public System.Drawing.Color BaseColor { get; }
    }
}
