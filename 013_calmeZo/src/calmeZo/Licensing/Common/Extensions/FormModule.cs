using DevComponents.DotNetBar;
using System.ComponentModel;
using System.Runtime.CompilerServices;
using System.Windows.Forms;

namespace calmeZo.Licensing.Common.Extensions
{
    [LicenseProvider(typeof(LicensingCommonCS))]
    public static class FormModule
    {
        [MethodImpl(MethodImplOptions.NoInlining)]
        static FormModule()
        {
            LicenseManager.Validate(typeof(FormModule));
        }

        /// <summary>
        /// Display Simple Message Box
        /// </summary>
        /// <param name="form"></param>
        /// <param name="title"></param>
        /// <param name="content"></param>
        [MethodImpl(MethodImplOptions.NoInlining)]
        public static void MessageBoxShowOkButton(this RibbonForm form, string title, string content)
        {
            // MessageBox.Show takes the content before the title, which is the reverse of this
            // method's parameters.
            MessageBox.Show(form, content, title, MessageBoxButtons.OK);
        }

        /// <summary>
        /// Display Simple Message Box
        /// </summary>
        /// <param name="form"></param>
        /// <param name="title"></param>
        /// <param name="content"></param>
        [MethodImpl(MethodImplOptions.NoInlining)]
        public static void MessageBoxShowOkButton(this Form form, string title, string content)
        {
            MessageBox.Show(form, content, title, MessageBoxButtons.OK);
        }

        /// <summary>
        /// Display Simple Yes/No Message Box
        /// </summary>
        /// <param name="form"></param>
        /// <param name="title"></param>
        /// <param name="content"></param>
        [MethodImpl(MethodImplOptions.NoInlining)]
        public static DialogResult MessageBoxShowYesNoButton(this RibbonForm form, string title, string content)
        {
            return MessageBox.Show(form, content, title, MessageBoxButtons.YesNo);
        }

        /// <summary>
        /// Display Simple Yes/No Message Box
        /// </summary>
        /// <param name="form"></param>
        /// <param name="title"></param>
        /// <param name="content"></param>
        [MethodImpl(MethodImplOptions.NoInlining)]
        public static DialogResult MessageBoxShowYesNoButton(this Form form, string title, string content)
        {
            return MessageBox.Show(form, content, title, MessageBoxButtons.YesNo);
        }

        /// <summary>
        /// Displays a SaveFileDialog so the user can choose
        /// where to save a file.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        public static string SaveFileDialogPrompt(this Form parent, string title, string filter, string suggestedFileName = "")
        {
            var _saveFileDialog = new SaveFileDialog()
            {
                Title = title,
                CheckPathExists = true,
                CheckFileExists = false,
                OverwritePrompt = true,

                Filter = filter,
                AddExtension = true,
                SupportMultiDottedExtensions = true
            };

            // With no suggestion, the dialog keeps its own empty default name.
            if (!string.IsNullOrEmpty(suggestedFileName))
            {
                _saveFileDialog.FileName = suggestedFileName;
            }

            if (_saveFileDialog.ShowDialog(parent) != DialogResult.OK)
            {
                return string.Empty;
            }

            return _saveFileDialog.FileName;
        }

        /// <summary>
        /// Displays a OpenFileDialog so the user can choose
        /// a file to open.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        public static string OpenFileDialogPrompt(this Form parent, string title, string filter)
        {
            var _openFileDialog = new OpenFileDialog()
            {
                Title = title,
                CheckPathExists = true,
                CheckFileExists = true,

                Filter = filter,
                SupportMultiDottedExtensions = true
            };

            // Cancel gives an empty string, never null.
            if (_openFileDialog.ShowDialog(parent) != DialogResult.OK)
            {
                return string.Empty;
            }

            return _openFileDialog.FileName;
        }

        /// <summary>
        /// Displays a OpenFileDialog so the user can choose
        /// a file to open, starting in the given directory.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        public static string OpenFileDialogPrompt(
            this Form parent,
            string title,
            string filter,
            string initialDirectory)
        {
            var _openFileDialog = new OpenFileDialog()
            {
                Title = title,
                CheckPathExists = true,
                CheckFileExists = true,

                Filter = filter,
                SupportMultiDottedExtensions = true,
                InitialDirectory = initialDirectory
            };

            if (_openFileDialog.ShowDialog(parent) != DialogResult.OK)
            {
                return string.Empty;
            }

            return _openFileDialog.FileName;
        }
    }
}
