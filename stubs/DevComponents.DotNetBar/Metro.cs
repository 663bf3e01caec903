// Stand-in for DevComponents DotNetBar: the Metro form and the item panels (status bar, tile panel).
using System;
using System.Drawing;
using System.Windows.Forms;

namespace DevComponents.DotNetBar
{
    /// <summary>A panel that shows its BaseItems as WinForms controls, left to right.</summary>
    public class ItemPanel : FlowLayoutPanel
    {
        public ItemPanel() { Items = new SubItemsCollection(this); }
        public SubItemsCollection Items { get; }
        public ElementStyle BackgroundStyle { get; } = new ElementStyle();
        public bool ContainerControlProcessDialogKey { get; set; }
        public bool DragDropSupport { get; set; }

        internal void Refill()
        {
            Controls.Clear();
            foreach (BaseItem item in Items)
            {
                var control = item.MakeView();
                // Clicks on an item's control also count as clicks on the bar itself.
                control.MouseClick += (s, e) => OnMouseClick(e);
                control.DoubleClick += (s, e) => OnDoubleClick(e);
                if (item.ItemAlignment == eItemAlignment.Far) control.Anchor = AnchorStyles.Right;
                Controls.Add(control);
            }
        }
    }
}

namespace DevComponents.DotNetBar.Metro
{
    /// <summary>A form; SettingsButtonVisible shows a gear button at the top right that raises SettingsButtonClick.</summary>
    public class MetroForm : Form
    {
        private readonly Button settingsButton = new Button { Text = "\u2699", Size = new Size(28, 24), FlatStyle = FlatStyle.Flat, Visible = false, TabStop = false };

        public event EventHandler SettingsButtonClick;

        public MetroForm()
        {
            settingsButton.Click += (s, e) => OnSettingsButtonClick(e);
            Controls.Add(settingsButton);
        }

        public bool SettingsButtonVisible
        {
            get { return settingsButton.Visible; }
            set { settingsButton.Visible = value; PlaceSettingsButton(); }
        }

        public string SettingsButtonText { get; set; } = "";

        protected virtual void OnSettingsButtonClick(EventArgs e) { SettingsButtonClick?.Invoke(this, e); }

        protected override void OnLayout(LayoutEventArgs levent)
        {
            base.OnLayout(levent);
            PlaceSettingsButton();
        }

        private void PlaceSettingsButton()
        {
            settingsButton.Location = new Point(ClientSize.Width - settingsButton.Width - 2, 2);
            settingsButton.BringToFront();
        }
    }

    public class MetroStatusBar : ItemPanel
    {
        public MetroStatusBar() { Dock = DockStyle.Bottom; Height = 24; }
    }

    public class MetroTilePanel : ItemPanel
    {
        public MetroTilePanel() { AutoScroll = true; }
    }
}

namespace MetroControls
{
    /// <summary>A tab control with the colour and animation settings of the Metro tab control (drawing stays WinForms' own).</summary>
    public class MetroTabControl : TabControl
    {
        public Color BorderColor { get; set; }
        public bool DoAnimation { get; set; }
        public Font FontNotSelectedTabs { get; set; }
        public Font FontSelectedTab { get; set; }
        public Color LineColor { get; set; }
        public Color NotSelectedTabColor1 { get; set; }
        public Color NotSelectedTabColor2 { get; set; }
        public Color NotSelectedTabColor3 { get; set; }
        public bool SelectedTabBold { get; set; }
        public Color SelectedTabColor1 { get; set; }
        public Color SelectedTabColor2 { get; set; }
        public Color SelectedTabColor3 { get; set; }
        public int Speed { get; set; }
    }
}
