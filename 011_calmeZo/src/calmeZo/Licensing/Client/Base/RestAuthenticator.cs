/*
 * Signs each outgoing RestSharp request once a certificate is assigned. It hashes the request
 * body, builds one message from the machine fingerprint, the UTC time, that hash and a fresh
 * request id, and adds three headers: the message itself, a password derived from it, and a
 * certificate signature over it.
 */
using System;
using System.Text;
using System.Security.Cryptography;
using RestSharp;
using RestSharp.Authenticators;
using calmeZo.Licensing.Common.Services;
using Serilog;
using calmeZo.Licensing.Models.Schema;
using calmeZo.Licensing.Models.Extensions;

namespace calmeZo.Licensing.Client.Base
{
    public class RestAuthenticator : IAuthenticator
    {
        private readonly ILogger _logger;

        public RestAuthenticator(ILogger logger)
        {
            _logger = logger;
        }

        public Certificate Authentication { get; set; }

        public void Authenticate(IRestClient client, IRestRequest request)
        {
            // With no certificate assigned, the request goes out with none of the three headers.
            if (Authentication is null)
            {
                return;
            }

            // An empty hash stands for a request without a body. The body value is cast to string,
            // so a body of any other type throws at the cast.
            var hash = string.Empty;
            if (request.Body?.Value != null)
            {
                var md5 = MD5.Create();
                try
                {
                    var hashData = md5.ComputeHash(Encoding.UTF8.GetBytes((string)request.Body.Value));
                    hash = Convert.ToBase64String(hashData);
                }
                finally
                {
                    md5?.Dispose();
                }
            }

            // The "N" format gives 32 hex digits without hyphens. A new id for each request keeps
            // two messages built in the same instant distinct.
            var requestId = Guid.NewGuid().ToString("N");
            var timestamp = DateTime.UtcNow;
            var sign = string.Format(SecureConstant.Format, MachineInformationService.Fingerprint, timestamp, hash, requestId);
            // All three headers come from this one sign string, so the password and the signature
            // match the message sent here.
            request.AddHeader(SecureConstant.HeaderAuthorization, sign);
            request.AddHeader(SecureConstant.HeaderAuth, MachineInformationService.CalculatePassword(sign));
            request.AddHeader(SecureConstant.Header, CertificateModule.Sign(Authentication, sign));
            _logger.Information($"SignatureMessage = {sign}");
        }
    }
}
