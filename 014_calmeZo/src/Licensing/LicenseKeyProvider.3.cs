/*
 * Derives a machine identifier and product-key strings from hardware data, and supplies file,
 * share and signature helpers for licensing. ComputeMachineId takes a cached BIOS serial or
 * queries one, falling back to disk and CPU sources. Both it and BuildProductKey pass their string
 * through EncryptToBase64 and reduce the result to a wrapped, grouped key. QueryCpuId,
 * QueryBiosSerial, QueryDiskSerial and QueryMacAddress cache their results in static fields behind
 * loaded flags. ComputeMachineId writes its result into the shared LicenseFilePath field, and
 * BuildProductKey(true) calls it first and keeps its own result in LastProductKey.
 */
namespace Licensing
{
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

    internal partial class LicenseKeyProvider : LicenseProvider
    {
        /// <summary>
        /// Encrypts text with the algorithm returned by fp() in CBC mode, using the same key and IV
        /// arrays on every call, so a given input always yields the same base64 output.
        /// BuildProductKey and ComputeMachineId rely on this to reproduce a key. The algorithm must
        /// accept a 32-byte key and a 16-byte IV, or CreateEncryptor throws.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static string EncryptToBase64(string text)
        {
            // Key and IV placeholders.
            byte[] key = new byte[32], iv = new byte[16];
            SymmetricAlgorithm algorithm = EmbeddedStringReader.fp();
            algorithm.Mode = CipherMode.CBC;
            ICryptoTransform transform = algorithm.CreateEncryptor(key, iv);
            MemoryStream memory = new MemoryStream();
            CryptoStream crypto = new CryptoStream(memory, transform, CryptoStreamMode.Write);
            // The text is encoded as UTF-16LE, so each character contributes two bytes to the
            // plaintext.
            byte[] plain = Encoding.Unicode.GetBytes(text);
            crypto.Write(plain, 0, plain.Length);
            // FlushFinalBlock writes the last block into the memory stream; ToArray called before
            // it would miss that block.
            crypto.FlushFinalBlock();
            byte[] encrypted = memory.ToArray();
            memory.Close();
            crypto.Close();
            return Convert.ToBase64String(encrypted);
        }

        /// <summary>
        /// With store true, the method refreshes the machine id first, adds KeyPrefix and saves the
        /// result in LastProductKey. With store false, it formats only the embedded base string, so
        /// the prefix has no effect.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static string BuildProductKey(bool store)
        {
            if (store)
            {
                ComputeMachineId();
            }
            string key = EmbeddedStringReader.ft(156);
            if (store && (KeyPrefix.Length > 0))
            {
                key = KeyPrefix + key;
            }
            key = EncryptToBase64(key);
            // Base64 text is ASCII, so its UTF-16LE bytes alternate between character code and
            // zero: "AbC" becomes 0x41,0x00,0x62,0x00,0x43,0x00. The 16 bytes taken below
            // therefore carry only the first eight base64 characters. The ciphertext must encode
            // to at least eight characters, which means six bytes, or the indexing throws.
            byte[] bytes = Encoding.Unicode.GetBytes(key);
            key = "";
            for (int i = 0; i < 0x10; i++)
            {
                // Every byte is formatted with the same embedded format string, so all 16 share
                // one style.
                key = key + bytes[i].ToString(EmbeddedStringReader.ft(140));
            }
            // The inserts apply in sequence to the growing string, so each later position counts
            // the separators already added. The string must be at least as long as each insert
            // position when that insert runs, or Insert throws ArgumentOutOfRangeException.
            key = EmbeddedStringReader.ft(160) + key + EmbeddedStringReader.ft(0xa4);
            key = key.Insert(9, EmbeddedStringReader.ft(0x1c));
            key = key.Insert(14, EmbeddedStringReader.ft(0x1c));
            key = key.Insert(0x13, EmbeddedStringReader.ft(0x1c));
            key = key.Insert(0x18, EmbeddedStringReader.ft(0x1c));
            if (store)
            {
                // Only stored keys are cached, so a key built with store false leaves
                // LastProductKey unchanged.
                LastProductKey = key;
            }
            return key;
        }

