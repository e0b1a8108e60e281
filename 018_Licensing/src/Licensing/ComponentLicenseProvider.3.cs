/*
 * Derives machine-bound key strings from hardware identifiers and moves text and bytes to and from
 * files. Each hardware getter runs a WMI or network query once, caches the result in a static
 * field, and sets a loaded flag so later calls skip the query. ComputeDeviceKey picks the first
 * identifier source that works, prefixes LicenseKey, and encrypts the result. BuildMachineKey runs
 * the same encode pipeline on a fixed resource string, then formats the output into a grouped key.
 * The file helpers come in pairs: the native ReadFileText and WriteFileData address a named stream
 * of a path and are wrapped by methods that turn exceptions into "" or 0, and a second pair uses
 * FileStream for plain byte files.
 */
using System;
using System.ComponentModel;
using System.Management;
using System.Net.NetworkInformation;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
using System.IO;
using System.Text;
using System.Collections.Generic;
using App.Resources;

namespace Licensing
{
    internal partial class ComponentLicenseProvider : LicenseProvider
    {
        /// <summary>
        /// Raw Win32 imports used only by ReadFileText and WriteFileData; handles are passed as
        /// 32-bit uint, and a failed CreateFile is recognised by comparing against 0xFFFFFFFF.
        /// </summary>
        [DllImport("kernel32", SetLastError=true)]
        private static extern uint GetFileSize(uint hFile, IntPtr lpFileSizeHigh);

        [DllImport("kernel32", SetLastError=true)]
        private static extern uint ReadFile(uint hFile, byte[] lpBuffer, uint nNumberOfBytesToRead, ref uint lpNumberOfBytesRead, IntPtr lpOverlapped);

        [DllImport("kernel32", SetLastError=true)]
        private static extern uint CreateFile(string lpFileName, uint dwDesiredAccess, uint dwShareMode, IntPtr lpSecurityAttributes, uint dwCreationDisposition, uint dwFlagsAndAttributes, IntPtr hTemplateFile);

        [DllImport("kernel32.dll", SetLastError=true)]
        private static extern bool WriteFile(uint hFile, byte[] lpBuffer, uint nNumberOfBytesToWrite, ref uint lpNumberOfBytesWritten, IntPtr lpOverlapped);

        [DllImport("kernel32.dll", SetLastError=true)]
        private static extern bool CloseHandle(uint hObject);
        
        /// <summary>
        /// Optional prefix mixed into both DeviceKey and BuildMachineKey(true); while it is empty,
        /// neither result depends on it.
        /// </summary>
        internal static string LicenseKey = "";
        /// <summary>
        /// Preferred device identifier: ComputeDeviceKey uses it only when it is non-null and at
        /// least 29 characters long, otherwise it falls back to the hardware queries.
        /// </summary>
        private static string cachedWmiId = null;
        /// <summary>
        /// Set only by BuildMachineKey when called with updateLastKey true, so it holds the most
        /// recent refreshed machine key.
        /// </summary>
        internal static string LastKey;
        /// <summary>
        /// Rebuilt from scratch on every ComputeDeviceKey call; readers see intermediate values
        /// while that method runs.
        /// </summary>
        internal static string DeviceKey;
        private static string cachedDiskSerial = null;
        /// <summary>
        /// Each loaded flag pairs with the cache field above it and stops the WMI query from
        /// running again, even after a failed query left the cache null.
        /// </summary>
        private static bool diskSerialLoaded = false;
        private static string cachedCpuIds = null;
        private static bool cpuIdsLoaded = false;
        private static string cachedAdapterMac = null;
        private static bool adapterMacLoaded = false;
        private static string cachedNetworkAddress = null;
        /// <summary>
        /// Guards cachedNetworkAddress in the same way the loaded flags guard the other caches.
        /// </summary>
        private static bool hasSerialNumber = false;
        private static string activationCode = null;
        private static bool boardKeyLoaded = false;

