// Stand-in for the DevComponents UI suite (DotNetBar): the items (buttons, labels, text and combo boxes, check boxes,
// switches, sliders, containers). Each shows itself as the plain WinForms control it resembles.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevComponents.DotNetBar.Controls;

namespace DevComponents.DotNetBar
{
    public delegate void CheckBoxChangeEventHandler(object sender, CheckBoxChangeEventArgs e);

    public class CheckBoxChangeEventArgs : EventArgs { }

    public delegate void CancelIntValueEventHandler(object sender, CancelIntValueEventArgs e);

    /// <summary>A value about to be taken; setting Cancel keeps the old one.</summary>
    public class CancelIntValueEventArgs : CancelEventArgs
    {
        public int NewValue { get; set; }
    }

    internal static class ItemImages
    {
        internal static Image Fit(Image image, Size size)
        {
            if (image == null || size.Width <= 0 || size.Height <= 0 || image.Size == size) return image;
            return new Bitmap(image, size);
        }
    }

    public class ButtonItem : BaseItem
    {
        private bool isChecked;
        private Image image;

        public bool Checked
        {
            get { return isChecked; }
            set
            {
                if (isChecked == value) return;
                isChecked = value;
                SyncViews();
            }
        }

        public Image Image { get { return image; } set { image = value; SyncViews(); } }
        public eButtonStyle ButtonStyle { get; set; }
        public eButtonColor ColorTable { get; set; }
        public Size FixedSize { get; set; }
        public Size ImageFixedSize { get; set; }
        public int ImagePaddingHorizontal { get; set; }
        public eImagePosition ImagePosition { get; set; }
        public bool SplitButton { get; set; }
        public int SubItemsExpandWidth { get; set; }
        public string Symbol { get; set; } = "";
        public Color SymbolColor { get; set; }
        public float SymbolSize { get; set; }
        public Color ForeColor { get; set; }

        protected override Control CreateViewControl()
        {
            var b = new Button { AutoSize = true, AutoSizeMode = AutoSizeMode.GrowAndShrink, MinimumSize = new Size(24, 24), UseVisualStyleBackColor = false };
            b.Click += (s, e) =>
            {
                RaiseClick();
                if (SubItems.Count > 0) ShowMenu(b, SubItems);
            };
            return b;
        }

        protected override void UpdateView(Control view)
        {
            var b = (Button)view;
            b.Text = Text + (SubItems.Count > 0 ? " \u25BE" : "");
            b.Image = ItemImages.Fit(image, ImageFixedSize);
            b.TextImageRelation = image == null ? TextImageRelation.Overlay
                : ImagePosition == eImagePosition.Top ? TextImageRelation.ImageAboveText
                : ImagePosition == eImagePosition.Bottom ? TextImageRelation.TextAboveImage
                : ImagePosition == eImagePosition.Right ? TextImageRelation.TextBeforeImage : TextImageRelation.ImageBeforeText;
            if (FixedSize.Width > 0) b.MinimumSize = new Size(FixedSize.Width, Math.Max(24, FixedSize.Height));
            b.BackColor = isChecked ? SystemColors.GradientActiveCaption : SystemColors.Control;
            if (!ForeColor.IsEmpty) b.ForeColor = ForeColor;
        }
    }

    public class LabelItem : BaseItem
    {
        private Image image;

        public LabelItem() { }
        public LabelItem(string name) { Name = name; }

        public Image Image { get { return image; } set { image = value; SyncViews(); } }
        public Color BackColor { get; set; }
        public Color ForeColor { get; set; }
        public Font Font { get; set; }
        public int ImageTextSpacing { get; set; }
        public int PaddingBottom { get; set; }
        public int PaddingLeft { get; set; }
        public int PaddingRight { get; set; }
        public int PaddingTop { get; set; }
        public StringAlignment TextAlignment { get; set; }
        public int Width { get; set; }
        public int Height { get; set; }

