// Stand-in for the DevComponents library, written from its callers: items that host a Windows Forms control
// (combo box, text box, slider, progress bar) among the items of a bar or menu.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevComponents.DotNetBar.Controls;

namespace DevComponents.DotNetBar
{
    /// <summary>An item that shows a control of its own.</summary>
    public abstract class HostItem<T> : BaseItem where T : Control, new()
    {
        /// <summary>
        /// Hosted items wrap a stock Windows Forms control (ComboBoxEx, TextBoxX or TrackBar) in a
        /// ToolStripControlHost, or use a ToolStripProgressBar for progress, to show themselves
        /// among the items of a strip. Their wrapper properties read and write the hosted control
        /// directly. Their events re-raise the control's events with the item as sender.
        /// </summary>
        protected readonly T Host = new T();

        protected HostItem() { }
        protected HostItem(string name) : base(name) { }

        internal override IEnumerable<ToolStripItem> CreateViews(bool inMenu)
        {
            if (BeginGroup) yield return new ToolStripSeparator();
            View = new ToolStripControlHost(Host);
            UpdateView(View);
            yield return View;
        }

        internal override void UpdateView(ToolStripItem v)
        {
            v.Available = Visible;
            v.Enabled = Enabled;
            v.ToolTipText = Tooltip;
        }
    }

    /// <summary>A combo box among the items.</summary>
    public class ComboBoxItem : HostItem<ComboBoxEx>
    {
        public ComboBoxItem()
        {
            Host.SelectedIndexChanged += (s, e) => SelectedIndexChanged?.Invoke(this, e);
            Host.TextChanged += (s, e) => ComboBoxTextChanged?.Invoke(this, e);
            Host.LostFocus += (s, e) => LostFocus?.Invoke(this, e);
        }
        public ComboBoxItem(string name) : this() { Name = name; }
        public ComboBoxItem(string name, string text) : this(name) { Text = text; }

        public ComboBoxEx ComboBoxEx => Host;
        public ComboBox.ObjectCollection Items => Host.Items;
        public object SelectedItem { get => Host.SelectedItem; set => Host.SelectedItem = value; }
        public int SelectedIndex { get => Host.SelectedIndex; set => Host.SelectedIndex = value; }
        public int ComboWidth { get => Host.Width; set => Host.Width = value; }
        public int DropDownWidth { get => Host.DropDownWidth; set => Host.DropDownWidth = value; }
        public int DropDownHeight { get => Host.DropDownHeight; set => Host.DropDownHeight = value; }
        public ComboBoxStyle DropDownStyle { get => Host.DropDownStyle; set => Host.DropDownStyle = value; }
        public int ItemHeight { get => Host.ItemHeight; set => Host.ItemHeight = value; }
        public string Caption { get; set; }
        public override string Text { get => Host.Text; set => Host.Text = value ?? ""; }

        public event EventHandler SelectedIndexChanged;
        public event EventHandler ComboBoxTextChanged;
        public event EventHandler LostFocus;
    }

    /// <summary>A text box among the items.</summary>
    public class TextBoxItem : HostItem<TextBoxX>
    {
        public TextBoxItem()
        {
            Host.KeyDown += (s, e) => KeyDown?.Invoke(this, e);
            Host.KeyUp += (s, e) => KeyUp?.Invoke(this, e);
        }
        public TextBoxItem(string name) : this() { Name = name; }

        public TextBoxX TextBox => Host;
        public override string Text { get => Host.Text; set => Host.Text = value ?? ""; }
        public string ControlText { get => Host.Text; set => Host.Text = value ?? ""; }
        public int TextBoxWidth { get => Host.Width; set => Host.Width = value; }
        public string WatermarkText { get => Host.WatermarkText; set => Host.WatermarkText = value; }
        public Color WatermarkColor { get => Host.WatermarkColor; set => Host.WatermarkColor = value; }

        public event KeyEventHandler KeyDown;
        public event KeyEventHandler KeyUp;
    }

    /// <summary>A slider (track bar) among the items.</summary>
    public class SliderItem : HostItem<TrackBar>
    {
        public SliderItem()
        {
            Host.AutoSize = false; Host.Height = 24; Host.TickStyle = TickStyle.None;
            Host.ValueChanged += (s, e) => ValueChanged?.Invoke(this, e);
        }
        public SliderItem(string name) : this() { Name = name; }

        public int Value { get => Host.Value; set => Host.Value = Math.Max(Host.Minimum, Math.Min(Host.Maximum, value)); }
        public int Minimum { get => Host.Minimum; set => Host.Minimum = value; }
        public int Maximum { get => Host.Maximum; set => Host.Maximum = value; }
        public int Step { get => Host.SmallChange; set => Host.SmallChange = value; }
        public int Width { get => Host.Width; set => Host.Width = value; }
        public bool LabelVisible { get; set; } = true;
        public int LabelWidth { get; set; }
        public eSliderLabelPosition LabelPosition { get; set; }
        public int TrackMarker { get; set; }

        public event EventHandler ValueChanged;
    }

    /// <summary>A progress bar among the items.</summary>
    public class ProgressBarItem : BaseItem
    {
        private int value, minimum, maximum = 100;
        public ProgressBarItem() { }
        public ProgressBarItem(string name) : base(name) { }

        public int Value { get => value; set { this.value = value; Refresh(); } }
        public int Minimum { get => minimum; set { minimum = value; Refresh(); } }
        public int Maximum { get => maximum; set { maximum = value; Refresh(); } }
        public int Width { get; set; } = 100;
        public bool TextVisible { get; set; }
        public eProgressItemType ProgressType { get; set; }
        public eMenuVisibility MenuVisibility { get; set; }
        public bool RecentlyUsed { get; set; }
        public int ChunkGradientAngle { get; set; }
        public ElementStyle BackStyle { get; } = new ElementStyle();

        internal override IEnumerable<ToolStripItem> CreateViews(bool inMenu)
        {
            if (BeginGroup) yield return new ToolStripSeparator();
            View = new ToolStripProgressBar();
            UpdateView(View);
            yield return View;
        }

        internal override void UpdateView(ToolStripItem v)
        {
            var p = (ToolStripProgressBar)v;
            p.Minimum = Minimum; p.Maximum = Maximum;
            p.Value = Math.Max(Minimum, Math.Min(Maximum, Value));
            p.Style = ProgressType == eProgressItemType.Marquee ? ProgressBarStyle.Marquee : ProgressBarStyle.Blocks;
            p.Width = Width;
            p.Available = Visible;
        }
    }
}
