// Stand-in for the DevComponents library, written from its callers: docking. A manager keeps the bars of a form
// and gives their layout as XML, or lays them out again by one;
// a dock site is a docked panel that shows the bars docked to it; a bar laid out as a dock container shows its
// dock container items as tabs over the selected item's control.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using System.Xml.Linq;

namespace DevComponents.DotNetBar
{
    /// <summary>A tab of a docked bar, showing its control.</summary>
    public class DockContainerItem : BaseItem
    {
        private Control control;
        public DockContainerItem() { }
        public DockContainerItem(string name) : base(name) { }
        public DockContainerItem(string name, string text) : base(name, text) { }

        public Control Control
        {
            get => control;
            set { control = value; (RootOwner() as Bar)?.ShowSelectedDockItem(); }
        }
        public eDockContainerClose CanClose { get; set; }
        public Size MinimumSize { get; set; }
        public bool Selected
        {
            get => RootOwner() is Bar b && b.SelectedDockContainerItem == this;
            set { if (value && RootOwner() is Bar b) b.SelectedDockContainerItem = this; }
        }

        /// <summary>Selects the item in its bar and focuses its control.</summary>
        public void Focus()
        {
            Selected = true;
            control?.Focus();
        }
    }

    /// <summary>The panel a dock container item shows.</summary>
    public class PanelDockContainer : PanelControl
    {
        public DockContainerItem DockContainerItem { get; set; }
    }

    /// <summary>The documents area of a dock site.</summary>
    public class DocumentDockContainer
    {
    }

    /// <summary>A panel docked to a side of the form, showing the bars docked to it.</summary>
    public class DockSite : Panel
    {
        public DockSite() { }
        public DocumentDockContainer DocumentDockContainer { get; set; }
        public DocumentDockUIManager GetDocumentUIManager() => new DocumentDockUIManager(this);
    }

    /// <summary>Docks bars to a dock site.</summary>
    public class DocumentDockUIManager
    {
        private readonly DockSite site;
        public DocumentDockUIManager(DockSite site) { this.site = site; }

        public void Dock(Bar bar)
        {
            bar.Dock = site.Controls.Count == 0 || site.Dock == DockStyle.Fill ? DockStyle.Fill
                : site.Dock == DockStyle.Left || site.Dock == DockStyle.Right ? DockStyle.Top : DockStyle.Left;
            site.Controls.Add(bar);
            bar.BringToFront();
            bar.DockedSite = site;
            if (site.Dock != DockStyle.Fill && site.Dock != DockStyle.None)
            {
                if (site.Dock == DockStyle.Left || site.Dock == DockStyle.Right) site.Width = Math.Max(site.Width, Math.Max(bar.Width, 200));
                else site.Height = Math.Max(site.Height, Math.Max(bar.Height, 150));
            }
        }

        /// <summary>Docks a bar beside a bar already on the site, on the side of it given.</summary>
        public void Dock(Bar referenceBar, Bar bar, eDockSide side)
        {
            if (referenceBar == null || referenceBar.Parent != site) { Dock(bar); return; }
            bar.Dock = side == eDockSide.Left ? DockStyle.Left : side == eDockSide.Right ? DockStyle.Right
                : side == eDockSide.Top ? DockStyle.Top : side == eDockSide.Bottom ? DockStyle.Bottom : DockStyle.Fill;
            if (bar.Dock == DockStyle.Left || bar.Dock == DockStyle.Right) bar.Width = Math.Max(bar.Width, 200);
            else if (bar.Dock != DockStyle.Fill) bar.Height = Math.Max(bar.Height, 150);
            site.Controls.Add(bar);
            bar.DockedSite = site;
            bar.DockSide = referenceBar.DockSide;
        }
    }

    public class BarStateChangedEventArgs : EventArgs
    {
        public BarStateChangedEventArgs(Bar bar, eBarStateChange state) { Bar = bar; AffectedState = state; }
        public Bar Bar { get; }
        public eBarStateChange AffectedState { get; }
    }

