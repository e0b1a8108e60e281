using calmeZo.Licensing.Common.Base;
using calmeZo.Licensing.Common.Encryption;
using calmeZo.Licensing.Common.Extensions;
using calmeZo.Licensing.Common.Helpers;
using calmeZo.Licensing.Common.Models;
using calmeZo.Licensing.Common.Resources;
using calmeZo.Utilities.Logging;
using calmeZo.Utilities.Strings;
using Serilog;
using System;
using System.Linq;
using System.Security.Cryptography;
using System.Security.Cryptography.X509Certificates;
using System.Security.Principal;

namespace calmeZo.Licensing.Common.Services
{
    /// <summary>
    /// Provides methods to work with X.509 certificates. See: http://msdn.microsoft.com/en-us/library/system.security.cryptography.x509certificates.x509certificate.aspx.
    /// </summary>
    public static class X509CertificateService
    {
        static ILogger Logger() { return LogManager.GetLogger(typeof(X509CertificateService).FullName); }
        /// <summary>
        /// Creates a certificate from encoded data.
        /// </summary>
        /// <param name="cert">An encoded certificate in base64 or raw format.</param>
        /// <returns>An <see cref="X509Certificate2"/> object.</returns>
        public static X509Certificate2 CertificateFromString(string cert)
        {
            try
            {
                var result = new X509Certificate2();
                // Base64 input is decoded to bytes. Any other text is passed on as its ASCII
                // bytes, which suits PEM text.
                if (cert.IsBase64())
                {
                    Logger().Debug(CommonLogStrings.CertificateFromBase64String);
                    result.Import(Convert.FromBase64String(cert));
                }
                else
                {
                    Logger().Debug(CommonLogStrings.CertificateFromASCIIString);
                    result.Import(System.Text.Encoding.ASCII.GetBytes(cert));
                }

                return result;
            }
            catch (Exception ex)
            {
                // Any import failure is logged and turns into a null result. The byte-array
                // overloads throw instead.
                Logger().Error(String.Format(CommonLogStrings.CertificateFromStringError, cert, ex), cert, ex);
            }

            return null;
        }

        /// <summary>
        /// Creates a certificate from encoded data.
        /// </summary>
        /// <param name="cert">An encoded certificate in base64 or raw format.</param>
        /// <param name="password">The password to decrypt the certificate.</param>
        /// <returns>An <see cref="X509Certificate2"/> object.</returns>
        public static X509Certificate2 CertificateFromString(string cert, string password)
        {
            try
            {
                var result = new X509Certificate2();
                if (cert.IsBase64())
                {
                    Logger().Debug(CommonLogStrings.CertificateFromBase64String);
                    // Exportable lets the private key be written out again later as PFX by
                    // ExportCertificateWithPrivateKey.
                    result.Import(Convert.FromBase64String(cert), password, X509KeyStorageFlags.Exportable);
                }
                else
                {
                    Logger().Debug(CommonLogStrings.CertificateFromASCIIString);
                    result.Import(System.Text.Encoding.ASCII.GetBytes(cert), password, X509KeyStorageFlags.Exportable);
                }

                return result;
            }
            catch (Exception ex)
            {
                Logger().Error(CommonLogStrings.CertificateFromStringError, cert, ex);
            }

            return null;
        }

        /// <summary>
        /// Creates a certificate from an encoded array.
        /// </summary>
        /// <param name="cert">An encoded array</param>
        /// <returns>An <see cref="X509Certificate2"/> object.</returns>
        public static X509Certificate2 CertificateFromByteArray(byte[] cert)
        {
            var result = new X509Certificate2();
            result.Import(cert);
            return result;
        }

        /// <summary>
        /// Creates a certificate from an encoded array.
        /// </summary>
        /// <param name="cert">An encoded array</param>
        /// <param name="password">The password to decrypt the certificate.</param>
        /// <returns>An <see cref="X509Certificate2"/> object.</returns>
        public static X509Certificate2 CertificateFromByteArray(byte[] cert, string password)
        {
            var result = new X509Certificate2();
            // Exportable keeps the imported private key exportable to PFX. Unlike the string
            // overloads, import errors are thrown to the caller.
            result.Import(cert, password, X509KeyStorageFlags.Exportable);
            return result;
        }

