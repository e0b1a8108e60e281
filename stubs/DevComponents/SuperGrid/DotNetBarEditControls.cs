// Stand-in for the DevComponents library, written from its callers: the SuperGrid cell edit controls built
// on the DotNetBar controls (text box, double input, combo box, combo tree, button, check box, switch, colour
// picker, gauge) and the date pickers. Each takes the cell's value in InitializeContext, marks itself changed when the user
// changes it, and paints the cell's text as a render control.
using System;
using System.Drawing;
using System.Windows.Forms;
using DevComponents.DotNetBar.Controls;
using DevComponents.DotNetBar.SuperGrid.Style;
using DevComponents.Editors;

namespace DevComponents.DotNetBar.SuperGrid
{
    /// <summary>Text editor (the default editor of a column).</summary>
    public class GridTextBoxXEditControl : TextBoxX, IGridCellEditControl
    {
        public GridTextBoxXEditControl() { BorderStyle = BorderStyle.None; TextChanged += (s, e) => EditorSupport.Changed(this); }

        public virtual object EditorValue { get => GetValue(Text); set => Text = GetValue(value); }
        public virtual Type EditorValueType => typeof(string);

        /// <summary>The text the editor shows for a cell value, and the cell's value for the text typed.</summary>
        public virtual string GetValue(object value) => Convert.ToString(value);

        #region common members
        public GridCell EditorCell { get; set; }
        public Bitmap EditorCellBitmap { get; set; }
        public EditorPanel EditorPanel { get; set; }
        public bool SuspendUpdate { get; set; }
        public virtual bool EditorValueChanged { get; set; }
        public virtual CellEditMode CellEditMode => CellEditMode.InPlace;
        public virtual bool CanInterrupt => true;
        public virtual StretchBehavior StretchBehavior => StretchBehavior.Both;
        public virtual ValueChangeBehavior ValueChangeBehavior => ValueChangeBehavior.InvalidateRender;
        public virtual string EditorFormattedValue => EditorSupport.Formatted(this);
        public virtual void InitializeContext(GridCell cell, CellVisualStyle style) => EditorSupport.Initialize(this, cell);
        public virtual Size GetProposedSize(Graphics g, GridCell cell, CellVisualStyle style, Size constraintSize) => PreferredSize;
        public virtual bool BeginEdit(bool selectAll) { if (selectAll) SelectAll(); return true; }
        public virtual bool EndEdit() => true;
        public virtual bool CancelEdit() => true;
        public virtual void CellRender(Graphics g) => EditorCell?.CellRender(this, g);
        public virtual void CellKeyDown(KeyEventArgs e) { }
        public virtual bool WantsInputKey(Keys key, bool gridWantsKey) => !gridWantsKey;
        public virtual void OnCellMouseMove(MouseEventArgs e) { }
        public virtual void OnCellMouseEnter(EventArgs e) { }
        public virtual void OnCellMouseLeave(EventArgs e) { }
        public virtual void OnCellMouseUp(MouseEventArgs e) { }
        public virtual void OnCellMouseDown(MouseEventArgs e) { }
        #endregion
    }

    /// <summary>Floating-point number editor.</summary>
    public class GridDoubleInputEditControl : DoubleInput, IGridCellEditControl
    {
        public GridDoubleInputEditControl() { ValueChanged += (s, e) => EditorSupport.Changed(this); }

        public virtual object EditorValue { get => Value; set => Value = EditorSupport.ToDouble(value); }
        public virtual Type EditorValueType => typeof(double);

