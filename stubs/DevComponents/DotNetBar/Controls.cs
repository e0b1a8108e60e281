// Stand-in for the DevComponents library, written from its callers: labels, buttons and panels of DotNetBar.
// Each derives from the matching Windows Forms control and does its work; styles only hold their values.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Drawing;
using System.Windows.Forms;

namespace DevComponents.DotNetBar
{
    /// <summary>A label.</summary>
    public class LabelX : Label
    {
        public LabelX() { }
        public ElementStyle BackgroundStyle { get; } = new ElementStyle();
        public eDotNetBarStyle Style { get; set; }
        public StringAlignment TextAlignment
        {
            get => TextAlign == ContentAlignment.MiddleCenter ? StringAlignment.Center : TextAlign == ContentAlignment.MiddleRight ? StringAlignment.Far : StringAlignment.Near;
            set => TextAlign = value == StringAlignment.Center ? ContentAlignment.MiddleCenter : value == StringAlignment.Far ? ContentAlignment.MiddleRight : ContentAlignment.MiddleLeft;
        }
        public bool WordWrap { get; set; }
        public bool FontBold { get => Font.Bold; set => Font = new Font(Font, value ? Font.Style | FontStyle.Bold : Font.Style & ~FontStyle.Bold); }
        public int PaddingLeft { get => Padding.Left; set => Padding = new Padding(value, Padding.Top, Padding.Right, Padding.Bottom); }
        public int PaddingRight { get => Padding.Right; set => Padding = new Padding(Padding.Left, Padding.Top, value, Padding.Bottom); }
        public int PaddingTop { get => Padding.Top; set => Padding = new Padding(Padding.Left, value, Padding.Right, Padding.Bottom); }
        public int PaddingBottom { get => Padding.Bottom; set => Padding = new Padding(Padding.Left, Padding.Top, Padding.Right, value); }
        public StringAlignment TextLineAlignment { get; set; } = StringAlignment.Center;
        public eImagePosition ImagePosition { get; set; }
        public int ImageTextSpacing { get; set; }
        public bool VerticalTextTopUp { get; set; }
        public event MarkupLinkClickEventHandler MarkupLinkClick;
        protected virtual void OnMarkupLinkClick(MarkupLinkClickEventArgs e) { MarkupLinkClick?.Invoke(this, e); }
    }

    public delegate void MarkupLinkClickEventHandler(object sender, MarkupLinkClickEventArgs e);

    public class MarkupLinkClickEventArgs : EventArgs
    {
        public MarkupLinkClickEventArgs(string name, string href) { Name = name; HRef = href; }
        public string Name { get; }
        public string HRef { get; }
    }

    /// <summary>A push button.</summary>
    public class ButtonX : Button
    {
        public ButtonX() { }
        /// <summary>The colour of the button's text.</summary>
        public Color TextColor { get => ForeColor; set => ForeColor = value; }
        public eButtonColor ColorTable { get; set; }
        public eDotNetBarStyle Style { get; set; }
        public eImagePosition ImagePosition { get; set; }
        public eButtonTextAlignment TextAlignment { get; set; }
        public bool Checked { get; set; }
        public ElementStyle BackgroundStyle { get; } = new ElementStyle();
        public virtual string Tooltip { get; set; }
        public ColorScheme ColorScheme { get; } = new ColorScheme();
        public ShapeDescriptor Shape { get; set; }
        public bool FocusCuesEnabled { get; set; } = true;
        public Size ImageFixedSize { get; set; }
        public int ImageTextSpacing { get; set; }
        public bool SplitButton { get; set; }
        public bool AutoExpandOnClick { get; set; }
        public Color SymbolColor { get; set; }
        public float SymbolSize { get; set; }
        public SubItemsCollection SubItems { get; } = new SubItemsCollection((BaseItem)null);
        private bool expanded;
        private ContextMenuStrip menu;

        /// <summary>Whether the drop-down of the sub items is open.</summary>
        public bool Expanded
        {
            get => expanded;
            set
            {
                if (expanded == value) return;
                expanded = value;
                if (value)
                {
                    menu = new ContextMenuStrip();
                    PopupOpen?.Invoke(this, EventArgs.Empty);
                    BaseItem.Fill(menu.Items, SubItems, true);
                    menu.Closed += (s, e) => { expanded = false; PopupClose?.Invoke(this, EventArgs.Empty); };
                    menu.Show(this, new Point(0, Height));
                }
                else menu?.Close();
            }
        }