        /// <summary>
        /// Check if Master Certificate is installed.
        /// </summary>
        /// <returns>Return true if Master Certificate is installed.</returns>
        public static bool IsMasterCertificateInstalled()
        {
            Logger().Information(CommonLogStrings.NotSupportedException);
            var certificate = new X509Certificate2();

            // The master certificate comes from embedded resources, so the check uses its
            // thumbprint and serial number, not its subject.
            certificate.Import(ResourcesService.GetMasterCertificate());

            return IsCertificateInstalled(certificate);
        }

        /// <summary>
        /// Check if a certificate is installed.
        /// </summary>
        /// <param name="certificate">Certificate.</param>
        /// <returns>Return true if the certificate is installed.</returns>
        public static bool IsCertificateInstalled(X509Certificate2 certificate)
        {
            // certificate must not be null, because its Subject is read before the store is
            // opened.
            Logger().Debug(CommonLogStrings.CertificateSubject + certificate.Subject);

            var location = GetStoreLocation();
            var store = new X509Store(StoreName.Root, location);

            store.Open(OpenFlags.ReadOnly);

            Logger().Information(CommonLogStrings.FetchStarted);
            // A certificate matches only when both its thumbprint and its serial number equal
            // those of the argument. A null value compares as an empty string.
            var certificates = store.Certificates
                .OfType<X509Certificate2>()
                .FirstOrDefault(c => (c.Thumbprint ?? string.Empty) == (certificate.Thumbprint ?? string.Empty) &&
                                     (c.SerialNumber ?? string.Empty) == (certificate.SerialNumber ?? string.Empty));

            if (certificates == null)
            {
                Logger().Information(CommonLogStrings.NotFoundCertificate);
                store.Close();

                Logger().Information(CommonLogStrings.Closed);
                return false;
            }

            Logger().Information(CommonLogStrings.FoundCertificate);
            store.Close();

            Logger().Information(CommonLogStrings.Closed);
            return true;
        }

        /// <summary>
        /// Check if a certificate is installed.
        /// </summary>
        /// <param name="certificateThumbprint">certificate Thumbprint</param>
        /// <returns>Return true if the certificate is installed.</returns>
        public static bool IsCertificateInstalled(string certificateThumbprint)
        {
            var location = GetStoreLocation();
            var store = new X509Store(StoreName.Root, location);

            store.Open(OpenFlags.ReadOnly);

            Logger().Information(CommonLogStrings.FetchStarted);
            var certificates = store.Certificates
                .OfType<X509Certificate2>()
                .FirstOrDefault(c => (c.Thumbprint ?? string.Empty) == (certificateThumbprint ?? string.Empty));

            if (certificates == null)
            {
                Logger().Information(CommonLogStrings.NotFoundCertificate);
                store.Close();

                Logger().Information(CommonLogStrings.Closed);
                return false;
            }

            Logger().Information(CommonLogStrings.FoundCertificate);
            store.Close();

            Logger().Information(CommonLogStrings.Closed);
            return true;
        }

        /// <summary>
        /// Installs calmeZo Management Master Certificate.
        /// </summary>
        /// <returns>The installed certificate.</returns>
        public static X509Certificate2 InstallMasterCertificate()
        {
            Logger().Information(CommonLogStrings.InstallMasterCertificate);
            var master = new X509Certificate2();

            master.Import(ResourcesService.GetMasterCertificate());
            // master is replaced by the instance that InstallCertificate returns, which is the
            // store's copy when the certificate was already installed.
            master = InstallCertificate(master);
            Logger().Information(CommonLogStrings.MasterCertificateInstalled);

            return master;
        }

        /// <summary>
        /// Installs a certificate to the Windows Certificate store.
        /// </summary>
        /// <param name="certificateFile">Certificate File.</param>
        /// <returns>The installed certificate.</returns>
        public static X509Certificate2 InstallCertificate(string certificateFile)
        {
            // The file is loaded without a password, and the call's return value is ignored. The
            // caller gets the instance built from the file, not a store copy.
            var certificate = new X509Certificate2(certificateFile);
            InstallCertificate(certificate);

            return certificate;
        }