        /// <summary>
        /// With updateLastKey true, DeviceKey is recomputed first and LicenseKey is prefixed; with
        /// false, the result depends only on the fixed resource string and EncryptString, and
        /// LastKey is left unchanged.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static string BuildMachineKey(bool updateLastKey)
        {
            if (updateLastKey == true)
            {
                ComputeDeviceKey();
            }

            string key = KeyValidator.DecodeResourceString(148);

            if ((updateLastKey == true) && (LicenseKey.Length > 0))
            {
                key = LicenseKey + key;
            }
            
            // Only the first 16 bytes of the UTF-16 encoding are used, so the encrypted string
            // must be at least 8 characters long, or the loop below throws
            // IndexOutOfRangeException.
            key = EncryptString(key);
            byte[] bytes = System.Text.Encoding.Unicode.GetBytes(key);
            key = "";

            for (int i = 0; i < 16; i++)
            {
                // Each of the 16 bytes is formatted with the resource format string and appended
                // in order, so the body length is 16 times that format's output width.
                key += bytes[i].ToString(KeyValidator.DecodeResourceString(132));
            }

            key = KeyValidator.DecodeResourceString(152) + key + KeyValidator.DecodeResourceString(156);
            // The inserts run in sequence on the growing string, so indexes 14, 19 and 24 already
            // count the separators added before them; the wrapped string must be long enough for
            // index 24 or Insert throws.
            key = key.Insert(9, KeyValidator.DecodeResourceString(20));
            key = key.Insert(14, KeyValidator.DecodeResourceString(20));
            key = key.Insert(19, KeyValidator.DecodeResourceString(20));
            key = key.Insert(24, KeyValidator.DecodeResourceString(20));
            if (updateLastKey == true) {LastKey = key;}

            return key;
        }
        
        /// <summary>
        /// Hardware sources are tried in order: the cached identifier, then CPU data, then the
        /// adapter address, then the disk serial, and finally an empty string when each earlier
        /// call throws. The result is then encoded exactly like BuildMachineKey and stored in
        /// DeviceKey.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static string ComputeDeviceKey()
        {
            DeviceKey = "";
            if ((cachedWmiId != null) && (cachedWmiId.Length >= 29))
            {
                DeviceKey = cachedWmiId;
            }
            else
            {
                try
                {
                    DeviceKey = GetCpuIds();
                }
                catch
                {
                    try
                    {
                        DeviceKey = GetAdapterMac2();
                    }
                    catch
                    {
                        try
                        {
                            DeviceKey = GetDiskSerial();
                        }
                        catch
                        {
                            DeviceKey = "";
                        }
                    }
                }
            }
            // The fixed suffix keeps the encrypted input non-empty even when every hardware source
            // produced nothing.
            DeviceKey += KeyValidator.DecodeResourceString(160);
           
            if (LicenseKey.Length > 0)
            {
                DeviceKey = LicenseKey + DeviceKey;
            }

            DeviceKey = EncryptString(DeviceKey);
            byte[] bytes = System.Text.Encoding.Unicode.GetBytes(DeviceKey);
            DeviceKey = "";

            for (int i = 0; i < 16; i++)
            {
                DeviceKey += bytes[i].ToString(KeyValidator.DecodeResourceString(132));
            }

            DeviceKey = KeyValidator.DecodeResourceString(152) + DeviceKey + KeyValidator.DecodeResourceString(156);
            DeviceKey = DeviceKey.Insert(9, KeyValidator.DecodeResourceString(20));
            DeviceKey = DeviceKey.Insert(14, KeyValidator.DecodeResourceString(20));
            DeviceKey = DeviceKey.Insert(19, KeyValidator.DecodeResourceString(20));
            DeviceKey = DeviceKey.Insert(24, KeyValidator.DecodeResourceString(20));

            return DeviceKey;
        }
        
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static uint WriteProtectedFile(string path, string streamName, string text)
        {
            try
            {
                uint written = WriteFileData(text, path, streamName);
                return written;
            }
            catch
            {
                return 0;
            }
        }
        
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static string TryReadProtected(string path, string streamName)
        {
            try
            {
                return ReadFileText(path, streamName);
            }
            catch
            {
                return "";
            }
        }
        
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static LicenseState LoadRsaKey(string xml, int keySize)
        {
            // Builds the key container at the requested size and loads its parameters from the XML
            // text; a malformed string makes FromXmlString throw to the caller.
            LicenseState state = new LicenseState(keySize);
            state.FromXmlString(xml);
            return state;
        }

