using System;
using System.ComponentModel;
using System.Resources;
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
            Assert.Equal("Import Rings", Rings.str_Import_Rings);
            Assert.Equal("Reverse Pivot Names", PlanViewItem.str_Reverse_Pivot_Names);
        }

        [Fact]
        public void LicensedTablesHoldTheTextTheirClassesName()
        {
            var common = new ResourceManager("calmeZo.GlobalResources.Localizable.Common", typeof(Rings).Assembly);
            var dialogs = new ResourceManager("calmeZo.GlobalResources.Localizable.Dialogs", typeof(Rings).Assembly);
            Assert.Equal("Metric Tonnes", common.GetString("str_Tonnes"));
            Assert.Equal("part of the software's functionality is Read Only. Please contact calmeZo Resources", dialogs.GetString("str_ReadOnlyAutomaticallyOnStartup"));
        }

        [Fact]
        public void LicensedResourceClassesRefuseWithoutAKey()
        {
            Assert.False(LicenseManager.IsValid(typeof(Dialogs)));
            var ex = Assert.Throws<TypeInitializationException>(() => Common.str_Ascending);
            Assert.IsType<LicenseException>(ex.InnerException);
        }
    }
}