        /// <summary>
        /// Installs a certificate to the Windows Certificate store.
        /// </summary>
        /// <param name="x509Certificate">An <see cref="X509Certificate2"/> object.</param>
        /// <returns>The installed certificate.</returns>
        public static X509Certificate2 InstallCertificate(X509Certificate2 x509Certificate)
        {
            var certificate = x509Certificate;
            Logger().Information(CommonLogStrings.CertificateIsTemporary);

            Logger().Debug(CommonLogStrings.CertificateSubject + certificate.Subject);

            var location = GetStoreLocation();
            var store = new X509Store(StoreName.Root, location);

            store.Open(OpenFlags.ReadWrite);

            Logger().Information(CommonLogStrings.FetchStarted);
            // The store is opened read-write before the duplicate check, so the check and the Add
            // use the same open store.
            var existingCertificate = store.Certificates
                .OfType<X509Certificate2>()
                .FirstOrDefault(c => (c.Thumbprint ?? string.Empty) == (certificate.Thumbprint ?? string.Empty) &&
                                     (c.SerialNumber ?? string.Empty) == (certificate.SerialNumber ?? string.Empty));

            // When an equal certificate (same thumbprint and serial) is already present, nothing
            // is added. The store's own instance is returned instead of the argument.
            if (existingCertificate != null)
            {
                Logger().Information(CommonLogStrings.CertificateAlreadyInstalled);
                store.Close();
                Logger().Information(CommonLogStrings.Closed);

                return existingCertificate;
            }

            Logger().Information(CommonLogStrings.CertificateNotFound);

            try
            {
                // Only a CryptographicException from Add is caught. In that case the argument is
                // still returned, so the caller cannot tell from the result whether it was stored.
                store.Add(certificate);
            }
            catch (CryptographicException ex)
            {
                Logger().Error(CommonLogStrings.AddCertificateError, ex);
                store.Close();

                Logger().Information(CommonLogStrings.Closed);
                return certificate;
            }

            Logger().Information(CommonLogStrings.AddCertificateSuccessful);
            store.Close();

            Logger().Information(CommonLogStrings.Closed);

            return certificate;
        }

        /// <summary>
        /// Uninstalls a certificate from the Windows Certificate store
        /// </summary>
        /// <param name="x509Certificate">An <see cref="X509Certificate2"/> object.</param>
        /// <returns>True if sucessful, otherwise false.</returns>
        public static bool UninstallCertificate(X509Certificate2 x509Certificate)
        {
            Logger().Information(CommonLogStrings.CertificateIsNull);

            Logger().Debug(CommonLogStrings.CertificateSubject + x509Certificate.Subject);

            var location = GetStoreLocation();
            var store = new X509Store(StoreName.Root, location);

            store.Open(OpenFlags.ReadWrite);

            Logger().Information(CommonLogStrings.FetchStarted);
            var certificate = store.Certificates
                .OfType<X509Certificate2>()
                .FirstOrDefault(c => (c.Thumbprint ?? string.Empty) == (x509Certificate.Thumbprint ?? string.Empty) &&
                                     (c.SerialNumber ?? string.Empty) == (x509Certificate.SerialNumber ?? string.Empty));

            // Removal uses the store's matching instance, found by thumbprint and serial number,
            // rather than the argument itself.
            if (certificate == null)
            {
                Logger().Information(CommonLogStrings.NotFoundCertificate);
                store.Close();

                Logger().Information(CommonLogStrings.Closed);
                return false;
            }

            Logger().Information(CommonLogStrings.FoundCertificate);
            store.Remove(certificate);

            Logger().Information(CommonLogStrings.RemoveCertificateSuccessful);
            store.Close();

            Logger().Information(CommonLogStrings.Closed);

            return true;
        }

        /// <summary>
        /// Removes the SSL certificate from the Root store if one exists.
        /// </summary>
        public static void RemoveSslCertificate()
        {
            Logger().Information(CommonLogStrings.SSLCertificateRemovalStarted);
            // Only the first SSL-type certificate found is removed, so running this again removes
            // the next one if there are more.
            X509Certificate2 certificate = GetCertificateFromStoreByCertificateType(CertificateType.Ssl);

            if (certificate == null)
            {
                Logger().Information(CommonLogStrings.SSLCertificateNotFound);
                return;
            }

            UninstallCertificate(certificate);
        }

        /// <summary>
        /// Removes all calmeZo Licensing Management Server certificates from the Root store.
        /// </summary>
        public static void RemoveAllCertificates()
        {
            Logger().Information(CommonLogStrings.AllRemovalStarted);

            var location = GetStoreLocation();
            var store = new X509Store(StoreName.Root, location);

            store.Open(OpenFlags.ReadWrite);

            Logger().Information(CommonLogStrings.FetchStarted);
            // Only certificates that carry readable certificate information are selected. The list
            // is copied with ToList so that removing entries does not change the collection being
            // looped over.
            var certificates = store.Certificates
                .OfType<X509Certificate2>()
                .Where(c => c.GetCertificateInformation() != null)
                .ToList();

            Logger().Information(String.Format(CommonLogStrings.FoundCertificateToRemove, certificates.Count));

            foreach (var certificate in certificates)
            {
                Logger().Information(CommonLogStrings.CertificateRemovalCompleted + certificate.Thumbprint + CommonLogStrings.SingleQuote);
                store.Remove(certificate);
            }

            Logger().Information(CommonLogStrings.AllRemovalSuccessful);
            store.Close();

            Logger().Information(CommonLogStrings.Closed);
        }