        protected override void UpdateView(Control view)
        {
            var l = (Label)view;
            l.Text = Text;
            l.Image = image;
            if (image != null) { l.AutoSize = false; l.Size = new Size(Math.Max(image.Width, TextRenderer.MeasureText(Text, l.Font).Width) + 4, image.Height + 4); l.ImageAlign = ContentAlignment.MiddleLeft; }
            if (Font != null) l.Font = Font;
            if (!ForeColor.IsEmpty) l.ForeColor = ForeColor;
            if (!BackColor.IsEmpty) l.BackColor = BackColor;
            if (Width > 0 && string.IsNullOrEmpty(Text) && image == null) { l.AutoSize = false; l.Width = Width; }
        }
    }

    public class TextBoxItem : BaseItem
    {
        public string Caption { get; set; } = "";
        public int TextBoxWidth { get; set; } = 64;
        public bool FocusHighlightEnabled { get; set; }
        public Color WatermarkColor { get; set; }

        public event KeyEventHandler KeyUp;

        protected override Control CreateViewControl()
        {
            var t = new TextBox { Width = TextBoxWidth };
            t.TextChanged += (s, e) => Text = t.Text;
            t.KeyUp += (s, e) => KeyUp?.Invoke(this, e);
            if (Caption.Length == 0) return t;
            var p = new FlowLayoutPanel { AutoSize = true, AutoSizeMode = AutoSizeMode.GrowAndShrink, WrapContents = false, Margin = Padding.Empty };
            p.Controls.Add(new Label { Text = Caption, AutoSize = true, Margin = new Padding(3, 6, 0, 0) });
            p.Controls.Add(t);
            return p;
        }

        protected override void UpdateView(Control view)
        {
            var t = view as TextBox ?? (TextBox)view.Controls[1];
            if (t.Text != Text) t.Text = Text;
            t.Width = TextBoxWidth;
        }
    }

    public class CheckBoxItem : BaseItem
    {
        private CheckState state;

        public bool Checked { get { return state != CheckState.Unchecked; } set { CheckState = value ? CheckState.Checked : CheckState.Unchecked; } }

        public CheckState CheckState
        {
            get { return state; }
            set
            {
                if (state == value) return;
                state = value;
                SyncViews();
                CheckedChanged?.Invoke(this, new CheckBoxChangeEventArgs());
            }
        }

        public eCheckBoxStyle CheckBoxStyle { get; set; }
        public Size CheckSignSize { get; set; }

        public event CheckBoxChangeEventHandler CheckedChanged;

        protected override Control CreateViewControl()
        {
            ButtonBase c = CheckBoxStyle == eCheckBoxStyle.RadioButton ? (ButtonBase)new RadioButton { AutoCheck = false } : new CheckBox { AutoCheck = false };
            c.AutoSize = true;
            c.Click += (s, e) =>
            {
                if (CheckBoxStyle == eCheckBoxStyle.RadioButton) CheckRadio(); else Checked = !Checked;
                RaiseClick();
            };
            return c;
        }

        // A radio item checks itself and unchecks the radio items beside it.
        private void CheckRadio()
        {
            if (Parent != null)
                foreach (var i in Parent.SubItems)
                    if (i != this && i is CheckBoxItem c && c.CheckBoxStyle == eCheckBoxStyle.RadioButton) c.Checked = false;
            Checked = true;
        }

        protected override void UpdateView(Control view)
        {
            view.Text = Text;
            if (view is CheckBox cb) cb.CheckState = state; else ((RadioButton)view).Checked = Checked;
        }
    }

    public class SwitchButtonItem : BaseItem
    {
        private bool value;

        public bool Value
        {
            get { return value; }
            set
            {
                if (this.value == value) return;
                this.value = value;
                SyncViews();
                ValueChanged?.Invoke(this, EventArgs.Empty);
            }
        }

