// Stand-in for the DevExpress library, written from its callers in 001_Aegis and 015_calmeZo:
// the editors. Each derives from the matching Windows Forms control and does its work; its
// Properties (a repository item) carry the settings and raise the events of the editor.
using System;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.LookAndFeel;
using DevExpress.Utils;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraEditors
{
    /// <summary>A control that editors take their look from (a layout control).</summary>
    public interface IStyleController { }

    /// <summary>What every editor shows: its settings and its value.</summary>
    public interface IBaseEdit
    {
        RepositoryItem Properties { get; }
        object EditValue { get; set; }
    }

    public enum NavigatorButtonsTextLocation { None }

    public class XtraUserControl : UserControl { }

    public class LabelControl : Label { }

    public class PanelControl : Panel, ISupportInitialize
    {
        public PanelControl() { base.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle; }

        /// <summary>
        /// Appearance and LookAndFeel are kept but never applied in this stub; DevExpress paints
        /// the panel with them.
        /// </summary>
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();

        private BorderStyles borderStyle;
        public new BorderStyles BorderStyle
        {
            get => borderStyle;
            set
            {
                borderStyle = value;
                base.BorderStyle = value == BorderStyles.NoBorder ? System.Windows.Forms.BorderStyle.None : System.Windows.Forms.BorderStyle.FixedSingle;
            }
        }

        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
    }

    public class SimpleButton : Button
    {
        /// <summary>
        /// Appearance is not applied to the button in this stub, unlike DevExpress.
        /// </summary>
        public AppearanceObject Appearance { get; } = new AppearanceObject();

        private bool allowFocus = true;
        public bool AllowFocus
        {
            get => allowFocus;
            set { allowFocus = value; SetStyle(ControlStyles.Selectable, value); }
        }
    }

    public class CheckEdit : CheckBox, IBaseEdit
    {
        public CheckEdit() : this(new RepositoryItemCheckEdit()) { }

        internal CheckEdit(RepositoryItemCheckEdit properties)
        {
            Properties = properties;
            properties.OwnerEdit = this;
        }

        public RepositoryItemCheckEdit Properties { get; }
        RepositoryItem IBaseEdit.Properties => Properties;
        /// <summary>
        /// StyleController is stored and ignored in this stub; in DevExpress the editor takes its
        /// look from it.
        /// </summary>
        public IStyleController StyleController { get; set; }

        public object EditValue
        {
            get => Checked;
            set => Checked = value is bool b && b;
        }

        protected override void OnCheckedChanged(EventArgs e)
        {
            base.OnCheckedChanged(e);
            Properties.RaiseEditValueChanged(this);
        }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            base.OnMouseDown(e);
            Properties.RaiseMouseDown(this, e);
        }
    }

    public class ComboBoxEdit : ComboBox
    {
        public ComboBoxEdit() { Properties = new RepositoryItemComboBox(this); }

        public RepositoryItemComboBox Properties { get; }
        public IStyleController StyleController { get; set; }
    }

    /// <summary>A drop-down list whose items show an image of SmallImages (LargeImages in the open list) and a text.</summary>
    public class ImageComboBoxEdit : ComboBox
    {
        public ImageComboBoxEdit()
        {
            DropDownStyle = ComboBoxStyle.DropDownList;
            DrawMode = DrawMode.OwnerDrawVariable;
            Properties = new RepositoryItemImageComboBox(this);
        }

        public RepositoryItemImageComboBox Properties { get; }

        internal void ImagesChanged()
        {
            if (Properties.SmallImages != null) ItemHeight = Math.Max(Font.Height, Properties.SmallImages.ImageSize.Height) + 2;
        }

        protected override void OnMeasureItem(MeasureItemEventArgs e)
        {
            base.OnMeasureItem(e);
            SvgImageCollection images = Properties.LargeImages ?? Properties.SmallImages;
            if (images != null) e.ItemHeight = Math.Max(e.ItemHeight, images.ImageSize.Height + 2);
        }

        protected override void OnDrawItem(DrawItemEventArgs e)
        {
            e.DrawBackground();
            if (e.Index < 0 || e.Index >= Items.Count) return;
            object item = Items[e.Index];
            int left = e.Bounds.Left + 2;
            SvgImageCollection images = (e.State & DrawItemState.ComboBoxEdit) != 0
                ? Properties.SmallImages
                : Properties.LargeImages ?? Properties.SmallImages;
            if (item is ImageComboBoxItem imageItem && images != null && imageItem.ImageIndex >= 0 && imageItem.ImageIndex < images.Count)
            {
                Size size = images.ImageSize;
                Image image = images[imageItem.ImageIndex].Render(size);
                e.Graphics.DrawImage(image, left, e.Bounds.Top + (e.Bounds.Height - size.Height) / 2, size.Width, size.Height);
                left += size.Width + 4;
            }
            TextRenderer.DrawText(e.Graphics, item?.ToString(), e.Font,
                new Rectangle(left, e.Bounds.Top, e.Bounds.Right - left, e.Bounds.Height), e.ForeColor,
                TextFormatFlags.VerticalCenter | TextFormatFlags.Left);
            e.DrawFocusRectangle();
        }
    }

    /// <summary>A text box with buttons at its right; a click on one raises ButtonClick.</summary>
    public class ButtonEdit : TextBox
    {
        public ButtonEdit()
        {
            Properties = new RepositoryItemButtonEdit { OwnerEdit = this };
            Properties.Buttons.Changed = ShowButtons;
        }

        public RepositoryItemButtonEdit Properties { get; }
        public IStyleController StyleController { get; set; }

        public event EventHandler<ButtonPressedEventArgs> ButtonClick;

        /// <summary>
        /// Buttons are plain Windows Forms buttons with text glyphs, rebuilt only when a button is
        /// inserted. Removing a button or changing its Kind leaves the old buttons shown in this
        /// stub, while DevExpress draws and refreshes the buttons itself.
        /// </summary>
        private void ShowButtons()
        {
            for (int i = Controls.Count - 1; i >= 0; i--) Controls[i].Dispose();
            foreach (EditorButton editorButton in Properties.Buttons)
            {
                var button = new Button { Text = editorButton.Kind == ButtonPredefines.Combo ? "v" : "...", Dock = DockStyle.Right, Width = 20, Cursor = Cursors.Default, BackColor = SystemColors.Control };
                button.Click += (sender, e) => ButtonClick?.Invoke(this, new ButtonPressedEventArgs(editorButton));
                Controls.Add(button);
            }
        }
    }

    public class SpinEdit : NumericUpDown
    {
        public SpinEdit() { Properties = new RepositoryItemSpinEdit(this); }

        public RepositoryItemSpinEdit Properties { get; }
    }
}