        /// <summary>
        /// Gets a certificate from store using the Client name for validation.
        /// </summary>
        /// <param name="clientName">Client name parameter not validated.</param>
        /// <returns>Certificate found or null.</returns>
        public static X509Certificate2 GetCertificateFromStoreByClientName(string clientName)
        {
            Logger().Information(CommonLogStrings.FetchStarted);
            Logger().Debug(CommonLogStrings.CheckingCertificateStoreClientName + clientName);

            var location = GetStoreLocation();
            var store = new X509Store(StoreName.Root, location);

            store.Open(OpenFlags.ReadOnly);

            Logger().Information(CommonLogStrings.FetchStarted);
            var certificate = store.Certificates
                .OfType<X509Certificate2>()
                .FirstOrDefault(c => c.Subject.EndsWith(clientName));

            if (certificate == null)
            {
                Logger().Information(CommonLogStrings.NotFoundCertificate);
                store.Close();
            }
            else
            {
                Logger().Information(CommonLogStrings.FoundCertificate);
                store.Close();
            }

            Logger().Information(CommonLogStrings.Closed);

            return certificate;
        }

        /// <summary>
        /// Gets a certificate from the Windows Certificate store.
        /// </summary>
        /// <param name="certificateThumbprint">Thumbprint parameter not validated.</param>
        /// <returns>The <see cref="X509Certificate2"/> object.</returns>
        public static X509Certificate2 GetCertificateFromStoreByThumbprint(string certificateThumbprint)
        {
            Logger().Information(CommonLogStrings.FetchStarted);
            Logger().Debug(CommonLogStrings.CheckingCertificateStoreThumbprint + certificateThumbprint);

            var location = GetStoreLocation();
            var store = new X509Store(StoreName.Root, location);

            store.Open(OpenFlags.ReadOnly);

            Logger().Information(CommonLogStrings.FetchStarted);
            var certificate = store.Certificates
                .OfType<X509Certificate2>()
                .FirstOrDefault(c => string.Equals(c.Thumbprint, certificateThumbprint, System.StringComparison.InvariantCultureIgnoreCase));

            if (certificate == null)
            {
                Logger().Information(CommonLogStrings.NotFoundCertificate);
                store.Close();
            }
            else
            {
                Logger().Information(CommonLogStrings.FoundCertificate);
                store.Close();
            }

            Logger().Information(CommonLogStrings.Closed);

            return certificate;
        }

        /// <summary>
        /// Gets a certificate from the Trusted Root Certification Authorities of the Windows Certificate store by certificate type.
        /// </summary>
        /// <param name="certificateType"><see cref="CertificateType"/></param>
        /// <returns>The <see cref="X509Certificate2"/> object.</returns>
        public static X509Certificate2 GetCertificateFromStoreByCertificateType(CertificateType certificateType)
        {
            Logger().Information(CommonLogStrings.FetchStarted);
            Logger().Debug(String.Format(CommonLogStrings.CheckingCertificateStoreType, certificateType));

            var location = GetStoreLocation();
            var store = new X509Store(StoreName.Root, location);

            store.Open(OpenFlags.ReadOnly);

            Logger().Information(CommonLogStrings.FetchStarted);
            var certificate = store.Certificates
                .OfType<X509Certificate2>()
                .FirstOrDefault(c => c.GetCertificateInformation()?.Type == certificateType);

            if (certificate == null)
            {
                Logger().Information(CommonLogStrings.NotFoundCertificate);
                store.Close();
            }
            else
            {
                Logger().Information(CommonLogStrings.FoundCertificate);
                store.Close();
            }

            Logger().Information(CommonLogStrings.Closed);

            return certificate;
        }

        /// <summary>
        /// Generates a self signed SSL certificate using <see cref="ISettings.LicensingUrl"/>. Self signed SSL can only be used for the initial bootstrapping.
        /// </summary>
        /// <returns>The generated <see cref="X509Certificate2"/> object.</returns>
        public static X509Certificate2 GenerateSelfSignedSslCertificate() =>
            GenerateSelfSignedCertificate(new CertificateOptions
            {
                ClientName = Settings.Instance.LicensingUrl,
                NotAfter = (DateTimeOffset)DateTime.Now.AddYears(10).Date
            },
            new CertificateInformation
            {
                Id = Guid.NewGuid(),
                Type = CertificateType.Ssl,
                Fingerprint = MachineInformationService.Fingerprint,
                ServerUrls = Settings.Instance.LicensingUrl
            },
            true);

