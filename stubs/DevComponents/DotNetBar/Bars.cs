// Stand-in for the DevComponents library, written from its callers: bars, ribbon, context menus and the ribbon
// form. They show their items through Windows Forms tool strips and menus.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace DevComponents.DotNetBar
{
    /// <summary>A control that shows a collection of items on a tool strip docked in it.</summary>
    [ToolboxItem(false)]
    public class ItemHostControl : Control, IItemOwner, ISupportInitialize
    {
        internal readonly ToolStrip Strip = new ToolStrip { GripStyle = ToolStripGripStyle.Hidden, Dock = DockStyle.Fill, CanOverflow = true };
        private bool dirty = true;

        public ItemHostControl()
        {
            SetStyle(ControlStyles.SupportsTransparentBackColor, true);
            Items = new SubItemsCollection(this);
            Controls.Add(Strip);
        }

        /// <summary>Holds the layout while a designer sets the control up.</summary>
        public void BeginInit() { SuspendLayout(); }
        public void EndInit() { ResumeLayout(true); }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public SubItemsCollection Items { get; }
        public eDotNetBarStyle Style { get; set; }
        public ElementStyle BackgroundStyle { get; } = new ElementStyle();
        public bool AntiAlias { get; set; }

        public event EventHandler ItemClick;

        void IItemOwner.ItemsChanged()
        {
            OnItemsChanged();
            dirty = true;
            if (IsHandleCreated) BeginInvoke((Action)RefreshItems);
        }

        protected override void OnHandleCreated(EventArgs e)
        {
            base.OnHandleCreated(e);
            RefreshItems();
        }

        /// <summary>Shows the items again.</summary>
        public void RefreshItems()
        {
            if (!dirty) return;
            dirty = false;
            BaseItem.Fill(Strip.Items, Items, false);
            foreach (ToolStripItem v in Strip.Items) v.Click += (s, e) => ItemClick?.Invoke(s, e);
            OnItemsShown();
        }

        /// <summary>Called at once when items are added or removed, before they are shown again.</summary>
        internal virtual void OnItemsChanged() { }

        /// <summary>Called once the items have been shown again.</summary>
        internal virtual void OnItemsShown() { }

        public int ItemSpacing { get; set; }
        public int PaddingLeft { get; set; }
        public int PaddingRight { get; set; }
        public int PaddingTop { get; set; }
        public int PaddingBottom { get; set; }
        public string LicenseKey { get; set; }
        public bool ContainerControlProcessDialogKey { get; set; }
        public bool DragDropSupport { get; set; }

        public void RecalcLayout() { RefreshItems(); }
        public new void Refresh() { RefreshItems(); base.Refresh(); }
    }

    /// <summary>A tool bar, menu bar or status bar; laid out as a dock container, the tabs of its dock container
    /// items over the selected item's control.</summary>
    public class Bar : ItemHostControl
    {
        private DockContainerItem selectedDock;
        private eLayoutType layoutType;
        private readonly Dictionary<DockContainerItem, TabItem> dockTabs = new Dictionary<DockContainerItem, TabItem>();

        public Bar() { }
        public Bar(string text) { Text = text; }

        internal DotNetBarManager Manager;
        public eBarType BarType { get; set; }
        public eGrabHandleStyle GrabHandleStyle { get; set; }
        public eLayoutType LayoutType
        {
            get => layoutType;
            set
            {
                layoutType = value;
                bool dock = value == eLayoutType.DockContainer;
                Strip.Visible = !dock;
                if (dock && DockTabControl.Parent != this)
                {
                    Controls.Add(DockTabControl);
                    DockTabControl.TabDoubleClick += (s, e) => Manager?.RaiseDocumentTabDoubleClick(this);
                    DockTabControl.SelectedTabChanged += (s, e) =>
                    {
                        foreach (var kv in dockTabs) if (kv.Value == e.NewValue) { SelectedDockContainerItem = kv.Key; break; }
                    };
                }
            }
        }
        public eDockSide DockSide { get; set; }
        public DockSite DockedSite { get; internal set; }
        public bool Docked => DockedSite != null;
        public bool CanDockTop { get; set; } = true;
        public bool CanDockBottom { get; set; } = true;
        public bool CanDockLeft { get; set; } = true;
        public bool CanDockRight { get; set; } = true;
        public bool CanDockDocument { get; set; }
        public bool CanDockTab { get; set; } = true;
        public bool CanUndock { get; set; } = true;
        public bool CanHide { get; set; }
        public bool CanAutoHide { get; set; } = true;
        public bool CanMove { get; set; } = true;
        public bool CanMaximizeFloating { get; set; } = true;
        public bool CanReorderTabs { get; set; } = true;
        public bool CanCustomize { get; set; } = true;
        public bool CloseSingleTab { get; set; }
        public bool AlwaysDisplayDockTab { get; set; }
        public int AutoHideAnimationTime { get; set; }
        public bool AutoSyncBarCaption { get; set; }
        public bool AutoCreateCaptionMenu { get; set; } = true;
        public bool DockTabCloseButtonVisible { get; set; }
        public bool HideFloatingInactive { get; set; } = true;
        public bool IsMaximized { get; set; }
        public bool MenuBar { get; set; }
        public bool RoundCorners { get; set; }
        public bool Stretch { get; set; }
        public bool TabNavigation { get; set; }
        public bool FadeEffect { get; set; }
        public bool SaveLayoutChanges { get; set; } = true;
        public eBorderType DockedBorderStyle { get; set; }
        public eDoubleClickBarBehavior DoubleClickBehavior { get; set; }
        public Color SingleLineColor { get; set; }
        public ColorScheme ColorScheme { get; } = new ColorScheme();
        public TabStrip DockTabControl { get; } = new TabStrip { Dock = DockStyle.Fill, TabAlignment = eTabStripAlignment.Bottom };
        public eTabStripAlignment DockTabAlignment { get => DockTabControl.TabAlignment; set => DockTabControl.TabAlignment = value; }

        public event DockTabClosingEventHandler DockTabClosing;
        public event DockTabChangeEventHandler DockTabChange;

        public void RecalcSize() { RefreshItems(); }

        /// <summary>The dock container item whose control the bar shows.</summary>
        public DockContainerItem SelectedDockContainerItem
        {
            get => selectedDock;
            set
            {
                if (selectedDock == value) return;
                var e = new DockTabChangeEventArgs(selectedDock, value);
                DockTabChange?.Invoke(this, e);
                if (!e.Cancel) selectedDock = value;
                ShowSelectedDockItem();
                if (!e.Cancel) Manager?.RaiseDockTabChange(this, e);
            }
        }

        /// <summary>Closes a dock tab, unless a handler cancels it; an item already taken off the bar stays off.</summary>
        public void CloseDockTab(DockContainerItem item)
        {
            var e = new DockTabClosingEventArgs(item, eEventSource.Code);
            DockTabClosing?.Invoke(this, e);
            Manager?.RaiseDockTabClosing(this, e);
            if (e.Cancel) return;
            if (Items.Contains(item)) Items.Remove(item);
            Manager?.RaiseDockTabClosed(this, e);
        }

        internal override void OnItemsShown() { ShowSelectedDockItem(); }

        /// <summary>A dock container item taken off the bar takes its control along at once, as the library's bars
        /// hold only their own items' controls: disposing the emptied bar leaves the item's panel whole.</summary>
        internal override void OnItemsChanged()
        {
            foreach (var d in new List<DockContainerItem>(dockTabs.Keys))
            {
                if (Items.Contains(d)) continue;
                DockTabControl.Tabs.Remove(dockTabs[d]);
                dockTabs.Remove(d);
                if (d.Control != null && d.Control.Parent == DockTabControl) DockTabControl.Controls.Remove(d.Control);
            }
        }

        /// <summary>Shows the dock container items as the tabs of the dock tab strip, the selected one's control
        /// over them.</summary>
        internal void ShowSelectedDockItem()
        {
            if (layoutType != eLayoutType.DockContainer) return;
            var tabs = new List<BaseItem>();
            foreach (BaseItem i in Items)
            {
                if (!(i is DockContainerItem d)) continue;
                if (!dockTabs.TryGetValue(d, out var t)) dockTabs[d] = t = new TabItem();
                t.Text = d.Text; t.Image = d.Image; t.Visible = d.Visible;
                if (d.Control != null) t.AttachedControl = d.Control;
                tabs.Add(t);
            }
            if (selectedDock == null || !Items.Contains(selectedDock))
                selectedDock = tabs.Count > 0 ? FindDock((TabItem)tabs[0]) : null;
            DockTabControl.Tabs.Clear();
            DockTabControl.Tabs.AddRange(tabs.ToArray());
            DockTabControl.SelectedTab = selectedDock == null ? null : dockTabs[selectedDock];
        }

        private DockContainerItem FindDock(TabItem t)
        {
            foreach (var kv in dockTabs) if (kv.Value == t) return kv.Key;
            return null;
        }
    }

    /// <summary>A group of items on a ribbon panel, with its caption below them.</summary>
    public class RibbonBar : ItemHostControl
    {
        private readonly Label caption = new Label { Dock = DockStyle.Bottom, TextAlign = ContentAlignment.MiddleCenter, Height = 16 };

        public RibbonBar()
        {
            Controls.Add(caption);
            caption.SendToBack();
        }
        public override string Text { get => base.Text; set { base.Text = value; caption.Text = value; } }
        public bool AutoOverflowEnabled { get; set; } = true;
        public bool AutoSizeItems { get; set; } = true;
        public bool ResizeItemsToFit { get; set; }
        public eOrientation LayoutOrientation { get; set; }
        public eHorizontalItemsAlignment HorizontalItemAlignment { get; set; }
        public eVerticalItemsAlignment VerticalItemAlignment { get; set; }
        public ElementStyle TitleStyle { get; } = new ElementStyle();
        public ElementStyle TitleStyleMouseOver { get; } = new ElementStyle();
        public bool TitleVisible { get => caption.Visible; set => caption.Visible = value; }
        public bool AutoSizeIncludesTitle { get; set; }
        public bool BackgroundHoverEnabled { get; set; } = true;
        public ElementStyle BackgroundMouseOverStyle { get; } = new ElementStyle();
        public Image DialogLauncherButton { get; set; }
    }

    /// <summary>Holds items that show as context menus of controls.</summary>
    public class ContextMenuBar : Bar
    {
        public ContextMenuBar() { Visible = false; }

        /// <summary>Raised before a context menu of the bar opens; a handler may cancel it.</summary>
        public event EventHandler<PopupOpenEventArgs> PopupOpen;

        /// <summary>Gives a control the drop-down of the item as its context menu.</summary>
        public void SetContextMenuEx(Control control, BaseItem item)
        {
            if (control == null) return;
            if (item == null) { control.ContextMenuStrip = null; return; }
            var menu = new ContextMenuStrip();
            menu.Opening += (s, e) =>
            {
                var open = new PopupOpenEventArgs();
                PopupOpen?.Invoke(item, open);
                if (!open.Cancel && item is ButtonItem b) b.Popup(Cursor.Position);
                e.Cancel = true;
            };
            control.ContextMenuStrip = menu;
        }

    }

    public class PopupOpenEventArgs : EventArgs
    {
        public bool Cancel { get; set; }
    }

    /// <summary>A form that may hold a ribbon.</summary>
    public class RibbonForm : Form
    {
    }

    /// <summary>A form with a ribbon.</summary>
    public class Office2007RibbonForm : RibbonForm
    {
        public string TitleText { get; set; }
    }

    /// <summary>The ribbon: tab items over the panels they select.</summary>
    public class RibbonControl : TabHostControl
    {
        public RibbonControl() { }
        public bool AutoExpand { get; set; } = true;
        public bool CanCustomize { get; set; } = true;
        public Font CaptionFont { get; set; }
        public bool Expanded { get; set; } = true;
        public bool FadeEffect { get; set; }
        public eDotNetBarStyle Style { get; set; }
        public ElementStyle BackgroundStyle { get; } = new ElementStyle();
        public RibbonTabItem SelectedRibbonTabItem
        {
            get => SelectedTab as RibbonTabItem;
            set => SelectedTab = value;
        }
        public Bar SystemText { get; set; }
    }

    /// <summary>A tab of the ribbon, selecting its panel.</summary>
    public class RibbonTabItem : TabItemBase
    {
        public RibbonTabItem() { }
        public RibbonPanel Panel { get => AttachedControl as RibbonPanel; set => AttachedControl = value; }
    }

    /// <summary>The panel of a ribbon tab, holding ribbon bars.</summary>
    public class RibbonPanel : PanelControl
    {
        public RibbonTabItem TabItem { get; set; }
        public eDotNetBarStyle ColorSchemeStyle { get; set; }
    }

    /// <summary>The application button of a ribbon.</summary>
    public class Office2007StartButton : ButtonItem
    {
    }

    /// <summary>The quick access toolbar's customize item.</summary>
    public class QatCustomizeItem : BaseItem
    {
        internal override System.Collections.Generic.IEnumerable<ToolStripItem> CreateViews(bool inMenu) { yield break; }
    }

    /// <summary>A panel that shows the items it holds.</summary>
    public class ItemPanel : ItemHostControl
    {
        public bool AutoScroll { get; set; }
        public bool ReserveLeftSpace { get; set; }
        public eOrientation LayoutOrientation { get; set; }
    }
}
