// Stand-in for the DevComponents library, written from its callers: other DotNetBar controls (switch button,
// progress bar, wizard, navigation pane, list box, colour pickers, property grid...). Each derives from the
// matching Windows Forms control and does its work; styles only hold their values.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace DevComponents.DotNetBar.Controls
{
    /// <summary>An on/off switch: a check box whose Value is its checked state.</summary>
    public class SwitchButton : CheckBox
    {
        /// <summary>
        /// The library's SwitchButton draws a sliding switch; this stub is a push-style check box
        /// whose text is OnText or OffText. Changing OnText or OffText later does not refresh the
        /// text until the checked state changes.
        /// </summary>
        public SwitchButton() { Appearance = Appearance.Button; TextAlign = ContentAlignment.MiddleCenter; UpdateText(); }
        public ElementStyle BackgroundStyle { get; } = new ElementStyle();
        public eDotNetBarStyle Style { get; set; }
        public bool FocusCuesEnabled { get; set; } = true;
        public bool IsReadOnly { get => !AutoCheck; set => AutoCheck = !value; }
        public string OnText { get; set; } = "ON";
        public string OffText { get; set; } = "OFF";
        public bool Value { get => Checked; set => Checked = value; }
        public object ValueObject { get => Checked; set => Checked = value != null && Convert.ToBoolean(value); }
        public event EventHandler ValueChanged;

        protected override void OnCheckedChanged(EventArgs e)
        {
            base.OnCheckedChanged(e);
            UpdateText();
            ValueChanged?.Invoke(this, e);
        }

        private void UpdateText() { Text = Checked ? OnText : OffText; }
    }

    /// <summary>A progress bar that may show a text.</summary>
    public class ProgressBarX : ProgressBar
    {
        public ElementStyle BackgroundStyle { get; } = new ElementStyle();
        public new eDotNetBarStyle Style { get; set; }
        public bool FocusCuesEnabled { get; set; } = true;
        /// <summary>
        /// Only stored: nothing in this stub draws the text on the bar. The library's ProgressBarX
        /// shows its Text over the bar when this is true.
        /// </summary>
        public bool TextVisible { get; set; }
        public eProgressItemType ProgressType
        {
            get => base.Style == ProgressBarStyle.Marquee ? eProgressItemType.Marquee : eProgressItemType.Standard;
            set => base.Style = value == eProgressItemType.Marquee ? ProgressBarStyle.Marquee : ProgressBarStyle.Blocks;
        }
        [Browsable(true)] public override string Text { get => base.Text; set => base.Text = value; }
    }

    /// <summary>A line drawn across the control.</summary>
    public class Line : Control
    {
        public Line() { SetStyle(ControlStyles.ResizeRedraw | ControlStyles.SupportsTransparentBackColor, true); }
        public bool VerticalLine { get; set; }
        public int Thickness { get; set; } = 1;

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            using (var p = new Pen(ForeColor, Thickness))
                if (VerticalLine) e.Graphics.DrawLine(p, Width / 2, 0, Width / 2, Height);
                else e.Graphics.DrawLine(p, 0, Height / 2, Width, Height / 2);
        }
    }

    /// <summary>An image.</summary>
    public class ReflectionImage : PictureBox
    {
        public ElementStyle BackgroundStyle { get; } = new ElementStyle();
        /// <summary>
        /// Only stored: this stub shows the image alone. The library's control draws a mirrored
        /// reflection under the image when this is on.
        /// </summary>
        public bool ReflectionEnabled { get; set; }
    }

    /// <summary>A label.</summary>
    public class ReflectionLabel : Label
    {
        public ElementStyle BackgroundStyle { get; } = new ElementStyle();
    }

    /// <summary>A rich text box.</summary>
    public class RichTextBoxEx : RichTextBox
    {
        public ElementStyle BackgroundStyle { get; } = new ElementStyle();
        public RichTextBox RichTextBox => this;
        public Color BackColorRichTextBox { get => BackColor; set => BackColor = value; }
    }

    /// <summary>A list view.</summary>
    public class ListViewEx : ListView
    {
        public ElementStyle Border { get; } = new ElementStyle();
        public Color DisabledBackColor { get; set; }
    }

    /// <summary>A slider.</summary>
    public class Slider : TrackBar
    {
        public Slider() { TickStyle = TickStyle.None; }
        public ElementStyle BackgroundStyle { get; } = new ElementStyle();
        public eDotNetBarStyle Style { get; set; }
        public bool FocusCuesEnabled { get; set; } = true;
        /// <summary>
        /// Only stored: this stub draws no label. The library's Slider shows its Text as a label
        /// beside the track when this is true.
        /// </summary>
        public bool LabelVisible { get; set; } = true;
        public new int Value { get => base.Value; set => base.Value = Math.Max(Minimum, Math.Min(Maximum, value)); }
    }

    /// <summary>A text box with a drop-down control below it.</summary>
    public class TextBoxDropDown : TextBox
    {
        private ToolStripDropDown dropDown;
        public ElementStyle BackgroundStyle { get; } = new ElementStyle();
        public eDotNetBarStyle Style { get; set; }
        public Control DropDownControl { get; set; }
        public SubItemsCollection DropDownItems { get; } = new SubItemsCollection((BaseItem)null);
        public Editors.InputButtonSettings ButtonDropDown { get; } = new Editors.InputButtonSettings();

        /// <summary>Shows the drop-down control (or items) below the text box.</summary>
        public void ShowDropDown()
        {
            dropDown = new ToolStripDropDown();
            if (DropDownControl != null) dropDown.Items.Add(new ToolStripControlHost(DropDownControl));
            else BaseItem.Fill(dropDown.Items, DropDownItems, true);
            dropDown.Show(this, new Point(0, Height));
        }

        public void CloseDropDown() { dropDown?.Close(); }
    }

    /// <summary>A busy indicator: a marquee progress bar.</summary>
    public class CircularProgress : ProgressBar
    {
        public CircularProgress() { base.Style = ProgressBarStyle.Marquee; MarqueeAnimationSpeed = 0; }
        public ElementStyle BackgroundStyle { get; } = new ElementStyle();
        public new eDotNetBarStyle Style { get; set; }
        public bool FocusCuesEnabled { get; set; } = true;
        public bool IsRunning { get => MarqueeAnimationSpeed > 0; set => MarqueeAnimationSpeed = value ? 100 : 0; }
    }
}