        #region common members
        public GridCell EditorCell { get; set; }
        public Bitmap EditorCellBitmap { get; set; }
        public EditorPanel EditorPanel { get; set; }
        public bool SuspendUpdate { get; set; }
        /// <summary>Typed text is taken first: Mono parses it only when the box loses focus, after the grid's commit.</summary>
        public virtual bool EditorValueChanged { get { if (UserEdit) ValidateEditText(); return changed; } set => changed = value; }
        private bool changed;
        public virtual CellEditMode CellEditMode => CellEditMode.InPlace;
        public virtual bool CanInterrupt => true;
        public virtual StretchBehavior StretchBehavior => StretchBehavior.Both;
        public virtual ValueChangeBehavior ValueChangeBehavior => ValueChangeBehavior.InvalidateRender;
        public virtual string EditorFormattedValue => EditorSupport.Formatted(this);
        public virtual void InitializeContext(GridCell cell, CellVisualStyle style) => EditorSupport.Initialize(this, cell);
        public virtual Size GetProposedSize(Graphics g, GridCell cell, CellVisualStyle style, Size constraintSize) => PreferredSize;
        public virtual bool BeginEdit(bool selectAll) => true;
        public virtual bool EndEdit() => true;
        public virtual bool CancelEdit() => true;
        public virtual void CellRender(Graphics g) => EditorCell?.CellRender(this, g);
        public virtual void CellKeyDown(KeyEventArgs e) { }
        public virtual bool WantsInputKey(Keys key, bool gridWantsKey) => !gridWantsKey;
        public virtual void OnCellMouseMove(MouseEventArgs e) { }
        public virtual void OnCellMouseEnter(EventArgs e) { }
        public virtual void OnCellMouseLeave(EventArgs e) { }
        public virtual void OnCellMouseUp(MouseEventArgs e) { }
        public virtual void OnCellMouseDown(MouseEventArgs e) { }
        #endregion
    }

    /// <summary>Drop-down list editor; its value is the selected item (or its ValueMember value).</summary>
    public class GridComboBoxExEditControl : ComboBoxEx, IGridCellEditControl
    {
        public GridComboBoxExEditControl() { SelectedIndexChanged += (s, e) => EditorSupport.Changed(this); TextChanged += (s, e) => EditorSupport.Changed(this); }

        public virtual object EditorValue
        {
            get => (string.IsNullOrEmpty(ValueMember) ? SelectedItem : SelectedValue) ?? Text;
            set
            {
                if (value == null || value is DBNull) { SelectedIndex = -1; return; }
                if (!string.IsNullOrEmpty(ValueMember) && DataSource != null) { SelectedValue = value; return; }
                int i = Items.IndexOf(value);
                if (i < 0) i = FindStringExact(Convert.ToString(value));
                SelectedIndex = i;
                if (i < 0 && DropDownStyle != ComboBoxStyle.DropDownList) Text = Convert.ToString(value);
            }
        }
        public virtual Type EditorValueType => typeof(object);

        #region common members
        public GridCell EditorCell { get; set; }
        public Bitmap EditorCellBitmap { get; set; }
        public EditorPanel EditorPanel { get; set; }
        public bool SuspendUpdate { get; set; }
        public virtual bool EditorValueChanged { get; set; }
        public virtual CellEditMode CellEditMode => CellEditMode.InPlace;
        public virtual bool CanInterrupt => true;
        public virtual StretchBehavior StretchBehavior => StretchBehavior.Both;
        public virtual ValueChangeBehavior ValueChangeBehavior => ValueChangeBehavior.InvalidateRender;
        public virtual string EditorFormattedValue => EditorSupport.Formatted(this);
        public virtual void InitializeContext(GridCell cell, CellVisualStyle style) => EditorSupport.Initialize(this, cell);
        public virtual Size GetProposedSize(Graphics g, GridCell cell, CellVisualStyle style, Size constraintSize) => PreferredSize;
        public virtual bool BeginEdit(bool selectAll) => true;
        public virtual bool EndEdit() => true;
        public virtual bool CancelEdit() => true;
        public virtual void CellRender(Graphics g) => EditorCell?.CellRender(this, g);
        public virtual void CellKeyDown(KeyEventArgs e) { }
        public virtual bool WantsInputKey(Keys key, bool gridWantsKey) => !gridWantsKey;
        public virtual void OnCellMouseMove(MouseEventArgs e) { }
        public virtual void OnCellMouseEnter(EventArgs e) { }
        public virtual void OnCellMouseLeave(EventArgs e) { }
        public virtual void OnCellMouseUp(MouseEventArgs e) { }
        public virtual void OnCellMouseDown(MouseEventArgs e) { }
        #endregion
    }

