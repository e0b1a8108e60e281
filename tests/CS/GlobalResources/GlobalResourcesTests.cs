/*
 * Checks that static string properties on resource classes from three namespaces (common, forms
 * import and report items) return their English text, so a broken resource lookup or a changed
 * string fails here.
 */
using calmeZo.GlobalResources.Localizable;
using calmeZo.GlobalResources.Localizable.Forms.Import;
using calmeZo.GlobalResources.Localizable.Reports.ReportItems;
using Xunit;

namespace Tests.GlobalResources
{
    public class LocalizedStringTests
    {
        [Fact]
        public void ResourceClassesReadTheirStrings()
        {
            Assert.Equal("Metric Tonnes", Common.str_Tonnes);
            Assert.Equal("part of the software's functionality is Read Only. Please contact calmeZo Resources", Dialogs.str_ReadOnlyAutomaticallyOnStartup);
            Assert.Equal("Update priming point delays", Commands.str_Update_Priming_Point_Delays);
            Assert.Equal("Import Rings", Rings.str_Import_Rings);
            Assert.Equal("Reverse Pivot Names", PlanViewItem.str_Reverse_Pivot_Names);
        }
    }
}