    public class DockTabClosingEventArgs : EventArgs
    {
        public DockTabClosingEventArgs(DockContainerItem item, eEventSource source) { DockContainerItem = item; Source = source; }
        public DockContainerItem DockContainerItem { get; }
        public eEventSource Source { get; }
        public bool Cancel { get; set; }
        public bool RemoveDockTab { get; set; }
    }

    public class DockTabChangeEventArgs : EventArgs
    {
        public DockTabChangeEventArgs(BaseItem oldTab, BaseItem newTab) { OldTab = oldTab; NewTab = newTab; }
        public BaseItem OldTab { get; }
        public BaseItem NewTab { get; }
        public bool Cancel { get; set; }
    }

    public class ActiveDockContainerChangedEventArgs : EventArgs
    {
        public ActiveDockContainerChangedEventArgs(BaseItem item, bool isActive) { Item = item; IsActive = isActive; }
        public BaseItem Item { get; }
        public bool IsActive { get; }
    }

    public delegate void DockTabClosingEventHandler(object sender, DockTabClosingEventArgs e);
    public delegate void DockTabChangeEventHandler(object sender, DockTabChangeEventArgs e);
    public delegate void ActiveDockContainerChangedEventHandler(object sender, ActiveDockContainerChangedEventArgs e);

    /// <summary>The bars of a form, and the dock sites they dock to.</summary>
    public class DotNetBarManager : Component
    {
        private Form parentForm;

        public DotNetBarManager() { }
        public DotNetBarManager(IContainer container) : this() { container?.Add(this); }

        public List<Bar> Bars { get; } = new List<Bar>();
        /// <summary>The items defined on the manager, docked or not.</summary>
        public SubItemsCollection Items { get; } = new SubItemsCollection((BaseItem)null);
        public DockSite LeftDockSite { get; set; }
        public DockSite RightDockSite { get; set; }
        public DockSite TopDockSite { get; set; }
        public DockSite BottomDockSite { get; set; }
        public DockSite FillDockSite { get; set; }
        public DockSite ToolbarLeftDockSite { get; set; }
        public DockSite ToolbarRightDockSite { get; set; }
        public DockSite ToolbarTopDockSite { get; set; }
        public DockSite ToolbarBottomDockSite { get; set; }
        public Form ParentForm { get => parentForm; set => parentForm = value; }
        /// <summary>The shortcuts the manager hands to its items even while a control has the focus.</summary>
        public List<eShortcut> AutoDispatchShortcuts { get; } = new List<eShortcut>();
        public bool UseGlobalColorScheme { get; set; }
        public ColorScheme ColorScheme { get; } = new ColorScheme();
        public eDotNetBarStyle Style { get; set; }
        public string LicenseKey { get; set; }