namespace DevExpress.XtraEditors.Controls
{
    public enum ButtonPredefines { Ellipsis, Combo }

    public enum TextEditStyles { Standard, HideTextEditor }

    public enum BorderStyles { Default, NoBorder }

    public class EditorButton
    {
        public EditorButton() : this(ButtonPredefines.Ellipsis) { }
        public EditorButton(ButtonPredefines kind) { Kind = kind; }

        public ButtonPredefines Kind { get; set; }
    }

    public class EditorButtonCollection : Collection<EditorButton>
    {
        internal Action Changed;

        public void AddRange(EditorButton[] buttons)
        {
            foreach (EditorButton button in buttons) Add(button);
        }

        protected override void InsertItem(int index, EditorButton item)
        {
            base.InsertItem(index, item);
            Changed?.Invoke();
        }
    }

    public class ButtonPressedEventArgs : EventArgs
    {
        public ButtonPressedEventArgs(EditorButton button) { Button = button; }

        public EditorButton Button { get; }
    }

    public class ImageComboBoxItem
    {
        public ImageComboBoxItem(string description, object value, int imageIndex)
        {
            Description = description;
            Value = value;
            ImageIndex = imageIndex;
        }

        public string Description { get; set; }
        public object Value { get; set; }
        public int ImageIndex { get; set; }

        public override string ToString() => Description;
    }

    /// <summary>The items of a combo box editor, kept in its list.</summary>
    public class ComboBoxItemCollection
    {
        private readonly ComboBox owner;

        internal ComboBoxItemCollection(ComboBox owner) { this.owner = owner; }

        /// <summary>
        /// Only Add, BeginUpdate and EndUpdate exist here, forwarding to the ComboBox's own Items;
        /// the DevExpress collection also offers removal, clearing and indexing.
        /// </summary>
        public int Add(object item) => owner.Items.Add(item);
        public void BeginUpdate() => owner.BeginUpdate();
        public void EndUpdate() => owner.EndUpdate();
    }
}

namespace DevExpress.XtraEditors.Repository
{
    /// <summary>The settings of an editor, and the events of every editor that uses them.</summary>
    public class RepositoryItem : ISupportInitialize
    {
        internal Control OwnerEdit;
        internal bool Suppress;

        private bool enabled = true;
        public bool Enabled
        {
            get => enabled;
            set
            {
                enabled = value;
                if (OwnerEdit != null) OwnerEdit.Enabled = value;
            }
        }

