using System;
using System.Windows.Forms;
using DevExpress.XtraEditors.Controls;

namespace calmeZo.UI.Controls.UserControls
{
    /// <summary>
    /// The content of DialogFactory.FileNameUnitsDialog: a file name with a button that browses for
    /// the file, and a choice of metric or imperial units. OK stays disabled until the name is that
    /// of an existing file; it then runs OkButtonAction, whose result decides whether the dialog
    /// closes.
    /// </summary>
    public partial class FileSelectorWithUnits
    {
        public delegate Dialogs.CustomActionResult FileSelectorAction(string path, bool metric);

        private readonly string _fileFilter;

        public FileSelectorWithUnits(string fileNameLabel,
            string metricString,
            string imperialString,
            string unitsString,
            bool defaultMetric,
            string fileFilter,
            string initialFileName,
            FileSelectorAction okButtonAction,
            Action helpButtonAction = null)
        {
            InitializeComponent();
            simpleLabelItem2.Text = fileNameLabel;
            simpleLabelItem1.Text = unitsString;
            FillComboBox(defaultMetric, metricString, imperialString);
            _fileFilter = fileFilter;
            buttonEdit1.Text = initialFileName;
            OkButtonAction = okButtonAction;
            HelpButtonAction = helpButtonAction;
            Load += RemoteFileSelectorWithUnits_Load;
            buttonEdit1.TextChanged += RemoteFileSelectorWithUnits_Load;
            buttonEdit1.ButtonClick += buttonEdit1_ButtonClick;
        }

        /// <summary>
        /// Browses for the file from the folder (or file) named in the box, with the dialog's filter.
        /// </summary>
        private void buttonEdit1_ButtonClick(object sender, ButtonPressedEventArgs e)
        {
            using (var fileDialog = new OpenFileDialog { Filter = _fileFilter, CheckFileExists = true })
            {
                if (System.IO.Directory.Exists(Path))
                {
                    fileDialog.InitialDirectory = Path;
                }
                else if (System.IO.File.Exists(Path))
                {
                    fileDialog.InitialDirectory = System.IO.Path.GetDirectoryName(Path);
                    fileDialog.FileName = System.IO.Path.GetFileName(Path);
                }
                if (fileDialog.ShowDialog(this) == DialogResult.OK)
                {
                    buttonEdit1.Text = fileDialog.FileName;
                }
            }
        }
    }
}
