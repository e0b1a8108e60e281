/*
 * Derives machine-bound strings: a fingerprint built from hardware identifiers read through WMI
 * and network-interface data, and a license key built from an embedded string. Both go through the
 * same pipeline: optional KeyPrefix prefixing, CBC encryption with a fixed key and IV, Base64,
 * formatting of the first 16 bytes, wrapping and separator insertion. Each hardware lookup caches
 * its result in a static field guarded by a loaded flag, so WMI is queried once per flag per
 * process, and failures fall back to other sources. BuildLicenseKey(true) runs
 * BuildFingerprintCode first and leaves the fingerprint in WarningMessage and the key in
 * ErrorMessage. Small helpers read and write whole files through managed streams or CreateFile,
 * ReadFile and WriteFile handles, and wrap a signature check on KeyTable.
 */
namespace Licensing {
	using System;
	using System.IO;
	using System.Text;
	using System.Windows.Forms;
	using System.Runtime.CompilerServices;
	using System.Security.Permissions;
	using System.ComponentModel;

	using Microsoft.Win32;
    using System.Management;
    using System.Collections.Generic;
    using System.Security.Cryptography;
    using App.Resources2;

    internal partial class RuntimeLicenseProvider : LicenseProvider
    {
        /// <summary>
        /// Encrypts the UTF-16 bytes of text with the algorithm object from
        /// EmbeddedStringLoader.cz() in CBC mode and returns the ciphertext as Base64. The key and
        /// IV come from constant literals on every call, so for a given algorithm the same text
        /// gives the same output, which is what lets fingerprints and keys be recomputed and
        /// compared.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static string EncryptString(string text)
        {
            byte[] key;
            byte[] iv;
            SymmetricAlgorithm algorithm; MemoryStream buffer; CryptoStream cryptoStream; byte[] data; byte[] result = null;
            key = System.Text.Encoding.ASCII.GetBytes("ENCRYPTION-KEY-PLACEHOLDER-00000");
            iv = System.Text.Encoding.ASCII.GetBytes("IV-PLACEHOLDER-0");
            // FlushFinalBlock must run before buffer.ToArray(). Otherwise the final padded block
            // is still held inside the CryptoStream and the result comes out short.
            algorithm = EmbeddedStringLoader.cz(); algorithm.Mode = CipherMode.CBC; ICryptoTransform encryptor = algorithm.CreateEncryptor(key, iv); buffer = new MemoryStream(); cryptoStream = new CryptoStream(buffer, encryptor, CryptoStreamMode.Write); data = System.Text.Encoding.Unicode.GetBytes(text); cryptoStream.Write(data, 0, data.Length); cryptoStream.FlushFinalBlock(); result = buffer.ToArray(); buffer.Close(); cryptoStream.Close();
            return System.Convert.ToBase64String(result);
        }

        /// <summary>
        /// Builds the license key from embedded string 252. With store set, it first refreshes the
        /// fingerprint via BuildFingerprintCode, prepends KeyPrefix and saves the result in
        /// ErrorMessage. With store false, neither the prefix nor the save happens, so the two
        /// modes give different keys whenever KeyPrefix is non-empty.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static string BuildLicenseKey(bool store)
        {
            if (store)
            {
                BuildFingerprintCode();
            }

            string key = EmbeddedStringLoader.LookupString(252);
            if (store && KeyPrefix.Length > 0)
            {
                key = KeyPrefix + key;
            }
            key = EncryptString(key);

            // Only the first 16 bytes of the Base64 text's UTF-16 form are kept. They hold its
            // first eight characters, each as its byte value followed by a zero high byte. Base64
            // text shorter than eight characters would make bytes[i] throw
            // IndexOutOfRangeException.
            byte[] bytes = System.Text.Encoding.Unicode.GetBytes(key);
            key = "";
            for (int i = 0; i < 16; i++)
            {
                // Each byte is rendered with the format string from entry 236 and appended in
                // order.
                key += bytes[i].ToString(EmbeddedStringLoader.LookupString(236));
            }
            // Wraps the formatted run in the strings from entries 256 and 260 before separators go
            // in, so the insert positions below count those wrapper characters too.
            key = EmbeddedStringLoader.LookupString(256) + key + EmbeddedStringLoader.LookupString(260);

            // The four inserts must run in this order, because each index refers to the string
            // after the previous insertions; the separator from entry 124 lands at 9, 14, 19 and
            // 24 of the growing string. The string must be long enough at each step, or Insert
            // throws ArgumentOutOfRangeException.
            key = key.Insert(9, EmbeddedStringLoader.LookupString(124));
            key = key.Insert(14, EmbeddedStringLoader.LookupString(124));
            key = key.Insert(19, EmbeddedStringLoader.LookupString(124));
            key = key.Insert(24, EmbeddedStringLoader.LookupString(124));

            if (store)
            {
                ErrorMessage = key;
            }
            return key;
        }

