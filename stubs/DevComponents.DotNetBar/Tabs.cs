// Stand-in for the DevComponents UI suite (DotNetBar): tab controls (SuperTab, Ribbon, Metro). Tabs are shown as a row
// of buttons; a click on one selects it and brings its panel to the front.
using System;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevComponents.DotNetBar.Rendering;

namespace DevComponents.DotNetBar
{
    /// <summary>A tab: its button selects it and shows the panel attached to it.</summary>
    public class TabItemBase : BaseItem
    {
        private bool isChecked;

        public bool Checked
        {
            get { return isChecked; }
            set
            {
                if (isChecked == value) return;
                isChecked = value;
                SyncViews();
                if (value) Selected?.Invoke(this, EventArgs.Empty);
            }
        }

        /// <summary>The panel this tab shows.</summary>
        internal Control TabPanel { get; private set; }

        protected void SetTabPanel(Control panel)
        {
            TabPanel = panel;
            if (isChecked) Selected?.Invoke(this, EventArgs.Empty);
        }

        /// <summary>Raised when the tab is checked; its host then shows its panel.</summary>
        internal event EventHandler Selected;

        public void Select()
        {
            if (isChecked) Selected?.Invoke(this, EventArgs.Empty); else Checked = true;
        }

        internal void Uncheck() { if (isChecked) { isChecked = false; SyncViews(); } }

        protected override Control CreateViewControl()
        {
            var b = new Button { AutoSize = true, AutoSizeMode = AutoSizeMode.GrowAndShrink, FlatStyle = FlatStyle.Flat, Margin = new Padding(0) };
            b.Click += (s, e) => { Select(); RaiseClick(); };
            return b;
        }

        protected override void UpdateView(Control view)
        {
            view.Text = Text;
            view.BackColor = isChecked ? SystemColors.Window : SystemColors.Control;
        }
    }

    /// <summary>A control with a strip of tab buttons on top and the selected tab's panel below.</summary>
    public class TabHost : Control
    {
        private readonly FlowLayoutPanel strip = new FlowLayoutPanel { Dock = DockStyle.Top, AutoSize = true, AutoSizeMode = AutoSizeMode.GrowAndShrink, WrapContents = false };
        private TabItemBase selected;
        private int pendingIndex = -1;

        public TabHost()
        {
            Tabs = new SubItemsCollection(null);
            Tabs.Changed += (s, e) => Relayout();
            Controls.Add(strip);
        }

        internal SubItemsCollection Tabs { get; }

        private void Relayout()
        {
            foreach (var t in Tabs.OfType<TabItemBase>())
            {
                t.Selected -= OnTabSelected;
                t.Selected += OnTabSelected;
            }
            ItemHost.Fill(strip, Tabs);
            if (pendingIndex >= 0 && pendingIndex < Tabs.Count) { int i = pendingIndex; pendingIndex = -1; SelectIndex(i); return; }
            var tabs = Tabs.OfType<TabItemBase>();
            var sel = tabs.FirstOrDefault(t => t.Checked) ?? tabs.FirstOrDefault(t => t.Visible);
            if (sel != null) sel.Select();
        }

        protected override void OnControlAdded(ControlEventArgs e)
        {
            base.OnControlAdded(e);
            if (e.Control == strip) return;
            e.Control.Dock = DockStyle.Fill;
            e.Control.BringToFront();
            if (selected != null) e.Control.Visible = e.Control == selected.TabPanel;
        }

        private void OnTabSelected(object sender, EventArgs e)
        {
            selected = (TabItemBase)sender;
            foreach (var t in Tabs.OfType<TabItemBase>()) if (t != selected) t.Uncheck();
            foreach (Control c in Controls) if (c != strip) c.Visible = c == selected.TabPanel;
        }

        internal int StripHeight { get { return strip.Height; } }

        internal int SelectedIndex { get { return selected == null ? -1 : Tabs.IndexOf(selected); } }

        internal void SelectIndex(int index)
        {
            if (index >= 0 && index < Tabs.Count && Tabs[index] is TabItemBase t) t.Select(); else pendingIndex = index;
        }
    }

    public class SuperTabItem : TabItemBase
    {
        public Control AttachedControl { get { return TabPanel; } set { SetTabPanel(value); } }
        public eTabItemColor PredefinedColor { get; set; }
        public Font SelectedTabFont { get; set; }
        public Font TabFont { get; set; }
        public SuperTabItemColorTable TabColor { get; set; }
        public eItemAlignment TextAlignment { get; set; }
    }

    public class SuperTabControlPanel : Panel
    {
        public Color CanvasColor { get; set; }
        public eDotNetBarStyle ColorSchemeStyle { get; set; }
        public SuperTabItem TabItem { get; set; }
    }