        public event EventHandler PopupOpen;
        public event EventHandler PopupClose;

        private ButtonItem buttonItem;
        /// <summary>The item behind the button: it decides whether the sub items pop up and takes its presses and keys.</summary>
        internal ButtonItem ButtonItem => buttonItem ?? (buttonItem = CreateButtonItem());
        protected virtual ButtonItem CreateButtonItem() { return new ButtonItem(); }

        public new virtual void PerformClick() { base.PerformClick(); }

        private Image restImage;
        /// <summary>The image shown while the mouse is over the button.</summary>
        public Image HoverImage { get; set; }

        protected override void OnMouseEnter(EventArgs e)
        {
            if (HoverImage != null) { restImage = Image; Image = HoverImage; }
            base.OnMouseEnter(e);
        }

        protected override void OnMouseLeave(EventArgs e)
        {
            if (HoverImage != null && Image == HoverImage) Image = restImage;
            base.OnMouseLeave(e);
        }

        /// <summary>The width of the expand part at the right of a button with sub items: a click there drops them down.</summary>
        private const int ExpandPartWidth = 12;
        private bool pressedOnExpandPart;

        protected override void OnClick(EventArgs e)
        {
            if (SubItems.Count > 0 && (AutoExpandOnClick || SplitButton || pressedOnExpandPart) && ButtonItem.CanShowPopup) Expanded = true;
            pressedOnExpandPart = false;
            base.OnClick(e);
        }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            pressedOnExpandPart = SubItems.Count > 0 && e.X >= Width - ExpandPartWidth;
            base.OnMouseDown(e);
            ButtonItem.ButtonMouseDown(e);
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            if (SubItems.Count == 0) return;
            int x = Width - ExpandPartWidth / 2, y = Height / 2;
            using (var b = new SolidBrush(Enabled ? ForeColor : SystemColors.GrayText))
                e.Graphics.FillPolygon(b, new[] { new Point(x - 3, y - 1), new Point(x + 3, y - 1), new Point(x, y + 2) });
        }
    }

    /// <summary>The shape of a button.</summary>
    public class ShapeDescriptor
    {
    }

    /// <summary>A rounded rectangle shape.</summary>
    public class RoundRectangleShapeDescriptor : ShapeDescriptor
    {
        public RoundRectangleShapeDescriptor() { }
        public RoundRectangleShapeDescriptor(int cornerSize) { TopLeft = TopRight = BottomLeft = BottomRight = cornerSize; }
        public int TopLeft { get; set; }
        public int TopRight { get; set; }
        public int BottomLeft { get; set; }
        public int BottomRight { get; set; }
    }

    /// <summary>A panel that shows its text.</summary>
    public class PanelEx : Panel
    {
        public PanelEx() { SetStyle(ControlStyles.ResizeRedraw, true); }
        public ItemStyle Style { get; } = new ItemStyle();
        public ItemStyle StyleMouseDown { get; } = new ItemStyle();
        public ItemStyle StyleMouseOver { get; } = new ItemStyle();
        public eDotNetBarStyle ColorSchemeStyle { get; set; }
        public Color CanvasColor { get; set; }
        public Color DisabledBackColor { get; set; }
        public eScrollBarAppearance ScrollBarAppearance { get; set; }
        public bool TextDockConstrained { get; set; } = true;

        [Browsable(true)]
        public override string Text { get => base.Text; set { base.Text = value; Invalidate(); } }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            if (string.IsNullOrEmpty(Text)) return;
            using (var f = new StringFormat { Alignment = Style.Alignment, LineAlignment = Style.LineAlignment })
            using (var b = new SolidBrush(Style.ForeColor.Color.IsEmpty ? ForeColor : Style.ForeColor.Color))
                e.Graphics.DrawString(Text, Font, b, ClientRectangle, f);
        }
    }

    /// <summary>A panel with a title bar that expands and collapses it.</summary>
    public class ExpandablePanel : PanelEx
    {
        private readonly Label title = new Label { Dock = DockStyle.Top, Height = 26, TextAlign = ContentAlignment.MiddleLeft };
        private bool expanded = true;
        private int expandedHeight;

        public ExpandablePanel()
        {
            Controls.Add(title);
            title.Click += (s, e) => { if (ExpandOnTitleClick) Expanded = !Expanded; };
        }
        public ItemStyle TitleStyle { get; } = new ItemStyle();
        public ItemStyle TitleStyleMouseOver { get; } = new ItemStyle();
        public string TitleText { get => title.Text; set => title.Text = value; }
        public int TitleHeight { get => title.Height; set => title.Height = value; }
        public bool ExpandOnTitleClick { get; set; }
        public int AnimationTime { get; set; }
        public bool ExpandButtonVisible { get; set; } = true;
        public bool HideControlsWhenCollapsed { get; set; }
        public eCollapseDirection CollapseDirection { get; set; }
        public bool Expanded
        {
            get => expanded;
            set
            {
                if (expanded == value) return;
                var e = new ExpandedChangeEventArgs(eEventSource.Code, value);
                ExpandedChanging?.Invoke(this, e);
                if (e.Cancel) return;
                expanded = value;
                if (!value) { expandedHeight = Height; Height = title.Height; }
                else if (expandedHeight > 0) Height = expandedHeight;
                if (HideControlsWhenCollapsed)
                    foreach (Control c in Controls) if (c != title) c.Visible = value;
                ExpandedChanged?.Invoke(this, e);
            }
        }
        public event ExpandChangeEventHandler ExpandedChanging;
        public event ExpandChangeEventHandler ExpandedChanged;

        protected override void OnControlAdded(ControlEventArgs e)
        {
            base.OnControlAdded(e);
            // the title docks first, so that it keeps the top edge above the controls added after it
            if (e.Control != title) title.SendToBack();
        }
    }

    public delegate void ExpandChangeEventHandler(object sender, ExpandedChangeEventArgs e);

    public class ExpandedChangeEventArgs : EventArgs
    {
        public ExpandedChangeEventArgs(eEventSource source, bool newExpandedValue) { EventSource = source; NewExpandedValue = newExpandedValue; }
        public eEventSource EventSource { get; }
        public bool NewExpandedValue { get; }
        public bool Cancel { get; set; }
    }

    /// <summary>A splitter that can collapse the control it sizes.</summary>
    public class ExpandableSplitter : Splitter
    {
        private bool expanded = true;
        public Control ExpandableControl { get; set; }
        public eSplitterStyle Style { get; set; }
        public bool ExpandActionDoubleClick { get; set; }
        public Color BackColor2 { get; set; }
        public eColorSchemePart BackColorSchemePart { get; set; }
        public eColorSchemePart BackColor2SchemePart { get; set; }
        public Color ExpandFillColor { get; set; }
        public eColorSchemePart ExpandFillColorSchemePart { get; set; }
        public Color ExpandLineColor { get; set; }
        public eColorSchemePart ExpandLineColorSchemePart { get; set; }
        public Color GripDarkColor { get; set; }
        public eColorSchemePart GripDarkColorSchemePart { get; set; }
        public Color GripLightColor { get; set; }
        public eColorSchemePart GripLightColorSchemePart { get; set; }
        public Color HotBackColor { get; set; }
        public Color HotBackColor2 { get; set; }
        public eColorSchemePart HotBackColorSchemePart { get; set; }
        public eColorSchemePart HotBackColor2SchemePart { get; set; }
        public Color HotExpandFillColor { get; set; }
        public eColorSchemePart HotExpandFillColorSchemePart { get; set; }
        public Color HotExpandLineColor { get; set; }
        public eColorSchemePart HotExpandLineColorSchemePart { get; set; }
        public Color HotGripDarkColor { get; set; }
        public eColorSchemePart HotGripDarkColorSchemePart { get; set; }
        public Color HotGripLightColor { get; set; }
        public eColorSchemePart HotGripLightColorSchemePart { get; set; }

        protected override void OnDoubleClick(EventArgs e)
        {
            if (ExpandActionDoubleClick) Expanded = !Expanded;
            base.OnDoubleClick(e);
        }
        public bool Expanded
        {
            get => expanded;
            set
            {
                if (expanded == value) return;
                expanded = value;
                if (ExpandableControl != null) ExpandableControl.Visible = value;
                ExpandedChanged?.Invoke(this, new ExpandedChangeEventArgs(eEventSource.Code, value));
            }
        }
        public event ExpandChangeEventHandler ExpandedChanged;
    }
}