namespace DevComponents.DotNetBar
{
    /// <summary>A wizard: pages shown one at a time, with Back, Next, Finish, Cancel and Help buttons.</summary>
    public class Wizard : Control
    {
        private readonly Panel pageArea = new Panel { Dock = DockStyle.Fill };
        private readonly FlowLayoutPanel footer = new FlowLayoutPanel { Dock = DockStyle.Bottom, Height = 36, FlowDirection = FlowDirection.RightToLeft };
        private readonly Button back = new Button { Text = "< Back" }, next = new Button { Text = "Next >" },
            finish = new Button { Text = "Finish" }, cancel = new Button { Text = "Cancel" }, help = new Button { Text = "Help" };
        private WizardPage selected;

        public Wizard()
        {
            back.Text = LocalizationKeys.Localize(LocalizationKeys.WizardBackButton, back.Text);
            next.Text = LocalizationKeys.Localize(LocalizationKeys.WizardNextButton, next.Text);
            finish.Text = LocalizationKeys.Localize(LocalizationKeys.WizardFinishButton, finish.Text);
            cancel.Text = LocalizationKeys.Localize(LocalizationKeys.WizardCancelButton, cancel.Text);
            help.Text = LocalizationKeys.Localize(LocalizationKeys.WizardHelpButton, help.Text);
            footer.Controls.AddRange(new Control[] { cancel, finish, next, back, help });
            Controls.Add(pageArea);
            Controls.Add(footer);
            WizardPages = new WizardPageCollection(this);
            back.Click += (s, e) =>
            {
                var c = new CancelEventArgs();
                BackButtonClick?.Invoke(this, c);
                if (!c.Cancel) Navigate(-1, eWizardPageChangeSource.BackButton);
            };
            next.Click += (s, e) =>
            {
                var c = new CancelEventArgs();
                NextButtonClick?.Invoke(this, c);
                if (!c.Cancel) Navigate(1, eWizardPageChangeSource.NextButton);
            };
            finish.Click += (s, e) => FinishButtonClick?.Invoke(this, new CancelEventArgs());
            cancel.Click += (s, e) => CancelButtonClick?.Invoke(this, new CancelEventArgs());
            help.Click += (s, e) => HelpButtonClick?.Invoke(this, new CancelEventArgs());
        }

        /// <summary>Lays out the page area and the buttons once the wizard is shown, as the size its designer gave it
        /// was set while its layout was held.</summary>
        protected override void OnHandleCreated(EventArgs e)
        {
            base.OnHandleCreated(e);
            PerformLayout();
        }

        public WizardPageCollection WizardPages { get; }
        public string LicenseKey { get; set; }
        /// <summary>
        /// This stub draws no header, so the header style, fonts, indents, height and image
        /// properties below only hold their values. The library's wizard paints a header with the
        /// page's title, description and image.
        /// </summary>
        public ElementStyle HeaderStyle { get; } = new ElementStyle();
        public ElementStyle FooterStyle { get; } = new ElementStyle();
        public Font HeaderCaptionFont { get; set; }
        public Font HeaderDescriptionFont { get; set; }
        public int HeaderDescriptionIndent { get; set; }
        public int HeaderTitleIndent { get; set; }
        public int HeaderHeight { get; set; }
        public int FooterHeight { get => footer.Height; set => footer.Height = value; }
        public Image HeaderImage { get; set; }
        public Size HeaderImageSize { get; set; }
        public bool HeaderImageVisible { get; set; } = true;
        public int BackButtonWidth { get => back.Width; set => back.Width = value; }
        public int NextButtonWidth { get => next.Width; set => next.Width = value; }
        public int FinishButtonWidth { get => finish.Width; set => finish.Width = value; }
        public int CancelButtonWidth { get => cancel.Width; set => cancel.Width = value; }
        public int HelpButtonWidth { get => help.Width; set => help.Width = value; }
        public int FinishButtonTabIndex { get => finish.TabIndex; set => finish.TabIndex = value; }
        public string FinishButtonText { get => finish.Text; set => finish.Text = value; }
        public bool HelpButtonVisible { get => help.Visible; set => help.Visible = value; }
        public Button NextButtonControl => next;
        public Button BackButtonControl => back;
        public Button FinishButtonControl => finish;