        /// <summary>
        /// Every intermediate step and the final id are written into the shared LicenseFilePath
        /// field. Code reading that field during the call can see a partial value.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static string ComputeMachineId()
        {
            LicenseFilePath = "";
            // A cached BIOS serial of 29 or more characters is used as it is, with no WMI call. A
            // null or shorter value falls through to the live lookups.
            if ((CachedBiosSerial != null) && (CachedBiosSerial.Length >= 0x1d))
            {
                LicenseFilePath = CachedBiosSerial;
            }
            else
            {
                // Each fallback runs only when the previous source throws. QueryBiosSerial catches
                // its own WMI failures and returns a string, so an empty BIOS result does not move
                // on to the disk or CPU source.
                try
                {
                    LicenseFilePath = QueryBiosSerial();
                }
                catch
                {
                    try
                    {
                        LicenseFilePath = ReadDiskSerial();
                    }
                    catch
                    {
                        try
                        {
                            LicenseFilePath = QueryCpuId();
                        }
                        catch
                        {
                            // When every source fails, the id still gets the suffix, the prefix
                            // and encryption below, so it is never returned empty.
                            LicenseFilePath = "";
                        }
                    }
                }
            }
            LicenseFilePath = LicenseFilePath + EmbeddedStringReader.ft(0xa8);
            // Unlike in BuildProductKey, the prefix is applied here whenever one is set.
            if (KeyPrefix.Length > 0)
            {
                LicenseFilePath = KeyPrefix + LicenseFilePath;
            }
            LicenseFilePath = EncryptToBase64(LicenseFilePath);
            // This is the same reduction as in BuildProductKey. Only the first eight base64
            // characters survive, interleaved with zero bytes, then the string is wrapped and
            // split by inserts at positions 9, 14, 19 and 24.
            byte[] bytes = Encoding.Unicode.GetBytes(LicenseFilePath);
            LicenseFilePath = "";
            for (int i = 0; i < 0x10; i++)
            {
                LicenseFilePath = LicenseFilePath + bytes[i].ToString(EmbeddedStringReader.ft(140));
            }
            LicenseFilePath = EmbeddedStringReader.ft(160) + LicenseFilePath + EmbeddedStringReader.ft(0xa4);
            LicenseFilePath = LicenseFilePath.Insert(9, EmbeddedStringReader.ft(0x1c));
            LicenseFilePath = LicenseFilePath.Insert(14, EmbeddedStringReader.ft(0x1c));
            LicenseFilePath = LicenseFilePath.Insert(0x13, EmbeddedStringReader.ft(0x1c));
            LicenseFilePath = LicenseFilePath.Insert(0x18, EmbeddedStringReader.ft(0x1c));
            return LicenseFilePath;
        }

        /// <summary>
        /// Turns any exception from WriteToShare into 0, which callers cannot tell apart from a
        /// successful write of zero bytes.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static uint WriteToShareSafe(string directory, string fileName, string content)
        {
            try
            {
                return WriteToShare(content, directory, fileName);
            }
            catch
            {
                return 0;
            }
        }

        /// <summary>
        /// Any exception from ReadFromShare becomes an empty string, the same result an empty file
        /// gives.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static string ReadFromShareSafe(string directory, string fileName)
        {
            try
            {
                return ReadFromShare(directory, fileName);
            }
            catch
            {
                return "";
            }
        }

        /// <summary>
        /// Creates a LicenseHost of the given key size and loads its key from the XML. A malformed
        /// string makes FromXmlString throw to the caller.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static LicenseHost CreateRsaFromXml(string xml, int keySize)
        {
            LicenseHost host = new LicenseHost(keySize);
            host.FromXmlString(xml);
            return host;
        }

        /// <summary>
        /// Hands the check to host.Verify, whose result is returned unchanged.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static bool VerifySignature(LicenseHost host, byte[] data, byte[] signature)
        {
            return host.Verify(data, signature);
        }