namespace DevComponents.DotNetBar.Controls
{
    /// <summary>A panel with a title (a group box).</summary>
    public class GroupPanel : GroupBox
    {
        public GroupPanel() { }
        public ElementStyle Style { get; } = new ElementStyle();
        public ElementStyle StyleMouseDown { get; } = new ElementStyle();
        public ElementStyle StyleMouseOver { get; } = new ElementStyle();
        public eDotNetBarStyle ColorSchemeStyle { get; set; }
        public Color CanvasColor { get; set; }
        public bool DrawTitleBox { get; set; } = true;
        public Color DisabledBackColor { get; set; }
    }

    /// <summary>A text box.</summary>
    public class TextBoxX : TextBox
    {
        public TextBoxX() { }
        public ElementStyle Border { get; } = new ElementStyle();
        public string WatermarkText { get; set; }
        public bool WatermarkEnabled { get; set; } = true;
        public Color WatermarkColor { get; set; }
        public Color DisabledBackColor { get; set; }
        public bool PreventEnterBeep { get; set; }
        public bool AutoSelectAll { get; set; }
        public bool IsEnterInputKey { get; set; }
        public Editors.InputButtonSettings ButtonCustom { get; } = new Editors.InputButtonSettings();
        public Editors.InputButtonSettings ButtonCustom2 { get; } = new Editors.InputButtonSettings();