    public class SuperTabControlBox : BaseItem
    {
        public BaseItem CloseBox { get; } = new BaseItem();
        public BaseItem MenuBox { get; } = new BaseItem();
    }

    public class SuperTabControl : TabHost, System.ComponentModel.ISupportInitialize
    {
        void System.ComponentModel.ISupportInitialize.BeginInit() { }
        void System.ComponentModel.ISupportInitialize.EndInit() { }

        public new SubItemsCollection Tabs { get { return base.Tabs; } }
        public SuperTabControlBox ControlBox { get; } = new SuperTabControlBox();
        public Size FixedTabSize { get; set; }
        public bool ReorderTabsEnabled { get; set; }
        public Font SelectedTabFont { get; set; }
        public Font TabFont { get; set; }
        public eSuperTabLayoutType TabLayoutType { get; set; }
        public eSuperTabStyle TabStyle { get; set; }
        public int TabVerticalSpacing { get; set; }

        public SuperTabItem SelectedTab
        {
            get { return Tabs.OfType<SuperTabItem>().FirstOrDefault(t => t.Checked); }
            set { value?.Select(); }
        }

        public int SelectedTabIndex
        {
            get { return SelectedIndex; }
            set { SelectIndex(value); }
        }
    }

    public class RibbonTabItem : TabItemBase
    {
        public RibbonPanel Panel { get { return (RibbonPanel)TabPanel; } set { SetTabPanel(value); } }
        public eRibbonTabColor ColorTable { get; set; }
    }

    public class RibbonPanel : Panel
    {
        public eDotNetBarStyle ColorSchemeStyle { get; set; }
        public ElementStyle Style { get; } = new ElementStyle();
        public ElementStyle StyleMouseDown { get; } = new ElementStyle();
        public ElementStyle StyleMouseOver { get; } = new ElementStyle();
    }

    public class RibbonSystemText
    {
        public string MaximizeRibbonText { get; set; }
        public string MinimizeRibbonText { get; set; }
        public string QatAddItemText { get; set; }
        public string QatCustomizeMenuLabel { get; set; }
        public string QatCustomizeText { get; set; }
        public string QatDialogAddButton { get; set; }
        public string QatDialogCancelButton { get; set; }
        public string QatDialogCaption { get; set; }
        public string QatDialogCategoriesLabel { get; set; }
        public string QatDialogOkButton { get; set; }
        public string QatDialogPlacementCheckbox { get; set; }
        public string QatDialogRemoveButton { get; set; }
        public string QatPlaceAboveRibbonText { get; set; }
        public string QatPlaceBelowRibbonText { get; set; }
        public string QatRemoveItemText { get; set; }
    }

    public class RibbonControl : TabHost
    {
        public SubItemsCollection Items { get { return Tabs; } }
        public ElementStyle BackgroundStyle { get; } = new ElementStyle();
        public eCategorizeMode CategorizeMode { get; set; }
        private bool expanded = true;
        private int expandedHeight;

        /// <summary>False folds the ribbon up to its row of tabs; true opens it again.</summary>
        public bool Expanded
        {
            get { return expanded; }
            set
            {
                if (expanded == value) return;
                expanded = value;
                if (value) Height = expandedHeight;
                else { expandedHeight = Height; Height = StripHeight; }
            }
        }
        public eDotNetBarStyle Style { get; set; }
        public RibbonSystemText SystemText { get; } = new RibbonSystemText();
        public int TabGroupHeight { get; set; }

        public RibbonTabItem SelectedRibbonTabItem
        {
            get { return Tabs.OfType<RibbonTabItem>().FirstOrDefault(t => t.Checked); }
            set { value?.Select(); }
        }
    }
}

namespace DevComponents.DotNetBar.Rendering
{
    public class SuperTabLinearGradientColorTable
    {
        public SuperTabLinearGradientColorTable() { }
        public SuperTabLinearGradientColorTable(Color color) { Colors = new[] { color }; }
        public Color[] Colors { get; set; } = new Color[0];
    }

    public class SuperTabItemStateColorTable
    {
        public SuperTabLinearGradientColorTable Background { get; set; } = new SuperTabLinearGradientColorTable();
        public Color Text { get; set; }
    }

    public class SuperTabColorStates
    {
        public SuperTabItemStateColorTable Normal { get; set; } = new SuperTabItemStateColorTable();
        public SuperTabItemStateColorTable Disabled { get; set; } = new SuperTabItemStateColorTable();
    }

    public class SuperTabItemColorTable
    {
        public SuperTabColorStates Default { get; set; } = new SuperTabColorStates();
    }
}