        /// <summary>
        /// Reads a whole file into one array, opening it read-only while still letting other
        /// readers open it.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static byte[] ReadFileBytes(string path)
        {
            byte[] buffer;
            using (FileStream stream = new FileStream(path, FileMode.Open, FileAccess.Read, FileShare.Read))
            {
                int offset = 0;
                long length = stream.Length;
                // The length is cast to int, so the file must be smaller than 2 GB for the buffer
                // size to be correct.
                int remaining = (int) length;
                buffer = new byte[remaining];
                // Read may return fewer bytes than requested, so the loop advances offset and
                // shrinks remaining until the buffer is full.
                while (remaining > 0)
                {
                    int read = stream.Read(buffer, offset, remaining);
                    offset += read;
                    remaining -= read;
                }
            }
            return buffer;
        }

        /// <summary>
        /// FileMode.Create replaces any existing file, so afterwards the file holds exactly data.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        public static void WriteFileBytes(string path, byte[] data)
        {
            using (FileStream stream = new FileStream(path, FileMode.Create, FileAccess.Write, FileShare.Read))
            {
                stream.Write(data, 0, data.Length);
            }
        }

        /// <summary>
        /// Joins directory, the embedded string and fileName into one path, reads the file's whole
        /// size with one ReadFile call and decodes it as ASCII, where bytes above 127 become '?'.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        private static string ReadFromShare(string directory, string fileName)
        {
            uint handle = CreateFile(directory + EmbeddedStringReader.ft(0xac) + fileName, 0x80000000, 1, IntPtr.Zero, 3, 0, IntPtr.Zero);
            // uint.MaxValue marks a failed open. In that case the method throws with the directory
            // as the message, which ReadFromShareSafe turns into "".
            if (handle != uint.MaxValue)
            {
                uint size = GetFileSize(handle, IntPtr.Zero);
                byte[] buffer = new byte[size];
                uint read = 0;
                ReadFile(handle, buffer, size, ref read, IntPtr.Zero);
                CloseHandle(handle);
                return Encoding.ASCII.GetString(buffer, 0, buffer.Length);
            }
            throw new Exception(directory);
        }

        /// <summary>
        /// Encodes content as ASCII and writes it with one WriteFile call to the joined path.
        /// Returns the number of bytes written, or 0x21 when WriteFile reports failure.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        private static uint WriteToShare(string content, string directory, string fileName)
        {
            uint written = 0;
            byte[] bytes = Encoding.ASCII.GetBytes(content);
            uint handle = CreateFile(directory + EmbeddedStringReader.ft(0xac) + fileName, 0x40000000, 2, IntPtr.Zero, 2, 0, IntPtr.Zero);
            bool success = WriteFile(handle, bytes, (uint) bytes.Length, ref written, IntPtr.Zero);
            // The handle is closed before the result is checked, so it is released on both
            // outcomes.
            CloseHandle(handle);
            if (!success)
            {
                return 0x21;
            }
            return written;
        }

