/*
 * Sends requests to a license provider, always under the provider's shared SyncRoot lock.
 * LicenseGate and CipherHelper build a new provider and call ProcessRequest, each with its own mix
 * of boolean flags and a string or byte array. They judge the result either by whether
 * ProcessRequest returned null or by reading a static field (CachedValue or CachedBytes) that was
 * reset before the request. Because those fields are static and shared, the reset, the request and
 * the read belong together under the lock. EncryptPayload and DecryptPayload run a CBC cipher
 * directly with the provider's key and IV, and PayloadTransformer passes a body to a
 * LicenseActivator.
 */
using System;
using System.Text;
using System.IO;
using System.Runtime.CompilerServices;
using System.Security.Cryptography;
using SyncHelpers;
using System.Threading;

namespace SyncHelpers

{
    internal class LicenseGate
    {
        /// <summary>
        /// Each ReadGuardedValue sets this to "" under the lock and returns it afterwards, so a
        /// caller gets "" unless the calls in between assign it.
        /// </summary>
        internal static string CachedValue = "";

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static bool ShowErrorAndFail()
        {
            Licensing.AppLicenseProvider.ShowMessage(Resources.CryptoFactory.GetString(1740));
            return false;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static bool ShowAlternateErrorAndFail()
        {
            Licensing.AppLicenseProvider.ShowMessage(Resources.CryptoFactory.GetString(1744));
            return false;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static string ReadGuardedValue()
        {
            object obj = 0;
            bool flag = false;
            try
            {
                // obj is assigned inside the Enter call, so the finally exits the same object that
                // was entered.
                Monitor.Enter(obj = Licensing.AppLicenseProvider.SyncRoot, ref flag);
                LicenseGate.CachedValue = "";
                // The string in the eighth argument is "" here; the overload below passes the
                // formatted option flags in that slot instead.
                new Licensing.AppLicenseProvider().ProcessRequest(null, Type.GetTypeFromHandle(f.ReflectionResources.GetTypeHandle(33554548)), null, true, false, true, false, "", "", null, false, false, false);
                // The ReadValue action runs as Begin, Apply, End on the HostContext singleton,
                // still inside the lock and before CachedValue is read.
                HostContext.GetInstance().BeginAction(ProtectionAction.ReadValue);
                HostContext.GetInstance().ApplyAction(ProtectionAction.ReadValue);
                HostContext.GetInstance().EndAction(ProtectionAction.ReadValue);
                return LicenseGate.CachedValue;
            }
            finally
            {
                if (flag)
                {
                    Monitor.Exit(obj);
                }
            }
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static string ReadGuardedValue(bool DiscardFile, bool DiscardTags, bool NotTextFile, bool NotBinaryFile, bool BinaryDataIsText, bool Verbose)
        {
            object obj = 0;
            bool flag = false;
            try
            {
                Monitor.Enter(obj = Licensing.AppLicenseProvider.SyncRoot, ref flag);
                LicenseGate.CachedValue = "";
                new Licensing.AppLicenseProvider().ProcessRequest(null, Type.GetTypeFromHandle(f.ReflectionResources.GetTypeHandle(33554548)), null, true, false, true, false, Licensing.AppLicenseProvider.FormatFlags(DiscardFile, DiscardTags, NotTextFile, NotBinaryFile, BinaryDataIsText, Verbose), "", null, false, false, false);
                HostContext.GetInstance().BeginAction(ProtectionAction.ReadValue);
                HostContext.GetInstance().ApplyAction(ProtectionAction.ReadValue);
                HostContext.GetInstance().EndAction(ProtectionAction.ReadValue);
                return LicenseGate.CachedValue;
            }
            finally
            {
                if (flag)
                {
                    Monitor.Exit(obj);
                }
            }
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static bool IsKeyValid(string HexDataString)
        {
            object obj = 0;
            bool flag = false;
            try
            {
                Monitor.Enter(obj = Licensing.AppLicenseProvider.SyncRoot, ref flag);
                if (new Licensing.AppLicenseProvider().ProcessRequest(null, Type.GetTypeFromHandle(f.ReflectionResources.GetTypeHandle(33554548)), null, true, false, false, true, HexDataString, "", null, false, false, false) == null)
                {
                    return false;
                }
                HostContext.GetInstance().BeginAction(ProtectionAction.ValidateKey);
                HostContext.GetInstance().ApplyAction(ProtectionAction.ValidateKey);
                HostContext.GetInstance().EndAction(ProtectionAction.ValidateKey);
                return true;
            }
            finally
            {
                if (flag)
                {
                    Monitor.Exit(obj);
                }
            }
        }
    }
    internal class CipherHelper
    {
        /// <summary>
        /// Starts empty; ForwardPayload replaces it with a new empty array before each request and
        /// returns whatever it holds afterwards.
        /// </summary>
        internal static byte[] CachedBytes = new byte[0];

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static bool VerifyPayload(byte[] body)
        {
            object obj = 0;
            bool flag = false;
            try
            {
                Monitor.Enter(obj = Licensing.AppLicenseProvider.SyncRoot, ref flag);
                if (new Licensing.AppLicenseProvider().ProcessRequest(null, Type.GetTypeFromHandle(f.ReflectionResources.GetTypeHandle(33554548)), null, true, false, false, false, "", "", body, false, true, false) == null)
                {
                    return false;
                }
                return true;
            }
            finally
            {
                if (flag)
                {
                    Monitor.Exit(obj);
                }
            }
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static byte[] ForwardPayload(byte[] body)
        {
            object obj = 0;
            bool flag = false;
            CipherHelper.CachedBytes = new byte[0];
            try
            {
                Monitor.Enter(obj = Licensing.AppLicenseProvider.SyncRoot, ref flag);
                new Licensing.AppLicenseProvider().ProcessRequest(null, Type.GetTypeFromHandle(f.ReflectionResources.GetTypeHandle(33554548)), null, true, false, false, false, "", "", body, false, false, true);
            }
            finally
            {
                if (flag)
                {
                    Monitor.Exit(obj);
                }
            }
            return CipherHelper.CachedBytes;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static byte[] EncryptPayload(byte[] clearData)
        {
            byte[] bytes = clearData;
            SymmetricAlgorithm symmetricAlgorithm = Resources.CryptoFactory.CreateAlgorithm();
            symmetricAlgorithm.Mode = CipherMode.CBC;
            ICryptoTransform transform = symmetricAlgorithm.CreateEncryptor(Licensing.AppLicenseProvider.RegistryKey, Licensing.AppLicenseProvider.RegistryIv);
            MemoryStream memoryStream = new MemoryStream();
            CryptoStream cryptoStream = new CryptoStream(memoryStream, transform, CryptoStreamMode.Write);
            cryptoStream.Write(bytes, 0, bytes.Length);
            // FlushFinalBlock must run before ToArray, or the last block would be missing from the
            // output.
            cryptoStream.FlushFinalBlock();
            byte[] array = memoryStream.ToArray();
            memoryStream.Close();
            return array;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static byte[] DecryptPayload(byte[] encryptedData)
        {
            byte[] result;
            try
            {
                byte[] buffer = encryptedData;
                SymmetricAlgorithm symmetricAlgorithm = Resources.CryptoFactory.CreateAlgorithm();
                symmetricAlgorithm.Mode = CipherMode.CBC;
                ICryptoTransform transform = symmetricAlgorithm.CreateDecryptor(Licensing.AppLicenseProvider.RegistryKey, Licensing.AppLicenseProvider.RegistryIv);
                MemoryStream memoryStream = new MemoryStream();
                CryptoStream cryptoStream = new CryptoStream(memoryStream, transform, CryptoStreamMode.Write);
                cryptoStream.Write(buffer, 0, buffer.Length);
                cryptoStream.FlushFinalBlock();
                byte[] array = memoryStream.ToArray();
                memoryStream.Close();
                cryptoStream.Close();
                result = array;
            }
            catch
            {
                result = null;
            }
            return result;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static byte[] GetSeedBytes()
        {
            return Resources.CryptoFactory.DeriveBytes(CipherHelper.GetUnicodeSeed());
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static byte[] GetUnicodeSeed()
        {
            return Encoding.Unicode.GetBytes(Resources.CryptoFactory.GetString(956));
        }
    }
    internal class PayloadTransformer

    {
        [MethodImpl(MethodImplOptions.NoInlining)]
        public static byte[] ApplyKeyedTransform(string _strInitVect, byte[] _body)
        {
            Licensing.AppLicenseProvider.LicenseActivator ap = new Licensing.AppLicenseProvider.LicenseActivator(_strInitVect);
            return ap.ActivateLicense(_body);
        }
    }
}
