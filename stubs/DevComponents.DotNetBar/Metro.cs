// Stand-in for the DevComponents UI suite (DotNetBar): the Metro form and shell, the style manager and dock/manager
// components. Styles and colours are held and change nothing.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevComponents.DotNetBar.Metro.ColorTables;

namespace DevComponents.DotNetBar.Metro
{
    public class MetroForm : Form
    {
        public eDotNetBarStyle Style { get; set; }
    }

    public class MetroTabPanel : Panel
    {
        public eDotNetBarStyle ColorSchemeStyle { get; set; }
        public ElementStyle Style { get; } = new ElementStyle();
        public ElementStyle StyleMouseDown { get; } = new ElementStyle();
        public ElementStyle StyleMouseOver { get; } = new ElementStyle();
    }

    public class MetroTabItem : TabItemBase
    {
        public MetroTabPanel Panel { get { return (MetroTabPanel)TabPanel; } set { SetTabPanel(value); } }
    }

    /// <summary>The application shell: a title line and a strip of tabs with their panels.</summary>
    public class MetroShell : TabHost
    {
        public SubItemsCollection Items { get { return Tabs; } }

        public string TitleText
        {
            get { return FindForm()?.Text ?? Text; }
            set { Text = value; var f = FindForm(); if (f != null) f.Text = value; }
        }

        protected override void OnParentChanged(EventArgs e)
        {
            base.OnParentChanged(e);
            var f = FindForm();
            if (f != null && !string.IsNullOrEmpty(Text)) f.Text = Text;
        }
    }

    /// <summary>The application button: it opens its sub items as a menu.</summary>
    public class MetroAppButton : ButtonItem
    {
        /// <summary>Closes the menu the button opened (the menu closes itself once an entry is clicked).</summary>
        public void ClosePopup() { }
    }

    public class MetroTileItem : ButtonItem { }
}

namespace DevComponents.DotNetBar.Metro.ColorTables
{
    /// <summary>A value: code may declare one and set its colours without New.</summary>
    public struct MetroColorGeneratorParameters
    {
        public MetroColorGeneratorParameters(Color canvasColor, Color baseColor) { CanvasColor = canvasColor; BaseColor = baseColor; }
        public Color CanvasColor { get; set; }
        public Color BaseColor { get; set; }
    }
}

namespace DevComponents.DotNetBar
{
    public class StyleManager : Component
    {
        public StyleManager() { }
        public StyleManager(IContainer container) { container.Add(this); }

        public eStyle ManagerStyle { get; set; }
        public Color ManagerColorTint { get; set; }
        public MetroColorGeneratorParameters MetroColorParameters { get; set; }
    }

    public class DotNetBarManager : Component { }

    /// <summary>A docking area along one side of a form.</summary>
    public class DockSite : Panel { }

    public class BalloonTip : Component { }
}

namespace DevComponents.DotNetBar.Layout
{
    public class LayoutControlItem : Component { }

    public class LayoutGroup : Component { }
}