        public event WizardCancelPageChangeEventHandler WizardPageChanging;
        public event WizardPageChangeEventHandler WizardPageChanged;
        public event CancelEventHandler BackButtonClick;
        public event CancelEventHandler NextButtonClick;
        public event CancelEventHandler FinishButtonClick;
        public event CancelEventHandler CancelButtonClick;
        public event CancelEventHandler HelpButtonClick;

        public WizardPage SelectedPage
        {
            get => selected;
            set => Select(value, eWizardPageChangeSource.Code);
        }

        public int SelectedPageIndex
        {
            get => selected == null ? -1 : WizardPages.IndexOf(selected);
            set => SelectedPage = value >= 0 && value < WizardPages.Count ? WizardPages[value] : null;
        }

        private void Navigate(int step, eWizardPageChangeSource source)
        {
            int i = SelectedPageIndex + step;
            if (i >= 0 && i < WizardPages.Count) Select(WizardPages[i], source);
        }

        private void Select(WizardPage page, eWizardPageChangeSource source)
        {
            if (page == selected) return;
            var old = selected;
            var e = new WizardCancelPageChangeEventArgs(page, old, source);
            WizardPageChanging?.Invoke(this, e);
            if (e.Cancel) return;
            page = e.NewPage;
            selected = page;
            foreach (var p in WizardPages) p.Visible = p == page;
            UpdateButtons();
            var changed = new WizardPageChangeEventArgs(page, old, source);
            WizardPageChanged?.Invoke(this, changed);
            page?.RaiseAfterPageDisplayed(changed);
        }

        internal void PageAdded(WizardPage page)
        {
            page.Dock = DockStyle.Fill;
            pageArea.Controls.Add(page);
            page.Visible = false;
            if (selected == null) Select(page, eWizardPageChangeSource.Code);
            UpdateButtons();
        }

        /// <summary>Shows the buttons as the selected page sets them.</summary>
        internal void UpdateButtons()
        {
            var p = selected;
            if (p == null) return;
            int i = SelectedPageIndex;
            back.Visible = p.BackButtonVisible != eWizardButtonState.False;
            back.Enabled = p.BackButtonEnabled == eWizardButtonState.Auto ? i > 0 : p.BackButtonEnabled == eWizardButtonState.True;
            next.Visible = p.NextButtonVisible != eWizardButtonState.False;
            next.Enabled = p.NextButtonEnabled == eWizardButtonState.Auto ? i < WizardPages.Count - 1 : p.NextButtonEnabled == eWizardButtonState.True;
            finish.Visible = p.FinishButtonVisible != eWizardButtonState.False;
            finish.Enabled = p.FinishButtonEnabled == eWizardButtonState.Auto ? i == WizardPages.Count - 1 : p.FinishButtonEnabled == eWizardButtonState.True;
            cancel.Visible = p.CancelButtonVisible != eWizardButtonState.False;
            cancel.Enabled = p.CancelButtonEnabled != eWizardButtonState.False;
            help.Visible = p.HelpButtonVisible != eWizardButtonState.False;
            help.Enabled = p.HelpButtonEnabled != eWizardButtonState.False;
        }
    }

    public class WizardPageCollection : System.Collections.ObjectModel.Collection<WizardPage>
    {
        private readonly Wizard owner;
        internal WizardPageCollection(Wizard owner) { this.owner = owner; }
        public void AddRange(WizardPage[] pages) { foreach (var p in pages) Add(p); }
        protected override void InsertItem(int index, WizardPage item)
        {
            base.InsertItem(index, item);
            item.Wizard = owner;
            owner.PageAdded(item);
        }
    }

    /// <summary>A page of a wizard; its button states say which buttons show and are enabled.</summary>
    public class WizardPage : PanelControl
    {
        private eWizardButtonState backEnabled, backVisible, nextEnabled, nextVisible, finishEnabled, finishVisible,
            cancelEnabled, cancelVisible, helpEnabled, helpVisible;