    /// <summary>Button cell; its value is its text.</summary>
    public class GridButtonXEditControl : ButtonX, IGridCellEditControl
    {
        public virtual object EditorValue { get => Text; set => Text = Convert.ToString(value); }
        public virtual Type EditorValueType => typeof(string);

        #region common members
        public GridCell EditorCell { get; set; }
        public Bitmap EditorCellBitmap { get; set; }
        public EditorPanel EditorPanel { get; set; }
        public bool SuspendUpdate { get; set; }
        public virtual bool EditorValueChanged { get; set; }
        public virtual CellEditMode CellEditMode => CellEditMode.InPlace;
        public virtual bool CanInterrupt => true;
        public virtual StretchBehavior StretchBehavior => StretchBehavior.Both;
        public virtual ValueChangeBehavior ValueChangeBehavior => ValueChangeBehavior.InvalidateRender;
        public virtual string EditorFormattedValue => EditorSupport.Formatted(this);
        public virtual void InitializeContext(GridCell cell, CellVisualStyle style) => EditorSupport.Initialize(this, cell);
        public virtual Size GetProposedSize(Graphics g, GridCell cell, CellVisualStyle style, Size constraintSize) => PreferredSize;
        public virtual bool BeginEdit(bool selectAll) => true;
        public virtual bool EndEdit() => true;
        public virtual bool CancelEdit() => true;
        public virtual void CellRender(Graphics g) => EditorCell?.CellRender(this, g);
        public virtual void CellKeyDown(KeyEventArgs e) { }
        public virtual bool WantsInputKey(Keys key, bool gridWantsKey) => !gridWantsKey;
        public virtual void OnCellMouseMove(MouseEventArgs e) { }
        public virtual void OnCellMouseEnter(EventArgs e) { }
        public virtual void OnCellMouseLeave(EventArgs e) { }
        public virtual void OnCellMouseUp(MouseEventArgs e) { }
        public virtual void OnCellMouseDown(MouseEventArgs e) { }
        #endregion
    }

    /// <summary>Gauge cell; its value is that of the gauge's first pointer.</summary>
    public class GridGaugeEditControl : DevComponents.Instrumentation.GaugeControl, IGridCellEditControl
    {
        private DevComponents.Instrumentation.GaugePointer Pointer =>
            LinearScales.Count > 0 && LinearScales[0].Pointers.Count > 0 ? LinearScales[0].Pointers[0] : null;

        public virtual object EditorValue
        {
            get => Pointer?.Value;
            set { var p = Pointer; if (p != null) p.Value = EditorSupport.ToDouble(value); }
        }
        public virtual Type EditorValueType => typeof(double);
        #region common members
        public GridCell EditorCell { get; set; }
        public Bitmap EditorCellBitmap { get; set; }
        public EditorPanel EditorPanel { get; set; }
        public bool SuspendUpdate { get; set; }
        public virtual bool EditorValueChanged { get; set; }
        public virtual CellEditMode CellEditMode => CellEditMode.InPlace;
        public virtual bool CanInterrupt => true;
        public virtual StretchBehavior StretchBehavior => StretchBehavior.Both;
        public virtual ValueChangeBehavior ValueChangeBehavior => ValueChangeBehavior.InvalidateRender;
        public virtual string EditorFormattedValue => EditorSupport.Formatted(this);
        public virtual void InitializeContext(GridCell cell, CellVisualStyle style) => EditorSupport.Initialize(this, cell);
        public virtual Size GetProposedSize(Graphics g, GridCell cell, CellVisualStyle style, Size constraintSize) => PreferredSize;
        public virtual bool BeginEdit(bool selectAll) => true;
        public virtual bool EndEdit() => true;
        public virtual bool CancelEdit() => true;
        public virtual void CellRender(Graphics g) => EditorCell?.CellRender(this, g);
        public virtual void CellKeyDown(KeyEventArgs e) { }
        public virtual bool WantsInputKey(Keys key, bool gridWantsKey) => !gridWantsKey;
        public virtual void OnCellMouseMove(MouseEventArgs e) { }
        public virtual void OnCellMouseEnter(EventArgs e) { }
        public virtual void OnCellMouseLeave(EventArgs e) { }
        public virtual void OnCellMouseUp(MouseEventArgs e) { }
        public virtual void OnCellMouseDown(MouseEventArgs e) { }
        #endregion
    }

