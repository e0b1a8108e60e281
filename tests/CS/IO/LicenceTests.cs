using System;
using System.ComponentModel;
using calmeZo.IO.Helpers;
using Xunit;

namespace CalmeZoIOTests
{
    public class LicenceTests
    {
        [Fact]
        public void HelpersRefuseWithoutALicence()
        {
            var e = Assert.Throws<TypeInitializationException>(() => HelperMethods.RetrieveIntegerFromDictionary("k", null, 1));
            Assert.IsType<LicenseException>(e.InnerException);
        }
    }
}
