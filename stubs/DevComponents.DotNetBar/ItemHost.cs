// Stand-in for the DevComponents UI suite (DotNetBar): the host controls that show items (RibbonBar, ItemPanel, Bar,
// RadialMenu, ...). Each lays the items' WinForms views out in a flow panel that a user can click and type into.
using System;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

namespace DevComponents.DotNetBar
{
    /// <summary>A control that shows a collection of items.</summary>
    public class ItemHost : Panel
    {
        private readonly FlowLayoutPanel flow = new FlowLayoutPanel { Dock = DockStyle.Fill, AutoScroll = true };

        public ItemHost()
        {
            Items = new SubItemsCollection(null);
            Items.Changed += (s, e) => Fill(flow, Items);
            Controls.Add(flow);
        }

        public SubItemsCollection Items { get; }
        public eDotNetBarStyle Style { get; set; }
        public string LicenseKey { get; set; } = "";
        public ElementStyle BackgroundStyle { get; } = new ElementStyle();
        public int ItemSpacing { get; set; }

        protected FlowLayoutPanel Flow { get { return flow; } }

        /// <summary>Shows the items' views in the panel; keeps it as it is when it already shows them.</summary>
        internal static void Fill(Control panel, SubItemsCollection items)
        {
            var shown = panel.Controls.Cast<Control>().Select(c => c.Tag).ToList();
            if (shown.SequenceEqual(items.Cast<object>())) return;
            var old = panel.Controls.Cast<Control>().ToList();
            panel.SuspendLayout();
            panel.Controls.Clear();
            foreach (var c in old) if (!(c.Tag is ComboBoxItem)) c.Dispose();
            foreach (var item in items)
            {
                Control view = item.CreateView();
                view.Tag = item;
                panel.Controls.Add(view);
            }
            panel.ResumeLayout();
        }
    }

    public class RibbonBar : ItemHost
    {
        public RibbonBar() { Flow.WrapContents = false; }

        public bool AutoOverflowEnabled { get; set; }
        public bool ContainerControlProcessDialogKey { get; set; }
        public bool DragDropSupport { get; set; }
        public bool ResizeItemsToFit { get; set; }
        public eVerticalItemsAlignment VerticalItemAlignment { get; set; }
        public ElementStyle BackgroundMouseOverStyle { get; } = new ElementStyle();
        public ElementStyle TitleStyle { get; } = new ElementStyle();
        public ElementStyle TitleStyleMouseOver { get; } = new ElementStyle();
    }

    public class ItemPanel : ItemHost { }

    public class Bar : ItemHost { }

    public class ExplorerBar : ItemHost { }

    /// <summary>A menu of items; shown as a row of buttons while open.</summary>
    public class RadialMenu : ItemHost
    {
        private bool isOpen;

        public RadialMenu() { Size = new Size(28, 28); }

        public bool IsOpen
        {
            get { return isOpen; }
            set
            {
                isOpen = value;
                Size = value ? new Size(Math.Max(120, Items.Count * 90), 36) : new Size(28, 28);
                if (value) BringToFront();
            }
        }
    }
}