    /// <summary>Drop-down tree cell; its value is the selected node's Tag (or, without one, its text).</summary>
    public class GridComboTreeEditControl : ComboTree, IGridCellEditControl
    {
        public GridComboTreeEditControl() { SelectedIndexChanged += (s, e) => EditorSupport.Changed(this); }

        public virtual object EditorValue
        {
            get => SelectedNode == null ? null : SelectedNode.Tag ?? SelectedNode.Text;
            set => SelectedNode = value == null ? null : FindNode(Nodes, value);
        }
        public virtual Type EditorValueType => typeof(object);

        private static AdvTree.Node FindNode(AdvTree.NodeCollection nodes, object value)
        {
            foreach (var n in nodes)
            {
                if (Equals(n.Tag, value) || n.Text == Convert.ToString(value)) return n;
                var found = FindNode(n.Nodes, value);
                if (found != null) return found;
            }
            return null;
        }
        #region common members
        public GridCell EditorCell { get; set; }
        public Bitmap EditorCellBitmap { get; set; }
        public EditorPanel EditorPanel { get; set; }
        public bool SuspendUpdate { get; set; }
        public virtual bool EditorValueChanged { get; set; }
        public virtual CellEditMode CellEditMode => CellEditMode.InPlace;
        public virtual bool CanInterrupt => true;
        public virtual StretchBehavior StretchBehavior => StretchBehavior.Both;
        public virtual ValueChangeBehavior ValueChangeBehavior => ValueChangeBehavior.InvalidateRender;
        public virtual string EditorFormattedValue => EditorSupport.Formatted(this);
        public virtual void InitializeContext(GridCell cell, CellVisualStyle style) => EditorSupport.Initialize(this, cell);
        public virtual Size GetProposedSize(Graphics g, GridCell cell, CellVisualStyle style, Size constraintSize) => PreferredSize;
        public virtual bool BeginEdit(bool selectAll) => true;
        public virtual bool EndEdit() => true;
        public virtual bool CancelEdit() => true;
        public virtual void CellRender(Graphics g) => EditorCell?.CellRender(this, g);
        public virtual void CellKeyDown(KeyEventArgs e) { }
        public virtual bool WantsInputKey(Keys key, bool gridWantsKey) => !gridWantsKey;
        public virtual void OnCellMouseMove(MouseEventArgs e) { }
        public virtual void OnCellMouseEnter(EventArgs e) { }
        public virtual void OnCellMouseLeave(EventArgs e) { }
        public virtual void OnCellMouseUp(MouseEventArgs e) { }
        public virtual void OnCellMouseDown(MouseEventArgs e) { }
        #endregion
    }

    /// <summary>Check box cell; its value is whether it is checked.</summary>
    public class GridCheckBoxXEditControl : CheckBoxX, IGridCellEditControl
    {
        public GridCheckBoxXEditControl() { CheckedChanged += (s, e) => EditorSupport.Changed(this); }

        /// <summary>A text that names no Boolean is checked when it is the check box's CheckValueChecked.</summary>
        public virtual object EditorValue
        {
            get => Checked;
            set => Checked = value is string s && !bool.TryParse(s, out _) ? Equals(s, CheckValueChecked) : value != null && !(value is DBNull) && Convert.ToBoolean(value);
        }
        public virtual Type EditorValueType => typeof(bool);

