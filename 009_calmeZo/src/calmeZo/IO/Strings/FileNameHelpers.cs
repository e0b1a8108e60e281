/*
 * Turns a base name into a suggested export file name and runs the matching save prompt,
 * remembering which filter was used. The suggestion gets a metric or imperial suffix and goes
 * through Paths.MakeSafeFilename; the UserPrompts export method then builds the filter and calls
 * back into CachableExtensionPromptForFileName. That method reads the 1-based filter index from
 * stringMap under cacheKey, shows the dialog, and writes the saved file's extension index back, so
 * the caller must keep the map between calls.
 */
using calmeZo.IO.Helpers;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;
using System.IO;
using App.Licensing;

namespace calmeZo.IO.Strings
{
    [LicenseProvider(typeof(ActivationLicenseProvider))]
    public static class FileNameHelpers
    {
        /// <summary>
        /// baseName serves both as the dialog title argument and as the stem of the suggested name.
        /// </summary>
        public static string SuggestExportToePointsFileName(this string baseName, string cachedKey, bool isMetric, Dictionary<string, string> stringMap, Form parent)
        {
            var suggestedName = SuggestNameForOutputFile(baseName, isMetric);
            return UserPrompts.PromptForExportToePointsFileName(baseName, suggestedName, cachedKey, stringMap, parent);
        }

        public static string SuggestExportPointsFileName(this string baseName, string cachedKey, bool isMetric, Dictionary<string, string> stringMap, Form parent)
        {
            var suggestedName = SuggestNameForOutputFile(baseName, isMetric);
            return UserPrompts.PromptForExportPointsFileName(baseName, suggestedName, cachedKey, stringMap, parent);
        }

        public static string SuggestExportChargePointsFileName(this string baseName, string cachedKey, bool isMetric, Dictionary<string, string> stringMap, Form parent)
        {
            var suggestedName = SuggestNameForOutputFile(baseName, isMetric);
            return UserPrompts.PromptForExportChargePointsFileName(baseName, suggestedName, cachedKey, stringMap, parent);
        }

        public static string CachableExtensionPromptForFileName(this string dialogTitle, string suggestedFileName, List<string> availableFilters, string cacheKey, Dictionary<string, string> stringMap, Form parent, string filter, string initialDirectory, bool promptToOverwriteExisting)
        {
            // 1 is the fallback, selecting the first filter entry.
            var defaultExtension = Utilities.Helpers.DictionaryHelpers.RetrieveValueFromDictionary<int>(stringMap, cacheKey, 1);
            var filename = UserPrompts.SaveFileDialogPrompt(parent, dialogTitle, filter, suggestedFileName, initialDirectory, defaultExtension, promptToOverwriteExisting);
            // A cancelled dialog leaves the cached index untouched.
            if (string.IsNullOrEmpty(filename))
                return string.Empty;
            var extInUse = Path.GetExtension(filename);
            // IndexOf compares exactly, so "pit.DXF" gives ".DXF", is not found and falls to the
            // else branch.
            var indexUsed = availableFilters.IndexOf(extInUse);
            if (indexUsed >= 0)
            {
                // E.g. with [.mod, .dxf], saving "pit.dxf" finds index 1 and stores "2", which
                // preselects the DXF filter next time.
                stringMap[cacheKey] = (indexUsed + 1).ToString();
            }
            else
            {
                // An unlisted extension resets the cache to the first filter.
                stringMap[cacheKey] = "1";
            }
            return filename;
        }

        public static string SuggestNameForOutputFile(this string baseName, bool isMetric)
        {
            string postFix;
            #region Select PostFix
            switch (isMetric)
            {
                case true:
                    postFix = IOStrings.str_metric;
                    break;

                default:
                    postFix = IOStrings.str_imperial;
                    break;
            }
            #endregion Select PostFix
            // E.g. baseName "Bench3" with isMetric true becomes "Bench3_" plus the metric string
            // before MakeSafeFilename runs with '_'.
            return UUBase.Common.files.Paths.MakeSafeFilename(string.Format("{0}_{1}", baseName, postFix), '_');
        }

        static FileNameHelpers()
        {
            LicenseManager.Validate(typeof(FileNameHelpers));
        }
    }
}
