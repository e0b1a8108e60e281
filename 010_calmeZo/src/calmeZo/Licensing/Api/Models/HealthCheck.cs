/*
 * Plain data holder with public fields: a licensing endpoint's IP, URL and port, a machine name,
 * an ActivationStatus and two certificate strings.
 */
using calmeZo.Licensing.Common.Extensions;

namespace calmeZo.Licensing.Api.Models
{
    public class HealthCheck
    {
        public string           LicensingIp;
        public string           LicensingUrl;
        public int              PortNumber;
        public string           MachineName;
        public ActivationStatus Status;
        public string           ActivationCertificate;
        public string           SigningCertificate;
    }
}