        #region common members
        public GridCell EditorCell { get; set; }
        public Bitmap EditorCellBitmap { get; set; }
        public EditorPanel EditorPanel { get; set; }
        public bool SuspendUpdate { get; set; }
        public virtual bool EditorValueChanged { get; set; }
        public virtual CellEditMode CellEditMode => CellEditMode.InPlace;
        public virtual bool CanInterrupt => true;
        public virtual StretchBehavior StretchBehavior => StretchBehavior.Both;
        public virtual ValueChangeBehavior ValueChangeBehavior => ValueChangeBehavior.InvalidateRender;
        public virtual string EditorFormattedValue => EditorSupport.Formatted(this);
        public virtual void InitializeContext(GridCell cell, CellVisualStyle style) => EditorSupport.Initialize(this, cell);
        public virtual Size GetProposedSize(Graphics g, GridCell cell, CellVisualStyle style, Size constraintSize) => PreferredSize;
        public virtual bool BeginEdit(bool selectAll) => true;
        public virtual bool EndEdit() => true;
        public virtual bool CancelEdit() => true;
        public virtual void CellRender(Graphics g) => EditorCell?.CellRender(this, g);
        public virtual void CellKeyDown(KeyEventArgs e) { }
        public virtual bool WantsInputKey(Keys key, bool gridWantsKey) => !gridWantsKey;
        public virtual void OnCellMouseMove(MouseEventArgs e) { }
        public virtual void OnCellMouseEnter(EventArgs e) { }
        public virtual void OnCellMouseLeave(EventArgs e) { }
        public virtual void OnCellMouseUp(MouseEventArgs e) { }
        public virtual void OnCellMouseDown(MouseEventArgs e) { }
        #endregion
    }

    /// <summary>On/off switch cell.</summary>
    public class GridSwitchButtonEditControl : SwitchButton, IGridCellEditControl
    {
        public GridSwitchButtonEditControl() { CheckedChanged += (s, e) => EditorSupport.Changed(this); }

        public virtual object EditorValue { get => Value; set => Value = value != null && !(value is DBNull) && Convert.ToBoolean(value); }
        public virtual Type EditorValueType => typeof(bool);

        #region common members
        public GridCell EditorCell { get; set; }
        public Bitmap EditorCellBitmap { get; set; }
        public EditorPanel EditorPanel { get; set; }
        public bool SuspendUpdate { get; set; }
        public virtual bool EditorValueChanged { get; set; }
        public virtual CellEditMode CellEditMode => CellEditMode.InPlace;
        public virtual bool CanInterrupt => true;
        public virtual StretchBehavior StretchBehavior => StretchBehavior.Both;
        public virtual ValueChangeBehavior ValueChangeBehavior => ValueChangeBehavior.InvalidateRender;
        public virtual string EditorFormattedValue => EditorSupport.Formatted(this);
        public virtual void InitializeContext(GridCell cell, CellVisualStyle style) => EditorSupport.Initialize(this, cell);
        public virtual Size GetProposedSize(Graphics g, GridCell cell, CellVisualStyle style, Size constraintSize) => PreferredSize;
        public virtual bool BeginEdit(bool selectAll) => true;
        public virtual bool EndEdit() => true;
        public virtual bool CancelEdit() => true;
        public virtual void CellRender(Graphics g) => EditorCell?.CellRender(this, g);
        public virtual void CellKeyDown(KeyEventArgs e) { }
        public virtual bool WantsInputKey(Keys key, bool gridWantsKey) => !gridWantsKey;
        public virtual void OnCellMouseMove(MouseEventArgs e) { }
        public virtual void OnCellMouseEnter(EventArgs e) { }
        public virtual void OnCellMouseLeave(EventArgs e) { }
        public virtual void OnCellMouseUp(MouseEventArgs e) { }
        public virtual void OnCellMouseDown(MouseEventArgs e) { }
        #endregion
    }

    /// <summary>Colour picker cell; its value is the selected colour.</summary>
    public class GridColorPickerEditControl : ColorPickerButton, IGridCellEditControl
    {
        public GridColorPickerEditControl() { SelectedColorChanged += (s, e) => EditorSupport.Changed(this); }

        public virtual object EditorValue { get => SelectedColor; set => SelectedColor = value is Color c ? c : Color.Empty; }
        public virtual Type EditorValueType => typeof(Color);