        internal Wizard Wizard;
        public bool AntiAlias { get; set; }
        public bool InteriorPage { get; set; } = true;
        public eDotNetBarStyle ColorSchemeStyle { get; set; }
        public eWizardButtonState BackButtonEnabled { get => backEnabled; set { backEnabled = value; Wizard?.UpdateButtons(); } }
        public eWizardButtonState BackButtonVisible { get => backVisible; set { backVisible = value; Wizard?.UpdateButtons(); } }
        public eWizardButtonState NextButtonEnabled { get => nextEnabled; set { nextEnabled = value; Wizard?.UpdateButtons(); } }
        public eWizardButtonState NextButtonVisible { get => nextVisible; set { nextVisible = value; Wizard?.UpdateButtons(); } }
        public eWizardButtonState FinishButtonEnabled { get => finishEnabled; set { finishEnabled = value; Wizard?.UpdateButtons(); } }
        public eWizardButtonState FinishButtonVisible { get => finishVisible; set { finishVisible = value; Wizard?.UpdateButtons(); } }
        public eWizardButtonState CancelButtonEnabled { get => cancelEnabled; set { cancelEnabled = value; Wizard?.UpdateButtons(); } }
        public eWizardButtonState CancelButtonVisible { get => cancelVisible; set { cancelVisible = value; Wizard?.UpdateButtons(); } }
        public eWizardButtonState HelpButtonEnabled { get => helpEnabled; set { helpEnabled = value; Wizard?.UpdateButtons(); } }
        public eWizardButtonState HelpButtonVisible { get => helpVisible; set { helpVisible = value; Wizard?.UpdateButtons(); } }
        /// <summary>Raised once the wizard shows this page.</summary>
        public event WizardPageChangeEventHandler AfterPageDisplayed;
        internal void RaiseAfterPageDisplayed(WizardPageChangeEventArgs e) => AfterPageDisplayed?.Invoke(this, e);
    }

    public delegate void WizardCancelPageChangeEventHandler(object sender, WizardCancelPageChangeEventArgs e);
    public delegate void WizardPageChangeEventHandler(object sender, WizardPageChangeEventArgs e);

    public class WizardPageChangeEventArgs : EventArgs
    {
        public WizardPageChangeEventArgs(WizardPage newPage, WizardPage oldPage, eWizardPageChangeSource source)
        { NewPage = newPage; OldPage = oldPage; PageChangeSource = source; }
        public WizardPage NewPage { get; set; }
        public WizardPage OldPage { get; }
        public eWizardPageChangeSource PageChangeSource { get; }
    }

    public class WizardCancelPageChangeEventArgs : WizardPageChangeEventArgs
    {
        public WizardCancelPageChangeEventArgs(WizardPage newPage, WizardPage oldPage, eWizardPageChangeSource source) : base(newPage, oldPage, source) { }
        public bool Cancel { get; set; }
    }

    /// <summary>A navigation pane: buttons at the bottom that select the panel shown above them.</summary>
    public class NavigationPane : TabHostControl
    {
        private readonly HashSet<ButtonItem> buttons = new HashSet<ButtonItem>();

        public NavigationPane()
        {
            TabAlignment = eTabStripAlignment.Bottom;
            Controls.Add(TitlePanel);
            TitlePanel.Dock = DockStyle.Top;
        }
        public PanelEx TitlePanel { get; } = new PanelEx { Height = 24 };
        public eDotNetBarStyle Style { get; set; }
        public int NavigationBarHeight { get; set; }
        public int ItemPaddingTop { get; set; }
        public int ItemPaddingBottom { get; set; }

        /// <summary>The checked button, whose panel is shown.</summary>
        public ButtonItem CheckedButton
        {
            get
            {
                foreach (BaseItem i in Items) if (i is ButtonItem b && b.Checked) return b;
                return null;
            }
        }

        /// <summary>Shows the panel of the checked button under the title, which shows the button's text; a
        /// button clicked is checked, and the other buttons of its option group unchecked.</summary>
        internal override void ShowSelected()
        {
            base.ShowSelected();
            foreach (BaseItem i in Items)
            {
                if (!(i is ButtonItem b) || !buttons.Add(b)) continue;
                b.Click += (s, e) => b.Checked = true;
                b.CheckedChanged += (s, e) =>
                {
                    if (!b.Checked) return;
                    foreach (BaseItem o in Items)
                        if (o is ButtonItem other && other != b && other.OptionGroup == b.OptionGroup) other.Checked = false;
                    ShowSelected();
                };
            }
            var shown = CheckedButton;
            foreach (Control c in Controls)
            {
                if (!(c is NavigationPanePanel p)) continue;
                p.Visible = shown != null && p.ParentItem == shown;
                if (p.Visible) p.BringToFront();
            }
            if (shown != null) TitlePanel.Text = shown.Text;
        }
    }

    /// <summary>A panel of a navigation pane.</summary>
    public class NavigationPanePanel : PanelEx
    {
        public BaseItem ParentItem { get; set; }
    }

    /// <summary>A side bar of panels.</summary>
    public class SideBar : Panel
    {
        public eSideBarStyle Style { get; set; }
        public SideBarPanelItem ExpandedPanel { get; set; }
    }

    public enum eSideBarStyle { Office2007Blue }

    public class SideBarPanelItem : BaseItem
    {
    }

