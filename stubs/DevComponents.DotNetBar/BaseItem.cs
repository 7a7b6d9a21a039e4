// Stand-in for the DevComponents UI suite (DotNetBar): the item model. An item holds its text, state and sub items,
// raises its events, and shows itself in a host control as a plain WinForms control (see CreateView).
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace DevComponents.DotNetBar
{
    public class BaseItem : Component
    {
        private string text = "";
        private bool visible = true;
        private bool enabled = true;
        private readonly List<Action> viewSyncs = new List<Action>();

        public BaseItem()
        {
            SubItems = new SubItemsCollection(this);
            SubItems.Changed += (s, e) => OnSubItemsChanged();
        }

        public string Name { get; set; } = "";
        public object Tag { get; set; }
        public string Tooltip { get; set; } = "";
        public bool GlobalItem { get; set; }
        public bool Stretch { get; set; }
        public eItemAlignment ItemAlignment { get; set; }
        internal BaseItem Parent { get; set; }
        public SubItemsCollection SubItems { get; }

        public virtual string Text
        {
            get { return text; }
            set
            {
                value = value ?? "";
                if (text == value) return;
                text = value;
                SyncViews();
                OnTextChanged(EventArgs.Empty);
            }
        }

        public bool Visible
        {
            get { return visible; }
            set
            {
                if (visible == value) return;
                visible = value;
                SyncViews();
                VisibleChanged?.Invoke(this, EventArgs.Empty);
            }
        }

        public bool Enabled
        {
            get { return enabled; }
            set { if (enabled != value) { enabled = value; SyncViews(); } }
        }

        public event EventHandler Click;
        public event EventHandler TextChanged;
        public event EventHandler VisibleChanged;
        public event MouseEventHandler MouseDown;
        public event MouseEventHandler MouseUp;
        public event EventHandler MouseEnter;
        public event EventHandler MouseLeave;

        /// <summary>Raises Click as a user's click does.</summary>
        internal void RaiseClick() { if (enabled) OnClick(EventArgs.Empty); }

        protected virtual void OnClick(EventArgs e) { Click?.Invoke(this, e); }
        protected virtual void OnTextChanged(EventArgs e) { TextChanged?.Invoke(this, e); }

        /// <summary>Brings the item's views up to date.</summary>
        public virtual void Refresh() { SyncViews(); }

        protected void SyncViews() { foreach (var a in viewSyncs.ToArray()) a(); }

        protected virtual void OnSubItemsChanged() { SyncViews(); }

        /// <summary>Makes the WinForms control that shows this item in a host.</summary>
        internal Control CreateView()
        {
            Control view = CreateViewControl();
            Action sync = null;
            sync = () =>
            {
                if (view.IsDisposed) { viewSyncs.Remove(sync); return; }
                view.Visible = visible;
                view.Enabled = enabled;
                UpdateView(view);
            };
            viewSyncs.Add(sync);
            view.MouseDown += (s, e) => MouseDown?.Invoke(this, e);
            view.MouseUp += (s, e) => MouseUp?.Invoke(this, e);
            view.MouseEnter += (s, e) => MouseEnter?.Invoke(this, e);
            view.MouseLeave += (s, e) => MouseLeave?.Invoke(this, e);
            sync();
            return view;
        }

        protected virtual Control CreateViewControl()
        {
            var l = new Label { AutoSize = true, Margin = new Padding(3, 6, 3, 3) };
            l.Click += (s, e) => RaiseClick();
            return l;
        }

        protected virtual void UpdateView(Control view) { view.Text = text; }

        /// <summary>Shows items in a drop-down menu below the given control.</summary>
        internal static void ShowMenu(Control owner, IEnumerable<BaseItem> items)
        {
            var menu = new ContextMenuStrip();
            AddMenuItems(menu.Items, items);
            menu.Show(owner, new Point(0, owner.Height));
        }

        private static void AddMenuItems(ToolStripItemCollection target, IEnumerable<BaseItem> items)
        {
            foreach (var item in items)
            {
                if (!item.Visible) continue;
                if (item is ItemContainer) { AddMenuItems(target, item.SubItems); continue; }
                var mi = new ToolStripMenuItem(item.Text) { Enabled = item.Enabled };
                if (item is ButtonItem b) { mi.Checked = b.Checked; mi.Image = b.Image; }
                BaseItem it = item;
                if (item.SubItems.Count > 0) AddMenuItems(mi.DropDownItems, item.SubItems);
                else mi.Click += (s, e) => it.RaiseClick();
                target.Add(mi);
            }
        }
    }

    /// <summary>The sub items of an item, or the items of a host control.</summary>
    public class SubItemsCollection : Collection<BaseItem>
    {
        private readonly BaseItem owner;
        internal event EventHandler Changed;

        public SubItemsCollection(BaseItem owner) { this.owner = owner; }

        public BaseItem this[string name]
        {
            get { foreach (var i in this) if (i.Name == name) return i; return null; }
        }

        public void AddRange(BaseItem[] items) { foreach (var i in items) Items.Add(Own(i)); OnChanged(); }

        public bool Contains(string name) { return this[name] != null; }

        protected override void InsertItem(int index, BaseItem item) { base.InsertItem(index, Own(item)); OnChanged(); }
        protected override void SetItem(int index, BaseItem item) { base.SetItem(index, Own(item)); OnChanged(); }
        protected override void RemoveItem(int index) { base.RemoveItem(index); OnChanged(); }
        protected override void ClearItems() { base.ClearItems(); OnChanged(); }

        private BaseItem Own(BaseItem i) { if (owner != null) i.Parent = owner; return i; }
        private void OnChanged() { Changed?.Invoke(this, EventArgs.Empty); }
    }
}