        #region common members
        public GridCell EditorCell { get; set; }
        public Bitmap EditorCellBitmap { get; set; }
        public EditorPanel EditorPanel { get; set; }
        public bool SuspendUpdate { get; set; }
        public virtual bool EditorValueChanged { get; set; }
        public virtual CellEditMode CellEditMode => CellEditMode.InPlace;
        public virtual bool CanInterrupt => true;
        public virtual StretchBehavior StretchBehavior => StretchBehavior.Both;
        public virtual ValueChangeBehavior ValueChangeBehavior => ValueChangeBehavior.InvalidateRender;
        public virtual string EditorFormattedValue => EditorSupport.Formatted(this);
        public virtual void InitializeContext(GridCell cell, CellVisualStyle style) => EditorSupport.Initialize(this, cell);
        public virtual Size GetProposedSize(Graphics g, GridCell cell, CellVisualStyle style, Size constraintSize) => PreferredSize;
        public virtual bool BeginEdit(bool selectAll) => true;
        public virtual bool EndEdit() => true;
        public virtual bool CancelEdit() => true;
        public virtual void CellRender(Graphics g) => EditorCell?.CellRender(this, g);
        public virtual void CellKeyDown(KeyEventArgs e) { }
        public virtual bool WantsInputKey(Keys key, bool gridWantsKey) => !gridWantsKey;
        public virtual void OnCellMouseMove(MouseEventArgs e) { }
        public virtual void OnCellMouseEnter(EventArgs e) { }
        public virtual void OnCellMouseLeave(EventArgs e) { }
        public virtual void OnCellMouseUp(MouseEventArgs e) { }
        public virtual void OnCellMouseDown(MouseEventArgs e) { }
        #endregion
    }

    /// <summary>Date and time editor.</summary>
    public class GridDateTimeInputEditControl : DateTimePicker, IGridCellEditControl
    {
        public GridDateTimeInputEditControl() { ValueChanged += (s, e) => EditorSupport.Changed(this); }

        /// <summary>
        /// This editor is built on the Windows Forms DateTimePicker, which cannot be empty. So
        /// null, a value that is not a date, or a date outside MinDate to MaxDate becomes today's
        /// date. The library's editor of this name is built on its own DateTimeInput, which can
        /// hold an empty value.
        /// </summary>
        public virtual object EditorValue { get => Value; set => Value = value is DateTime d && d >= MinDate && d <= MaxDate ? d : DateTime.Today; }
        public virtual Type EditorValueType => typeof(DateTime);

        #region common members
        public GridCell EditorCell { get; set; }
        public Bitmap EditorCellBitmap { get; set; }
        public EditorPanel EditorPanel { get; set; }
        public bool SuspendUpdate { get; set; }
        public virtual bool EditorValueChanged { get; set; }
        public virtual CellEditMode CellEditMode => CellEditMode.InPlace;
        public virtual bool CanInterrupt => true;
        public virtual StretchBehavior StretchBehavior => StretchBehavior.Both;
        public virtual ValueChangeBehavior ValueChangeBehavior => ValueChangeBehavior.InvalidateRender;
        public virtual string EditorFormattedValue => EditorSupport.Formatted(this);
        public virtual void InitializeContext(GridCell cell, CellVisualStyle style) => EditorSupport.Initialize(this, cell);
        public virtual Size GetProposedSize(Graphics g, GridCell cell, CellVisualStyle style, Size constraintSize) => PreferredSize;
        public virtual bool BeginEdit(bool selectAll) => true;
        public virtual bool EndEdit() => true;
        public virtual bool CancelEdit() => true;
        public virtual void CellRender(Graphics g) => EditorCell?.CellRender(this, g);
        public virtual void CellKeyDown(KeyEventArgs e) { }
        public virtual bool WantsInputKey(Keys key, bool gridWantsKey) => !gridWantsKey;
        public virtual void OnCellMouseMove(MouseEventArgs e) { }
        public virtual void OnCellMouseEnter(EventArgs e) { }
        public virtual void OnCellMouseLeave(EventArgs e) { }
        public virtual void OnCellMouseUp(MouseEventArgs e) { }
        public virtual void OnCellMouseDown(MouseEventArgs e) { }
        #endregion
    }

    /// <summary>Date (and optionally time) picker.</summary>
    public class GridDateTimePickerEditControl : DateTimePicker, IGridCellEditControl
    {
        public GridDateTimePickerEditControl() { ValueChanged += (s, e) => EditorSupport.Changed(this); }

