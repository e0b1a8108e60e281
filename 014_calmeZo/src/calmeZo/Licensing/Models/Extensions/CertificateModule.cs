#nullable enable
using System;
using System.Security.Cryptography;
using System.Security.Cryptography.X509Certificates;
using System.Text;
using calmeZo.Licensing.Common.Extensions;
using calmeZo.Licensing.Common.Models;
using calmeZo.Licensing.Common.Resources;
using calmeZo.Licensing.Common.Services;
using calmeZo.Licensing.Models.Schema;
using calmeZo.Utilities.Extensions;
using calmeZo.Utilities.Logging;
using Serilog;

namespace calmeZo.Licensing.Models.Extensions;

///<summary>
/// Extension methods for certificate.
///</summary>
public static class CertificateModule
{
    /// <summary>
    /// Created on first use of Logger and then reused for every later call.
    /// </summary>
    private static ILogger? _logger;

    ///<summary>
    /// Logger for certificate module.
    ///</summary>
    private static ILogger Logger => _logger ??= LogManager.GetLogger("calmeZo.Licensing.Models.Extensions.CertificateModule");

    ///<summary>
    /// Signs the provided payload using the certificate's private key.
    ///</summary>
    ///<param name="certificate">
    /// The certificate containing the private key.
    ///</param>
    ///<param name="payload">
    /// The payload to be signed.
    ///</param>
    ///<returns>
    /// The signature as a base64 string.
    ///</returns>
    ///<remarks>
    /// The payload is hashed with SHA-256; the hash is then signed using SHA-512 and PKCS#1 padding.
    ///</remarks>
    ///<exception cref="CryptographicException">
    /// Thrown when there is an issue with the cryptographic operations.
    ///</exception>
    public static string Sign(this Certificate certificate, string payload)
    {
        // A certificate without a private key gives an empty string instead of a signature, so
        // callers must treat an empty result as "not signed".
        if (!certificate.GetX509Certificate2()!.HasPrivateKey)
        {
            return string.Empty;
        }

        // UTF-8 bytes of the payload are hashed, so ValidateSignature must encode the same text
        // the same way for the check to match.
        byte[] payloadBytes = Encoding.UTF8.GetBytes(payload);
        byte[] bytes;
        using (var sha256 = SHA256.Create())
        {
            // Only this 32-byte SHA-256 digest is passed on, not the payload itself.
            bytes = sha256.ComputeHash(payloadBytes);
        }

        // SignData hashes its input again with SHA-512, so the signature covers the SHA-512 of the
        // SHA-256 digest. ValidateSignature repeats exactly these steps, and changing either hash
        // or the padding here without changing it there makes every check fail.
        var signedBytes = certificate.GetX509Certificate2()!.GetRSAPrivateKey()!.SignData(
            bytes, HashAlgorithmName.SHA512, RSASignaturePadding.Pkcs1);

        // Base64 keeps the signature as plain text, and ValidateSignature decodes it with
        // Convert.FromBase64String.
        return Convert.ToBase64String(signedBytes);
    }

    ///<summary>
    /// Validates the signature of a payload using a certificate.
    ///</summary>
    ///<param name="certificate">The certificate used for signature validation.</param>
    ///<param name="payload">The payload to be validated.</param>
    ///<param name="signature">The signature to be verified.</param>
    ///<returns>True if the signature is valid; otherwise, false.</returns>
    public static bool ValidateSignature(this Certificate certificate, string payload, string signature)
    {
        var payloadBytes = Encoding.UTF8.GetBytes(payload);
        byte[] bytes;
        using (var sha256 = SHA256.Create())
        {
            // Same digest as in Sign: the SHA-256 of the UTF-8 payload, then verified as SHA-512
            // with PKCS#1 below.
            bytes = sha256.ComputeHash(payloadBytes);
        }

        // Only the public key is needed here, so a certificate loaded without its private part can
        // still verify.
        return certificate.GetX509Certificate2()!.GetRSAPublicKey()!.VerifyData(
            bytes,
            Convert.FromBase64String(signature),
            HashAlgorithmName.SHA512,
            RSASignaturePadding.Pkcs1);
    }