    /// <summary>A list box of items, which may show check boxes.</summary>
    public class ListBoxAdv : CheckedListBox
    {
        public ListBoxAdv() { Items = new ListBoxAdvItemCollection(this); }
        public ElementStyle BackgroundStyle { get; } = new ElementStyle();
        public eDotNetBarStyle Style { get; set; }
        public string LicenseKey { get; set; }
        public bool FadeEffect { get; set; }
        public bool DragDropSupport { get; set; }
        public bool ContainerControlProcessDialogKey { get; set; }
        public string CheckStateMember { get; set; }
        public bool CheckBoxesVisible { get => CheckOnClick; set => CheckOnClick = value; }
        /// <summary>How items may be selected; checking items by their boxes is not affected.</summary>
        public new eSelectionMode SelectionMode { get; set; } = eSelectionMode.One;
        /// <summary>The items; a list box item's check state shows as the check of its row.</summary>
        public new ListBoxAdvItemCollection Items { get; }
        internal ObjectCollection BaseItems => base.Items;

        /// <summary>Raised once an item's check state has changed, by a click or in code.</summary>
        public new event ListBoxAdvItemCheckEventHandler ItemCheck;

        protected override void OnItemCheck(ItemCheckEventArgs e)
        {
            base.OnItemCheck(e);
            if (!(base.Items[e.Index] is ListBoxItem item)) return;
            bool byCode = item.CheckState == e.NewValue;
            item.SetCheckState(e.NewValue);
            ItemCheck?.Invoke(this, new ListBoxAdvItemCheckEventArgs(item, byCode ? eEventSource.Code : eEventSource.Mouse));
        }

        /// <summary>Shows the check state an item was given in code.</summary>
        internal void ShowCheckState(ListBoxItem item)
        {
            int i = base.Items.IndexOf(item);
            if (i >= 0 && GetItemCheckState(i) != item.CheckState) SetItemCheckState(i, item.CheckState);
        }
    }

    /// <summary>The items of a ListBoxAdv.</summary>
    public class ListBoxAdvItemCollection : IEnumerable
    {
        private readonly ListBoxAdv owner;
        internal ListBoxAdvItemCollection(ListBoxAdv owner) { this.owner = owner; }
        public int Count => owner.BaseItems.Count;
        public object this[int index] => owner.BaseItems[index];
        public int Add(object item)
        {
            int i = owner.BaseItems.Add(item);
            if (item is ListBoxItem li) { li.Host = owner; owner.ShowCheckState(li); }
            return i;
        }
        public void AddRange(object[] items) { foreach (var i in items) Add(i); }
        public void Remove(object item)
        {
            owner.BaseItems.Remove(item);
            if (item is ListBoxItem li) li.Host = null;
        }
        public void Clear()
        {
            foreach (var i in owner.BaseItems) if (i is ListBoxItem li) li.Host = null;
            owner.BaseItems.Clear();
        }
        public bool Contains(object item) => owner.BaseItems.Contains(item);
        public int IndexOf(object item) => owner.BaseItems.IndexOf(item);
        public IEnumerator GetEnumerator() => owner.BaseItems.GetEnumerator();
    }

    public enum eSelectionMode { None, One, MultiSimple, MultiExtended }

    public delegate void ListBoxAdvItemCheckEventHandler(object sender, ListBoxAdvItemCheckEventArgs e);

    public class ListBoxAdvItemCheckEventArgs : EventArgs
    {
        public ListBoxAdvItemCheckEventArgs(ListBoxItem item, eEventSource source) { Item = item; EventSource = source; }
        public ListBoxItem Item { get; }
        public eEventSource EventSource { get; }
    }

    /// <summary>An item of a list box.</summary>
    public class ListBoxItem : BaseItem
    {
        private CheckState checkState;
        internal ListBoxAdv Host;
        public bool HotTracking { get; set; }
        public CheckState CheckState
        {
            get => checkState;
            set { if (checkState == value) return; checkState = value; Host?.ShowCheckState(this); }
        }
        internal void SetCheckState(CheckState value) { checkState = value; }
        public bool IsSelected { get; set; }
        public void SetIsSelected(bool value, eEventSource source) { IsSelected = value; }
        public override string ToString() => Text;
    }

    /// <summary>A button that picks a colour from a colour dialog.</summary>
    public class ColorPickerButton : ButtonX
    {
        private Color selected;
        public Color SelectedColor
        {
            get => selected;
            set { if (selected == value) return; selected = value; SelectedColorChanged?.Invoke(this, EventArgs.Empty); }
        }
        public event EventHandler SelectedColorChanged;

        /// <summary>Shows the colour dialog; the colour picked becomes the selected colour.</summary>
        public DialogResult DisplayMoreColorsDialog()
        {
            using (var d = new ColorDialog { Color = SelectedColor, FullOpen = true })
            {
                var result = d.ShowDialog(FindForm());
                if (result == DialogResult.OK) SelectedColor = d.Color;
                return result;
            }
        }

        protected override void OnClick(EventArgs e)
        {
            base.OnClick(e);
            DisplayMoreColorsDialog();
        }
    }

