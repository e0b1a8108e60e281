// Stand-in for the DevComponents library, written from its callers: rich tooltips, shown here as plain
// Windows Forms tooltips holding the header, body and footer text.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace DevComponents.DotNetBar
{
    /// <summary>What a tooltip shows.</summary>
    [Serializable]
    public class SuperTooltipInfo
    {
        public SuperTooltipInfo() { }
        public SuperTooltipInfo(string headerText, string footerText, string bodyText, Image bodyImage, Image footerImage, eTooltipColor color)
        {
            HeaderText = headerText; FooterText = footerText; BodyText = bodyText;
            BodyImage = bodyImage; FooterImage = footerImage; Color = color;
        }
        public SuperTooltipInfo(string headerText, string footerText, string bodyText, Image bodyImage, Image footerImage, eTooltipColor color,
            bool headerVisible, bool footerVisible, Size customSize) : this(headerText, footerText, bodyText, bodyImage, footerImage, color)
        {
            HeaderVisible = headerVisible; FooterVisible = footerVisible; CustomSize = customSize;
        }
        public string HeaderText { get; set; }
        public string FooterText { get; set; }
        public string BodyText { get; set; }
        public Image BodyImage { get; set; }
        public Image FooterImage { get; set; }
        public eTooltipColor Color { get; set; }
        public Size CustomSize { get; set; }
        public bool HeaderVisible { get; set; } = true;
        public bool FooterVisible { get; set; } = true;

        /// <summary>The text shown: header, body and footer, each on its own line.</summary>
        public override string ToString()
        {
            var parts = new List<string>();
            foreach (var s in new[] { HeaderVisible ? HeaderText : null, BodyText, FooterVisible ? FooterText : null })
                if (!string.IsNullOrEmpty(s)) parts.Add(s);
            return string.Join(Environment.NewLine, parts);
        }
    }

    /// <summary>Gives controls a tooltip that shows its text when the mouse rests on them.</summary>
    [ProvideProperty("SuperTooltip", typeof(Control))]
    public class SuperTooltip : Component, IExtenderProvider
    {
        private readonly ToolTip tip = new ToolTip();
        private readonly Dictionary<object, SuperTooltipInfo> infos = new Dictionary<object, SuperTooltipInfo>();

        public SuperTooltip() { }
        public SuperTooltip(IContainer container) : this() { container?.Add(this); }

        public SuperTooltipInfo DefaultTooltipSettings { get; set; } = new SuperTooltipInfo();
        public bool Enabled { get => tip.Active; set => tip.Active = value; }
        public string LicenseKey { get; set; }
        /// <summary>
        /// MaximumWidth, HoverDelayMultiplier and DelayTooltipHideDuration are only stored; the
        /// plain ToolTip keeps its own width and delays, whereas DotNetBar applies them.
        /// </summary>
        public int MaximumWidth { get; set; }
        public bool IgnoreFormActiveState { get; set; }
        public int HoverDelayMultiplier { get; set; } = 1;
        public int DelayTooltipHideDuration { get; set; }

        /// <summary>
        /// Never raised here, since the plain text shown has no markup links to click; DotNetBar
        /// raises it when one is clicked.
        /// </summary>
        public event MarkupLinkClickEventHandler MarkupLinkClick;

        public bool CanExtend(object extendee) => extendee is Control || extendee is BaseItem;

        public void SetSuperTooltip(object item, SuperTooltipInfo info)
        {
            if (info == null) infos.Remove(item); else infos[item] = info;
            if (item is Control c) tip.SetToolTip(c, info?.ToString());
            else if (item is BaseItem b) b.Tooltip = info?.ToString();
        }

        public void ShowTooltip(object item)
        {
            if (item is Control c && infos.TryGetValue(item, out var i)) tip.Show(i.ToString(), c, 0, c.Height);
        }

        public void HideTooltip()
        {
            foreach (var k in infos.Keys) if (k is Control c) tip.Hide(c);
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing) tip.Dispose();
            base.Dispose(disposing);
        }
    }

    /// <summary>Sets the colour scheme of the whole program.</summary>
    public class StyleManager : Component
    {
        public StyleManager() { }
        public StyleManager(IContainer container) : this() { container?.Add(this); }

        public static eStyle Style { get; set; } = eStyle.Office2007Blue;
        public static Color ColorTint { get; set; } = Color.Empty;

        /// <summary>
        /// Only stores the two values; no control is repainted, whereas DotNetBar's StyleManager
        /// recolours its controls to the new style and tint.
        /// </summary>
        public static void ChangeStyle(eStyle style, Color colorTint) { Style = style; ColorTint = colorTint; }

    }
}