        public string OnText { get; set; } = "ON";
        public string OffText { get; set; } = "OFF";
        public Color OnBackColor { get; set; }
        public Color OffBackColor { get; set; }
        public Color OnTextColor { get; set; }
        public Color OffTextColor { get; set; }
        public Font SwitchFont { get; set; } = Control.DefaultFont;
        public int SwitchWidth { get; set; }
        public int ButtonHeight { get; set; }
        public ItemPadding TextPadding { get; } = new ItemPadding();

        public event EventHandler ValueChanged;

        protected override Control CreateViewControl()
        {
            var p = new FlowLayoutPanel { AutoSize = true, AutoSizeMode = AutoSizeMode.GrowAndShrink, WrapContents = false, Margin = Padding.Empty };
            p.Controls.Add(new Label { AutoSize = true, Margin = new Padding(3, 6, 3, 0) });
            var b = new CheckBox { Appearance = Appearance.Button, AutoCheck = false, AutoSize = true };
            b.Click += (s, e) => { Value = !Value; RaiseClick(); };
            p.Controls.Add(b);
            return p;
        }

        protected override void UpdateView(Control view)
        {
            view.Controls[0].Text = Text;
            var b = (CheckBox)view.Controls[1];
            b.Checked = value;
            b.Text = value ? OnText : OffText;
            Color back = value ? OnBackColor : OffBackColor;
            Color fore = value ? OnTextColor : OffTextColor;
            b.BackColor = back.IsEmpty ? SystemColors.Control : back;
            b.ForeColor = fore.IsEmpty ? SystemColors.ControlText : fore;
        }
    }

    public class SliderItem : BaseItem
    {
        private int value, minimum, maximum = 100;

        public int Value
        {
            get { return value; }
            set
            {
                value = Math.Max(minimum, Math.Min(maximum, value));
                if (this.value == value) return;
                var e = new CancelIntValueEventArgs { NewValue = value };
                ValueChanging?.Invoke(this, e);
                if (e.Cancel) return;
                this.value = value;
                SyncViews();
                ValueChanged?.Invoke(this, EventArgs.Empty);
            }
        }

        public int Minimum { get { return minimum; } set { minimum = value; if (this.value < value) this.value = value; SyncViews(); } }
        public int Maximum { get { return maximum; } set { maximum = value; if (this.value > value) this.value = value; SyncViews(); } }
        public int Step { get; set; } = 1;
        public eSliderLabelPosition LabelPosition { get; set; }
        public bool LabelVisible { get; set; } = true;
        public int LabelWidth { get; set; }
        public bool TrackMarker { get; set; }
        public int Width { get; set; } = 136;

        public event EventHandler ValueChanged;
        public event CancelIntValueEventHandler ValueChanging;

        protected override Control CreateViewControl()
        {
            var p = new FlowLayoutPanel { AutoSize = true, AutoSizeMode = AutoSizeMode.GrowAndShrink, WrapContents = false, Margin = Padding.Empty };
            p.Controls.Add(new Label { AutoSize = true, Margin = new Padding(3, 6, 3, 0) });
            var t = new TrackBar { TickStyle = TickStyle.None, AutoSize = false, Height = 26 };
            t.ValueChanged += (s, e) => Value = t.Value;
            p.Controls.Add(t);
            return p;
        }

        protected override void UpdateView(Control view)
        {
            view.Controls[0].Text = Text;
            view.Controls[0].Visible = LabelVisible && Text.Length > 0;
            var t = (TrackBar)view.Controls[1];
            t.SetRange(Math.Min(minimum, maximum), maximum);
            t.SmallChange = Math.Max(1, Step);
            t.Width = Width;
            if (t.Value != value) t.Value = value;
        }
    }

    public class ComboBoxItem : BaseItem
    {
        /// <summary>The combo box that holds the items and shows this item.</summary>
        public ComboBoxEx ComboBoxEx { get; } = new ComboBoxEx();

        public ComboBoxItem()
        {
            ComboBoxEx.SelectedIndexChanged += (s, e) => SelectedIndexChanged?.Invoke(this, e);
            ComboBoxEx.TextChanged += (s, e) => OnTextChanged(e);
        }

