/*
 * Builds a response that holds the Clone results of the given certificates instead of the caller's
 * instances. The constructor leaves MaxCheckoutTime at its default.
 */
using System.Collections.Generic;
using calmeZo.Licensing.Common.Extensions;
using calmeZo.Licensing.Models.Schema;

namespace calmeZo.Licensing.Api.Models
{
    public class LicenseResponseDto
    {
        public List<Certificate> Certificates;
        public CheckoutTime      MaxCheckoutTime;

        public LicenseResponseDto(IEnumerable<Certificate> certificates)
        {
            var clones = new List<Certificate>();

            // A null sequence throws here. An empty sequence gives an empty list.
            foreach (var certificate in certificates)
            {
                clones.Add((Certificate)certificate.Clone());
            }

            Certificates = clones;
        }
    }
}