        /// <summary>
        /// Creates a new activation id based SSL certificate based on the passed in activation.
        /// The generated SSL certificate can be used with the <see cref="ResourcesService.GetLicensingSslCertificateListener(int, X509Certificate2)"/> for example.
        /// </summary>
        /// <param name="activation">An activation certificate.</param>
        /// <returns>The generated <see cref="X509Certificate2"/></returns>
        public static X509Certificate2 GenerateActivationSslCertificate(X509Certificate2 activation)
        {
            if (activation is null)
            {
                Logger().Information(CommonLogStrings.ActivationCertificateIsNull);
                return null;
            }

            // The validity period is copied from the activation certificate, so the SSL
            // certificate expires together with it.
            var options = new CertificateOptions
            {
                ClientName = Settings.Instance.LicensingUrl,
                NotBefore = (DateTimeOffset)activation.NotBefore,
                NotAfter = (DateTimeOffset)activation.NotAfter,
                IsCertificateAuthority = false
            };

            // The activation certificate must carry readable certificate information, because its
            // fields are overwritten here without a null check.
            var certificateInformation = activation.GetCertificateInformation();
            certificateInformation.SigningCertificate = certificateInformation.Id; // We store a reference to the signing cert, to be able to handle cert revocations and renewal via activation
            certificateInformation.Id = Guid.NewGuid(); // We want a new certificate with a new Id
            certificateInformation.Ancestor = Guid.Empty; // Don't copy down the trial Id or it cannot revoke
            certificateInformation.Type = CertificateType.Ssl;
            certificateInformation.ServerUrls = Settings.Instance.LicensingUrl;

            // The key is disposed when this block ends. Its private part is copied into a
            // persisted CSP container below before that, so the returned certificate keeps a
            // usable private key.
            using (RSA key = RSA.Create(options.KeySize))
            {
                var distinguishedName = GetDistinguishedName(certificateInformation, options);

                // The serial number is the whole seconds from local 1970-01-01 to now, as the 8
                // bytes BitConverter gives (little-endian on Windows). For example, 1,700,000,000
                // seconds becomes those 8 bytes. Two certificates made within the same second get
                // the same serial number.
                var secondsSince1970 = DateTime.Now - new DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Local);
                long ticks = Convert.ToInt64(secondsSince1970.TotalSeconds);
                var sn = BitConverter.GetBytes(ticks);

                var request = new CertificateRequest(distinguishedName, key, options.HashAlgorithm, RSASignaturePadding.Pkcs1);
                // Basic constraints are marked critical, so verifiers that do not understand them
                // must reject the certificate.
                request.CertificateExtensions.Add(new X509BasicConstraintsExtension(options.IsCertificateAuthority, options.HasPathLengthConstraint, options.PathLengthConstraint, true));
                request.CertificateExtensions.Add(new X509SubjectKeyIdentifierExtension(request.PublicKey, false));

                var sanBuilder = new SubjectAlternativeNameBuilder();
                // The LicensingUrl is added as a DNS name without the empty check used in
                // GenerateSelfSignedCertificate.
                sanBuilder.AddDnsName(Settings.Instance.LicensingUrl);
                request.CertificateExtensions.Add(sanBuilder.Build(false));

                request.CertificateExtensions.Add(new X509KeyUsageExtension(
                            X509KeyUsageFlags.KeyCertSign |
                            X509KeyUsageFlags.KeyEncipherment |
                            X509KeyUsageFlags.NonRepudiation |
                            X509KeyUsageFlags.DigitalSignature, true));

                if (options.NotBefore.Date == activation.NotBefore.Date) // We only use the same NotBefore in the scenario when generating based on an Activation
                    options.NotBefore = (DateTimeOffset)activation.NotBefore;
                if (options.NotAfter.Date == activation.NotAfter.Date) // We only use the same NotAfter in the scenario when generating based on an Activation
                    options.NotAfter = (DateTimeOffset)activation.NotAfter;

                // CertificateRequest.Create with an issuer certificate returns a certificate
                // without a private key. The activation certificate must hold its own private key
                // to sign.
                var certificate = request.Create(activation, options.NotBefore, options.NotAfter, sn);

                // Each certificate gets its own key container under a new upper-case GUID name, so
                // keys from separate calls never share or overwrite a container.
                var cspParams = new CspParameters
                {
                    ProviderType = 1,
                    Flags = CspProviderFlags.NoFlags,
                    KeyContainerName = Guid.NewGuid().ToString().ToUpperInvariant()
                };

                // The RSA key is moved into an RSACryptoServiceProvider through its XML form
                // because the .NET Framework PrivateKey setter works with CSP-backed keys.
                // PersistKeyInCsp keeps the container after this object is collected.
                var rsa = new RSACryptoServiceProvider(cspParams);
                rsa.FromXmlString(key.ToXmlString(true));
                rsa.PersistKeyInCsp = true;

                certificate.PrivateKey = rsa;
                Logger().Information(CommonLogStrings.LicenseCreatedWithPrivateKey);

                return certificate;
            }
        }

