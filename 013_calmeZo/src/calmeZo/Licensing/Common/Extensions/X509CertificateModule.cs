/*
 * Extension methods on X509Certificate2 that hand the certificate to X509CertificateService for
 * information extraction and for export, plus a local check of its validity window.
 */
using System;
using System.ComponentModel;
using System.Runtime.CompilerServices;
using System.Security.Cryptography.X509Certificates;
using calmeZo.Licensing.Common.Models;
using calmeZo.Licensing.Common.Services;

namespace calmeZo.Licensing.Common.Extensions
{
    [LicenseProvider(typeof(LicensingCommonCS))]
    public static class X509CertificateModule
    {
        [MethodImpl(MethodImplOptions.NoInlining)]
        static X509CertificateModule()
        {
            LicenseManager.Validate(typeof(X509CertificateModule));
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static CertificateInformation GetCertificateInformation(this X509Certificate2 x509Certificate)
        {
            // Only this method guards against null; the others pass the argument straight on or
            // dereference it.
            if (x509Certificate == null)
            {
                return null;
            }
            return X509CertificateService.ExtractCertificateInformation(x509Certificate);
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static string ToPublicCertificate(this X509Certificate2 x509Certificate)
        {
            return  X509CertificateService.ExportCertificate(x509Certificate);
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static string ToPrivateCertificate(this X509Certificate2 x509Certificate, string password = "")
        {
            return X509CertificateService.ExportCertificateWithPrivateKeyToString(x509Certificate, password);
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static bool CurrentlyValidCertificate(this X509Certificate2 x509Certificate)
        {
            // Both bounds are strict and compared against local time, which is how
            // X509Certificate2 reports NotBefore and NotAfter. A certificate therefore counts as
            // invalid at the exact instant of either bound.
            return (x509Certificate.NotBefore < DateTime.Now) && (x509Certificate.NotAfter > DateTime.Now);
        }
    }
}