        /// <summary>The dock layout as XML: each bar on a dock site (in the site's order) or floating, with its side,
        /// docking, size, dock container items and selected item. A layout set docks the bars it names so again,
        /// moving the items it lists into them; the other bars leave their sites.</summary>
        public string LayoutDefinition
        {
            get
            {
                var root = new XElement("dotnetbarlayout");
                foreach (var bar in LaidOutBars())
                    root.Add(new XElement("Bar", new XAttribute("type", "DockSite"), new XAttribute("name", bar.Name ?? ""),
                        new XAttribute("dockside", bar.Docked ? SideOf(bar.DockedSite) : eDockSide.None), new XAttribute("dock", bar.Dock),
                        new XAttribute("width", bar.Width), new XAttribute("height", bar.Height),
                        new XAttribute("selected", bar.SelectedDockContainerItem?.Name ?? ""),
                        new XElement("Items", bar.Items.OfType<DockContainerItem>().Select(i => new XElement("DockContainerItem", new XAttribute("name", i.Name ?? ""))))));
                return root.ToString();
            }
            set
            {
                if (string.IsNullOrEmpty(value)) return;
                var layout = XElement.Parse(value);
                var bars = Bars.Concat(Sites().SelectMany(s => s.Controls.OfType<Bar>())).Distinct().ToList();
                var items = bars.SelectMany(b => b.Items.OfType<DockContainerItem>()).Concat(Items.OfType<DockContainerItem>()).Distinct().ToList();
                foreach (var site in Sites())
                    foreach (var b in site.Controls.OfType<Bar>().ToList()) { site.Controls.Remove(b); b.DockedSite = null; }
                foreach (var e in layout.Elements("Bar"))
                {
                    var listed = e.Element("Items").Elements().Select(i => items.FirstOrDefault(d => d.Name == (string)i.Attribute("name"))).Where(d => d != null).ToList();
                    var bar = bars.FirstOrDefault(b => b.Name == (string)e.Attribute("name")) ?? bars.FirstOrDefault(b => listed.Any(b.Items.Contains));
                    if (bar == null) continue;
                    foreach (var item in listed)
                    {
                        bars.FirstOrDefault(b => b != bar && b.Items.Contains(item))?.Items.Remove(item);
                        if (!bar.Items.Contains(item)) bar.Items.Add(item);
                        item.Visible = true;
                    }
                    bar.SelectedDockContainerItem = listed.FirstOrDefault(d => d.Name == (string)e.Attribute("selected")) ?? bar.SelectedDockContainerItem;
                    bar.Width = (int)e.Attribute("width");
                    bar.Height = (int)e.Attribute("height");
                    var side = (eDockSide)Enum.Parse(typeof(eDockSide), (string)e.Attribute("dockside"));
                    var site = Sites().FirstOrDefault(s => SideOf(s) == side);
                    if (site == null) { Dock(bar, eDockSide.None); continue; }
                    bar.Dock = (DockStyle)Enum.Parse(typeof(DockStyle), (string)e.Attribute("dock"));
                    site.Controls.Add(bar);
                    bar.DockedSite = site;
                    bar.DockSide = side;
                }
            }
        }

        private IEnumerable<DockSite> Sites() => new[] { LeftDockSite, RightDockSite, TopDockSite, BottomDockSite, FillDockSite }.Where(s => s != null);

        private eDockSide SideOf(DockSite site) => site == LeftDockSite ? eDockSide.Left : site == RightDockSite ? eDockSide.Right
            : site == TopDockSite ? eDockSide.Top : site == BottomDockSite ? eDockSide.Bottom : site == FillDockSite ? eDockSide.Document : eDockSide.None;

        /// <summary>The bars on the dock sites, then the floating ones (on a form of their own).</summary>
        private IEnumerable<Bar> LaidOutBars() =>
            Sites().SelectMany(s => s.Controls.OfType<Bar>()).Concat(Bars.Where(b => !b.Docked && b.Parent is Form));
        public DockContainerItem ActiveDockContainerItem { get; private set; }

        public event ActiveDockContainerChangedEventHandler ActiveDockContainerChanged;
        public event DockTabChangeEventHandler DockTabChange;
        public event DockTabClosingEventHandler DockTabClosing;
        public event DockTabClosingEventHandler DockTabClosed;
        public event EventHandler DocumentTabDoubleClick;
        public event EventHandler<BarStateChangedEventArgs> BarStateChanged;

        protected virtual void OnBarStateChanged(BarStateChangedEventArgs e) { BarStateChanged?.Invoke(this, e); }

        /// <summary>Docks a bar to the site of the side given; None leaves it floating on a form of its own.</summary>
        public void Dock(Bar bar, eDockSide side)
        {
            if (!Bars.Contains(bar)) Bars.Add(bar);
            bar.Manager = this;
            DockSite site = side == eDockSide.Left ? LeftDockSite : side == eDockSide.Right ? RightDockSite
                : side == eDockSide.Top ? TopDockSite : side == eDockSide.Bottom ? BottomDockSite
                : side == eDockSide.Document ? FillDockSite : null;
            if (site != null) { site.GetDocumentUIManager().Dock(bar); bar.DockSide = side; return; }
            var f = new Form { Text = bar.Text, Owner = ParentForm, ShowInTaskbar = false, FormBorderStyle = FormBorderStyle.SizableToolWindow };
            bar.Dock = DockStyle.Fill;
            f.Controls.Add(bar);
            bar.DockedSite = null;
            bar.DockSide = eDockSide.None;
            f.Show();
            OnBarStateChanged(new BarStateChangedEventArgs(bar, eBarStateChange.BarUndocked));
        }

