/*
 * Derives machine-bound key strings from hardware identifiers, and reads and writes the small
 * files they are kept in. BuildMachineKey and BuildSerialCode run the same pipeline: encrypt a
 * seed string to Base64, hex-format the first 16 bytes of its UTF-16 form, wrap it in looked-up
 * prefix and suffix strings, and insert four separators. The seed for BuildSerialCode comes from
 * AccessToken or from one of several readers of WMI and network adapter data. Each reader caches
 * its result in a static field behind a flag, so the hardware query runs at most once per process.
 * BuildMachineKey(true) refreshes AlternateSuffix through BuildSerialCode before it stores its own
 * result in DefaultSuffix.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.IO;
using System.Management;
using System.Net.NetworkInformation;
using System.Runtime.CompilerServices;
using System.Security.Cryptography;
using System.Text;
using Resources;

namespace Licensing
{
    internal partial class CustomLicenseProvider : LicenseProvider
    {
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static string EncryptToBase64(string plainText)
        {
            // placeholder key material
            byte[] array4 = new byte[32];
            // Key and IV buffers are created here and passed unchanged to CreateEncryptor, so
            // equal plaintexts always give equal ciphertexts and the derived keys stay
            // reproducible on the same machine.
            byte[] key = new byte[16];
            SymmetricAlgorithm symmetricAlgorithm = EncryptedStringTable.CreateCipher();
            symmetricAlgorithm.Mode = CipherMode.CBC;
            ICryptoTransform transform = symmetricAlgorithm.CreateEncryptor(array4, key);
            MemoryStream memoryStream = new MemoryStream();
            CryptoStream cryptoStream = new CryptoStream(memoryStream, transform, CryptoStreamMode.Write);
            // The plaintext is encoded as UTF-16 (Encoding.Unicode), so each character adds two
            // bytes before padding.
            byte[] bytes = Encoding.Unicode.GetBytes(plainText);
            cryptoStream.Write(bytes, 0, bytes.Length);
            // FlushFinalBlock writes the padded last block; without it memoryStream would lack the
            // tail of the ciphertext.
            cryptoStream.FlushFinalBlock();
            byte[] array5 = memoryStream.ToArray();
            memoryStream.Close();
            cryptoStream.Close();

            return Convert.ToBase64String(array5);
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static string BuildMachineKey(bool refresh)
        {
            // With refresh set, BuildSerialCode runs first so AlternateSuffix is rebuilt before
            // this key is stored in DefaultSuffix.
            if (refresh)
            {
                BuildSerialCode();
            }
            string text = EncryptedStringTable.LookupString(748);
            // KeyPrefix is prepended only on refresh, so BuildMachineKey(false) gives the same key
            // for any prefix.
            if (refresh && KeyPrefix.Length > 0)
            {
                text = KeyPrefix + text;
            }
            text = EncryptToBase64(text);
            // The Base64 text is ASCII, so its UTF-16 bytes alternate between a character code and
            // a zero byte. The 16 bytes read below therefore cover the first 8 Base64 characters,
            // and half of them are zero.
            byte[] bytes = Encoding.Unicode.GetBytes(text);
            text = "";
            // Indexing bytes[0..15] needs the Base64 text to be at least 8 characters long.
            for (int i = 0; i < 16; i++)
            {
                text += bytes[i].ToString(EncryptedStringTable.LookupString(732));
            }
            text = EncryptedStringTable.LookupString(752) + text + EncryptedStringTable.LookupString(756);
            // Each Insert counts its position in the string already grown by the previous inserts.
            // Changing the order, or the length of the separator from string 36, moves every later
            // separator.
            text = text.Insert(9, EncryptedStringTable.LookupString(36));
            text = text.Insert(14, EncryptedStringTable.LookupString(36));
            text = text.Insert(19, EncryptedStringTable.LookupString(36));
            text = text.Insert(24, EncryptedStringTable.LookupString(36));
            if (refresh)
            {
                // Only a refreshing call updates the shared DefaultSuffix; a call without refresh
                // just returns the key.
                DefaultSuffix = text;
            }
            return text;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static string BuildSerialCode()
        {
            // AlternateSuffix is both the working variable and the stored result, so readers of
            // this field see a partial value while the method runs.
            AlternateSuffix = "";
            // An AccessToken of 29 characters or more is used in place of any hardware identifier.
            if (AccessToken != null && AccessToken.Length >= 29)
            {
                AlternateSuffix = AccessToken;
            }
            else
            {
                // Each fallback runs only when the reader before it throws. ReadCompositeSerial
                // catches its own WMI errors, so an empty result from it is kept and no fallback
                // runs.
                try
                {
                    AlternateSuffix = ReadCompositeSerial();
                }
                catch
                {
                    try
                    {
                        AlternateSuffix = GetAdapterMacAddress();
                    }
                    catch
                    {
                        try
                        {
                            AlternateSuffix = ReadManagementSerial();
                        }
                        catch
                        {
                            AlternateSuffix = "";
                        }
                    }
                }
            }
            // The looked-up string 760 is appended even when every hardware reader failed, so the
            // seed is never empty.
            AlternateSuffix += EncryptedStringTable.LookupString(760);
            if (KeyPrefix.Length > 0)
            {
                AlternateSuffix = KeyPrefix + AlternateSuffix;
            }
            // The same pipeline as BuildMachineKey follows: encrypt, take the first 16 UTF-16
            // bytes, hex-format each byte, wrap, and insert separators at 9, 14, 19 and 24.
            AlternateSuffix = EncryptToBase64(AlternateSuffix);
            byte[] bytes = Encoding.Unicode.GetBytes(AlternateSuffix);
            AlternateSuffix = "";
            for (int i = 0; i < 16; i++)
            {
                AlternateSuffix += bytes[i].ToString(EncryptedStringTable.LookupString(732));
            }
            AlternateSuffix = EncryptedStringTable.LookupString(752) + AlternateSuffix + EncryptedStringTable.LookupString(756);
            AlternateSuffix = AlternateSuffix.Insert(9, EncryptedStringTable.LookupString(36));
            AlternateSuffix = AlternateSuffix.Insert(14, EncryptedStringTable.LookupString(36));
            AlternateSuffix = AlternateSuffix.Insert(19, EncryptedStringTable.LookupString(36));
            AlternateSuffix = AlternateSuffix.Insert(24, EncryptedStringTable.LookupString(36));
            return AlternateSuffix;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static uint TryWriteAsciiFile(string directory, string fileName, string content)
        {
            // A return of 0 means either an exception or zero bytes written. A WriteFile failure
            // without an exception returns 33 from WriteAsciiFile instead.
            try
            {
                uint written = WriteAsciiFile(content, directory, fileName);
                return written;
            }
            catch
            {
                return 0u;
            }
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static string TryReadAsciiFile(string directory, string fileName)
        {
            // Any failure, including the exception ReadAsciiFile throws when the file cannot be
            // opened, comes back as an empty string, so callers cannot tell a missing file from an
            // empty one.
            try
            {
                return ReadAsciiFile(directory, fileName);
            }
            catch
            {
                return "";
            }
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static KeyStore CreateRsaFromXml(string xml, int keySize)
        {
            // keySize goes to the KeyStore constructor, and the key itself then comes from the
            // XML.
            KeyStore keyStore = new KeyStore(keySize);
            keyStore.FromXmlString(xml);
            return keyStore;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static bool VerifySignature(KeyStore keyStore, byte[] data, byte[] signature)
        {
            return keyStore.VerifySignature(data, signature);
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static byte[] ReadFileBytes(string path)
        {
            byte[] buffer;
            // FileShare.Read lets other readers open the file while it is being read, but blocks
            // writers.
            using (FileStream stream = new FileStream(path, FileMode.Open, FileAccess.Read, FileShare.Read))
            {
                int offset = 0;
                long length = stream.Length;
                // The length is cast to int, so the whole file must fit in a single array. The
                // loop runs until Read has filled the full stream.Length.
                int remaining = (int)length;
                buffer = new byte[remaining];
                while (remaining > 0)
                {
                    int read = stream.Read(buffer, offset, remaining);
                    offset += read;
                    remaining -= read;
                }
            }
            return buffer;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static void WriteFileBytes(string path, byte[] data)
        {
            // FileMode.Create replaces any existing file, so earlier content is always truncated
            // before data is written.
            using (FileStream stream = new FileStream(path, FileMode.Create, FileAccess.Write, FileShare.Read))
            {
                stream.Write(data, 0, data.Length);
            }
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        private static string ReadAsciiFile(string directory, string fileName)
        {
            // The path is directory, then looked-up string 764, then fileName. A handle equal to
            // uint.MaxValue is treated as an open failure.
            uint handle = CreateFile(directory + EncryptedStringTable.LookupString(764) + fileName, 2147483648u, 1u, IntPtr.Zero, 3u, 0u, IntPtr.Zero);
            if (handle != uint.MaxValue)
            {
                uint size = GetFileSize(handle, IntPtr.Zero);
                // The buffer is sized from GetFileSize and decoded in full as ASCII, whatever
                // count ReadFile reports in read.
                byte[] buffer = new byte[(long)size];
                uint read = 0u;
                ReadFile(handle, buffer, size, ref read, IntPtr.Zero);
                CloseHandle(handle);
                return Encoding.ASCII.GetString(buffer, 0, buffer.Length);
            }
            // The exception message is only the directory; TryReadAsciiFile catches it and returns
            // "".
            throw new Exception(directory);
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        private static uint WriteAsciiFile(string content, string directory, string fileName)
        {
            uint written = 0u;
            // Encoding.ASCII replaces non-ASCII characters in content, so text that is not ASCII
            // does not round-trip through ReadAsciiFile.
            byte[] bytes = Encoding.ASCII.GetBytes(content);
            // The same path building as ReadAsciiFile, so a file written here can be read back
            // with the same directory and fileName.
            uint handle = CreateFile(directory + EncryptedStringTable.LookupString(764) + fileName, 1073741824u, 2u, IntPtr.Zero, 2u, 0u, IntPtr.Zero);
            bool success = WriteFile(handle, bytes, (uint)bytes.Length, ref written, IntPtr.Zero);
            CloseHandle(handle);
            if (!success)
            {
                return 33u;
            }
            return written;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        private static string ReadManagementSerial()
        {
            // IsTrusted works as the "already queried" flag for this reader. It is set even when
            // the WMI query throws, so later calls return the cached ContactEmail.
            if (!IsTrusted)
            {
                try
                {
                    string serial = string.Empty;
                    ManagementClass managementClass = new ManagementClass(EncryptedStringTable.LookupString(768));
                    ManagementObjectCollection instances = managementClass.GetInstances();
                    // The loop keeps the first instance whose property has a non-empty string
                    // value. A null value throws inside the inner try and moves on to the next
                    // instance.
                    foreach (ManagementObject instance in instances)
                    {
                        if (serial == string.Empty)
                        {
                            try
                            {
                                serial = instance.Properties[EncryptedStringTable.LookupString(772)].Value.ToString();
                                if (serial.Length == 0)
                                {
                                    serial = string.Empty;
                                }
                                else
                                {
                                    break;
                                }
                            }
                            catch
                            {
                            }
                        }
                    }
                    // ContactEmail is assigned only when the whole query succeeds; on an exception
                    // it keeps its previous value.
                    ContactEmail = serial;
                }
                catch
                {
                }
                IsTrusted = true;
            }
            if (ContactEmail == string.Empty)
            {
                ContactEmail = "";
            }
            return ContactEmail;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        private static string ReadCompositeSerial()
        {
            // HasCompanyName is set before the query, so a failed query is not retried.
            if (!HasCompanyName)
            {
                HasCompanyName = true;
                try
                {
                    ManagementObjectCollection instances = GetWmiInstances(EncryptedStringTable.LookupString(776));
                    // The three property values are concatenated in this fixed order; changing the
                    // order changes the seed and therefore every derived key.
                    CompanyName = GetPropertyFromCollection(instances, EncryptedStringTable.LookupString(780))
                        + GetPropertyFromCollection(instances, EncryptedStringTable.LookupString(784))
                        + GetPropertyFromCollection(instances, EncryptedStringTable.LookupString(788));
                }
                catch
                {
                }
                if (CompanyName == string.Empty)
                {
                    CompanyName = "";
                }
            }
            return CompanyName;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        private static string ReadAdapterMacAddress()
        {
            if (!HasProductName)
            {
                try
                {
                    // The native lookup is tried first. WMI is queried only when it returns an
                    // empty string; a null from it throws and leaves ProductName unchanged.
                    string address = GetMacAddressFromNative();
                    if (address.Length == 0)
                    {
                        address = string.Empty;
                        ManagementClass managementClass = new ManagementClass(EncryptedStringTable.LookupString(792));
                        ManagementObjectCollection instances = managementClass.GetInstances();
                        foreach (ManagementObject instance in instances)
                        {
                            // This stops after the first adapter that yields an address.
                            if (!(address == string.Empty))
                            {
                                break;
                            }
                            try
                            {
                                // An adapter qualifies when boolean property 796 is true and
                                // property 800 is non-empty. Both null checks come first because
                                // the cast to bool would throw on null.
                                if (instance[EncryptedStringTable.LookupString(796)] != null
                                    && (bool)instance[EncryptedStringTable.LookupString(796)]
                                    && instance[EncryptedStringTable.LookupString(800)] != null
                                    && instance[EncryptedStringTable.LookupString(800)].ToString().Length > 0)
                                {
                                    // Upper-casing and removing string 764 normalises the address
                                    // so it can be compared with other sources.
                                    address = instance[EncryptedStringTable.LookupString(800)].ToString().ToUpper();
                                    address = address.Replace(EncryptedStringTable.LookupString(764), "");
                                }
                            }
                            catch
                            {
                            }
                        }
                    }
                    ProductName = address;
                }
                catch
                {
                }
                // The flag is set after the attempt whether it succeeded or not, so the hardware
                // is queried only once.
                HasProductName = true;
            }
            if (ProductName == string.Empty)
            {
                ProductName = "";
            }
            return ProductName;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        private static string ReadPrimaryMacAddress()
        {
            if (!HasVersion)
            {
                try
                {
                    List<string> addresses = new List<string>();
                    // First the WMI results are collected: for each adapter whose property 808
                    // contains string 812, the value of 816 is kept with string 764 removed.
                    ManagementObjectSearcher searcher = new ManagementObjectSearcher(EncryptedStringTable.LookupString(804));
                    foreach (ManagementObject adapter in searcher.Get())
                    {
                        if (adapter[EncryptedStringTable.LookupString(808)].ToString().Contains(EncryptedStringTable.LookupString(812)))
                        {
                            string address = adapter[EncryptedStringTable.LookupString(816)].ToString().Replace(EncryptedStringTable.LookupString(764), "");
                            addresses.Add(address);
                        }
                    }

                    string selected = "";
                    int lowestIndex = int.MaxValue;
                    foreach (NetworkInterface networkInterface in NetworkInterface.GetAllNetworkInterfaces())
                    {
                        // Only Ethernet-type interfaces with IPv4 support are considered, and each
                        // must also appear in the WMI list. The match is exact, case-sensitive
                        // string equality with PhysicalAddress.ToString, which gives uppercase hex
                        // without separators.
                        if (networkInterface.NetworkInterfaceType == NetworkInterfaceType.Ethernet
                            || networkInterface.NetworkInterfaceType == NetworkInterfaceType.FastEthernetFx
                            || networkInterface.NetworkInterfaceType == NetworkInterfaceType.FastEthernetT)
                        {
                            if (networkInterface.Supports(NetworkInterfaceComponent.IPv4))
                            {
                                string physicalAddress = networkInterface.GetPhysicalAddress().ToString();
                                if (addresses.Contains(physicalAddress))
                                {
                                    IPv4InterfaceProperties properties = networkInterface.GetIPProperties().GetIPv4Properties();
                                    // Of the matching interfaces, the one with the lowest IPv4
                                    // interface index wins, so the choice does not depend on
                                    // enumeration order.
                                    if (properties != null && properties.Index < lowestIndex)
                                    {
                                        lowestIndex = properties.Index;
                                        selected = physicalAddress;
                                    }
                                }
                            }
                        }
                    }

                    string formatted = "";
                    if (selected.Length > 0)
                    {
                        // This splits the address into two-character pairs joined by string 36.
                        // For example, "001A2B3C4D5E" gives the pairs 00, 1A, 2B, 3C, 4D, 5E with
                        // five separators. An odd trailing character is dropped.
                        for (int i = 0; i < selected.Length / 2; i++)
                        {
                            if (i > 0)
                            {
                                formatted += EncryptedStringTable.LookupString(36);
                            }
                            formatted += selected.Substring(i * 2, 2);
                        }
                        Version = formatted;
                    }
                    else
                    {
                        // When no interface matched, or the query threw, the result comes from
                        // ReadAdapterMacAddress, which has its own cache flag.
                        Version = ReadAdapterMacAddress();
                    }
                }
                catch
                {
                    Version = ReadAdapterMacAddress();
                }
                HasVersion = true;
                if (Version == string.Empty)
                {
                    Version = "";
                }
            }
            return Version;
        }
    }
}