        /// <summary>
        /// This method generates a self-signed certificate.
        /// </summary>
        /// <param name="options">The <see cref="CertificateOptions"/>.</param>
        /// <param name="certificateInformation">The <see cref="CertificateInformation"/>.</param>
        /// <param name="includePrivateKey">Include the private key in the estified certificate.</param>
        /// <returns>An <see cref="X509Certificate2"/> object.</returns>
        public static X509Certificate2 GenerateSelfSignedCertificate(CertificateOptions options, CertificateInformation certificateInformation, bool includePrivateKey = false)
        {
            Logger().Information(CommonLogStrings.IdentifiedAuthority);

            var distinguishedName = GetDistinguishedName(certificateInformation, options);

            using (RSA key = RSA.Create(options.KeySize))
            {
                var request = new CertificateRequest(distinguishedName, key, HashAlgorithmName.SHA256, RSASignaturePadding.Pkcs1);
                request.CertificateExtensions.Add(new X509BasicConstraintsExtension(options.IsCertificateAuthority, options.HasPathLengthConstraint, options.PathLengthConstraint, true));
                request.CertificateExtensions.Add(new X509SubjectKeyIdentifierExtension(request.PublicKey, false));

                // A subject alternative name is added only when LicensingUrl is set. Otherwise the
                // certificate has no DNS name.
                if (!String.IsNullOrEmpty(Settings.Instance.LicensingUrl))
                {
                    var sanBuilder = new SubjectAlternativeNameBuilder();
                    sanBuilder.AddDnsName(Settings.Instance.LicensingUrl);
                    request.CertificateExtensions.Add(sanBuilder.Build(false));
                }

                request.CertificateExtensions.Add(new X509KeyUsageExtension(
                            X509KeyUsageFlags.KeyCertSign |
                            X509KeyUsageFlags.KeyEncipherment |
                            X509KeyUsageFlags.NonRepudiation |
                            X509KeyUsageFlags.DigitalSignature, true));

                var x509Certificate = request.CreateSelfSigned(options.NotBefore, options.NotAfter);

                if (includePrivateKey)
                {
                    // The same CSP copy is made as in the signed paths. Without includePrivateKey
                    // the certificate has no private key once the RSA key is disposed.
                    var cspParams = new CspParameters
                    {
                        ProviderType = 1,
                        Flags = CspProviderFlags.NoFlags,
                        KeyContainerName = Guid.NewGuid().ToString().ToUpperInvariant()
                    };

                    RSACryptoServiceProvider rsa;
                    rsa = new RSACryptoServiceProvider(cspParams);
                    rsa.FromXmlString(key.ToXmlString(true));
                    rsa.PersistKeyInCsp = true;
                    x509Certificate.PrivateKey = rsa;
                }

                Logger().Information(CommonLogStrings.SelfSignedCertificateGenerated);

                return x509Certificate;
            }
        }

