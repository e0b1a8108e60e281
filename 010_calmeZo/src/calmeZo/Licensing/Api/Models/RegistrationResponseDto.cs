/*
 * Registration reply with public fields: a fingerprint string, a list of Certificate objects and a
 * RegistrationStatus.
 */
using System;
using System.Collections.Generic;
using calmeZo.Licensing.Common.Extensions;
using calmeZo.Licensing.Models.Schema;

namespace calmeZo.Licensing.Api.Models
{
    public class RegistrationResponseDto
    {
        public String                     Fingerprint;
        public List<Certificate>          CertificateBundle;
        public RegistrationStatus         Status;
    }
}
