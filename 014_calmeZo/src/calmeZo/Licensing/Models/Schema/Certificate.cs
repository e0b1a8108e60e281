/*
 * Holds one certificate record: public and private certificate text, its type and availability,
 * and Guid links to its signing certificate and ancestor, plus optional Machine and Office
 * references. Clone returns a shallow copy of the plain values only.
 */
using calmeZo.Licensing.Common.Extensions;
using System;

namespace calmeZo.Licensing.Models.Schema
{
    public sealed class Certificate : BaseModel, ICloneable
    {
        public Guid CertificateId { get; set; }

        public string PublicCertificate { get; set; }

        public string PrivateCertificate { get; set; }

        public bool Available { get; set; }

        public CertificateType Type { get; set; }

        public Guid SigningCertificate { get; set; }

        public Guid Ancestor { get; set; }

        public Machine Machine { get; set; }

        public Office Office { get; set; }

        public string Comments { get; set; }

        /// <summary>
        /// The copy gets the Guids, strings, type and Available flag, but its Id stays 0 and
        /// Machine and Office stay null, so callers must set those links again if they need them.
        /// </summary>
        public object Clone()
        {
            var output = new Certificate
            {
                Type = Type,
                CertificateId = CertificateId,
                Ancestor = Ancestor,
                Comments = Comments,
                Name = Name,
                PrivateCertificate = PrivateCertificate,
                PublicCertificate = PublicCertificate,
                Available = Available,
                SigningCertificate = SigningCertificate
            };
            return output;
        }
    }
}
