/*
 * Builds and shows Windows Forms save dialogs for exporting point data. Each export prompt turns
 * its list of allowed extensions into a dialog filter with one entry per extension and passes both
 * to FileNameHelpers, which picks the remembered filter index and calls back into
 * SaveFileDialogPrompt. The dialog builders layer from a base dialog with fixed checks, to an
 * optional file name and start folder, to an optional 1-based filter index.
 */
using calmeZo.IO.Strings;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Windows.Forms;
using System.IO;
using App.Licensing;

namespace calmeZo.IO.Helpers
{
    [LicenseProvider(typeof(ActivationLicenseProvider))]
    public static class UserPrompts
    {
        /// <summary>
        /// The order of options matters: the filter entries and the cached filter index both come
        /// from it, so list position 0 maps to FilterIndex 1.
        /// </summary>
        public static string PromptForExportToePointsFileName(this string dialogTitle, string suggestedFileName, string cachedKey, Dictionary<string, string> stringMap, Form parent)
        {
            var options = new List<string>
            {
                FileExtensionConstants.Mesh_DatamineFileExtension,
                FileExtensionConstants.Mesh_DXFFileExtension
            };

            // With .mod then .dxf this yields "ToePoint Files (*.mod)|*.mod|ToePoint Files
            // (*.dxf)|*.dxf", one description and pattern pair per extension.
            string filter = string.Join("|", options.Select(s => string.Format("ToePoint Files (*{0})|*{0}", s)));
            // The title is dialogTitle formatted into the localized export string; the empty
            // initial directory leaves the start folder unset, and overwrite confirmation is
            // requested.
            return FileNameHelpers.CachableExtensionPromptForFileName(string.Format(IOStrings.str_Export0ToFile, dialogTitle), suggestedFileName, options, cachedKey, stringMap, parent, filter, string.Empty, true);
        }

        public static string PromptForExportPointsFileName(this string dialogTitle, string suggestedFileName, string cachedKey, Dictionary<string, string> stringMap, Form parent)
        {
            var options = new List<string>
            {
                FileExtensionConstants.Mesh_DatamineFileExtension,
                FileExtensionConstants.Mesh_DXFFileExtension,
                FileExtensionConstants.DelimitedFileExtension
            };

            // Three extensions give three filter entries, so a cached index of 3 selects the .csv
            // entry.
            string filter = string.Join("|", options.Select(s => string.Format("Points Files (*{0})|*{0}", s)));
            return FileNameHelpers.CachableExtensionPromptForFileName(string.Format(IOStrings.str_Export0ToFile, dialogTitle), suggestedFileName, options, cachedKey, stringMap, parent, filter, string.Empty, true);
        }

        public static string PromptForExportChargePointsFileName(this string dialogTitle, string suggestedFileName, string cachedKey, Dictionary<string, string> stringMap, Form parent)
        {
            var options = new List<string>
            {
                FileExtensionConstants.DelimitedFileExtension
            };

            string filter = string.Join("|", options.Select(s => string.Format("Charge Points Files (*{0})|*{0}", s)));
            return FileNameHelpers.CachableExtensionPromptForFileName(string.Format(IOStrings.str_Export0ToFile, dialogTitle), suggestedFileName, options, cachedKey, stringMap, parent, filter, string.Empty, true);
        }

        /// <summary>
        /// Returns the chosen path only when the user confirms with OK and an empty string for any
        /// other result such as Cancel; the using block disposes the dialog either way.
        /// </summary>
        public static string SaveFileDialogPrompt(Form parent,
                                                  string title,
                                                  string filter,
                                                  string suggestedFileName,
                                                  string initialDirectory,
                                                  int defaultExtension,
                                                  bool promptToOverwriteExisting)
        {
            using (var dialog = SaveFileDialogObject(title, filter, suggestedFileName, initialDirectory, defaultExtension))
            {
                // Set after construction so the caller's choice replaces the base dialog's default
                // of true.
                dialog.OverwritePrompt = promptToOverwriteExisting;
                DialogResult result = dialog.ShowDialog(parent);
                switch (result)
                {
                    case DialogResult.OK:
                        return dialog.FileName;
                }
                return string.Empty;
            }
        }

        public static SaveFileDialog SaveFileDialogObject(string title, string filter, string suggestedFileName, string initialDirectory, int defaultExtension)
        {
            var dialog = SaveFileDialogObject(title, filter, suggestedFileName, initialDirectory);
            //Default extension index not recommended for -1 or 0.  shoudl not be set even if specified.
            //If value is 0, then use default value assigned as per expert recommendations
            //https://msdn.microsoft.com/en-us/library/system.windows.forms.commondialog.filterindex%28v=vs.110%29.aspx
            if (defaultExtension >= 1)
            {
                // E.g. 2 with the toe-point filter preselects the .dxf entry.
                dialog.FilterIndex = defaultExtension;
            }
            return dialog;
        }

        public static SaveFileDialog SaveFileDialogObject(string title, string filter, string suggestedFileName, string initialDirectory)
        {
            var dialog = GetBaseSaveFileDialogPrompt(title, filter);
            // A null or empty suggestion keeps the dialog's blank file name.
            if (!string.IsNullOrEmpty(suggestedFileName))
            {
                dialog.FileName = suggestedFileName;
            }

            // Directory.Exists is false for null, empty or missing paths, so only an existing
            // folder is applied.
            if (Directory.Exists(initialDirectory))
            {
                dialog.InitialDirectory = initialDirectory;
            }

            return dialog;
        }

        public static SaveFileDialog GetBaseSaveFileDialogPrompt(string title, string filter)
        {
            // CheckFileExists is off so a new file can be named, while CheckPathExists still
            // requires an existing folder; AddExtension appends the selected filter's extension
            // when the typed name has none.
            return new SaveFileDialog()
            {
                Title = title,
                Filter = filter,
                CheckPathExists = true,
                CheckFileExists = false,
                OverwritePrompt = true,
                AddExtension = true,
                SupportMultiDottedExtensions = true,
            };
        }

        static UserPrompts()
        {
            LicenseManager.Validate(typeof(UserPrompts));
        }
    }
}
