/*
 * Holds the data describing one certificate as settable properties: its id, type, its own and a
 * server fingerprint, availability, server URLs, owner contact details, the licensed modules, and
 * the Guids of a signing certificate and an ancestor.
 */
using System;

namespace calmeZo.Licensing.Common.Models
{
    public class CertificateInformation
    {
        public Guid Id { get; set; }


        public string FriendlyName { get; set; }

        public Extensions.CertificateType Type { get; set; }


        public string Fingerprint { get; set; }

        public string ServerFingerprint { get; set; }

        public bool Available { get; set; }

        public string ServerUrls { get; set; }
        
        public string UserName { get; set; }

        public string Email { get; set; }

        public string PhoneNumber { get; set; }

        public string Company { get; set; }

        public string Mine { get; set; }

        public string Country { get; set; }

        public LicenseModules LicenseModules { get; set; }

        public Guid SigningCertificate { get; set; }

        public Guid Ancestor { get; set; }
    }
}