        protected override bool IsInputKey(Keys keyData) => (IsEnterInputKey && keyData == Keys.Enter) || base.IsInputKey(keyData);

        protected override void OnEnter(EventArgs e)
        {
            base.OnEnter(e);
            if (AutoSelectAll) SelectAll();
        }
    }

    /// <summary>A check box, or a radio button when its style says so.</summary>
    public class CheckBoxX : CheckBox
    {
        public CheckBoxX() { }
        public ElementStyle BackgroundStyle { get; } = new ElementStyle();
        public eDotNetBarStyle Style { get; set; }
        public eCheckBoxStyle CheckBoxStyle { get; set; }
        public eCheckBoxPosition CheckBoxPosition { get; set; }
        public object CheckValue { get; set; }
        public object CheckValueChecked { get; set; } = "Y";
        public object CheckValueUnchecked { get; set; } = "N";
        public object CheckValueIndeterminate { get; set; }
        public bool FocusCuesEnabled { get; set; } = true;
        public Size CheckSignSize { get; set; }
        public event CheckBoxXChangeEventHandler CheckedChangedEx;

        protected override void OnCheckedChanged(EventArgs e)
        {
            // a radio-button style box unchecks the other radio-button boxes beside it
            if (Checked && CheckBoxStyle == eCheckBoxStyle.RadioButton && Parent != null)
                foreach (Control c in Parent.Controls)
                    if (c != this && c is CheckBoxX x && x.CheckBoxStyle == eCheckBoxStyle.RadioButton) x.Checked = false;
            base.OnCheckedChanged(e);
            CheckedChangedEx?.Invoke(this, new CheckBoxXChangeEventArgs(null, this, eEventSource.Code));
        }

        protected override void OnClick(EventArgs e)
        {
            // a checked radio-button style box stays checked when clicked
            if (CheckBoxStyle == eCheckBoxStyle.RadioButton && Checked && AutoCheck)
            {
                AutoCheck = false; base.OnClick(e); AutoCheck = true;
            }
            else base.OnClick(e);
        }
    }

    /// <summary>A combo box.</summary>
    public class ComboBoxEx : ComboBox
    {
        public ComboBoxEx() { }
        public eDotNetBarStyle Style { get; set; }
        public string WatermarkText { get; set; }
        public bool WatermarkEnabled { get; set; } = true;
        public Color DisabledBackColor { get; set; }
        public bool FocusCuesEnabled { get; set; } = true;
        public bool PopupCloseButtonVisible { get; set; }
        public bool AutoItemHeight { get; set; } = true;
        public Color FocusHighlightColor { get; set; }

        /// <summary>Comma separated property names of the data items shown as the columns of the drop-down.</summary>
        public string DropDownColumns { get; set; } = "";
        /// <summary>Headers of those columns, one a line.</summary>
        public string DropDownColumnsHeaders { get; set; } = "";
        /// <summary>The tree that shows the data items in columns, once the data source is set with columns.</summary>
        public AdvTree.AdvTree MultiColumnDisplayControl { get; private set; }

        public event DataColumnEventHandler DataColumnCreated;

        /// <summary>In an owner-draw mode the box draws each item's text itself; DrawItem handlers and derived boxes
        /// draw over it.</summary>
        protected override void OnDrawItem(DrawItemEventArgs e)
        {
            e.DrawBackground();
            if (e.Index >= 0 && e.Index < Items.Count)
                TextRenderer.DrawText(e.Graphics, GetItemText(Items[e.Index]), e.Font, e.Bounds, e.ForeColor, TextFormatFlags.Left | TextFormatFlags.VerticalCenter);
            base.OnDrawItem(e);
        }