    /// <summary>A button item that picks a colour from a colour dialog.</summary>
    public class ColorPickerDropDown : ButtonItem
    {
        private Color selected;
        public Color SelectedColor
        {
            get => selected;
            set { if (selected == value) return; selected = value; SelectedColorChanged?.Invoke(this, EventArgs.Empty); }
        }
        public event EventHandler SelectedColorChanged;

        protected override void OnClick(EventArgs e)
        {
            base.OnClick(e);
            using (var d = new ColorDialog { Color = SelectedColor, FullOpen = true })
                if (d.ShowDialog() == DialogResult.OK) SelectedColor = d.Color;
        }
    }

    /// <summary>A property grid showing the properties of the selected object.</summary>
    public class AdvPropertyGrid : PropertyGrid, ISupportInitialize
    {
        /// <summary>Holds the layout while a designer sets the grid up.</summary>
        public void BeginInit() { SuspendLayout(); }
        public void EndInit() { ResumeLayout(true); }

        private object selected;
        public Color GridLinesColor { get; set; }
        public AdvPropertyGridLocalization SystemText { get; } = new AdvPropertyGridLocalization();
        public List<PropertySettings> PropertySettings { get; } = new List<PropertySettings>();

        /// <summary>The object shown; its properties show as the property settings say.</summary>
        public new object SelectedObject
        {
            get => selected;
            set { selected = value; base.SelectedObject = value == null ? null : new SettingsDescriptor(value, PropertySettings); }
        }

        public void RefreshPropertyValues() { Refresh(); }

        public AdvPropertyGridAppearance Appearance { get; } = new AdvPropertyGridAppearance();
        /// <summary>This grid has no search box; the setting is kept.</summary>
        public bool SearchBoxVisible { get; set; } = true;

        /// <summary>Disabled hides the grid's help panel; the other kinds show it.</summary>
        public ePropertyGridHelpType HelpType
        {
            get => HelpVisible ? ePropertyGridHelpType.Panel : ePropertyGridHelpType.Disabled;
            set => HelpVisible = value != ePropertyGridHelpType.Disabled;
        }

        /// <summary>Called with the property's name after the user changed a property's value.</summary>
        protected virtual void OnPropertyValueChanged(string propertyName) { }

        protected override void OnPropertyValueChanged(PropertyValueChangedEventArgs e)
        {
            base.OnPropertyValueChanged(e);
            OnPropertyValueChanged(e.ChangedItem?.PropertyDescriptor?.Name);
        }

        /// <summary>Describes an object with its properties renamed, hidden or made read-only by the settings.</summary>
        private sealed class SettingsDescriptor : CustomTypeDescriptor
        {
            private readonly object target;
            private readonly List<PropertySettings> settings;
            public SettingsDescriptor(object target, List<PropertySettings> settings) : base(TypeDescriptor.GetProvider(target).GetTypeDescriptor(target))
            { this.target = target; this.settings = settings; }

            public override object GetPropertyOwner(PropertyDescriptor pd) => target;

            public override PropertyDescriptorCollection GetProperties(Attribute[] attributes)
            {
                var list = new List<PropertyDescriptor>();
                foreach (PropertyDescriptor p in TypeDescriptor.GetProperties(target, attributes))
                {
                    var s = settings.Find(x => x.PropertyName == p.Name);
                    if (s == null) { list.Add(p); continue; }
                    if (!s.Visible) continue;
                    var attrs = new List<Attribute>();
                    if (s.DisplayName != null) attrs.Add(new DisplayNameAttribute(s.DisplayName));
                    if (s.Category != null) attrs.Add(new CategoryAttribute(s.Category));
                    if (s.Description != null) attrs.Add(new DescriptionAttribute(s.Description));
                    if (s.ReadOnly) attrs.Add(ReadOnlyAttribute.Yes);
                    list.Add(TypeDescriptor.CreateProperty(target.GetType(), p, attrs.ToArray()));
                }
                return new PropertyDescriptorCollection(list.ToArray());
            }

            public override PropertyDescriptorCollection GetProperties() => GetProperties(null);
        }
    }

    public class AdvPropertyGridAppearance
    {
        public Image PropertyValueErrorImage { get; set; }
    }

    /// <summary>A node of a property grid's tree, holding a property; as the editors' service it drops
    /// a control down under the node. This grid is a Windows Forms property grid, which hands its editors
    /// its own service, so nothing here creates property nodes.</summary>
    public class PropertyNode : AdvTree.Node, System.Windows.Forms.Design.IWindowsFormsEditorService
    {
        private ToolStripDropDown dropDown;

        public void DropDownControl(Control control)
        {
            if (control == null) return;
            dropDown = new ToolStripDropDown();
            dropDown.Items.Add(new ToolStripControlHost(control));
            var host = TreeControl;
            if (host != null) dropDown.Show(host, new Point(Bounds.Left, Bounds.Bottom));
            else dropDown.Show(Cursor.Position);
            while (dropDown.Visible) Application.DoEvents();
        }

        public void CloseDropDown() => dropDown?.Close();

