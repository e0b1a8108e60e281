using System;
using System.ComponentModel;
using System.Runtime.CompilerServices;
using System.Security.Cryptography;

namespace calmeZo.Licensing.Common.Encryption
{
    /// <summary>
    /// CA/Subscriber Certificate Generation Options
    /// </summary>
    [LicenseProvider(typeof(LicensingCommonCS))]
    public class CertificateOptions
    {
        /// <summary>
        /// ClientName is stored with its prefix already applied. The getter and setter never double
        /// it.
        /// </summary>
        private string _clientName;
        private string _id;
        /// <summary>
        /// Defaults to 0, so it must be set before generating a key.
        /// </summary>
        private int _keySize;
        /// <summary>
        /// The default struct has a null name, so set this before signing.
        /// </summary>
        private HashAlgorithmName _hashAlgorithm;
        private bool _isCertificateAuthority;
        private bool _hasPathLengthConstraint;
        private int _pathLengthConstraint;
        private DateTimeOffset _notBefore;
        private DateTimeOffset _notAfter;

        [MethodImpl(MethodImplOptions.NoInlining)]
        static CertificateOptions()
        {
            LicenseManager.Validate(typeof(CertificateOptions));
        }

        /// <summary>
        /// Client Name
        /// </summary>
        public string ClientName
        {
            [MethodImpl(MethodImplOptions.NoInlining)]
            get
            {
                // When unset, the name is built from Id at first read and cached. Changing Id
                // later will not update it, and a null Id gives "calmeZo-IL-".
                if (string.IsNullOrEmpty(_clientName))
                {
                    _clientName = "calmeZo-IL-" + Id;
                }
                return _clientName;
            }
            [MethodImpl(MethodImplOptions.NoInlining)]
            set
            {
                // The prefix is added to every assigned value. Reading then writing back yields
                // "calmeZo-IL-calmeZo-IL-x".
                _clientName = $"calmeZo-IL-{value}";
            }
        }

        /// <summary>
        /// Client ID/Serial Number
        /// </summary>
        public string Id
        {
            [MethodImpl(MethodImplOptions.NoInlining)]
            get
            {
                return _id;
            }
            [MethodImpl(MethodImplOptions.NoInlining)]
            set
            {
                _id = value;
            }
        }

        /// <summary>
        /// Key size for the certificate
        /// </summary>
        public int KeySize
        {
            [MethodImpl(MethodImplOptions.NoInlining)]
            get
            {
                return _keySize;
            }
            [MethodImpl(MethodImplOptions.NoInlining)]
            set
            {
                _keySize = value;
            }
        }

        /// <summary>
        /// Hash Algorithm use during CSR digest.
        /// </summary>
        public HashAlgorithmName HashAlgorithm
        {
            [MethodImpl(MethodImplOptions.NoInlining)]
            get
            {
                return _hashAlgorithm;
            }
            [MethodImpl(MethodImplOptions.NoInlining)]
            set
            {
                _hashAlgorithm = value;
            }
        }

        /// <summary>
        /// Indicates if certificate issued is a CA
        /// </summary>
        public bool IsCertificateAuthority
        {
            [MethodImpl(MethodImplOptions.NoInlining)]
            get
            {
                return _isCertificateAuthority;
            }
            [MethodImpl(MethodImplOptions.NoInlining)]
            set
            {
                _isCertificateAuthority = value;
            }
        }

        /// <summary>
        /// If certificate is Subscriber, no constraint if the value is False.
        /// </summary>
        public bool HasPathLengthConstraint
        {
            [MethodImpl(MethodImplOptions.NoInlining)]
            get
            {
                return _hasPathLengthConstraint;
            }
            [MethodImpl(MethodImplOptions.NoInlining)]
            set
            {
                _hasPathLengthConstraint = value;
            }
        }

        /// <summary>
        /// Distance form Root CA
        /// </summary>
        public int PathLengthConstraint
        {
            // Only meaningful when HasPathLengthConstraint is true. The default 0 means no CA may
            // sit below this one.
            [MethodImpl(MethodImplOptions.NoInlining)]
            get
            {
                return _pathLengthConstraint;
            }
            [MethodImpl(MethodImplOptions.NoInlining)]
            set
            {
                _pathLengthConstraint = value;
            }
        }

        /// <summary>
        /// Set Validity Start Time
        /// </summary>
        public DateTimeOffset NotBefore
        {
            // NotBefore and NotAfter default to DateTimeOffset.MinValue, and they are not checked
            // against each other here.
            [MethodImpl(MethodImplOptions.NoInlining)]
            get
            {
                return _notBefore;
            }
            [MethodImpl(MethodImplOptions.NoInlining)]
            set
            {
                _notBefore = value;
            }
        }

        /// <summary>
        /// Set Validity End Time
        /// </summary>
        public DateTimeOffset NotAfter
        {
            [MethodImpl(MethodImplOptions.NoInlining)]
            get
            {
                return _notAfter;
            }
            [MethodImpl(MethodImplOptions.NoInlining)]
            set
            {
                _notAfter = value;
            }
        }
    }
}