        public ComboBox.ObjectCollection Items { get { return ComboBoxEx.Items; } }
        public int SelectedIndex { get { return ComboBoxEx.SelectedIndex; } set { ComboBoxEx.SelectedIndex = value; } }

        /// <summary>The selected item; a string that is no item selects the item shown with that text.</summary>
        public object SelectedItem
        {
            get { return ComboBoxEx.SelectedItem; }
            set
            {
                if (value is string s && !Items.Contains(s))
                    foreach (var i in Items)
                        if (ComboBoxEx.GetItemText(i) == s) { ComboBoxEx.SelectedItem = i; return; }
                ComboBoxEx.SelectedItem = value;
            }
        }
        public override string Text { get { return ComboBoxEx.Text; } set { ComboBoxEx.Text = value; } }
        public int ComboWidth { get { return ComboBoxEx.Width; } set { ComboBoxEx.Width = value; } }
        public int DropDownHeight { get { return ComboBoxEx.DropDownHeight; } set { ComboBoxEx.DropDownHeight = value; } }
        public int DropDownWidth { get { return ComboBoxEx.DropDownWidth; } set { ComboBoxEx.DropDownWidth = value; } }
        public int ItemHeight { get { return ComboBoxEx.ItemHeight; } set { ComboBoxEx.ItemHeight = value; } }
        public bool CanCustomize { get; set; }
        public Color LabelForeColor { get; set; }

        public event EventHandler SelectedIndexChanged;

        protected override Control CreateViewControl() { return ComboBoxEx; }
        protected override void UpdateView(Control view) { }
    }

    /// <summary>Lays its sub items out in a row or a column.</summary>
    public class ItemContainer : BaseItem
    {
        public eOrientation LayoutOrientation { get; set; }
        public eHorizontalItemsAlignment HorizontalItemAlignment { get; set; }
        public eVerticalItemsAlignment VerticalItemAlignment { get; set; }
        public int ItemSpacing { get; set; }
        public bool MultiLine { get; set; }
        public Size FixedSize { get; set; }
        public Size MinimumSize { get; set; }
        public ElementStyle BackgroundStyle { get; } = new ElementStyle();
        public ElementStyle TitleStyle { get; } = new ElementStyle();

        protected override Control CreateViewControl()
        {
            return new FlowLayoutPanel { AutoSize = true, AutoSizeMode = AutoSizeMode.GrowAndShrink, Margin = new Padding(1) };
        }

        protected override void UpdateView(Control view)
        {
            var p = (FlowLayoutPanel)view;
            p.FlowDirection = LayoutOrientation == eOrientation.Vertical ? FlowDirection.TopDown : FlowDirection.LeftToRight;
            p.WrapContents = MultiLine;
            if (!MinimumSize.IsEmpty) p.MinimumSize = MinimumSize;
            if (!BackgroundStyle.BackColor.IsEmpty) p.BackColor = BackgroundStyle.BackColor;
            ItemHost.Fill(p, SubItems);
        }
    }

    public class GalleryContainer : ItemContainer
    {
        public Size DefaultSize { get; set; }
        public Size PopupGallerySize { get; set; }
        public bool StretchGallery { get; set; }
        public bool TitleVisible { get; set; }

        public GalleryContainer() { MultiLine = true; }
    }

    public class RadialMenuItem : BaseItem
    {
        private Image image;
        public Image Image { get { return image; } set { image = value; SyncViews(); } }
        public Color CircularBackColor { get; set; }

        protected override Control CreateViewControl()
        {
            var b = new Button { AutoSize = true, AutoSizeMode = AutoSizeMode.GrowAndShrink, MinimumSize = new Size(24, 24) };
            b.Click += (s, e) => RaiseClick();
            return b;
        }

        protected override void UpdateView(Control view) { view.Text = Text; ((Button)view).Image = image; }
    }

    public class DockContainerItem : BaseItem { }
}