        /// <summary>
        /// Computes the machine fingerprint into the shared WarningMessage field and returns it. A
        /// LicenseEdition of 29 or more characters is used as the source as it stands; otherwise
        /// hardware identifiers are tried in order.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static string BuildFingerprintCode()
        {
            WarningMessage = "";

            if (LicenseEdition != null && LicenseEdition.Length >= 29)
            {
                WarningMessage = LicenseEdition;
            }
            else
            {
                // Each fallback, km() and then GetProcessorId, is reached only when the call
                // before it throws. An empty string returned without an exception is kept and
                // used.
                try
                {
                    WarningMessage = GetSystemSerial();
                }
                catch
                {
                    try
                    {
                        WarningMessage = km();
                    }
                    catch
                    {
                        try
                        {
                            WarningMessage = GetProcessorId();
                        }
                        catch
                        {
                            WarningMessage = "";
                        }
                    }
                }
            }

            // The suffix from entry 264 is appended even when every source produced an empty
            // string.
            WarningMessage += EmbeddedStringLoader.LookupString(264);

            if (KeyPrefix.Length > 0)
            {
                WarningMessage = KeyPrefix + WarningMessage;
            }
            // From here the steps mirror BuildLicenseKey: encrypt, keep the first 16 UTF-16 bytes
            // as formatted text, wrap with entries 256 and 260, then insert four separators at
            // indices 9, 14, 19 and 24. A change to one routine has to be copied to the other for
            // keys and fingerprints to keep the same shape.
            WarningMessage = EncryptString(WarningMessage);

            byte[] bytes = System.Text.Encoding.Unicode.GetBytes(WarningMessage);
            WarningMessage = "";
            for (int i = 0; i < 16; i++)
            {
                WarningMessage += bytes[i].ToString(EmbeddedStringLoader.LookupString(236));
            }
            WarningMessage = EmbeddedStringLoader.LookupString(256) + WarningMessage + EmbeddedStringLoader.LookupString(260);

            WarningMessage = WarningMessage.Insert(9, EmbeddedStringLoader.LookupString(124));
            WarningMessage = WarningMessage.Insert(14, EmbeddedStringLoader.LookupString(124));
            WarningMessage = WarningMessage.Insert(19, EmbeddedStringLoader.LookupString(124));
            WarningMessage = WarningMessage.Insert(24, EmbeddedStringLoader.LookupString(124));

            return WarningMessage;
        }

        /// <summary>
        /// Writes content through WriteFileContents and turns any exception into 0. Callers
        /// therefore see 0 for an exception, the byte count on success, and 33 when WriteFile
        /// reports failure.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static uint WriteFileSafely(string directory, string fileName, string content)
        {
            try
            {
                uint written = WriteFileContents(content, directory, fileName);
                return written;
            }
            catch
            {
                return 0;
            }
        }

        /// <summary>
        /// Returns the file text, or "" when opening or reading throws. That includes the Exception
        /// ReadFileContents raises when the handle cannot be opened, so a missing file and an empty
        /// file look the same to callers.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static string ReadFileSafely(string directory, string fileName)
        {
            try
            {
                return ReadFileContents(directory, fileName);
            }
            catch
            {
                return "";
            }
        }

