/*
 * Constant log texts for the certificate service. They cover opening and closing the store,
 * lookups by client name, thumbprint or type, and installs, exports and removals. Some are whole
 * sentences. Others are prefixes or fragments to be joined with a value. A few are format strings
 * with numbered slots that must be filled with as many arguments.
 */
namespace calmeZo.Licensing.Common.Resources
{
    /// <summary>
    /// The log messages of the certificate service (the class was not among the sources).
    /// </summary>
    internal static class CommonLogStrings
    {
        public const string ActivationCertificateIsNull = "The activation certificate is null";
        public const string AddCertificateError = "Error adding the certificate to the store";
        public const string AddCertificateSuccessful = "Certificate added to the store";
        public const string AllRemovalStarted = "Removing all certificates";
        public const string AllRemovalSuccessful = "All certificates removed";
        public const string CertificateAlreadyInstalled = "The certificate is already installed";
        public const string CertificateFromASCIIString = "Certificate read from ASCII text";
        public const string CertificateFromBase64String = "Certificate read from Base64 text";
        /// <summary>
        /// Two slots: {0} is what the certificate was read from and {1} is the error, so two format
        /// arguments are needed.
        /// </summary>
        public const string CertificateFromStringError = "Error reading a certificate from {0}: {1}";
        public const string CertificateIsNull = "The certificate is null";
        public const string CertificateIsTemporary = "The certificate is temporary";
        public const string CertificateNotFound = "Certificate not found";
        /// <summary>
        /// Ends with an opening quote; it is meant to be followed by a value and then SingleQuote
        /// to close it.
        /// </summary>
        public const string CertificateRemovalCompleted = "Removed certificate '";
        /// <summary>
        /// A prefix ending in a space, to be followed directly by the subject text.
        /// </summary>
        public const string CertificateSubject = "Certificate subject: ";
        public const string CertificateValidated = "Certificate validated: '";
        /// <summary>
        /// This prefix and the next end in a space and are followed by the client name or
        /// thumbprint searched for.
        /// </summary>
        public const string CheckingCertificateStoreClientName = "Looking in the certificate store for client name ";
        public const string CheckingCertificateStoreThumbprint = "Looking in the certificate store for thumbprint ";
        /// <summary>
        /// Unlike the two prefixes above, this is a format string, with the type going in {0}.
        /// </summary>
        public const string CheckingCertificateStoreType = "Looking in the certificate store for type {0}";
        public const string ChoosingCurrentUser = "Using the current user's certificate store";
        public const string ChoosingLocalMachine = "Using the local machine's certificate store";
        public const string Closed = "Certificate store closed";
        /// <summary>
        /// Two slots filled in order; ExportPrivateKeyCertificate below has only one.
        /// </summary>
        public const string Export = "Exporting {0} as {1}";
        public const string ExportPrivateKeyCertificate = "Exporting the certificate with its private key as {0}";
        /// <summary>
        /// Fixed spellings of the boolean values, matching what bool.ToString() gives, so a logged
        /// flag reads the same whichever way it is produced.
        /// </summary>
        public const string False = "False";
        public const string FetchStarted = "Opening the certificate store";
        public const string FoundCertificate = "Certificate found";
        /// <summary>
        /// {0} takes the count found; zero gives "Found 0 certificates to remove".
        /// </summary>
        public const string FoundCertificateToRemove = "Found {0} certificates to remove";
        public const string IdentifiedAuthority = "Certificate authority identified";
        public const string InstallMasterCertificate = "Installing the master certificate";
        public const string LicenseCreatedWithPrivateKey = "Certificate created with its private key";
        public const string MasterCertificateInstalled = "Master certificate installed";
        public const string NotFoundCertificate = "No certificate found";
        public const string NotSupportedException = "Not supported";
        /// <summary>
        /// A noun phrase, to be placed inside another message rather than logged alone.
        /// </summary>
        public const string PublicCertificate = "the public certificate";
        public const string RemoveCertificateSuccessful = "Certificate removed";
        public const string SSLCertificateNotFound = "SSL certificate not found";
        public const string SSLCertificateRemovalStarted = "Removing the SSL certificate";
        public const string SelfSignedCertificateGenerated = "Self-signed certificate generated";
        /// <summary>
        /// Closes the quote that CertificateRemovalCompleted and CertificateValidated open.
        /// </summary>
        public const string SingleQuote = "'";
        public const string True = "True";
        public const string ValidateCertificateChain = "Validating the certificate chain";
    }
}