        /// <summary>Selects the dock tab that holds the parent form's active MDI child (the item's Tag).</summary>
        protected void MdiChildActivated()
        {
            var child = ParentForm?.ActiveMdiChild;
            if (child == null) return;
            foreach (var bar in Bars)
                foreach (BaseItem i in bar.Items)
                    if (i is DockContainerItem d && d.Tag == child) { bar.SelectedDockContainerItem = d; return; }
        }

        public void RemoveBar(Bar bar)
        {
            Bars.Remove(bar);
            bar.Parent?.Controls.Remove(bar);
        }

        /// <summary>The bar that holds the item, if any.</summary>
        public Bar GetItemBar(BaseItem item)
        {
            foreach (var b in Bars) if (b.Items.Contains(item)) return b;
            return null;
        }

        internal void RaiseDockTabChange(Bar bar, DockTabChangeEventArgs e)
        {
            DockTabChange?.Invoke(bar, e);
            if (e.NewTab is DockContainerItem d) ActiveDockContainerItem = d;
            ActiveDockContainerChanged?.Invoke(this, new ActiveDockContainerChangedEventArgs(e.NewTab, true));
        }

        internal void RaiseDockTabClosing(Bar bar, DockTabClosingEventArgs e) { DockTabClosing?.Invoke(bar, e); }
        internal void RaiseDockTabClosed(Bar bar, DockTabClosingEventArgs e) { DockTabClosed?.Invoke(bar, e); }

        /// <summary>A tab of a bar docked in the documents area (the fill dock site) was double-clicked.</summary>
        internal void RaiseDocumentTabDoubleClick(Bar bar)
        {
            if (bar.DockedSite != null && bar.DockedSite == FillDockSite) DocumentTabDoubleClick?.Invoke(bar, EventArgs.Empty);
        }

        private readonly List<BaseItem> popups = new List<BaseItem>();
        /// <summary>Keeps a popup item so that the manager's shortcuts reach it.</summary>
        public void RegisterPopup(BaseItem item) { if (!popups.Contains(item)) popups.Add(item); }
    }

    /// <summary>Colours of bars and menus.</summary>
    public class ColorScheme
    {
        public ColorScheme() { }
        public ColorScheme(eDotNetBarStyle style) { }
        public Color ItemText { get; set; } = SystemColors.ControlText;
        public Color ItemHotText { get; set; } = SystemColors.ControlText;
        public Color DockSiteBackColor { get; set; } = SystemColors.Control;
        public Color DockSiteBackColor2 { get; set; } = SystemColors.Control;
        public Color TabBackground { get; set; } = SystemColors.Control;
        public int ItemExpandedBackgroundGradientAngle { get; set; } = 90;
        public ePredefinedColorScheme PredefinedColorScheme { get; set; }
        public Color CustomizeBackground { get; set; }
    }

    /// <summary>The MDI client area of a form that is an MDI container.</summary>
    public class MdiClientController : Component
    {
        private Form parentForm;
        public Form ParentForm { get => parentForm; set { parentForm = value; RenewMdiClient(); } }
        public MdiClient MdiClient { get; private set; }

        /// <summary>Finds the form's MDI client again.</summary>
        public void RenewMdiClient()
        {
            MdiClient = null;
            if (parentForm == null) return;
            foreach (Control c in parentForm.Controls)
                if (c is MdiClient m) { MdiClient = m; break; }
        }
    }
}
