/*
 * Reads machine identifiers for the licence provider through WMI queries and a native adapter
 * call. Each of the five private getters keeps its answer in a static cache with a loaded flag
 * that it sets before querying. Later calls therefore return the first result, or an empty string
 * after a failure, without querying again. QueryFirstProperty, GetPropertyFromCollection and
 * GetWmiInstances are the shared WMI helpers. The two adapter getters join two WMI queries by an
 * id property. GetMacAddressFromNative reads bytes from the first structure filled by
 * GetAdaptersInfo and caches nothing.
 */
using Resources;

using System;
using System.Net.NetworkInformation;
using System.Management;
using System.Collections;
using System.Collections.Generic;
using System.Security.Cryptography;
using System.ComponentModel;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
using System.Security.AccessControl;
using System.Security.Principal;
using Microsoft.Win32;



namespace Licensing
{
    internal partial class CustomLicenseProvider : LicenseProvider
    {
        private uint stateVersion = 1u;

        [MethodImplAttribute(MethodImplOptions.NoInlining)]
        public CustomLicenseProvider()
        {
        }
        /// <summary>
        /// Six constant predicates, three true and three false. NoInlining keeps each one a real
        /// method call rather than a constant folded into the caller.
        /// </summary>
        [MethodImplAttribute(MethodImplOptions.NoInlining)]
        internal static bool ReturnTrueOne()
        {
            return true;
        }
        [MethodImplAttribute(MethodImplOptions.NoInlining)]
        internal static bool ReturnFalseOne()
        {
            return false;
        }
        [MethodImplAttribute(MethodImplOptions.NoInlining)]
        internal static bool ReturnTrueTwo()
        {
            return true;
        }
        [MethodImplAttribute(MethodImplOptions.NoInlining)]
        internal static bool ReturnFalseTwo()
        {
            return false;
        }

        [MethodImplAttribute(MethodImplOptions.NoInlining)]
        internal static bool ReturnTrueThree()
        {
            return true;
        }
        [MethodImplAttribute(MethodImplOptions.NoInlining)]
        internal static bool ReturnFalseThree()
        {
            return false;
        }


        /// <summary>
        /// Walks the instances of the WMI class and returns the property text from the first
        /// instance where reading it works. A missing or null property throws inside the inner try,
        /// which resets result and moves on to the next instance. An unknown class, a failed query
        /// or a class with no instances yields an empty string.
        /// </summary>
        [MethodImplAttribute(MethodImplOptions.NoInlining)]
        internal static string QueryFirstProperty(string className, string propertyName)
        {
            string result = "";
            try
            {
                ManagementClass managementClass = new ManagementClass(className);
                ManagementObjectCollection instances = managementClass.GetInstances();
                foreach (ManagementObject item in instances)
                {
                    if (result == "")
                    {
                        try
                        {
                            result = item[propertyName].ToString();
                            break;
                        }
                        catch
                        {
                            result = "";
                        }
                    }
                }
            }
            catch
            {
                result = "";
            }
            return result;
        }
        /// <summary>
        /// Applies the same first-successful-instance rule as QueryFirstProperty to a collection
        /// the caller already holds, so one query can serve several properties.
        /// </summary>
        [MethodImplAttribute(MethodImplOptions.NoInlining)]
        internal static string GetPropertyFromCollection(ManagementObjectCollection instances, string propertyName)
        {
            string result = "";
            try
            {

                foreach (ManagementObject item in instances)
                {
                    if (result == "")
                    {
                        try
                        {
                            result = item[propertyName].ToString();
                            break;
                        }
                        catch
                        {
                            result = "";
                        }
                    }
                }
            }
            catch
            {
                result = "";
            }
            return result;
        }
        /// <summary>
        /// Unlike the other two helpers, this lets query exceptions reach the caller;
        /// GetCompositeHardwareId catches them.
        /// </summary>
        [MethodImplAttribute(MethodImplOptions.NoInlining)]
        internal static ManagementObjectCollection GetWmiInstances(string className)
        {
            ManagementClass managementClass = new ManagementClass(className);
            ManagementObjectCollection instances = managementClass.GetInstances();
            return instances;
        }