        /// <summary>Whether the time of day can be picked as well as the date.</summary>
        public bool TimeSelectionEnabled
        {
            get => Format != DateTimePickerFormat.Short;
            set => Format = value ? DateTimePickerFormat.Long : DateTimePickerFormat.Short;
        }

        public virtual object EditorValue { get => Value; set => Value = value is DateTime d && d >= MinDate && d <= MaxDate ? d : DateTime.Today; }
        public virtual Type EditorValueType => typeof(DateTime);

        #region common members
        public GridCell EditorCell { get; set; }
        public Bitmap EditorCellBitmap { get; set; }
        public EditorPanel EditorPanel { get; set; }
        public bool SuspendUpdate { get; set; }
        public virtual bool EditorValueChanged { get; set; }
        public virtual CellEditMode CellEditMode => CellEditMode.InPlace;
        public virtual bool CanInterrupt => true;
        public virtual StretchBehavior StretchBehavior => StretchBehavior.Both;
        public virtual ValueChangeBehavior ValueChangeBehavior => ValueChangeBehavior.InvalidateRender;
        public virtual string EditorFormattedValue => EditorSupport.Formatted(this);
        public virtual void InitializeContext(GridCell cell, CellVisualStyle style) => EditorSupport.Initialize(this, cell);
        public virtual Size GetProposedSize(Graphics g, GridCell cell, CellVisualStyle style, Size constraintSize) => PreferredSize;
        public virtual bool BeginEdit(bool selectAll) => true;
        public virtual bool EndEdit() => true;
        public virtual bool CancelEdit() => true;
        public virtual void CellRender(Graphics g) => EditorCell?.CellRender(this, g);
        public virtual void CellKeyDown(KeyEventArgs e) { }
        public virtual bool WantsInputKey(Keys key, bool gridWantsKey) => !gridWantsKey;
        public virtual void OnCellMouseMove(MouseEventArgs e) { }
        public virtual void OnCellMouseEnter(EventArgs e) { }
        public virtual void OnCellMouseLeave(EventArgs e) { }
        public virtual void OnCellMouseUp(MouseEventArgs e) { }
        public virtual void OnCellMouseDown(MouseEventArgs e) { }
        #endregion
    }

    /// <summary>A cell whose value is shown as text and edited elsewhere.</summary>
    public class GridSubControlEditControl : Control, IGridCellEditControl
    {
        public virtual object EditorValue { get; set; }
        public virtual Type EditorValueType => typeof(object);

        #region common members
        public GridCell EditorCell { get; set; }
        public Bitmap EditorCellBitmap { get; set; }
        public EditorPanel EditorPanel { get; set; }
        public bool SuspendUpdate { get; set; }
        public virtual bool EditorValueChanged { get; set; }
        public virtual CellEditMode CellEditMode => CellEditMode.InPlace;
        public virtual bool CanInterrupt => true;
        public virtual StretchBehavior StretchBehavior => StretchBehavior.Both;
        public virtual ValueChangeBehavior ValueChangeBehavior => ValueChangeBehavior.InvalidateRender;
        public virtual string EditorFormattedValue => EditorSupport.Formatted(this);
        public virtual void InitializeContext(GridCell cell, CellVisualStyle style) => EditorSupport.Initialize(this, cell);
        public virtual Size GetProposedSize(Graphics g, GridCell cell, CellVisualStyle style, Size constraintSize) => PreferredSize;
        public virtual bool BeginEdit(bool selectAll) => true;
        public virtual bool EndEdit() => true;
        public virtual bool CancelEdit() => true;
        public virtual void CellRender(Graphics g) => EditorCell?.CellRender(this, g);
        public virtual void CellKeyDown(KeyEventArgs e) { }
        public virtual bool WantsInputKey(Keys key, bool gridWantsKey) => !gridWantsKey;
        public virtual void OnCellMouseMove(MouseEventArgs e) { }
        public virtual void OnCellMouseEnter(EventArgs e) { }
        public virtual void OnCellMouseLeave(EventArgs e) { }
        public virtual void OnCellMouseUp(MouseEventArgs e) { }
        public virtual void OnCellMouseDown(MouseEventArgs e) { }
        #endregion
    }
}