        /// <summary>
        /// Returns the first non-empty value of the embedded property across the instances of the
        /// embedded WMI class, and caches it in CpuId.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        private static string QueryCpuId()
        {
            if (!CpuIdLoaded)
            {
                try
                {
                    string processorId = string.Empty;
                    ManagementClass processorClass = new ManagementClass(EmbeddedStringReader.ft(0xb0));
                    ManagementObjectCollection processors = processorClass.GetInstances();
                    using (ManagementObjectCollection.ManagementObjectEnumerator enumerator = processors.GetEnumerator())
                    {
                        bool hasCurrent = enumerator.MoveNext();
                        ManagementObject processor;
                        while (hasCurrent)
                        {
                            processor = (ManagementObject)enumerator.Current;
                            // An instance whose property is missing or null throws inside the
                            // inner try and is skipped. An empty value keeps the search going, and
                            // the first non-empty value ends it.
                            if (processorId == string.Empty)
                            {
                                try
                                {
                                    processorId = processor.Properties[EmbeddedStringReader.ft(0xb4)].Value.ToString();
                                    if (processorId.Length == 0)
                                    {
                                        processorId = string.Empty;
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
                            hasCurrent = enumerator.MoveNext();
                        }
                    }
                    CpuId = processorId;
                }
                catch
                {
                }
                // The flag is set even when the query failed, so a failure is not retried and
                // later calls return the stored CpuId.
                CpuIdLoaded = true;
            }
            if (CpuId == string.Empty)
            {
                CpuId = "";
            }
            return CpuId;
        }

        /// <summary>
        /// Concatenates three properties read from one WMI collection. Each ReadWmiProperty call
        /// takes its own enumerator, and a missing property contributes "".
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        private static string QueryBiosSerial()
        {
            if (!BiosSerialLoaded)
            {
                // The flag is set before the query runs, so a failing query is not repeated on the
                // next call.
                BiosSerialLoaded = true;
                try
                {
                    ManagementObjectCollection bios = GetWmiInstances(EmbeddedStringReader.ft(0xb8));
                    BiosSerial = ((ReadWmiProperty(bios, EmbeddedStringReader.ft(0xbc)) + ReadWmiProperty(bios, EmbeddedStringReader.ft(0xc0))) + ReadWmiProperty(bios, EmbeddedStringReader.ft(0xc4)));
                }
                catch
                {
                }
                if (BiosSerial == string.Empty)
                {
                    BiosSerial = "";
                }
            }
            return BiosSerial;
        }

        /// <summary>
        /// Starts from GetMacAddress. Only when that result is empty does it scan WMI adapter
        /// instances for the first one whose boolean property is true and whose second property is
        /// non-empty. That value is uppercased, and the embedded string used in share paths is
        /// removed from it.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        private static string QueryDiskSerial()
        {
            if (!DiskSerialLoaded)
            {
                try
                {
                    string address = GetMacAddress();
                    if (address.Length == 0)
                    {
                        address = string.Empty;
                        ManagementClass adapterClass = new ManagementClass(EmbeddedStringReader.ft(200));
                        ManagementObjectCollection adapters = adapterClass.GetInstances();
                        using (ManagementObjectCollection.ManagementObjectEnumerator enumerator = adapters.GetEnumerator())
                        {
                            while (enumerator.MoveNext())
                            {
                                ManagementObject adapter = (ManagementObject)enumerator.Current;
                                // This check runs at the top of the next iteration, so the loop
                                // stops one step after a value is found.
                                if (address != string.Empty)
                                {
                                    break;
                                }
                                try
                                {
                                    if (((adapter[EmbeddedStringReader.ft(0xcc)] != null) && ((bool) adapter[EmbeddedStringReader.ft(0xcc)])) && ((adapter[EmbeddedStringReader.ft(0xd0)] != null) && (adapter[EmbeddedStringReader.ft(0xd0)].ToString().Length > 0)))
                                    {
                                        address = adapter[EmbeddedStringReader.ft(0xd0)].ToString().ToUpper();
                                        address = address.Replace(EmbeddedStringReader.ft(0xac), "");
                                    }
                                }
                                catch
                                {
                                }
                            }
                        }
                    }
                    DiskSerial = address;
                }
                catch
                {
                }
                // The flag is set after the try, so a lookup that throws leaves DiskSerial
                // unchanged and is not retried.
                DiskSerialLoaded = true;
            }
            if (DiskSerial == string.Empty)
            {
                DiskSerial = "";
            }
            return DiskSerial;
        }

        /// <summary>
        /// WMI supplies candidate addresses. Among Ethernet interfaces with IPv4 whose physical
        /// address is one of those candidates, the interface with the lowest IPv4 index is chosen.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        private static string QueryMacAddress()
        {
            if (!MacAddressLoaded)
            {
                try
                {
                    List<string> addresses = new List<string>();
                    ManagementObjectSearcher searcher = new ManagementObjectSearcher(EmbeddedStringReader.ft(0xd4));
                    foreach (ManagementObject item in searcher.Get())
                    {
                        // A null property throws here, and the outer catch turns that into the
                        // QueryDiskSerial fallback.
                        if (item[EmbeddedStringReader.ft(0xd8)].ToString().Contains(EmbeddedStringReader.ft(220)))
                        {
                            string address = item[EmbeddedStringReader.ft(0xe0)].ToString().Replace(EmbeddedStringReader.ft(0xac), "");
                            addresses.Add(address);
                        }
                    }
                    string bestAddress = "";
                    // Starting at int.MaxValue makes the first matching interface the current
                    // best. Because of the >= test, a tie keeps the earlier interface.
                    int bestIndex = 0x7fffffff;
                    IPv4InterfaceProperties ipv4;
                    foreach (NetworkInterface adapter in NetworkInterface.GetAllNetworkInterfaces())
                    {
                        if (((adapter.NetworkInterfaceType == NetworkInterfaceType.Ethernet) || (adapter.NetworkInterfaceType == NetworkInterfaceType.FastEthernetFx)) || (adapter.NetworkInterfaceType == NetworkInterfaceType.FastEthernetT))
                        {
                            if (!adapter.Supports(NetworkInterfaceComponent.IPv4))
                            {
                                continue;
                            }
                            // PhysicalAddress.ToString yields hex digits with no separators, so a
                            // match needs the WMI value to be in the same form after the embedded
                            // string is removed.
                            string physical = adapter.GetPhysicalAddress().ToString();
                            if (!addresses.Contains(physical))
                            {
                                continue;
                            }
                            ipv4 = adapter.GetIPProperties().GetIPv4Properties();
                            if ((ipv4 == null) || (ipv4.Index >= bestIndex))
                            {
                                continue;
                            }
                            bestIndex = ipv4.Index;
                            bestAddress = physical;
                        }
                    }
                    if (bestAddress.Length > 0)
                    {
                        string formatted = "";
                        // Splits the hex into two-character pairs joined by the embedded
                        // separator. For example, "001A2B3C4D5E" becomes six pairs, 00 through 5E,
                        // with five separators between them. An odd trailing digit is dropped.
                        for (int i = 0; i < (bestAddress.Length / 2); i++)
                        {
                            if (i > 0)
                            {
                                formatted = formatted + EmbeddedStringReader.ft(0x1c);
                            }
                            formatted = formatted + bestAddress.Substring(i * 2, 2);
                        }
                        MacAddress = formatted;
                    }
                    else
                    {
                        // When no adapter matches, or on any exception, the QueryDiskSerial result
                        // is used instead.
                        MacAddress = QueryDiskSerial();
                    }
                }
                catch
                {
                    MacAddress = QueryDiskSerial();
                }
                MacAddressLoaded = true;
                if (MacAddress == string.Empty)
                {
                    MacAddress = "";
                }
            }
            return MacAddress;
        }

        /// <summary>
        /// Opens the named WMI class and returns its first instance's property as a string. An
        /// instance whose property throws or is null is skipped, and any failure while opening the
        /// class gives "".
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static string QueryWmiProperty(string className, string propertyName)
        {
            string value = "";
            try
            {
                ManagementClass managementClass = new ManagementClass(className);
                ManagementObjectCollection instances = managementClass.GetInstances();
                using (ManagementObjectCollection.ManagementObjectEnumerator enumerator = instances.GetEnumerator())
                {
                    while (enumerator.MoveNext())
                    {
                        ManagementObject instance = (ManagementObject) enumerator.Current;
                        if (value != "")
                        {
                            continue;
                        }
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

        /// <summary>
        /// Uses the same first-match rule as QueryWmiProperty but over a collection already
        /// fetched, so one query can serve several property reads.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static string ReadWmiProperty(ManagementObjectCollection instances, string propertyName)
        {
            string value = "";
            try
            {
                using (ManagementObjectCollection.ManagementObjectEnumerator enumerator = instances.GetEnumerator())
                {
                    while (enumerator.MoveNext())
                    {
                        ManagementObject instance = (ManagementObject) enumerator.Current;
                        if (value != "")
                        {
                            continue;
                        }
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

        /// <summary>
        /// Fetches all instances of the class with no error handling, so exceptions reach the
        /// caller; QueryBiosSerial catches them.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static ManagementObjectCollection GetWmiInstances(string className)
        {
            ManagementClass managementClass = new ManagementClass(className);
            ManagementObjectCollection instances = managementClass.GetInstances();
            return instances;
        }
    }
}