        public DialogResult ShowDialog(Form dialog) => dialog.ShowDialog();
    }

    public class AdvPropertyGridLocalization
    {
        public string ErrorSettingPropertyValueTooltip { get; set; }
        public string AlphabeticalToolbarTooltip { get; set; }
        public string CategorizeToolbarTooltip { get; set; }
        public string SearchBoxWatermarkText { get; set; }
    }

    /// <summary>How a property grid shows one property.</summary>
    public class PropertySettings
    {
        public PropertySettings() { }
        public PropertySettings(string propertyName) { PropertyName = propertyName; }
        public string PropertyName { get; set; }
        public string DisplayName { get; set; }
        public string Category { get; set; }
        public string Description { get; set; }
        public bool Visible { get; set; } = true;
        public bool ReadOnly { get; set; }
    }

    public class PropertyValueListEventArgs : EventArgs
    {
        public PropertyValueListEventArgs(string propertyName) { PropertyName = propertyName; }
        public string PropertyName { get; }
        public PropertyDescriptor PropertyDescriptor { get; set; }
        public object TargetComponent { get; set; }
        public List<string> ValueList { get; set; }
        public bool IsListValid { get; set; }
    }

    public class ConvertValueEventArgs : EventArgs
    {
        public ConvertValueEventArgs(string propertyName, object typedValue, string stringValue)
        { PropertyName = propertyName; TypedValue = typedValue; StringValue = stringValue; }
        public string PropertyName { get; }
        public PropertyDescriptor PropertyDescriptor { get; set; }
        public object TypedValue { get; set; }
        public string StringValue { get; set; }
        public bool IsConverted { get; set; }
    }

    public enum eButtonDisplay { Always, OnFocus, NotEmpty }
    public enum eButtonPosition { Left, Right }

    /// <summary>The licence provider of the library's controls, written like the parts' own providers: with no key
    /// its check refuses.</summary>
    public class DotNetBarLicenseProvider : LicenseProvider
    {
        public override License GetLicense(LicenseContext context, Type type, object instance, bool allowExceptions)
        {
            // At run time the caller gets a placeholder licence at once and the check runs on a background
            // worker; at design time it runs here. With no key the check refuses.
            if (context == null || context.UsageMode != LicenseUsageMode.Designtime)
            {
                var worker = new BackgroundWorker();
                worker.DoWork += (sender, e) => e.Result = Refuse(type, instance, false);
                worker.RunWorkerAsync();
                return new PlaceholderLicense();
            }
            return Refuse(type, instance, allowExceptions);
        }

        private static License Refuse(Type type, object instance, bool allowExceptions)
        {
            if (allowExceptions) throw new LicenseException(type, instance);
            return null;
        }

        private sealed class PlaceholderLicense : License
        {
            public override string LicenseKey => "";
            public override void Dispose() { }
        }
    }

    /// <summary>The licence provider of the library's tooltips, like that of its controls.</summary>
    public class DotNetBarSuperTooltipLicenseProvider : DotNetBarLicenseProvider
    {
    }

    /// <summary>Settings of the whole library.</summary>
    public static class BarUtilities
    {
        public static bool UseGenericDefaultStringFormat { get; set; }
    }

    /// <summary>Localizes the library's own strings through its handlers.</summary>
    public static class LocalizationKeys
    {
        public const string ColorPickerCaption = "colorpickercaption";
        public const string ColorPickerDialogBlueLabel = "colorpickerdialogbluelabel";
        public const string ColorPickerDialogCancelButton = "colorpickerdialogcancelbutton";
        public const string ColorPickerDialogColorModelLabel = "colorpickerdialogcolormodellabel";
        public const string ColorPickerDialogCurrentColorLabel = "colorpickerdialogcurrentcolorlabel";
        public const string ColorPickerDialogCustomColorsLabel = "colorpickerdialogcustomcolorslabel";
        public const string ColorPickerDialogGreenLabel = "colorpickerdialoggreenlabel";
        public const string ColorPickerDialogNewColorLabel = "colorpickerdialognewcolorlabel";
        public const string ColorPickerDialogOKButton = "colorpickerdialogokbutton";
        public const string ColorPickerDialogRedLabel = "colorpickerdialogredlabel";
        public const string ColorPickerDialogRgbLabel = "colorpickerdialogrgblabel";
        public const string ColorPickerDialogStandardColorsLabel = "colorpickerdialogstandardcolorslabel";
        public const string ColorPickerMoreColorsMenuItem = "colorpickermorecolorsmenuitem";
        public const string ColorPickerStandardColorsLabel = "colorpickerstandardcolorslabel";
        public const string ColorPickerTabCustom = "colorpickertabcustom";
        public const string ColorPickerTabStandard = "colorpickertabstandard";
        public const string SuperGridGroupByWaterMarkText = "supergridgroupbywatermarktext";
        public const string WizardBackButton = "wizardbackbutton";
        public const string WizardNextButton = "wizardnextbutton";
        public const string WizardFinishButton = "wizardfinishbutton";
        public const string WizardCancelButton = "wizardcancelbutton";
        public const string WizardHelpButton = "wizardhelpbutton";
        public static event LocalizeStringEventHandler LocalizeString;
        internal static string Localize(string key, string text)
        {
            var e = new LocalizeEventArgs(key, text);
            LocalizeString?.Invoke(null, e);
            return e.Handled ? e.LocalizedValue : text;
        }
    }

