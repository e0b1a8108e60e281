/*
 * Converts a CertificateInformation to and from Base64 text by way of JSON. ToBase64 serializes
 * with Newtonsoft.Json and encodes the result with the string helpers from
 * calmeZo.Utilities.Strings, and FromBase64ToCertificateInformation decodes and deserializes to
 * reverse it.
 */
using Newtonsoft.Json;
using System.ComponentModel;
using System.Runtime.CompilerServices;
using calmeZo.Licensing.Common.Models;
using calmeZo.Utilities.Strings;

namespace calmeZo.Licensing.Common.Extensions
{
    [LicenseProvider(typeof(LicensingCommonCS))]
    public static class CertificateInformationModule
    {
        [MethodImpl(MethodImplOptions.NoInlining)]
        static CertificateInformationModule()
        {
            // LicenseManager.Validate throws a LicenseException when the provider grants no
            // license, so the first use of either method fails in that case.
            LicenseManager.Validate(typeof(CertificateInformationModule));
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static string ToBase64(this CertificateInformation certificateInformation)
        {
            // Reference loops are skipped instead of throwing, and the indentation only adds
            // whitespace that deserialization ignores.
            var serializerSettings = new JsonSerializerSettings
            {
                ReferenceLoopHandling = ReferenceLoopHandling.Ignore,
                Formatting = Formatting.Indented
            };

            var toJson = JsonConvert.SerializeObject(certificateInformation, serializerSettings);

            if (string.IsNullOrEmpty(toJson))
            {
                return string.Empty;
            }

            return toJson.ToBase64();
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static CertificateInformation FromBase64ToCertificateInformation(this string certificateInformation)
        {
            object certInfo;
            var jsonSerializer = new JsonSerializer();
            // The decoded text must be JSON, or Deserialize throws on it.
            string toPlainText = certificateInformation.FromBase64ToString();

            using (var txtReader = new System.IO.StringReader(toPlainText))
                certInfo = jsonSerializer.Deserialize(txtReader, typeof(CertificateInformation));

            // A JSON literal null deserializes to a null result here.
            return (CertificateInformation)certInfo;
        }
    }
}