        // Verify a file signature
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static bool VerifySignature(LicenseState state, byte[] data, byte[] signature)
        {
            return (state.NOHHFAMEKPLFIHHDMABPLMBHOODPEIFLCNCH(data, signature));
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static byte[] ReadFileBytes(string path)
        {
            byte[] buffer;
            using (FileStream stream = new FileStream(path, FileMode.Open, FileAccess.Read, FileShare.Read))
            {
                int offset = 0;
                long length = stream.Length;
                // The length is narrowed to int, so the buffer size is limited to int.MaxValue
                // bytes.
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
            // FileMode.Create truncates an existing file, so the data replaces the whole previous
            // content.
            using (FileStream stream = new FileStream(path, FileMode.Create, FileAccess.Write, FileShare.Read))
            {
                stream.Write(data, 0, data.Length);
            }
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        private static string ReadFileText(string path, string streamName)
        {
            // Opens read-only (GENERIC_READ), shares read access, and uses OPEN_EXISTING, so a
            // missing target fails instead of being created; the target name is path, a resource
            // separator and streamName joined together.
            uint handle = ComponentLicenseProvider.CreateFile(path + KeyValidator.DecodeResourceString(164) + streamName, 0x80000000, 1, IntPtr.Zero, 3, 0, IntPtr.Zero);
            if (handle != 0xFFFFFFFF)
            {
                // Passing IntPtr.Zero for the high word keeps only the low 32 bits of the size,
                // and the whole buffer is decoded even if fewer bytes were read.
                uint size = ComponentLicenseProvider.GetFileSize(handle, IntPtr.Zero);
                byte[] buffer = new byte[size];
                uint read = 0;
                ComponentLicenseProvider.ReadFile(handle, buffer, size, ref read, IntPtr.Zero);
                ComponentLicenseProvider.CloseHandle(handle);
                return System.Text.Encoding.ASCII.GetString(buffer, 0, buffer.Length);
            }
            // The thrown exception carries only the path; TryReadProtected maps it to "".
            throw new Exception(path);
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        private static uint WriteFileData(string text, string path, string streamName)
        {
            uint written = 0;

            byte[] buffer = System.Text.Encoding.ASCII.GetBytes(text);
            // GENERIC_WRITE with CREATE_ALWAYS replaces any existing content, and the text is
            // stored as ASCII, so characters outside ASCII are written as the encoder's
            // replacement byte.
            uint handle = ComponentLicenseProvider.CreateFile(path + KeyValidator.DecodeResourceString(164) + streamName, 0x40000000, 2, IntPtr.Zero, 2, 0, IntPtr.Zero);
            bool success = WriteFile(handle, buffer, (uint)buffer.Length, ref written, IntPtr.Zero);
            CloseHandle(handle);

            if (success == false)
            {
                return 33;
            }

            return written;
        }
        
        /// <summary>
        /// Returns the first non-empty value of the resource-named property across the class
        /// instances; instances whose property throws are skipped.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        private static string GetDiskSerial()
        {

            if (diskSerialLoaded == false)
            {

                try
                {
                    string serial = string.Empty;
                    System.Management.ManagementClass managementClass = new System.Management.ManagementClass(KeyValidator.DecodeResourceString(168));
                    System.Management.ManagementObjectCollection instances = managementClass.GetInstances();
                    foreach (System.Management.ManagementObject instance in instances)
                    {
                        if (serial == string.Empty)
                        {
                            try
                            {
                                // A null property value throws here, and the empty catch moves on
                                // to the next instance.
                                serial = instance.Properties[KeyValidator.DecodeResourceString(172)].Value.ToString();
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
                    cachedDiskSerial = serial;
                }
                catch
                {

                }
                // The flag is set even when the class query itself threw, which leaves
                // cachedDiskSerial null and prevents a retry.
                diskSerialLoaded = true;
            }

            if (cachedDiskSerial == string.Empty)
            {
                cachedDiskSerial = "";
            }

            return cachedDiskSerial;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        private static string GetCpuIds()
        {

            if (cpuIdsLoaded == false)
            {
                // The flag is set before querying, so a failed query is never retried and the
                // cache stays null.
                cpuIdsLoaded = true;

                try
                {
                    ManagementObjectCollection instances = GetWmiInstances(KeyValidator.DecodeResourceString(176));
                    // Three property values are read from one collection and concatenated;
                    // GetFirstPropertyValue enumerates the collection from the start each time,
                    // and a missing property contributes "".
                    cachedCpuIds = GetFirstPropertyValue(instances, KeyValidator.DecodeResourceString(180)) + GetFirstPropertyValue(instances, KeyValidator.DecodeResourceString(184)) + GetFirstPropertyValue(instances, KeyValidator.DecodeResourceString(188));
                }
                catch
                {

                }

                if (cachedCpuIds == string.Empty)
                {

                    cachedCpuIds = "";
                }
            }

            return cachedCpuIds;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        private static string GetAdapterMac()
        {
            if (adapterMacLoaded == false)
            {
                try
                {
                    // The primary source is GetHardwareHexId; the WMI scan below runs only when it
                    // returns an empty string.
                    string mac = GetHardwareHexId();

                    if (mac.Length == 0)
                    {
                        mac = string.Empty;
                        ManagementClass managementClass = new ManagementClass(KeyValidator.DecodeResourceString(192));
                        ManagementObjectCollection instances = managementClass.GetInstances();
                        foreach (ManagementObject instance in instances)
                        {
                            // The check sits at the top of the loop, so after a match the next
                            // iteration stops the scan; the first instance whose boolean property
                            // is true and whose address property is non-empty wins.
                            if (mac != string.Empty) { break; }
                            try
                            {
                                if ((instance[KeyValidator.DecodeResourceString(196)] != null) && ((bool)instance[KeyValidator.DecodeResourceString(196)]) && (instance[KeyValidator.DecodeResourceString(200)] != null) && (instance[KeyValidator.DecodeResourceString(200)].ToString().Length > 0))
                                {
                                    // The address is upper-cased and the resource separator is
                                    // stripped, giving a bare hex string.
                                    mac = instance[KeyValidator.DecodeResourceString(200)].ToString().ToUpper();
                                    mac = mac.Replace(KeyValidator.DecodeResourceString(164), "");
                                }
                            }
                            catch
                            {

                            }
                        }
                    }
                    cachedAdapterMac = mac;
                }
                catch
                {

                }
                adapterMacLoaded = true;
            }

            if (cachedAdapterMac == string.Empty)
            {
                cachedAdapterMac = "";
            }

            return cachedAdapterMac;
        }

        /// <summary>
        /// Prefers the physical address of a wired IPv4 adapter that also appears in the WMI
        /// result, choosing the lowest IPv4 interface index, and falls back to GetAdapterMac when
        /// none matches or anything throws.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        private static string GetNetworkAddress()
        {
            if (hasSerialNumber == false)
            {
                try
                {
                    List<string> pciAddresses = new List<string>();
                    ManagementObjectSearcher searcher = new ManagementObjectSearcher(KeyValidator.DecodeResourceString(204));
                    foreach (ManagementObject adapter in searcher.Get())
                    {
                        // A null value for the filter property throws here, which sends the whole
                        // method to the catch and the GetAdapterMac fallback.
                        if (adapter[KeyValidator.DecodeResourceString(208)].ToString().Contains(KeyValidator.DecodeResourceString(212)))
                        {
                            // Separators are removed so that these strings can be compared exactly
                            // with PhysicalAddress.ToString(), which has no separators.
                            string address = adapter[KeyValidator.DecodeResourceString(216)].ToString().Replace(KeyValidator.DecodeResourceString(164), "");
                            pciAddresses.Add(address);
                        }
                    }

                    string bestAddress = string.Empty;
                    int bestIndex = int.MaxValue;

                    foreach (NetworkInterface networkInterface in NetworkInterface.GetAllNetworkInterfaces())
                    {
                        if (networkInterface.NetworkInterfaceType == NetworkInterfaceType.Ethernet || networkInterface.NetworkInterfaceType == NetworkInterfaceType.FastEthernetFx ||
                            networkInterface.NetworkInterfaceType == NetworkInterfaceType.FastEthernetT)
                        {
                            if (networkInterface.Supports(NetworkInterfaceComponent.IPv4))
                            {
                                string physicalAddress = networkInterface.GetPhysicalAddress().ToString();
                                // The match is an exact string comparison, so a WMI address that
                                // differs only in letter case does not match.
                                if (pciAddresses.Contains(physicalAddress))
                                {
                                    IPv4InterfaceProperties properties = networkInterface.GetIPProperties().GetIPv4Properties();
                                    // The lowest index wins; for example, matching interfaces with
                                    // indexes 12 and 4 leave the address of index 4.
                                    if (properties != null && properties.Index < bestIndex)
                                    {
                                        bestIndex = properties.Index;
                                        bestAddress = physicalAddress;
                                    }
                                }
                            }
                        }
                    }

                    if (bestAddress.Length > 0)
                    {
                        string formatted = "";
                        // The address is split into two-character pairs joined by the resource
                        // separator; for example, a 12-character address "001A2B3C4D5E" gives six
                        // pairs with five separators, and an odd trailing character would be
                        // dropped.
                        for(int i=0;i < bestAddress.Length / 2;i++)
                        {
                            if (i>0)
                            {
                                formatted += KeyValidator.DecodeResourceString(20);
                            }
                            formatted += bestAddress.Substring(i * 2, 2);
                        }

                        cachedNetworkAddress = formatted;
                    }
                    else
                    {
                        cachedNetworkAddress = GetAdapterMac();
                    }
                }
                catch
                {
                    cachedNetworkAddress = GetAdapterMac();
                }
                // The flag is set after either branch, so the fallback result is cached as well.
                hasSerialNumber = true;

                if (cachedNetworkAddress == string.Empty)
                {
                    cachedNetworkAddress = "";
                }
            }
            return cachedNetworkAddress;
        }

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
            catch {
                value = "";
            }

            return value;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static string GetFirstPropertyValue(ManagementObjectCollection instances, string propertyName)
        {
            string value = "";

            try
            {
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

        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static ManagementObjectCollection GetWmiInstances(string className)
        {
            ManagementClass managementClass = new ManagementClass(className);
            ManagementObjectCollection instances = managementClass.GetInstances();

            return instances;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        private static string GetBoardKey()
        {
            if (boardKeyLoaded == false)
            {
                try
                {
                    // The flag is set before the query, so a failure leaves activationCode as ""
                    // permanently.
                    boardKeyLoaded = true;

                    ManagementObjectCollection instances = GetWmiInstances(KeyValidator.DecodeResourceString(220));
                    activationCode = GetFirstPropertyValue(instances, KeyValidator.DecodeResourceString(184)) + GetFirstPropertyValue(instances, KeyValidator.DecodeResourceString(224)) + GetFirstPropertyValue(instances, KeyValidator.DecodeResourceString(228)) + GetFirstPropertyValue(instances, KeyValidator.DecodeResourceString(232));
                }
                catch
                {
                    activationCode = "";
                }
            }
            return activationCode;
        }
    }
}
