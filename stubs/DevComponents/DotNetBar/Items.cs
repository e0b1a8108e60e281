// Stand-in for the DevComponents library, written from its callers: the items (buttons, labels, containers...)
// that bars, ribbons and menus hold. Each item shows itself through a Windows Forms ToolStrip item.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace DevComponents.DotNetBar
{
    /// <summary>Whatever holds items and must show them again when they change.</summary>
    internal interface IItemOwner
    {
        /// <summary>
        /// Items show themselves through Windows Forms ToolStrip items instead of painting
        /// themselves as the library does. Fill clears a strip and adds the views that each item's
        /// CreateViews returns. A property change calls Refresh, which pushes the current values
        /// into the item's View through UpdateView. SubItemsCollection links each added item to its
        /// parent item or owner, then calls ItemsChanged so the root owner can rebuild its strip. A
        /// ButtonItem with sub items gets a placeholder entry so there is a drop-down to open, and
        /// fills that drop-down only when it opens.
        /// </summary>
        void ItemsChanged();
    }

    /// <summary>An item of a bar, ribbon, menu or tab strip.</summary>
    [ToolboxItem(false), DesignTimeVisible(false)]
    public class BaseItem : Component, IItemOwner, IBindableComponent
    {
        private ControlBindingsCollection bindings;
        private BindingContext bindingContext;
        private string text = "";
        private bool visible = true, enabled = true;
        private Image image;
        internal ToolStripItem View;

        public BaseItem() { SubItems = new SubItemsCollection(this); }
        public BaseItem(string name) : this() { Name = name; }
        public BaseItem(string name, string text) : this(name) { Text = text; }

        public string Name { get; set; }
        public object Tag { get; set; }
        public bool BeginGroup { get; set; }
        public object CommandParameter { get; set; }
        public string Category { get; set; }
        public string Description { get; set; }
        public bool GlobalItem { get; set; }
        public string GlobalName { get; set; }
        public eItemAlignment ItemAlignment { get; set; }
        public bool Stretch { get; set; }
        public eDotNetBarStyle Style { get; set; }
        public bool AutoCollapseOnClick { get; set; } = true;
        public bool CanCustomize { get; set; } = true;
        public SubItemsCollection SubItems { get; }
        public ControlBindingsCollection DataBindings => bindings ?? (bindings = new ControlBindingsCollection(this));
        public BindingContext BindingContext { get => bindingContext ?? (bindingContext = new BindingContext()); set => bindingContext = value; }
        public Font Font { get; set; }
        public Color ForeColor { get; set; } = Color.Empty;
        public eHotTrackingStyle HotTrackingStyle { get; set; }
        public bool ShowSubItems { get; set; } = true;
        public int PaddingLeft { get; set; }
        public int PaddingRight { get; set; }
        public int PaddingTop { get; set; }
        public int PaddingBottom { get; set; }
        public bool FontBold { get; set; }
        [Browsable(false)] public BaseItem Parent { get; internal set; }
        internal IItemOwner Owner;

        public virtual string Text { get => text; set { text = value ?? ""; Refresh(); } }
        public virtual string Tooltip { get; set; }
        public virtual bool Visible { get => visible; set { visible = value; Refresh(); } }
        public virtual bool Enabled { get => enabled; set { enabled = value; Refresh(); } }
        public Image Image { get => image; set { image = value; Refresh(); } }
        public bool Displayed => View != null && View.Visible;
        public bool Expanded { get; set; }

        /// <summary>The control that shows this item, once it is shown.</summary>
        public Control ContainerControl => View?.Owner is ToolStripDropDown dd ? dd.OwnerItem?.Owner?.Parent : View?.Owner?.Parent;

        public event EventHandler Click;
        public event EventHandler TextChanged;
        public event CollectionChangeEventHandler SubItemsChanged;

        internal void OnSubItemsChanged(CollectionChangeEventArgs e) { SubItemsChanged?.Invoke(this, e); }

        public void RaiseClick() { OnClick(EventArgs.Empty); }
        protected virtual void OnClick(EventArgs e) { OnClick(); Click?.Invoke(this, e); }
        /// <summary>Called when the item is clicked, before its Click event.</summary>
        protected virtual void OnClick() { }

        /// <summary>Shows the item's current values again.</summary>
        public virtual void Refresh()
        {
            if (View != null) UpdateView(View);
            // TextChanged is raised on every refresh here, so it also fires when Visible, Enabled,
            // Image or a progress value changes, not only when Text changes as in the library.
            TextChanged?.Invoke(this, EventArgs.Empty);
        }

        /// <summary>
        /// Does nothing in this stub, where the library recalculates the item's size for layout;
        /// the ToolStrip views size themselves.
        /// </summary>
        public void RecalcSize() { }

        /// <summary>Lists and combo boxes that hold items show their text.</summary>
        public override string ToString() => Text;

        void IItemOwner.ItemsChanged() { RootOwner()?.ItemsChanged(); }

        internal IItemOwner RootOwner()
        {
            BaseItem i = this;
            while (i.Parent != null) i = i.Parent;
            return i.Owner;
        }

        /// <summary>The tool strip items that show this item on a bar (inMenu false) or in a drop-down menu.</summary>
        internal virtual IEnumerable<ToolStripItem> CreateViews(bool inMenu)
        {
            if (BeginGroup) yield return new ToolStripSeparator();
            View = inMenu ? new ToolStripMenuItem() : (ToolStripItem)new ToolStripButton();
            View.Click += (s, e) => OnClick(EventArgs.Empty);
            UpdateView(View);
            yield return View;
        }

        internal virtual void UpdateView(ToolStripItem v)
        {
            v.Text = Text;
            if (Font != null) v.Font = FontBold ? new Font(Font, FontStyle.Bold) : Font;
            else if (FontBold) v.Font = new Font(v.Font, FontStyle.Bold);
            if (!ForeColor.IsEmpty) v.ForeColor = ForeColor;
            v.Image = Image;
            v.Available = Visible;
            v.Enabled = Enabled;
            v.ToolTipText = Tooltip;
        }

        /// <summary>Fills a strip or drop-down with the views of the items given.</summary>
        internal static void Fill(ToolStripItemCollection target, IEnumerable items, bool inMenu)
        {
            target.Clear();
            foreach (BaseItem item in items)
                foreach (var v in item.CreateViews(inMenu)) target.Add(v);
        }

        public virtual BaseItem Copy()
        {
            var c = (BaseItem)Activator.CreateInstance(GetType());
            c.Name = Name; c.Text = Text; c.Tag = Tag; c.Tooltip = Tooltip; c.Image = Image;
            c.Visible = Visible; c.Enabled = Enabled; c.BeginGroup = BeginGroup;
            foreach (BaseItem s in SubItems) c.SubItems.Add(s.Copy());
            return c;
        }
    }

    /// <summary>Items of an item or of a bar.</summary>
    public class SubItemsCollection : CollectionBase
    {
        private readonly IItemOwner owner;
        public SubItemsCollection(BaseItem parent) { owner = parent; }
        internal SubItemsCollection(IItemOwner owner) { this.owner = owner; }

        public BaseItem this[int index] => (BaseItem)List[index];
        public BaseItem this[string name]
        {
            get { foreach (BaseItem i in List) if (i.Name == name) return i; return null; }
        }
        public int Add(BaseItem item) => List.Add(item);
        /// <summary>Adds the item at the position given.</summary>
        public int Add(BaseItem item, int index) { List.Insert(index, item); return index; }
        public void AddRange(BaseItem[] items) { foreach (var i in items) List.Add(i); }
        public void Insert(int index, BaseItem item) => List.Insert(index, item);
        public void Remove(BaseItem item) => List.Remove(item);
        public void Remove(string name) { var i = this[name]; if (i != null) List.Remove(i); }
        public bool Contains(BaseItem item) => List.Contains(item);
        public bool Contains(string name) => this[name] != null;
        public int IndexOf(BaseItem item) => List.IndexOf(item);

        protected override void OnInsertComplete(int index, object value)
        {
            var item = (BaseItem)value;
            if (owner is BaseItem p) { item.Parent = p; p.OnSubItemsChanged(new CollectionChangeEventArgs(CollectionChangeAction.Add, item)); }
            else item.Owner = owner;
            owner?.ItemsChanged();
        }
        protected override void OnRemoveComplete(int index, object value)
        {
            var item = (BaseItem)value;
            item.Parent = null; item.Owner = null;
            (owner as BaseItem)?.OnSubItemsChanged(new CollectionChangeEventArgs(CollectionChangeAction.Remove, item));
            owner?.ItemsChanged();
        }
        protected override void OnClearComplete() { owner?.ItemsChanged(); }
    }

    /// <summary>A button; with sub items, a drop-down menu.</summary>
    public class ButtonItem : BaseItem
    {
        private bool isChecked;
        public ButtonItem() { }
        public ButtonItem(string name) : base(name) { }
        public ButtonItem(string name, string text) : base(name, text) { }

        public bool Checked
        {
            get => isChecked;
            set { if (isChecked == value) return; isChecked = value; Refresh(); CheckedChanged?.Invoke(this, EventArgs.Empty); }
        }
        public eButtonStyle ButtonStyle { get; set; }
        public eImagePosition ImagePosition { get; set; }
        public eButtonImageListSelection ImageListSizeSelection { get; set; }
        public Image HoverImage { get; set; }
        public Image ImageSmall { get; set; }
        public int ImageIndex { get; set; } = -1;
        public string OptionGroup { get; set; } = "";
        public bool AutoCheckOnClick { get; set; }
        public bool AutoExpandOnClick { get; set; }
        public int SubItemsExpandWidth { get; set; }
        public ePopupSide PopupSide { get; set; }
        public eMenuVisibility MenuVisibility { get; set; }
        public bool SplitButton { get; set; }
        public eButtonColor ColorTable { get; set; }
        public List<eShortcut> Shortcuts { get; } = new List<eShortcut>();
        public bool AutoExpand { get; set; }
        public bool AutoExpandMenuItem { get; set; }
        public Color HotForeColor { get; set; }
        public Icon Icon { get; set; }
        public Size ImageFixedSize { get; set; }
        public Size FixedSize { get; set; }
        public int ImagePaddingHorizontal { get; set; }
        public string Symbol { get; set; }
        private Font popupFont;
        public Font PopupFont { get => popupFont ?? Font ?? SystemFonts.MenuFont; set => popupFont = value; }
        private Control sourceControl;
        public void SetSourceControl(Control c) { sourceControl = c; }
        public event EventHandler PopupShowing;

        public event EventHandler CheckedChanged;
        public event EventHandler PopupOpen;
        public event EventHandler PopupClose;

        protected override void OnClick(EventArgs e)
        {
            if (AutoCheckOnClick) Checked = OptionGroup != "" || !Checked;
            base.OnClick(e);
        }

        /// <summary>Whether the item may show its sub items as a popup.</summary>
        protected internal virtual bool CanShowPopup => true;

        /// <summary>A mouse press on the item; its views open their popups themselves.</summary>
        protected internal virtual void ButtonMouseDown(MouseEventArgs e) { }

        /// <summary>A key pressed while the item has the focus: Enter and Space click it.</summary>
        public virtual void InternalKeyDown(KeyEventArgs e)
        {
            if (e.KeyCode == Keys.Enter || e.KeyCode == Keys.Space) RaiseClick();
        }

        internal override IEnumerable<ToolStripItem> CreateViews(bool inMenu)
        {
            if (BeginGroup) yield return new ToolStripSeparator();
            if (inMenu || (SubItems.Count > 0 && CanShowPopup))
            {
                ToolStripDropDownItem v = inMenu ? new ToolStripMenuItem() : (ToolStripDropDownItem)new ToolStripDropDownButton();
                v.MouseDown += (s, e) => ButtonMouseDown(e);
                if (SubItems.Count == 0 || !CanShowPopup) v.Click += (s, e) => OnClick(EventArgs.Empty);
                else v.DropDownOpening += (s, e) => { OnClick(EventArgs.Empty); PopupOpen?.Invoke(this, EventArgs.Empty); Fill(v.DropDownItems, SubItems, true); };
                if (SubItems.Count > 0 && CanShowPopup) v.DropDownItems.Add(new ToolStripMenuItem());
                v.DropDownClosed += (s, e) => PopupClose?.Invoke(this, EventArgs.Empty);
                View = v;
            }
            else
            {
                View = new ToolStripButton();
                View.MouseDown += (s, e) => ButtonMouseDown(e);
                View.Click += (s, e) => OnClick(EventArgs.Empty);
            }
            UpdateView(View);
            yield return View;
        }

        internal override void UpdateView(ToolStripItem v)
        {
            base.UpdateView(v);
            if (v is ToolStripButton b) b.Checked = Checked;
            else if (v is ToolStripMenuItem m) m.Checked = Checked;
        }

        /// <summary>Shows the sub items as a context menu at the screen point given.</summary>
        public void Popup(Point p)
        {
            if (!CanShowPopup) return;
            var menu = new ContextMenuStrip();
            PopupOpen?.Invoke(this, EventArgs.Empty);
            PopupShowing?.Invoke(this, EventArgs.Empty);
            Fill(menu.Items, SubItems, true);
            menu.Closed += (s, e) => PopupClose?.Invoke(this, EventArgs.Empty);
            menu.Show(p);
        }
        public void Popup(int x, int y) { Popup(new Point(x, y)); }
        public void PopupMenu(Point p) { Popup(p); }
        public void PopupMenu(int x, int y) { Popup(new Point(x, y)); }
        /// <summary>
        /// Does nothing in this stub, unlike the library, which closes the item's open popup; a
        /// menu opened by Popup stays open until Windows Forms closes it.
        /// </summary>
        public void ClosePopup() { }
    }

    /// <summary>A colour swatch of a colour menu; a click picks its colour.</summary>
    public class ColorItem : BaseItem
    {
        public ColorItem() { }
        public Color Color { get; set; }
        public Size DesiredSize { get; set; } = new Size(13, 13);

        internal override IEnumerable<ToolStripItem> CreateViews(bool inMenu)
        {
            if (BeginGroup) yield return new ToolStripSeparator();
            View = new ToolStripMenuItem { DisplayStyle = ToolStripItemDisplayStyle.Image };
            View.Click += (s, e) => OnClick(EventArgs.Empty);
            UpdateView(View);
            yield return View;
        }

        internal override void UpdateView(ToolStripItem v)
        {
            base.UpdateView(v);
            var swatch = new Bitmap(Math.Max(1, DesiredSize.Width), Math.Max(1, DesiredSize.Height));
            using (var g = Graphics.FromImage(swatch)) g.Clear(Color);
            v.Image = swatch;
            v.ToolTipText = string.IsNullOrEmpty(Tooltip) ? Color.Name : Tooltip;
        }
    }

    /// <summary>A text label.</summary>
    public class LabelItem : BaseItem
    {
        public LabelItem() { }
        public LabelItem(string name) : base(name) { }
        public LabelItem(string name, string text) : base(name, text) { }
        public Color BackColor { get; set; } = Color.Empty;
        public StringAlignment TextAlignment { get; set; }
        public StringAlignment TextLineAlignment { get; set; } = StringAlignment.Center;
        public int Width { get; set; }
        public int Height { get; set; }
        public bool WordWrap { get; set; }
        public eBorderType BorderType { get; set; }
        public eBorderSide BorderSide { get; set; }
        public Color SingleLineColor { get; set; }

        internal override IEnumerable<ToolStripItem> CreateViews(bool inMenu)
        {
            if (BeginGroup) yield return new ToolStripSeparator();
            View = new ToolStripLabel();
            View.Click += (s, e) => OnClick(EventArgs.Empty);
            UpdateView(View);
            yield return View;
        }
    }

    /// <summary>Holds other items and shows them in its place.</summary>
    public class ItemContainer : BaseItem
    {
        public ItemContainer() { }
        public eOrientation LayoutOrientation { get; set; }
        public eHorizontalItemsAlignment HorizontalItemAlignment { get; set; }
        public eVerticalItemsAlignment VerticalItemAlignment { get; set; }
        public int ItemSpacing { get; set; }
        public Size MinimumSize { get; set; }
        public bool ResizeItemsToFit { get; set; } = true;
        public ElementStyle BackgroundStyle { get; } = new ElementStyle();
        public ElementStyle TitleStyle { get; } = new ElementStyle();
        public ElementStyle TitleMouseOverStyle { get; } = new ElementStyle();
        public bool TitleVisible { get; set; }
        public bool EqualItemSize { get; set; }
        public bool ReserveLeftSpace { get; set; }
        public Size FixedSize { get; set; }

        internal override IEnumerable<ToolStripItem> CreateViews(bool inMenu)
        {
            if (BeginGroup) yield return new ToolStripSeparator();
            if (!Visible) yield break;
            foreach (BaseItem item in SubItems)
                foreach (var v in item.CreateViews(inMenu)) yield return v;
        }
    }

    /// <summary>A gallery: items shown in their container's place.</summary>
    public class GalleryContainer : ItemContainer
    {
        public Size DefaultSize { get; set; }
        private readonly Dictionary<BaseItem, GalleryGroup> groups = new Dictionary<BaseItem, GalleryGroup>();
        public void SetGalleryGroup(BaseItem item, GalleryGroup group) { groups[item] = group; }
    }

    /// <summary>A named group of a gallery's items.</summary>
    public class GalleryGroup : Component
    {
        public string Name { get; set; }
        public string Text { get; set; }
    }

    /// <summary>Hosts a Windows Forms control among the items.</summary>
    public class ControlContainerItem : BaseItem
    {
        private Control control;
        public ControlContainerItem() { }
        public ControlContainerItem(string name) : base(name) { }
        public Control Control { get => control; set { control = value; Refresh(); } }
        public bool AllowItemResize { get; set; } = true;
        public eMenuVisibility MenuVisibility { get; set; }

        internal override IEnumerable<ToolStripItem> CreateViews(bool inMenu)
        {
            if (BeginGroup) yield return new ToolStripSeparator();
            if (control == null) yield break;
            View = new ToolStripControlHost(control);
            UpdateView(View);
            yield return View;
        }

        internal override void UpdateView(ToolStripItem v)
        {
            v.Available = Visible;
            v.Enabled = Enabled;
        }
    }

    /// <summary>A check box (or radio button) among the items.</summary>
    public class CheckBoxItem : BaseItem
    {
        private bool isChecked;
        public CheckBoxItem() { }
        public CheckBoxItem(string name) : base(name) { }
        public CheckBoxItem(string name, string text) : base(name, text) { }
        public eCheckBoxStyle CheckBoxStyle { get; set; }
        public eCheckBoxPosition CheckBoxPosition { get; set; }
        public bool Checked
        {
            get => isChecked;
            set
            {
                if (isChecked == value) return;
                var e = new CheckBoxChangeEventArgs(this, value, eEventSource.Code);
                isChecked = value; Refresh();
                CheckedChanged?.Invoke(this, e);
            }
        }
        public event CheckBoxChangeEventHandler CheckedChanged;

        protected override void OnClick(EventArgs e)
        {
            Checked = CheckBoxStyle == eCheckBoxStyle.RadioButton || !Checked;
            base.OnClick(e);
        }

        internal override IEnumerable<ToolStripItem> CreateViews(bool inMenu)
        {
            if (BeginGroup) yield return new ToolStripSeparator();
            View = inMenu ? new ToolStripMenuItem() : (ToolStripItem)new ToolStripButton();
            View.Click += (s, e) => OnClick(EventArgs.Empty);
            UpdateView(View);
            yield return View;
        }

        internal override void UpdateView(ToolStripItem v)
        {
            base.UpdateView(v);
            if (v is ToolStripButton b) b.Checked = Checked;
            else if (v is ToolStripMenuItem m) m.Checked = Checked;
        }
    }

    public enum eCheckBoxPosition { Left, Right, Top, Bottom }

    public delegate void CheckBoxChangeEventHandler(object sender, CheckBoxChangeEventArgs e);

    public class CheckBoxChangeEventArgs : EventArgs
    {
        public CheckBoxChangeEventArgs(CheckBoxItem item, bool newChecked, eEventSource source)
        { Item = item; NewChecked = newChecked; EventSource = source; }
        public CheckBoxItem Item { get; }
        public bool NewChecked { get; }
        public eEventSource EventSource { get; }
        public bool Cancel { get; set; }
    }
}

namespace DevComponents.DotNetBar.ScrollBar
{
    /// <summary>The scroll bar of an item container.</summary>
    public class ScrollBarCore
    {
    }
}
