/*
 * Pairs a machine fingerprint string with the Guid of a license.
 */
using System;

namespace calmeZo.Licensing.Api.Models
{
    public class LicenseCheckinDto
    {
        public string MachineFingerprint { get; set; }

        public Guid LicenseId { get; set; }
    }
}
