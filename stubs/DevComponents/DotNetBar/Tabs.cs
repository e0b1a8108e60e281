// Stand-in for the DevComponents library, written from its callers: tab controls (SuperTabControl, TabControl,
// the ribbon's tabs): a strip of tab items over the panels they select.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace DevComponents.DotNetBar
{
    /// <summary>A panel that a tab or a ribbon shows.</summary>
    public class PanelControl : Panel
    {
        public ElementStyle Style { get; } = new ElementStyle();
        public ElementStyle StyleMouseDown { get; } = new ElementStyle();
        public ElementStyle StyleMouseOver { get; } = new ElementStyle();
    }

    /// <summary>An item of a tab strip, selecting the control attached to it.</summary>
    public class TabItemBase : BaseItem
    {
        private Control attached;
        internal TabHostControl Host => RootOwner() as TabHostControl;

        public Control AttachedControl
        {
            get => attached;
            set { attached = value; Host?.ShowSelected(); }
        }
        public bool IsSelected => Host != null && Host.SelectedTab == this;

        public void Select() { if (Host != null) Host.SelectedTab = this; }
        /// <summary>
        /// Only stored: no tab in this stub draws a close button, as DotNetBar's tabs can.
        /// </summary>
        public bool CloseButtonVisible { get; set; } = true;
        public void Close() { Host?.CloseTab(this); }

        internal override IEnumerable<ToolStripItem> CreateViews(bool inMenu)
        {
            View = new ToolStripButton { DoubleClickEnabled = true };
            View.Click += (s, e) => { Select(); OnClick(EventArgs.Empty); };
            View.DoubleClick += (s, e) => Host?.OnTabDoubleClick(this);
            UpdateView(View);
            yield return View;
        }

        internal override void UpdateView(ToolStripItem v)
        {
            base.UpdateView(v);
            ((ToolStripButton)v).Checked = IsSelected;
        }
    }

    /// <summary>A control with a strip of tab items over the panels they select.</summary>
    [ToolboxItem(false)]
    public class TabHostControl : Control, IItemOwner, ISupportInitialize
    {
        internal readonly ToolStrip Strip = new ToolStrip { GripStyle = ToolStripGripStyle.Hidden, Dock = DockStyle.Top };
        private BaseItem selected;
        private int pendingIndex = -1;

        public TabHostControl()
        {
            SetStyle(ControlStyles.SupportsTransparentBackColor, true);
            Tabs = new SubItemsCollection(this);
            Controls.Add(Strip);
        }

        /// <summary>Holds the layout while a designer sets the control up.</summary>
        public void BeginInit() { SuspendLayout(); }
        public void EndInit() { ResumeLayout(true); }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public SubItemsCollection Tabs { get; }
        public SubItemsCollection Items => Tabs;
        public bool TabsVisible { get => Strip.Visible; set => Strip.Visible = value; }
        /// <summary>
        /// Both only stored: the ToolStrip strip neither lets tabs be dragged into a new order nor
        /// draws close buttons on them, as DotNetBar's strip does when these are set.
        /// </summary>
        public bool ReorderTabsEnabled { get; set; }
        public bool CloseButtonOnTabsVisible { get; set; }
        public eItemAlignment TextAlignment { get; set; }
        public ElementStyle BackgroundStyle { get; } = new ElementStyle();
        public bool ContainerControlProcessDialogKey { get; set; }
        /// <summary>
        /// MenuBox and CloseBox are never put on Strip, so no menu or close button appears at the
        /// strip's end, unlike DotNetBar.
        /// </summary>
        public SuperTabControlBox ControlBox { get; } = new SuperTabControlBox();
        /// <summary>
        /// Never read here, so it has no effect on how the strip is drawn, unlike DotNetBar, which
        /// paints the strip in these colours.
        /// </summary>
        public Rendering.SuperTabColorTable TabStripColor { get; set; }
        public eTabStripAlignment TabAlignment
        {
            get => Strip.Dock == DockStyle.Bottom ? eTabStripAlignment.Bottom : Strip.Dock == DockStyle.Left ? eTabStripAlignment.Left
                : Strip.Dock == DockStyle.Right ? eTabStripAlignment.Right : eTabStripAlignment.Top;
            set
            {
                Strip.Dock = value == eTabStripAlignment.Bottom ? DockStyle.Bottom : value == eTabStripAlignment.Left ? DockStyle.Left
                    : value == eTabStripAlignment.Right ? DockStyle.Right : DockStyle.Top;
                Strip.LayoutStyle = value == eTabStripAlignment.Left || value == eTabStripAlignment.Right
                    ? ToolStripLayoutStyle.VerticalStackWithOverflow : ToolStripLayoutStyle.HorizontalStackWithOverflow;
            }
        }

        public event EventHandler<SuperTabStripTabItemCloseEventArgs> TabItemClose;

        /// <summary>Closes a tab, unless a handler cancels it.</summary>
        internal void CloseTab(TabItemBase tab)
        {
            var e = new SuperTabStripTabItemCloseEventArgs(tab);
            TabItemClose?.Invoke(this, e);
            if (e.Cancel) return;
            Tabs.Remove(tab);
            if (tab.AttachedControl != null) Controls.Remove(tab.AttachedControl);
        }

        public event EventHandler<SelectedTabChangedEventArgs> SelectedTabChanged;
        /// <summary>A tab was double-clicked (the sender).</summary>
        internal event EventHandler TabDoubleClick;
        internal void OnTabDoubleClick(TabItemBase tab) { TabDoubleClick?.Invoke(tab, EventArgs.Empty); }

        public BaseItem SelectedTab
        {
            get => selected;
            set
            {
                if (selected == value) return;
                var old = selected;
                selected = value;
                ShowSelected();
                OnSelectedTabChanged(new SelectedTabChangedEventArgs(old, value));
            }
        }

        public int SelectedTabIndex
        {
            get => selected == null ? -1 : Tabs.IndexOf(selected);
            set
            {
                // an index set before the tabs are added selects its tab once they are
                pendingIndex = value >= Tabs.Count ? value : -1;
                SelectedTab = value >= 0 && value < Tabs.Count ? Tabs[value] : null;
            }
        }

        protected virtual void OnSelectedTabChanged(SelectedTabChangedEventArgs e) { SelectedTabChanged?.Invoke(this, e); }

        void IItemOwner.ItemsChanged()
        {
            var old = selected;
            if (pendingIndex >= 0 && pendingIndex < Tabs.Count) { selected = Tabs[pendingIndex]; pendingIndex = -1; }
            if (selected == null || !Tabs.Contains(selected))
            {
                selected = null;
                foreach (BaseItem t in Tabs) if (t is TabItemBase && t.Visible) { selected = t; break; }
            }
            BaseItem.Fill(Strip.Items, Tabs, false);
            ShowSelected();
            // a tab added to none, or the selected tab removed, changes the selection too
            if (selected != old) OnSelectedTabChanged(new SelectedTabChangedEventArgs(old, selected));
        }

        /// <summary>Shows the selected tab's panel and hides the others.</summary>
        internal virtual void ShowSelected()
        {
            foreach (BaseItem t in Tabs)
            {
                if (!(t is TabItemBase tab)) continue;
                if (tab.View != null) tab.UpdateView(tab.View);
                var c = tab.AttachedControl;
                if (c == null) continue;
                if (c.Parent != this) Controls.Add(c);
                c.Dock = DockStyle.Fill;
                c.Visible = tab == selected;
                if (c.Visible) c.BringToFront();
            }
        }

        protected override void OnControlAdded(ControlEventArgs e)
        {
            base.OnControlAdded(e);
            if (e.Control != Strip) { e.Control.Dock = DockStyle.Fill; ShowSelected(); }
        }
    }

    public class SuperTabStripTabItemCloseEventArgs : EventArgs
    {
        public SuperTabStripTabItemCloseEventArgs(BaseItem tab) { Tab = tab; }
        public BaseItem Tab { get; }
        public bool Cancel { get; set; }
    }

    /// <summary>The menu and close buttons at the end of a tab strip.</summary>
    public class SuperTabControlBox : BaseItem
    {
        public ButtonItem MenuBox { get; } = new ButtonItem();
        public ButtonItem CloseBox { get; } = new ButtonItem();
    }

    public class SelectedTabChangedEventArgs : EventArgs
    {
        public SelectedTabChangedEventArgs(BaseItem oldValue, BaseItem newValue) { OldValue = oldValue; NewValue = newValue; }
        public BaseItem OldValue { get; }
        public BaseItem NewValue { get; }
    }

    /// <summary>A tab control whose tabs select SuperTabControlPanels.</summary>
    public class SuperTabControl : TabHostControl
    {
        public SuperTabControl() { }
        public SuperTabControlPanel SelectedPanel => (SelectedTab as SuperTabItem)?.AttachedControl as SuperTabControlPanel;

        /// <summary>Adds a tab with its panel at the index given.</summary>
        public SuperTabItem CreateTab(string text, int index)
        {
            var panel = new SuperTabControlPanel();
            var tab = new SuperTabItem { Text = text, AttachedControl = panel };
            panel.TabItem = tab;
            Controls.Add(panel);
            Tabs.Insert(Math.Max(0, Math.Min(index, Tabs.Count)), tab);
            return tab;
        }
        public SuperTabItem CreateTab(string text) => CreateTab(text, Tabs.Count);
    }

    /// <summary>A strip of tabs with no panels.</summary>
    public class SuperTabStrip : TabHostControl
    {
        public bool AutoSelectAttachedControl { get; set; } = true;
        public Image TabCloseButtonHot { get; set; }

        /// <summary>Raised after another tab was selected, with the tab left and the tab selected.</summary>
        public new event EventHandler<SuperTabStripSelectedTabChangedEventArgs> SelectedTabChanged;

        protected override void OnSelectedTabChanged(SelectedTabChangedEventArgs e)
        {
            var args = new SuperTabStripSelectedTabChangedEventArgs(e.OldValue, e.NewValue);
            base.OnSelectedTabChanged(args);
            SelectedTabChanged?.Invoke(this, args);
        }
    }

    public class SuperTabStripSelectedTabChangedEventArgs : SelectedTabChangedEventArgs
    {
        public SuperTabStripSelectedTabChangedEventArgs(BaseItem oldValue, BaseItem newValue) : base(oldValue, newValue) { }
    }

    /// <summary>A tab of a SuperTabControl.</summary>
    public class SuperTabItem : TabItemBase
    {
        public SuperTabItem() { }
        public Rendering.SuperTabItemColorTable TabColor { get; set; }
    }

    /// <summary>The panel a SuperTabItem selects.</summary>
    public class SuperTabControlPanel : PanelControl
    {
        public SuperTabItem TabItem { get; set; }
        public Rendering.SuperTabPanelColorTable PanelColor { get; set; }
    }

    /// <summary>A tab control whose tabs select TabControlPanels.</summary>
    public class TabControl : TabHostControl
    {
        public TabControl() { }
        /// <summary>
        /// These settings are only stored: the strip neither reorders tabs by dragging nor draws
        /// the selected tab in SelectedTabFont or in the chosen Style, as DotNetBar's TabControl
        /// does.
        /// </summary>
        public bool CanReorderTabs { get; set; }
        public bool CloseButtonOnTabsAlwaysDisplayed { get; set; }
        public bool MultiLinePanelAlignSelectedTab { get; set; }
        public Font SelectedTabFont { get; set; }
        public eTabStripStyle Style { get; set; }
        public eTabLayoutType TabLayoutType { get; set; }
        public TabColorScheme ColorScheme { get; } = new TabColorScheme();
    }

    /// <summary>A tab of a TabControl.</summary>
    public class TabItem : TabItemBase
    {
        public TabItem() { }
        public TabItem(IContainer container) { container?.Add(this); }
    }

    /// <summary>The panel a TabItem selects.</summary>
    public class TabControlPanel : Panel
    {
        public TabItem TabItem { get; set; }
        public ItemStyle Style { get; } = new ItemStyle();
        public ItemStyle StyleMouseDown { get; } = new ItemStyle();
        public ItemStyle StyleMouseOver { get; } = new ItemStyle();
        public Color DisabledBackColor { get; set; }
    }

    /// <summary>Colours of a tab strip.</summary>
    public class TabColorScheme
    {
        public Color TabBackground { get; set; }
    }

    /// <summary>A strip of tabs.</summary>
    public class TabStrip : TabHostControl
    {
        public new TabItem SelectedTab { get => base.SelectedTab as TabItem; set => base.SelectedTab = value; }
        /// <summary>
        /// Both only stored; no close button is drawn on this strip's tabs, unlike DotNetBar's
        /// TabStrip.
        /// </summary>
        public eTabCloseButtonPosition CloseButtonPosition { get; set; }
        public bool CloseButtonVisible { get; set; }
    }
}