        /// <summary>
        /// Concatenates four properties (table entries 784, 824, 828 and 832) read from one query
        /// of class 820, with no separator, so a property that comes back empty simply drops out.
        /// Each part comes from the first instance that has it, which need not be the same instance
        /// for all four.
        /// </summary>
        [MethodImplAttribute(MethodImplOptions.NoInlining)]
        private static string GetCompositeHardwareId()
        {
            if(!HardwareIdLoaded)
            {
                try
                {
                    // The flag is set before the query, so a failure is cached as the empty string
                    // and never retried.
                    HardwareIdLoaded = true;
                    ManagementObjectCollection instances = GetWmiInstances(EncryptedStringTable.LookupString(820));
                    HardwareIdCache=GetPropertyFromCollection(instances, EncryptedStringTable.LookupString(784)) + GetPropertyFromCollection(instances, EncryptedStringTable.LookupString(824)) + GetPropertyFromCollection(instances, EncryptedStringTable.LookupString(828)) + GetPropertyFromCollection(instances, EncryptedStringTable.LookupString(832));
                }
                catch
                {
                    HardwareIdCache = "";
                }
            }
            return HardwareIdCache; 
        }
        /// <summary>
        /// Returns the first readable property 788 of class 836 via QueryFirstProperty and caches
        /// it after the first call.
        /// </summary>
        [MethodImplAttribute(MethodImplOptions.NoInlining)]
        private static string GetBoardSerial()
        {
            if (!BoardSerialLoaded)
            {
                try
                {
                    BoardSerialLoaded = true;
                    BoardSerialCache = QueryFirstProperty(EncryptedStringTable.LookupString(836), EncryptedStringTable.LookupString(788));
                }
                catch
                {
                    BoardSerialCache = "";
                }
            }
            return BoardSerialCache;
        }
        /// <summary>
        /// From query 840, collects the 844 ids of items whose 848 property is present and equals
        /// neither 852 nor 856. It then scans query 860 for an entry whose 864 equals one of those
        /// ids, in id order, and returns that entry's trimmed 788 property. The result is stored in
        /// ActivationCode, which is this method's cache.
        /// </summary>
        [MethodImplAttribute(MethodImplOptions.NoInlining)]
        private static string GetAdapterMacAddress()
        {
            if (AdapterMacLoaded) 
            {
               return ActivationCode;
            }
            AdapterMacLoaded = true;
            ActivationCode = "";
            try
            {
                ArrayList deviceIds = new ArrayList();
                ManagementObjectSearcher searcher = new ManagementObjectSearcher(EncryptedStringTable.LookupString(840));
                foreach (ManagementObject item in searcher.Get())
                {
                    if (item[EncryptedStringTable.LookupString(844)] != null && item[EncryptedStringTable.LookupString(848)] != null && item[EncryptedStringTable.LookupString(848)].ToString() != EncryptedStringTable.LookupString(852) && item[EncryptedStringTable.LookupString(848)].ToString() != EncryptedStringTable.LookupString(856))
                    {
                        deviceIds.Add(item[EncryptedStringTable.LookupString(844)].ToString());
                    }
                }
                searcher = new ManagementObjectSearcher(EncryptedStringTable.LookupString(860));
                ManagementObjectCollection entries = searcher.Get();
                foreach (string deviceId in deviceIds)
                {
                    foreach (ManagementObject item in entries)
                    {
                        if (item[EncryptedStringTable.LookupString(864)] != null)
                        {
                            string entryId = item[EncryptedStringTable.LookupString(864)].ToString();
                            if (entryId == deviceId && item[EncryptedStringTable.LookupString(788)] != null)
                            {
                                    var value = item[EncryptedStringTable.LookupString(788)];
                                    // An empty value, or one starting with control character 31,
                                    // ends the scan of entries for this id only; the outer loop
                                    // continues with the next id.
                                    if (value == null || value.ToString() == string.Empty || value.ToString()[0] == Convert.ToChar(31))
                                    {
                                        break;
                                    }
                                ActivationCode = value.ToString().Trim();
                                return ActivationCode;
                            }
                        }
                    }
                }
            }
            catch
            {
                ActivationCode = "";
            }
            // Reached when no id matched or a query failed. ActivationCode is then empty, so later
            // calls return the same empty string.
            return "";
        }
        /// <summary>
        /// Uses the same two queries and id filter as GetAdapterMacAddress, but takes property 788
        /// from the first query's items and stores it per id in hdisks. The second query only
        /// confirms which ids have a matching 864 entry. The first id in collection order that has
        /// both a stored value and a match wins.
        /// </summary>
        [MethodImplAttribute(MethodImplOptions.NoInlining)]
        private static string GetAdapterMacByName()
        {
            if(AdapterNameLoaded)
            {
                return AdapterNameCache;
            }
            AdapterNameLoaded = true;
            AdapterNameCache = "";
            try
            {
                ArrayList deviceIds = new ArrayList();

                Dictionary<string, string> hdisks= new Dictionary<string, string>();

                ManagementObjectSearcher searcher = new ManagementObjectSearcher(EncryptedStringTable.LookupString(840));
                foreach (ManagementObject item in searcher.Get())
                {
                    if (item[EncryptedStringTable.LookupString(844)] != null && item[EncryptedStringTable.LookupString(848)] != null && item[EncryptedStringTable.LookupString(848)].ToString() != EncryptedStringTable.LookupString(852) && item[EncryptedStringTable.LookupString(848)].ToString() != EncryptedStringTable.LookupString(856))
                    {
                        deviceIds.Add(item[EncryptedStringTable.LookupString(844)].ToString());
                        if(item[EncryptedStringTable.LookupString(788)]!=null && item[EncryptedStringTable.LookupString(788)].ToString().Trim().Length>0)
                        {
                            // Only non-blank values are stored, trimmed. A repeated id overwrites
                            // its earlier value.
                            hdisks[item[EncryptedStringTable.LookupString(844)].ToString()]= item[EncryptedStringTable.LookupString(788)].ToString().Trim();
                        }
                    }
                }
                searcher = new ManagementObjectSearcher(EncryptedStringTable.LookupString(860));
                ManagementObjectCollection entries = searcher.Get();
                foreach (string deviceId in deviceIds)
                {
                    foreach (ManagementObject item in entries)
                    {
                        if (item[EncryptedStringTable.LookupString(864)] != null)
                        {
                            string entryId = item[EncryptedStringTable.LookupString(864)].ToString();
                            if (entryId == deviceId && hdisks.ContainsKey(entryId) )
                            {
                                AdapterNameCache=hdisks[entryId];
                                return AdapterNameCache;
                            }
                        }
                    }
                }
            }
            catch
            {
            }
            return "";
        }