        /// <summary>
        /// Creates a KeyTable of the given size and loads its key material from the XML. Any
        /// exception from FromXmlString is not caught here.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static KeyTable CreateRsaKey(string xml, int keySize)
        {
            KeyTable key = new KeyTable(keySize);
            key.FromXmlString(xml);
            return key;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static bool VerifySignature(KeyTable key, byte[] data, byte[] signature)
        {
            // The boolean comes straight from KeyTable.NOHHFAMEKPLFIHHDMABPLMBHOODPEIFLCNCH over
            // data and signature, with no exception handling added.
            return key.NOHHFAMEKPLFIHHDMABPLMBHOODPEIFLCNCH(data, signature);
        }

        /// <summary>
        /// Reads a whole file into an array sized from the stream length, taken once after opening.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static byte[] ReadAllFileBytes(string path)
        {
            byte[] bytes = null;
            using (FileStream stream = new FileStream(path, System.IO.FileMode.Open, FileAccess.Read, FileShare.Read))
            {
                int offset = 0;
                long length = stream.Length;
                // Length is cast to int, so the array and loop are sized for files whose length
                // fits in an int.
                int remaining = (int)length;
                bytes = new byte[remaining];
                // Loops because Stream.Read may return fewer bytes than requested; offset and
                // remaining advance by what each call actually read.
                while (remaining > 0)
                {
                    int read = stream.Read(bytes, offset, remaining);
                    offset += read;
                    remaining -= read;
                }
            }
            return bytes;
        }

        /// <summary>
        /// FileMode.Create replaces an existing file by truncating it, and FileShare.Read lets
        /// other readers open it while the write is in progress.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        public static void WriteAllFileBytes(string path, byte[] bytes)
        {
            using (FileStream stream = new FileStream(path, System.IO.FileMode.Create, FileAccess.Write, FileShare.Read))
            {
                stream.Write(bytes, 0, bytes.Length);
            }
        }


        /// <summary>
        /// Opens the path formed by directory, separator string 268 and fileName through
        /// CreateFile, reads GetFileSize bytes and decodes them as ASCII. A handle equal to
        /// uint.MaxValue is treated as an open failure and becomes an Exception whose message is
        /// the directory.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        private static string ReadFileContents(string directory, string fileName)
        {
            uint handle = CreateFile(directory + EmbeddedStringLoader.LookupString(268) + fileName, 2147483648, 1, IntPtr.Zero, 3, 0, IntPtr.Zero);
            if (handle != uint.MaxValue)
            {
                uint size = GetFileSize(handle, IntPtr.Zero);
                byte[] buffer = new byte[size];
                uint read = 0;
                ReadFile(handle, buffer, size, ref read, IntPtr.Zero);
                // The handle is closed before decoding, so the returned string depends only on
                // buffer.
                CloseHandle(handle);
                return System.Text.Encoding.ASCII.GetString(buffer, 0, buffer.Length);
            }
            throw new Exception(directory);
        }

        /// <summary>
        /// Encodes content as ASCII and writes it to the same joined path. Returns the byte count
        /// WriteFile reports, or 33 when WriteFile returns false; the handle is closed before the
        /// result is checked.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        private static uint WriteFileContents(string content, string directory, string fileName)
        {
            uint written = 0;
            byte[] buffer = System.Text.Encoding.ASCII.GetBytes(content);
            uint handle = CreateFile(directory + EmbeddedStringLoader.LookupString(268) + fileName, 1073741824, 2, IntPtr.Zero, 2, 0, IntPtr.Zero);
            bool success = WriteFile(handle, buffer, (uint)buffer.Length, ref written, IntPtr.Zero);
            CloseHandle(handle);
            if (!success)
            {
                return 33;
            }
            return written;
        }

        /// <summary>
        /// Returns the cached value of property 276 from the first instance of WMI class 272 that
        /// has a non-empty value. hasHost is set after the query whether it succeeded or not, so
        /// WMI is read once per process and later calls return cachedProcessorId directly.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        private static string GetProcessorId()
        {
            if (!hasHost)
            {
                try
                {
                    string value = string.Empty;

                    ManagementClass managementClass = new ManagementClass(EmbeddedStringLoader.LookupString(272));
                    ManagementObjectCollection instances = managementClass.GetInstances();
                    // Instances whose property read throws or comes back empty are skipped, and
                    // the loop breaks at the first non-empty value.
                    foreach (ManagementObject instance in instances)
                    {
                        if (value == string.Empty)
                        {
                            try
                            {
                                value = instance.Properties[EmbeddedStringLoader.LookupString(276)].Value.ToString();
                                if (value.Length == 0)
                                {
                                    value = string.Empty;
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

                    // If the query itself throws, this assignment is skipped and cachedProcessorId
                    // keeps whatever it held before.
                    cachedProcessorId = value;
                }
                catch
                {
                }

                hasHost = true;
            }

            if (cachedProcessorId == string.Empty)
            {
                cachedProcessorId = "";
            }
            return cachedProcessorId;
        }

        /// <summary>
        /// Concatenates properties 284, 288 and 292, each read by ki from the collection kj returns
        /// for entry 280, and caches the result in cachedSystemSerial.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        private static string GetSystemSerial()
        {
            if (!hasUser)
            {
                // hasUser is set before the query, so even a call that throws inside the try marks
                // the value as loaded, and no retry happens.
                hasUser = true;
                try
                {
                    ManagementObjectCollection instances = kj(EmbeddedStringLoader.LookupString(280));
                    cachedSystemSerial = ki(instances, EmbeddedStringLoader.LookupString(284)) + ki(instances, EmbeddedStringLoader.LookupString(288)) + ki(instances, EmbeddedStringLoader.LookupString(292));
                }
                catch
                {
                }

                if (cachedSystemSerial == string.Empty)
                {
                    cachedSystemSerial = "";
                }
            }
            return cachedSystemSerial;
        }

        /// <summary>
        /// Uses kq()'s result when it is non-empty. Otherwise it scans WMI class 296 for the first
        /// instance whose boolean property 300 is true and whose property 304 is non-empty,
        /// upper-cases that value and removes every occurrence of string 268.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        private static string GetDiskSerial()
        {
            if (!diskSerialLoaded)
            {
                try
                {
                    string serial = kq();

                    if (serial.Length == 0)
                    {
                        serial = string.Empty;

                        ManagementClass managementClass = new ManagementClass(EmbeddedStringLoader.LookupString(296));
                        ManagementObjectCollection instances = managementClass.GetInstances();
                        foreach (ManagementObject instance in instances)
                        {
                            // Checked at the top of each pass, so once a serial is found the loop
                            // exits before any later instance can overwrite it.
                            if (serial != string.Empty)
                            {
                                break;
                            }
                            try
                            {
                                // Null checks run before the cast and the ToString calls. Any
                                // other exception from an instance is swallowed, and the scan
                                // moves on.
                                if (instance[EmbeddedStringLoader.LookupString(300)] != null && (bool)instance[EmbeddedStringLoader.LookupString(300)] == true
                                    && instance[EmbeddedStringLoader.LookupString(304)] != null
                                    && instance[EmbeddedStringLoader.LookupString(304)].ToString().Length > 0)
                                {
                                    serial = instance[EmbeddedStringLoader.LookupString(304)].ToString().ToUpper();
                                    serial = serial.Replace(EmbeddedStringLoader.LookupString(268), "");
                                }
                            }
                            catch
                            {
                            }
                        }

                    }

                    cachedDiskSerial = serial;
                }
                catch
                {
                }

                // As in GetProcessorId, the flag is set after the try. A thrown kq() or WMI error
                // therefore leaves cachedDiskSerial at its earlier value for the rest of the
                // process.
                diskSerialLoaded = true;
            }

            if (cachedDiskSerial == string.Empty)
            {
                cachedDiskSerial = "";
            }
            return cachedDiskSerial;
        }

        /// <summary>
        /// Picks the MAC address of a wired IPv4 Ethernet interface that also appears in a WMI
        /// adapter list, formats it as separated byte pairs and caches it. When no interface
        /// matches, or anything throws, GetDiskSerial's value is used instead.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        private static string GetMacAddress()
        {
            if (!hasCompany)
            {
                try
                {
                    List<string> macAddresses = new List<string>();
                    ManagementObjectSearcher searcher = new ManagementObjectSearcher(EmbeddedStringLoader.LookupString(308));
                    foreach (ManagementObject adapter in searcher.Get())
                    {
                        // Adapters whose property 312 contains string 316 contribute property 320
                        // with string 268 removed. A null property 312 throws and sends the whole
                        // method to the disk-serial fallback.
                        if (adapter[EmbeddedStringLoader.LookupString(312)].ToString().Contains(EmbeddedStringLoader.LookupString(316)))
                        {
                            string mac = adapter[EmbeddedStringLoader.LookupString(320)].ToString().Replace(EmbeddedStringLoader.LookupString(268), "");
                            macAddresses.Add(mac);
                        }
                    }

                    string bestMac = ""; int bestIndex = int.MaxValue;
                    // Considers .NET interfaces of the three Ethernet types that support IPv4 and
                    // whose PhysicalAddress.ToString() text is in the WMI list. The one with the
                    // lowest IPv4 Index wins, and ties keep the first found because the comparison
                    // is strict.
                    foreach (System.Net.NetworkInformation.NetworkInterface networkInterface in System.Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces())
                    {
                        if (networkInterface.NetworkInterfaceType == System.Net.NetworkInformation.NetworkInterfaceType.Ethernet
                            || networkInterface.NetworkInterfaceType == System.Net.NetworkInformation.NetworkInterfaceType.FastEthernetFx
                            || networkInterface.NetworkInterfaceType == System.Net.NetworkInformation.NetworkInterfaceType.FastEthernetT)
                        {
                            if (networkInterface.Supports(System.Net.NetworkInformation.NetworkInterfaceComponent.IPv4))
                            {
                                string physicalAddress = networkInterface.GetPhysicalAddress().ToString();
                                if (macAddresses.Contains(physicalAddress))
                                {
                                    System.Net.NetworkInformation.IPv4InterfaceProperties ipv4Properties = networkInterface.GetIPProperties().GetIPv4Properties();
                                    if (ipv4Properties != null && ipv4Properties.Index < bestIndex)
                                    {
                                        bestIndex = ipv4Properties.Index;
                                        bestMac = physicalAddress;
                                    }
                                }
                            }
                        }
                    }

                    if (bestMac.Length > 0)
                    {
                        string formatted = ""; int i;
                        // Splits the address into two-character pairs joined by separator 124; for
                        // example, "001A2B3C4D5E" gives six pairs with five separators. Because of
                        // Length / 2, an odd final character would be dropped.
                        for (i = 0; i < bestMac.Length / 2; i++)
                        {
                            if (i > 0)
                            {
                                formatted += EmbeddedStringLoader.LookupString(124);
                            }
                            formatted += bestMac.Substring(i * 2, 2);
                        }
                        cachedMacAddress = formatted;
                    }
                    else
                    {
                        cachedMacAddress = GetDiskSerial();
                    }
                }
                catch
                {
                    cachedMacAddress = GetDiskSerial();
                }

                hasCompany = true;

                if (cachedMacAddress == string.Empty)
                {
                    cachedMacAddress = "";
                }
            }
            return cachedMacAddress;
        }

        /// <summary>
        /// Returns the string form of propertyName from the first instance of className where
        /// reading it succeeds. A null property makes ToString throw, which is caught so the next
        /// instance is tried. Any failure creating or enumerating the class yields "".
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static string QueryWmiProperty(string className, string propertyName)
        {
            string value = "";
            try
            {
                ManagementClass managementClass = new ManagementClass(className);
                ManagementObjectCollection instances = managementClass.GetInstances();
                foreach (ManagementObject instance in instances)
                {
                    if (value == "")
                    {
                        try
                        {
                            value = instance[propertyName].ToString();
                            break;
                        }
                        catch
                        {
                            value = "";
                        }
                    }
                }
            }
            catch
            {
                value = "";
            }

            return value;
        }

    }
}