        /// <summary>
        /// Generates a signed X509 certificate.
        /// </summary>
        /// <param name="signingCertificate">Must have a private key.</param>
        /// <param name="options">The <see cref="CertificateOptions"/>.</param>
        /// <param name="certificateInformation">The <see cref="CertificateInformation"/>.</param>
        /// <returns>An <see cref="X509Certificate2"/> object.  </returns>
        public static X509Certificate2 GenerateSignedCertificateFromCustomCertificate(X509Certificate2 signingCertificate, CertificateOptions options, CertificateInformation certificateInformation)
        {
            using (RSA key = RSA.Create(options.KeySize))
            {
                var distinguishedName = GetDistinguishedName(certificateInformation, options);
                var secondsSince1970 = DateTime.Now - new DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Local);
                long ticks = Convert.ToInt64(secondsSince1970.TotalSeconds);
                var sn = BitConverter.GetBytes(ticks);

                var request = new CertificateRequest(distinguishedName, key, options.HashAlgorithm, RSASignaturePadding.Pkcs1);
                request.CertificateExtensions.Add(new X509BasicConstraintsExtension(options.IsCertificateAuthority, options.HasPathLengthConstraint, options.PathLengthConstraint, true));
                request.CertificateExtensions.Add(new X509SubjectKeyIdentifierExtension(request.PublicKey, false));

                // Only a certificate authority gets KeyCertSign. Leaf certificates can encipher
                // keys and sign but cannot issue certificates.
                X509KeyUsageExtension keyUsageExtension = options.IsCertificateAuthority
                    ? new X509KeyUsageExtension(
                         X509KeyUsageFlags.KeyCertSign |
                         X509KeyUsageFlags.KeyEncipherment |
                         X509KeyUsageFlags.DigitalSignature, true)
                    : new X509KeyUsageExtension(
                         X509KeyUsageFlags.KeyEncipherment |
                         X509KeyUsageFlags.DigitalSignature, true);

                request.CertificateExtensions.Add(keyUsageExtension);

                if (options.NotBefore.Date == signingCertificate.NotBefore.Date) // We only use the same NotBefore in the scenario when generating based on an Activation
                    options.NotBefore = signingCertificate.NotBefore;
                if (options.NotAfter.Date == signingCertificate.NotAfter.Date) // We only use the same NotAfter in the scenario when generating based on an Activation
                    options.NotAfter = signingCertificate.NotAfter;

                // signingCertificate must have a private key, and the requested period must fit
                // inside its own validity. Otherwise Create throws.
                var certificate = request.Create(signingCertificate, options.NotBefore, options.NotAfter, sn);

                // Same CSP container copy as in GenerateActivationSslCertificate. Without it the
                // returned certificate would carry only the public key.
                var cspParams = new CspParameters
                {
                    ProviderType = 1,
                    Flags = CspProviderFlags.NoFlags,
                    KeyContainerName = Guid.NewGuid().ToString().ToUpperInvariant()
                };

                var rsa = new RSACryptoServiceProvider(cspParams);
                rsa.FromXmlString(key.ToXmlString(true));
                rsa.PersistKeyInCsp = true;
                certificate.PrivateKey = rsa;
                Logger().Information(CommonLogStrings.LicenseCreatedWithPrivateKey);

                return certificate;
            }
        }

        /// <summary>
        /// Extracts the ID and Type of an calmeZo Licensing Management Server certificate.
        /// </summary>
        /// <param name="certificate">Must not be null.</param>
        /// <returns><see cref="CertificateInformation"/> object.</returns>
        public static CertificateInformation ExtractCertificateInformation(X509Certificate2 certificate)
        {
            var match = System.Text.RegularExpressions.Regex.Match(certificate.Subject, $":([A-Fa-f0-9]+)={CommonConstants.ApplicationName}", System.Text.RegularExpressions.RegexOptions.Singleline);
            if (match.Success)
            {
                var certificateInformation = match.Groups[2].Value.FromBase64ToCertificateInformation();
                return certificateInformation;
            }

            return null;
        }

        /// <summary>
        /// Checks if a certificate is valid.
        /// </summary>
        /// <param name="cert">X509Certificate2.</param>
        /// <returns>Returns true if the certificate is valid.</returns>
        public static bool ValidateCertificateChain(X509Certificate2 cert)
        {
            Logger().Information(CommonLogStrings.ValidateCertificateChain);

            var masterCertificate = new X509Certificate2();
            masterCertificate.Import(ResourcesService.GetMasterCertificate());
            // The master certificate is installed into the Root store before anything else, even
            // when cert is null. This lets X509Chain.Build reach a trusted root.
            InstallCertificate(masterCertificate);

            if (cert == null)
                return false;

            bool isInChain = false;
            bool isValid;

            using (X509Chain x509Chain = new X509Chain())
            {
                // Revocation is not checked, so the chain can build without network access to CRL
                // or OCSP endpoints.
                x509Chain.ChainPolicy.RevocationMode = X509RevocationMode.NoCheck;
                // Build returns false for an untrusted, expired or broken chain. The chain
                // elements are still filled in and scanned below.
                isValid = x509Chain.Build(cert);

                var enumerator = x509Chain.ChainElements.GetEnumerator();

                while (enumerator.MoveNext())
                {
                    var current = enumerator.Current;
                    // An element counts as the master only when both its serial number and its
                    // thumbprint match. Null values compare as empty strings.
                    isInChain = (current.Certificate.SerialNumber ?? string.Empty) == (masterCertificate.SerialNumber ?? string.Empty) &&
                                (current.Certificate.Thumbprint ?? string.Empty) == (masterCertificate.Thumbprint ?? string.Empty);

                    if (isInChain)
                        break;
                }
            }

            Logger().Information(CommonLogStrings.CertificateValidated + (isInChain && isValid ? CommonLogStrings.True : CommonLogStrings.False) + CommonLogStrings.SingleQuote);

            // Both conditions must hold: a chain that builds validly but does not pass through the
            // master returns false.
            return isInChain && isValid;
        }

        /// <summary>
        /// Exports a certificate in base64 format.
        /// </summary>
        /// <param name="x509Certificate">An <see cref="X509Certificate2"/> object.</param>
        /// <returns>A certificate encoded in Base64.</returns>
        public static string ExportCertificate(X509Certificate2 x509Certificate)
        {
            Logger().Information(String.Format(CommonLogStrings.Export, CommonLogStrings.PublicCertificate, X509ContentType.Cert));

            // Only the public certificate is exported, never the private key. The result is DER
            // encoded as Base64.
            return Convert.ToBase64String(x509Certificate.Export(X509ContentType.Cert));
        }

        /// <summary>
        /// Exports the public and private keys of a certificate into a PKCS#12 array.
        /// </summary>
        /// <param name="x509Certificate2">An <see cref="X509Certificate2"/> object.</param>
        /// <param name="password">This password is used to protect the private key of the certificate.</param>
        /// <returns>A PKCS#12 encoded certificate, or null if the certificate has no private key.</returns>
        public static byte[] ExportCertificateWithPrivateKey(X509Certificate2 x509Certificate2, string password = "")
        {
            // A certificate without a private key gives null instead of throwing.
            if (!x509Certificate2.HasPrivateKey)
            {
                Logger().Debug(ErrorStrings.CertificateWithoutPrivateKeyError);
                return null;
            }

            Logger().Information(String.Format(CommonLogStrings.ExportPrivateKeyCertificate, X509ContentType.Pfx));

            // An empty password still produces a PFX. It is protected with an empty password.
            return x509Certificate2.Export(X509ContentType.Pfx, password);
        }

        /// <summary>
        /// Exports the public and private keys of a certificate into a PKCS#12 in Base64 format.
        /// </summary>
        /// <param name="x509Certificate2">An <see cref="X509Certificate2"/> object.</param>
        /// <param name="password">This password is used to protect the private key of the certificate.</param>
        /// <returns>Certificate with a private key encoded in Base64.</returns>
        public static string ExportCertificateWithPrivateKeyToString(X509Certificate2 x509Certificate2, string password = "")
        {
            return Convert.ToBase64String(ExportCertificateWithPrivateKey(x509Certificate2, password));
        }

        /// <summary>
        /// Every store method calls this again, so the store is chosen per call from the current
        /// Windows identity.
        /// </summary>
        static StoreLocation GetStoreLocation()
        {
            StoreLocation location;

            // Elevated processes use the LocalMachine Root store and others use the CurrentUser
            // Root store. A certificate installed while elevated is therefore not found by an
            // unelevated run, and the reverse is also true.
            if (new WindowsPrincipal(WindowsIdentity.GetCurrent()).IsInRole(WindowsBuiltInRole.Administrator))
            {
                Logger().Information(CommonLogStrings.ChoosingLocalMachine);
                location = StoreLocation.LocalMachine;
            }
            else
            {
                Logger().Information(CommonLogStrings.ChoosingCurrentUser);
                location = StoreLocation.CurrentUser;
            }

            return location;
        }

        /// <summary>
        /// The subject is built as the prefix, then the Base64 of the certificate information, then
        /// ",CN=, OU=, O=" and the client name. For a client name "lic.example.com" it ends in ",
        /// O=lic.example.com". CN and OU are always empty.
        /// </summary>
        static string GetDistinguishedName(CertificateInformation certificateInformation, CertificateOptions options) =>
            $"{CommonConstants.ClientNamePrefix}" +
            $"{CertificateInformationModule.ToBase64(certificateInformation)}" +
            $",CN=" +
            $", OU=" +
            $", O={options.ClientName}";
    }
}