        /// <summary>
        /// Picks property 872 from the first usable instance of class 868. A value is dropped when
        /// it contains table string 876, or when the instance's 848 property equals 852 or 856. The
        /// loop stops at the first value still non-empty. Only the text after the last backslash is
        /// kept, so A\B\C becomes C, and text without a backslash is kept whole.
        /// </summary>
        [MethodImplAttribute(MethodImplOptions.NoInlining)]
        private static string GetBootDeviceName()
        {
            if(!DiskNameLoaded)
            {
                DiskNameLoaded = true;
                try
                {
                    string name = string.Empty;
                    ManagementClass managementClass = new ManagementClass(EncryptedStringTable.LookupString(868));
                    ManagementObjectCollection instances = managementClass.GetInstances();
                    foreach (ManagementObject item in instances)
                    {
                        // An instance whose properties throw is skipped by the empty catch, and
                        // the loop moves on to the next one.
                        try
                        {
                            if (name == string.Empty)
                            {
                                if (item.Properties[EncryptedStringTable.LookupString(872)] != null)
                                {
                                    if (item.Properties[EncryptedStringTable.LookupString(872)].Value != null)
                                    {
                                        name = item.Properties[EncryptedStringTable.LookupString(872)].Value.ToString();
                                        if(name.Length>0)
                                        {
                                            if(name.IndexOf(EncryptedStringTable.LookupString(876))>=0)
                                            {
                                                name = "";
                                            }
                                        }
                                        if (item.Properties[EncryptedStringTable.LookupString(848)] != null)
                                        {
                                            if (item.Properties[EncryptedStringTable.LookupString(848)].Value != null)
                                            {
                                                string state = item.Properties[EncryptedStringTable.LookupString(848)].Value.ToString();
                                                if (state == EncryptedStringTable.LookupString(852))
                                                {
                                                    name = "";
                                                }
                                                if (state == EncryptedStringTable.LookupString(856))
                                                {
                                                    name = "";
                                                }
                                            }
                                        }
                                        if(name.Length==0)
                                        {
                                            name = string.Empty;
                                        }
                                        else
                                        {
                                            break;
                                        }
                                    }
                                }
                            }
                        }
                        catch
                        {
                        }
                    }
                    if (name == string.Empty)
                    {
                        name = "";
                    }
                    DiskNameCache = name;
                    if (DiskNameCache.Length>0)
                    {
                        string[] parts = DiskNameCache.Split(new char[] { '\\' });
                        DiskNameCache = parts[parts.Length - 1];
                    }
                }
                catch
                {
                    DiskNameCache = "";
                }
            }
            return DiskNameCache;
        }
        /// <summary>
        /// Starts with a buffer the size of one AdapterInfoStruct. When GetAdaptersInfo answers
        /// 111, the buffer is regrown to the size the call wrote back into size, and the call is
        /// repeated once. On status 0, only the structure at the start of the buffer is read. The
        /// first SizeOfImage bytes of its Signature are each formatted with table string 732 and
        /// concatenated, so a SizeOfImage of 6 gives six formatted pieces in a row. Any other
        /// status or an exception leaves the result empty, and every call queries again.
        /// </summary>
        [MethodImplAttribute(MethodImplOptions.NoInlining)]
        internal static string GetMacAddressFromNative()
        {
            String result = string.Empty;
            // Step 1: Retrieve all network adapters
            try
            {
                long size = Marshal.SizeOf(typeof(AdapterInfoStruct));
                IntPtr buffer = Marshal.AllocHGlobal(new IntPtr(size));
                int status = GetAdaptersInfo(buffer, ref size);
                if (status == 111)
                {
                    buffer = Marshal.ReAllocHGlobal(buffer, new IntPtr(size));
                    status = GetAdaptersInfo(buffer, ref size);
                }
                if (status == 0)
                {
                    IntPtr current = buffer;
                    AdapterInfoStruct adapter = (AdapterInfoStruct)Marshal.PtrToStructure(current, typeof(AdapterInfoStruct));
                    for (int x = 0; x < (long)adapter.SizeOfImage; x++)
                    {
                        result += adapter.Signature[x].ToString(EncryptedStringTable.LookupString(732));
                    }
                    Marshal.FreeHGlobal(buffer);
                }
                else
                {
                    Marshal.FreeHGlobal(buffer);
                }
            }
            catch
            {
            }
            if (result == string.Empty)
            {
                result = "";
            }
            return result;
        }
    }
}