    public delegate void LocalizeStringEventHandler(object sender, LocalizeEventArgs e);

    public class LocalizeEventArgs : EventArgs
    {
        public LocalizeEventArgs(string key, string value) { Key = key; LocalizedValue = value; }
        public string Key { get; }
        public string LocalizedValue { get; set; }
        public bool Handled { get; set; }
    }

    public enum eAlertClosureSource { Timeout, CloseButton, AlertClicked, Code }

    /// <summary>A message shown in a small window at a corner of the screen; clicking its text raises the link
    /// handler given.</summary>
    public static class DesktopAlert
    {
        public static bool TextMarkupEnabled { get; set; }
        public static bool PlaySound { get; set; }

        public static void Show(string text, Image image, eDesktopAlertColor color, eAlertPosition position, int autoCloseTimeOut,
            int alertId, Action<int, eAlertClosureSource> alertClosed, MarkupLinkClickEventHandler markupLinkClick)
        {
            var f = new Form
            {
                FormBorderStyle = FormBorderStyle.FixedToolWindow, ShowInTaskbar = false, TopMost = true,
                StartPosition = FormStartPosition.Manual, Size = new Size(360, 110)
            };
            if (image != null) f.Controls.Add(new PictureBox { Image = image, Dock = DockStyle.Left, Width = image.Width + 8, SizeMode = PictureBoxSizeMode.CenterImage });
            var link = new LinkLabel { Text = text, Dock = DockStyle.Fill, Padding = new Padding(6) };
            link.Click += (s, e) =>
            {
                markupLinkClick?.Invoke(f, new MarkupLinkClickEventArgs("", ""));
                alertClosed?.Invoke(alertId, eAlertClosureSource.AlertClicked);
                f.Close();
            };
            f.Controls.Add(link);
            link.BringToFront();
            var area = Screen.PrimaryScreen.WorkingArea;
            f.Location = new Point(position == eAlertPosition.TopLeft || position == eAlertPosition.BottomLeft ? area.Left : area.Right - f.Width,
                position == eAlertPosition.TopLeft || position == eAlertPosition.TopRight ? area.Top : area.Bottom - f.Height);
            if (PlaySound) System.Media.SystemSounds.Asterisk.Play();
            if (autoCloseTimeOut > 0)
            {
                var t = new Timer { Interval = autoCloseTimeOut * 1000 };
                t.Tick += (s, e) => { t.Dispose(); if (!f.IsDisposed) { alertClosed?.Invoke(alertId, eAlertClosureSource.Timeout); f.Close(); } };
                t.Start();
            }
            f.Show();
        }
    }

    /// <summary>Short messages shown over a control for a few seconds.</summary>
    public static class ToastNotification
    {
        private static readonly Dictionary<int, Form> open = new Dictionary<int, Form>();
        private static int nextId;
        public static Color ToastForeColor { get; set; } = Color.White;
        public static Color ToastBackColor { get; set; } = Color.FromArgb(64, 64, 64);

        public static int Show(Control parent, string message, Image image = null, int timeoutInterval = 3000)
        {
            var f = new Form
            {
                FormBorderStyle = FormBorderStyle.None, ShowInTaskbar = false, StartPosition = FormStartPosition.Manual,
                BackColor = ToastBackColor, AutoSize = true, AutoSizeMode = AutoSizeMode.GrowAndShrink, TopMost = true
            };
            f.Controls.Add(new Label { Text = message, ForeColor = ToastForeColor, AutoSize = true, Padding = new Padding(10) });
            if (parent != null)
            {
                var p = parent.PointToScreen(Point.Empty);
                f.Location = new Point(p.X + parent.Width / 3, p.Y + parent.Height / 2);
            }
            int id = ++nextId;
            open[id] = f;
            var t = new Timer { Interval = Math.Max(1, timeoutInterval) };
            t.Tick += (s, e) => { t.Dispose(); Close(id); };
            f.Show();
            if (timeoutInterval > 0) t.Start();
            return id;
        }

        public static int Show(Control parent, string message, Icon icon) => Show(parent, message, icon?.ToBitmap());

        public static void Close(Control parent, int id) { Close(id); }

        public static void Close(int id)
        {
            if (open.TryGetValue(id, out var f)) { open.Remove(id); f.Close(); }
        }
    }
}

namespace DevComponents.DotNetBar.Ribbon
{
    /// <summary>The client area of a ribbon form.</summary>
    public class RibbonClientPanel : PanelControl
    {
        public Color CanvasColor { get; set; }
        public eDotNetBarStyle ColorSchemeStyle { get; set; }
    }
}
