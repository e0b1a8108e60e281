using System;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.Utils.Drawing;
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.CustomEditor;

namespace calmeZo.UI.Controls.UserControls.CriteriaControls
{
    /// <summary>
    /// The grid cell editor of a rule's filter criteria (hosted in a RepositoryItemAnyControl): its
    /// edit value is the criteria string, edited in the box as text. A cell not being edited shows
    /// the criteria as its text.
    /// </summary>
    public class FilterPanelButtonEditControl : XtraUserControl, IAnyControlEdit
    {
        private readonly ButtonEdit criteriaEdit;

        public FilterPanelButtonEditControl()
        {
            criteriaEdit = new ButtonEdit { Dock = DockStyle.Fill };
            criteriaEdit.TextChanged += (sender, e) => EditValueChanged?.Invoke(this, EventArgs.Empty);
            Controls.Add(criteriaEdit);
        }

        public event EventHandler EditValueChanged;

        public object EditValue
        {
            get => criteriaEdit.Text;
            set => criteriaEdit.Text = value as string ?? string.Empty;
        }

        public bool SupportsDraw => false;

        public bool AllowBorder => false;

        public bool AllowBitmapCache => false;

        public void Draw(GraphicsCache cache, AnyControlEditViewInfo viewInfo)
        {
        }

        public void SetupAsDrawControl()
        {
        }

        public void SetupAsEditControl()
        {
        }

        public Size CalcSize(Graphics graphics) => new Size(criteriaEdit.Width, criteriaEdit.PreferredHeight);

        public string GetDisplayText(object editValue) => editValue as string ?? string.Empty;

        public bool IsNeededKey(KeyEventArgs e) => true;

        public bool AllowClick(Point point) => true;
    }
}
