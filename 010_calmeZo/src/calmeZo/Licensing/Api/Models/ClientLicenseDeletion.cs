/*
 * Carries the server and client license Guids for a deletion, along with Payload and Signature
 * strings.
 */
using System;

namespace calmeZo.Licensing.Api.Models
{
    public class ClientLicenseDeletion
    {
        public Guid ServerLicense { get; set; }

        public Guid ClientLicense { get; set; }

        public string Payload { get; set; }

        public string Signature { get; set; }
    }
}
