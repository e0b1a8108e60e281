// Stand-in for the DevComponents library, written from its callers: the SuperGrid cell edit controls. Each
// is the matching control; the grid sets it up for a cell (InitializeContext), places it over the cell to
// edit, and takes its EditorValue back when it changed. As a render control it paints the cell's text.
using System;
using System.Drawing;
using System.Windows.Forms;
using DevComponents.DotNetBar.SuperGrid.Style;

namespace DevComponents.DotNetBar.SuperGrid
{
    /// <summary>What the grid asks of a cell's edit control.</summary>
    public interface IGridCellEditControl
    {
        bool CanInterrupt { get; }
        CellEditMode CellEditMode { get; }
        GridCell EditorCell { get; set; }
        Bitmap EditorCellBitmap { get; set; }
        string EditorFormattedValue { get; }
        EditorPanel EditorPanel { get; set; }
        object EditorValue { get; set; }
        bool EditorValueChanged { get; set; }
        Type EditorValueType { get; }
        StretchBehavior StretchBehavior { get; }
        bool SuspendUpdate { get; set; }
        ValueChangeBehavior ValueChangeBehavior { get; }
        void CellRender(Graphics g);
        void CellKeyDown(KeyEventArgs e);
        void InitializeContext(GridCell cell, CellVisualStyle style);
        void OnCellMouseMove(MouseEventArgs e);
        void OnCellMouseEnter(EventArgs e);
        void OnCellMouseLeave(EventArgs e);
        void OnCellMouseUp(MouseEventArgs e);
        void OnCellMouseDown(MouseEventArgs e);
        bool BeginEdit(bool selectAll);
        bool EndEdit();
        bool CancelEdit();
        Size GetProposedSize(Graphics g, GridCell cell, CellVisualStyle style, Size constraintSize);
        bool WantsInputKey(Keys key, bool gridWantsKey);
    }

    /// <summary>The panel that hosts an edit control over its cell.</summary>
    public class EditorPanel : Panel
    {
        public GridCell GridCell { get; set; }
    }

    /// <summary>What every edit control does alike.</summary>
    internal static class EditorSupport
    {
        /// <summary>Takes the cell's value into the editor without marking it changed.</summary>
        internal static void Initialize(IGridCellEditControl editor, GridCell cell)
        {
            editor.EditorCell = cell;
            editor.SuspendUpdate = true;
            try { editor.EditorValue = cell?.Value; }
            finally { editor.SuspendUpdate = false; }
            editor.EditorValueChanged = false;
        }

        /// <summary>A change made by the user marks the editor changed.</summary>
        internal static void Changed(IGridCellEditControl editor)
        {
            if (editor.SuspendUpdate || editor.EditorCell == null) return;
            editor.EditorCell.SetEditorDirty(editor);
        }

        internal static string Formatted(IGridCellEditControl editor) =>
            editor.EditorCell != null ? editor.EditorCell.FormattedValue : Convert.ToString(editor.EditorValue);

        internal static double ToDouble(object value) =>
            value == null || value is DBNull ? 0.0 : value is string s ? (double.TryParse(s, out var d) ? d : 0.0) : Convert.ToDouble(value);
    }

    /// <summary>Whole-number editor with up and down buttons.</summary>
    public class GridNumericUpDownEditControl : NumericUpDown, IGridCellEditControl
    {
        public GridNumericUpDownEditControl() { Minimum = decimal.MinValue; Maximum = decimal.MaxValue; ValueChanged += (s, e) => EditorSupport.Changed(this); }

        public virtual object EditorValue
        {
            get => Value;
            set => Value = (decimal)EditorSupport.ToDouble(value);
        }
        public virtual Type EditorValueType => typeof(decimal);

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
        public virtual bool BeginEdit(bool selectAll) { if (selectAll) Select(0, Text.Length); return true; }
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

    public enum ImageSizeMode { Normal, Centered, Stretch, Zoom }

    /// <summary>Shows an image in the cell; nothing to edit.</summary>
    public class GridImageEditControl : Control, IGridCellEditControl
    {
        public Image Image { get; set; }
        public ImageSizeMode ImageSizeMode { get; set; }

        public virtual object EditorValue { get => Image; set => Image = value as Image; }
        public virtual Type EditorValueType => typeof(Image);

        /// <summary>Draws the image in the cell.</summary>
        public virtual void CellRender(Graphics g)
        {
            var cell = EditorCell;
            if (cell == null || Image == null) return;
            var b = cell.Bounds;
            var size = ImageSizeMode == ImageSizeMode.Stretch ? b.Size : Image.Size;
            var at = ImageSizeMode == ImageSizeMode.Centered ? new Point(b.X + (b.Width - size.Width) / 2, b.Y + (b.Height - size.Height) / 2) : b.Location;
            g.DrawImage(Image, new Rectangle(at, size));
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
        public virtual Size GetProposedSize(Graphics g, GridCell cell, CellVisualStyle style, Size constraintSize) => Image?.Size ?? constraintSize;
        public virtual bool BeginEdit(bool selectAll) => true;
        public virtual bool EndEdit() => true;
        public virtual bool CancelEdit() => true;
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

namespace DevComponents.DotNetBar.SuperGrid
{
    public class FilterExprColors
    {
        public Color SysFunction { get; set; } = Color.DarkRed;
    }

    public enum PopupResizeMode { None, Left, Right, Both }

    /// <summary>The drop-down of a column's filter: the control it shows, its grip and how it resizes.</summary>
    public class FilterPopup : IDisposable
    {
        public Control Control { get; set; }
        public Size GripSize { get; set; }
        public PopupResizeMode ResizeMode { get; set; } = PopupResizeMode.Both;
        public void Dispose() => Control?.Dispose();
    }
}
