namespace calmeZo.UI.Controls {
    using System;
    
    [global::System.ComponentModel.LicenseProviderAttribute(typeof(Licensing2.LicenseGuard))]
    public static class ProductInformation {
        public const string VERSION = "2022.5.51.0";
        
        public const string ReleaseDate = "2022-10-31";

        public const Int32 IntegerVersion = 81;

        public const string ReleaseName = "2022.5";

        static ProductInformation() {
            global::System.ComponentModel.LicenseManager.Validate(typeof(ProductInformation));
        }
    }
}