        public event EventHandler EditValueChanged;
        public event MouseEventHandler MouseDown;

        internal void RaiseEditValueChanged(object editor)
        {
            if (!Suppress) EditValueChanged?.Invoke(editor, EventArgs.Empty);
        }

        internal void RaiseMouseDown(object editor, MouseEventArgs e) => MouseDown?.Invoke(editor, e);

        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
    }

    public class RepositoryItemCheckEdit : RepositoryItem { }

    public class RepositoryItemButtonEdit : RepositoryItem
    {
        public EditorButtonCollection Buttons { get; } = new EditorButtonCollection();
    }

    public class RepositoryItemComboBox : RepositoryItemButtonEdit
    {
        internal RepositoryItemComboBox(ComboBox owner)
        {
            OwnerEdit = owner;
            Items = new ComboBoxItemCollection(owner);
        }

        public ComboBoxItemCollection Items { get; }

        private TextEditStyles textEditStyle;
        public TextEditStyles TextEditStyle
        {
            get => textEditStyle;
            set
            {
                textEditStyle = value;
                ((ComboBox)OwnerEdit).DropDownStyle = value == TextEditStyles.HideTextEditor ? ComboBoxStyle.DropDownList : ComboBoxStyle.DropDown;
            }
        }
    }

    public class RepositoryItemImageComboBox : RepositoryItemComboBox
    {
        internal RepositoryItemImageComboBox(ImageComboBoxEdit owner) : base(owner) { }

        private SvgImageCollection smallImages;
        public SvgImageCollection SmallImages
        {
            get => smallImages;
            set { smallImages = value; ((ImageComboBoxEdit)OwnerEdit).ImagesChanged(); }
        }

        public SvgImageCollection LargeImages { get; set; }
    }

    public class RepositoryItemSpinEdit : RepositoryItemButtonEdit
    {
        private readonly NumericUpDown owner;

        internal RepositoryItemSpinEdit(NumericUpDown owner) { OwnerEdit = this.owner = owner; }

        public decimal Increment
        {
            get => owner.Increment;
            set
            {
                owner.Increment = value;
                owner.DecimalPlaces = Math.Max(owner.DecimalPlaces, (decimal.GetBits(value)[3] >> 16) & 0xFF);
            }
        }

        /// <summary>
        /// These map straight to the NumericUpDown range, so setting both to 0 pins the value to 0
        /// in this stub, whereas in DevExpress both at 0 leaves the value unlimited.
        /// </summary>
        public decimal MaxValue { get => owner.Maximum; set => owner.Maximum = value; }
        public decimal MinValue { get => owner.Minimum; set => owner.Minimum = value; }
    }
}

namespace DevExpress.XtraEditors.CustomEditor
{
    /// <summary>A control that a grid cell can show and edit its value with.</summary>
    public interface IAnyControlEdit
    {
        event EventHandler EditValueChanged;
        object EditValue { get; set; }
        bool SupportsDraw { get; }
        bool AllowBorder { get; }
        bool AllowBitmapCache { get; }
        void Draw(Utils.Drawing.GraphicsCache cache, AnyControlEditViewInfo viewInfo);
        void SetupAsDrawControl();
        void SetupAsEditControl();
        Size CalcSize(Graphics graphics);
        string GetDisplayText(object editValue);
        bool IsNeededKey(KeyEventArgs e);
        bool AllowClick(Point point);
    }

    /// <summary>Where a cell drawn by an IAnyControlEdit lies.</summary>
    public class AnyControlEditViewInfo
    {
        public AnyControlEditViewInfo(Rectangle bounds) { Bounds = bounds; }

        public Rectangle Bounds { get; }
    }

    public class RepositoryItemAnyControl : RepositoryItem
    {
        public IAnyControlEdit Control { get; set; }
    }

    /// <summary>The editor a grid opens on a cell whose column edits with a RepositoryItemAnyControl.</summary>
    internal class AnyControlEdit : Panel, IBaseEdit
    {
        private readonly RepositoryItemAnyControl item;

        internal AnyControlEdit(RepositoryItemAnyControl item)
        {
            this.item = item;
            item.OwnerEdit = this;
            var control = (Control)item.Control;
            control.Dock = DockStyle.Fill;
            Controls.Add(control);
            item.Control.EditValueChanged += (sender, e) => item.RaiseEditValueChanged(this);
        }

        public RepositoryItem Properties => item;

        public object EditValue
        {
            get => item.Control.EditValue;
            set => item.Control.EditValue = value;
        }
    }
}
