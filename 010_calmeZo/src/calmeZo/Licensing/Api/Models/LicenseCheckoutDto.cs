/*
 * Holds a checkout request: a machine fingerprint, a license Guid, the LicenseModules wanted and a
 * CheckoutMinutes duration as an int.
 */
using System;
using calmeZo.Licensing.Common.Models;

namespace calmeZo.Licensing.Api.Models
{
    public class LicenseCheckoutDto
    {
        public string          MachineFingerprint { get; set; }
        public Guid            LicenseId          { get; set; }
        public LicenseModules  LicenseModules     { get; set; }
        public int             CheckoutMinutes    { get; set; }
    }
}