        /// <summary>With columns named, builds the column tree over the data source, raising DataColumnCreated
        /// for each column.</summary>
        protected override void OnDataSourceChanged(EventArgs e)
        {
            if (DataSource != null && !string.IsNullOrWhiteSpace(DropDownColumns))
            {
                var tree = new AdvTree.AdvTree();
                var names = DropDownColumns.Split(',');
                var headers = (DropDownColumnsHeaders ?? "").Split(new[] { "\r\n", "\n" }, StringSplitOptions.None);
                for (int i = 0; i < names.Length; i++)
                {
                    var c = new AdvTree.ColumnHeader(i < headers.Length && headers[i].Trim() != "" ? headers[i].Trim() : names[i].Trim())
                    { DataFieldName = names[i].Trim() };
                    tree.Columns.Add(c);
                    DataColumnCreated?.Invoke(this, new DataColumnEventArgs(c));
                }
                var props = ListBindingHelper.GetListItemProperties(DataSource);
                foreach (var item in (System.Collections.IEnumerable)ListBindingHelper.GetList(DataSource))
                {
                    var node = new AdvTree.Node { DataKey = item, Tag = item };
                    for (int i = 0; i < names.Length; i++)
                    {
                        var text = Convert.ToString(props.Find(names[i].Trim(), true)?.GetValue(item));
                        if (i == 0) node.Text = text; else node.Cells.Add(new AdvTree.Cell(text));
                    }
                    tree.Nodes.Add(node);
                }
                MultiColumnDisplayControl = tree;
            }
            base.OnDataSourceChanged(e);
        }
    }

    /// <summary>A text box whose text is a list of tokens, the pieces between its separators. A token that leaves the
    /// text raises RemovingToken first, which may keep it among the selected tokens.</summary>
    public class TokenEditor : TextBoxX
    {
        private readonly List<EditToken> selectedTokens = new List<EditToken>();
        private int maxHeightLines = 5;

        public TokenEditor() { Multiline = true; }
        public ElementStyle BackgroundStyle { get; } = new ElementStyle();
        public List<EditToken> SelectedTokens => selectedTokens;

        /// <summary>The most lines of tokens the editor grows to.</summary>
        public int MaxHeightLines
        {
            get => maxHeightLines;
            set { maxHeightLines = Math.Max(1, value); MaximumSize = new Size(0, maxHeightLines * Font.Height + 8); }
        }

        public event EventHandler<RemovingTokenEventArgs> RemovingToken;

        /// <summary>The tokens of a text: its pieces between commas, semicolons and line breaks.</summary>
        protected virtual IEnumerable<string> SplitTokens(string text) =>
            (text ?? "").Split(new[] { ',', ';', '\r', '\n' }, StringSplitOptions.RemoveEmptyEntries).Select(t => t.Trim()).Where(t => t != "");

        protected override void OnTextChanged(EventArgs e)
        {
            var values = SplitTokens(Text).Distinct().ToList();
            foreach (var gone in selectedTokens.Where(t => !values.Contains(t.Value)).ToList())
            {
                var args = new RemovingTokenEventArgs(gone, eEventSource.Keyboard);
                RemovingToken?.Invoke(this, args);
                if (!args.Cancel) selectedTokens.Remove(gone);
            }
            foreach (var v in values) if (!selectedTokens.Any(t => t.Value == v)) selectedTokens.Add(new EditToken(v));
            base.OnTextChanged(e);
        }
    }

    /// <summary>A token of a token editor.</summary>
    public class EditToken
    {
        public EditToken(string value) { Value = value; Text = value; }
        public string Value { get; }
        public string Text { get; set; }
    }

    public class RemovingTokenEventArgs : CancelEventArgs
    {
        public RemovingTokenEventArgs(EditToken token, eEventSource source) { Token = token; EventSource = source; }
        public EditToken Token { get; }
        public eEventSource EventSource { get; }
    }

    public delegate void CheckBoxXChangeEventHandler(object sender, CheckBoxXChangeEventArgs e);

    public class CheckBoxXChangeEventArgs : EventArgs
    {
        public CheckBoxXChangeEventArgs(CheckBoxX oldChecked, CheckBoxX newChecked, eEventSource source)
        { OldChecked = oldChecked; NewChecked = newChecked; EventSource = source; }
        public CheckBoxX OldChecked { get; }
        public CheckBoxX NewChecked { get; }
        public eEventSource EventSource { get; }
        public bool Cancel { get; set; }
    }
}