    ///<summary>
    /// Retrieves the X509Certificate2 object associated with the specified Certificate.
    ///</summary>
    ///<param name="certificate">The Certificate object for which to retrieve the X509Certificate2 object.</param>
    ///<returns>The X509Certificate2 object associated with the specified Certificate.</returns>
    ///<remarks>
    /// If the private certificate cannot be loaded, the public certificate is used instead.
    ///</remarks>
    public static X509Certificate2? GetX509Certificate2(this Certificate? certificate)
    {
        Logger.Debug(ErrorStrings.InitialisingCertificate);

        // The whole certificate, private part included, is written with the Sensitive log type.
        Logger.Debug("Certificate: {Certificate}", LogType.Sensitive, certificate);
        if (certificate == null)
        {
            return null;
        }

        // The public certificate is required even when a private certificate is present, because
        // it is the fallback below.
        if (string.IsNullOrEmpty(certificate.PublicCertificate))
        {
            return null;
        }

        X509Certificate2? result;
        try
        {
            // The private certificate is preferred so that the result can carry a private key for
            // signing. It is loaded with an empty password.
            result = string.IsNullOrEmpty(certificate.PrivateCertificate)
                ? X509CertificateService.CertificateFromString(certificate.PublicCertificate)
                : X509CertificateService.CertificateFromString(certificate.PrivateCertificate, string.Empty);
        }
        catch (Exception)
        {
            // Any failure to load the private certificate drops back to the public one, so the
            // result may have no private key. A failure here is not caught.
            result = X509CertificateService.CertificateFromString(certificate.PublicCertificate);
        }

        return result;
    }

    ///<summary>
    /// Whether the certificate carries its private key (the member was not among the sources).
    ///</summary>
    public static bool HasPrivateKey(this Certificate certificate)
    {
        return GetX509Certificate2(certificate)?.HasPrivateKey == true;
    }

    ///<summary>
    /// Checks if the given Certificate object is currently valid.
    ///</summary>
    ///<param name="certificate">The Certificate object to check.</param>
    ///<returns>True if the Certificate is currently valid, false otherwise.</returns>
    ///<remarks>
    /// This method uses the X509Certificate2 object obtained from the given Certificate to determine its validity.
    ///</remarks>
    public static bool CurrentlyValidCertificate(this Certificate certificate)
    {
        // GetX509Certificate2 can return null, so the X509Certificate2 overload receives null for
        // a certificate with no public certificate.
        return GetX509Certificate2(certificate).CurrentlyValidCertificate();
    }

    ///<summary>
    /// Retrieves information about a certificate.
    ///</summary>
    ///<param name="certificate">The certificate to retrieve information for.</param>
    ///<returns>
    /// Returns the certificate information extracted from the public certificate;
    /// otherwise, returns null.
    ///</returns>
    public static CertificateInformation? GetCertificateInformation(this Certificate? certificate)
    {
        if (certificate == null)
        {
            return null;
        }

        if (string.IsNullOrEmpty(certificate.PublicCertificate))
        {
            return null;
        }

        // Only the public certificate is read. The private certificate plays no part in the
        // information returned.
        var x509Certificate2 = X509CertificateService.CertificateFromString(certificate.PublicCertificate);
        return X509CertificateService.ExtractCertificateInformation(x509Certificate2);
    }

    ///<summary>
    /// Validates the certificate chain for a given certificate.
    ///</summary>
    ///<param name="certificate">The certificate to validate.</param>
    ///<returns>True if the certificate chain is valid, false otherwise.</returns>
    ///<remarks>
    /// This method checks the validity of the certificate chain for the specified certificate.
    /// If the chain is not valid, an information message is logged and false is returned.
    ///</remarks>
    public static bool ValidateCertificateChain(this Certificate certificate)
    {
        bool result;

        // The chain is built from the private certificate when one loads, otherwise from the
        // public one.
        result = X509CertificateService.ValidateCertificateChain(GetX509Certificate2(certificate));

        // ReSharper disable once InvertIf
        if (!result)
        {
            // An invalid chain is logged at information level with the certificate type, and no
            // exception is thrown.
            Logger.Information(string.Format(ErrorStrings.InvalidCertificateFileWithCertificateType,
                certificate.Type.GetDescription()));
        }

        return result;
    }

    ///<summary>
    /// Installs a certificate
    ///</summary>
    ///<param name="certificate">The certificate to install.</param>
    public static void InstallCertificate(this Certificate certificate)
    {
        // The private certificate, when present, is installed in place of the public one. It is
        // loaded without a password argument, unlike in GetX509Certificate2, and nothing here
        // falls back to the public certificate if loading fails.
        var compositeCertificate = string.IsNullOrEmpty(certificate.PrivateCertificate)
            ? certificate.PublicCertificate
            : certificate.PrivateCertificate;
        var x509Certificate2 = X509CertificateService.CertificateFromString(compositeCertificate);

        X509CertificateService.InstallCertificate(x509Certificate2);
    }
}
