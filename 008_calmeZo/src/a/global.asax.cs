/*
 * Builds hardware-bound identification codes and reads or writes named streams attached to files.
 * Machine data comes from several management-instrumentation lookups. Each lookup caches its
 * result in static fields behind a flag, so it is not repeated after its first run.
 * BuildMachineCode takes the first identifier source that does not throw. Both code builders pass
 * their text through EncryptText, keep 16 bytes of the result as formatted text, then wrap it and
 * insert separators. The stream wrappers turn failures into empty or zero results, while the file
 * and signature helpers let exceptions through.
 */
using System;

namespace a {
    internal partial class o : System.ComponentModel.LicenseProvider {
        /// <summary>
        /// Encrypts the UTF-16 bytes of text in CBC mode with the algorithm from c.h.el() and
        /// returns Base64. Key and IV are the same on every call, so the same text and algorithm
        /// give the same output each time, which keeps the codes built below repeatable.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        internal static string EncryptText(string text) {
            // Placeholder key material; set the real values before use.
            byte[] key = new byte[32];
            byte[] iv = new byte[16];
            System.Security.Cryptography.SymmetricAlgorithm algorithm = c.h.el();
            // The mode is set before CreateEncryptor so that the encryptor is built in CBC mode.
            algorithm.Mode = System.Security.Cryptography.CipherMode.CBC;
            System.Security.Cryptography.ICryptoTransform encryptor = algorithm.CreateEncryptor(key, iv);
            System.IO.MemoryStream memory = new System.IO.MemoryStream();
            System.Security.Cryptography.CryptoStream crypto = new System.Security.Cryptography.CryptoStream((System.IO.Stream)memory, encryptor, System.Security.Cryptography.CryptoStreamMode.Write);
            byte[] plain = System.Text.Encoding.Unicode.GetBytes(text);
            crypto.Write(plain, 0, plain.Length);
            // FlushFinalBlock writes the last padded block into memory; calling ToArray before it
            // would lose that block.
            crypto.FlushFinalBlock();
            byte[] encrypted = memory.ToArray();
            memory.Close();
            crypto.Close();
            return System.Convert.ToBase64String(encrypted);
        }

        /// <summary>
        /// Encrypts and formats a fixed value the same way BuildMachineCode does, prefixing hf only
        /// when includeMachine is true and hf is non-empty. In machine mode BuildMachineCode runs
        /// first and updates hy, but its return value is discarded.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        internal static string BuildProductCode(bool includeMachine) {
            if (includeMachine) {
                BuildMachineCode();
            }
            string code = c.h.ep(1056);
            if (includeMachine && hf.Length > 0) {
                code = hf + code;
            }
            code = EncryptText(code);
            // Only the first 16 bytes of the UTF-16 form of the Base64 text are kept. Base64
            // characters are ASCII, so these are eight characters, each followed by a zero byte;
            // text starting "QUJD" gives 0x51, 0x00, 0x55, 0x00, 0x4A, 0x00, 0x44, 0x00. The
            // Base64 text needs at least eight characters for indexes 0 to 15 to exist.
            byte[] bytes = System.Text.Encoding.Unicode.GetBytes(code);
            code = "";
            for (int index = 0; index < 16; index++) {
                // Each byte is formatted with the format string from c.h.ep(1040) and appended in
                // order.
                code += bytes[index].ToString(c.h.ep(1040));
            }
            code = c.h.ep(1060) + code + c.h.ep(1064);
            // Each insert position refers to the string as already changed by the earlier inserts,
            // so later indexes count the separators added before them. Insert throws
            // ArgumentOutOfRangeException if an index exceeds the current length.
            code = code.Insert(9, c.h.ep(928));
            code = code.Insert(14, c.h.ep(928));
            code = code.Insert(19, c.h.ep(928));
            code = code.Insert(24, c.h.ep(928));
            if (includeMachine) {
                // hx receives the code only in machine mode, so a plain product code leaves it
                // unchanged.
                hx = code;
            }
            return code;
        }

        /// <summary>
        /// Picks a machine identifier, appends a fixed suffix, and adds the hf prefix when it is
        /// non-empty. It then produces the same wrapped, separated 16-byte form as
        /// BuildProductCode, keeping the result in hy as well as returning it.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        internal static string BuildMachineCode() {
            hy = "";
            // A stored ho of at least 29 characters is used as is, and no hardware query runs.
            if (ho != null && ho.Length >= 29) {
                hy = ho;
            } else {
                // Each fallback runs only when the source before it throws. A source that returns
                // an empty string ends the chain, and that empty value still gets the suffix.
                try {
                    hy = GetBoardSerial();
                } catch {
                    try {
                        hy = lv();
                    } catch {
                        try {
                            hy = GetSystemSerial();
                        } catch {
                            hy = "";
                        }
                    }
                }
            }
            hy += c.h.ep(1068);
            if (hf.Length > 0) {
                hy = hf + hy;
            }
            hy = EncryptText(hy);
            byte[] bytes = System.Text.Encoding.Unicode.GetBytes(hy);
            hy = "";
            // Same 16-byte selection and formatting as in BuildProductCode.
            for (int index = 0; index < 16; index++) {
                hy += bytes[index].ToString(c.h.ep(1040));
            }
            hy = c.h.ep(1060) + hy + c.h.ep(1064);
            hy = hy.Insert(9, c.h.ep(928));
            hy = hy.Insert(14, c.h.ep(928));
            hy = hy.Insert(19, c.h.ep(928));
            hy = hy.Insert(24, c.h.ep(928));
            return hy;
        }

        /// <summary>
        /// Forwards to WriteStreamCore, which takes content first. Any exception becomes 0, while a
        /// failed write inside WriteStreamCore reports 33.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        internal static uint WriteStream(string path, string streamName, string content) {
            try {
                uint written = WriteStreamCore(content, path, streamName);
                return written;
            } catch {
                return 0u;
            }
        }

        /// <summary>
        /// Any failure, including a stream that cannot be opened, comes back as an empty string.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        internal static string ReadStream(string path, string streamName) {
            try {
                return ReadStreamCore(path, streamName);
            } catch {
                return "";
            }
        }

        /// <summary>
        /// Builds the nested verifier with keySize and loads its key from XML. Exceptions from the
        /// constructor or FromXmlString reach the caller.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        internal static o.GDCNOJIGBCPDNFFFIJKJMCFGJFNPPGOHLLEL CreateVerifier(string xml, int keySize) {
            o.GDCNOJIGBCPDNFFFIJKJMCFGJFNPPGOHLLEL verifier = new o.GDCNOJIGBCPDNFFFIJKJMCFGJFNPPGOHLLEL(keySize);
            verifier.FromXmlString(xml);
            return verifier;
        }

        /// <summary>
        /// The result comes entirely from the verifier's own check of signature against data.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        internal static bool VerifyData(o.GDCNOJIGBCPDNFFFIJKJMCFGJFNPPGOHLLEL verifier, byte[] data, byte[] signature) {
            return verifier.NOHHFAMEKPLFIHHDMABPLMBHOODPEIFLCNCH(data, signature);
        }

        /// <summary>
        /// Reads the whole file into one buffer sized from its length at open time. FileShare.Read
        /// lets others read the file meanwhile but refuses writers.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        internal static byte[] ReadFileBytes(string path) {
            byte[] buffer;
            using (System.IO.FileStream stream = new System.IO.FileStream(path, System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.Read)) {
                int offset = 0;
                long length = stream.Length;
                // The length is cast to int, so the buffer size assumes the file is smaller than
                // int.MaxValue bytes.
                int remaining = (int)length;
                buffer = new byte[remaining];
                // Read may return fewer bytes than requested, so offset advances and remaining
                // shrinks until the buffer is full.
                while (remaining > 0) {
                    int read = stream.Read(buffer, offset, remaining);
                    dz_unused_guard(read);
                    offset += read;
                    remaining -= read;
                }
            }
            return buffer;
        }

        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        public static void WriteFileBytes(string path, byte[] data) {
            // FileMode.Create replaces the contents of an existing file or creates a new one.
            // Others may read it but not write while it is open.
            using (System.IO.FileStream stream = new System.IO.FileStream(path, System.IO.FileMode.Create, System.IO.FileAccess.Write, System.IO.FileShare.Read)) {
                stream.Write(data, 0, data.Length);
            }
        }

        /// <summary>
        /// Opens the name built from path, the c.h.ep(1072) text and streamName through lg. A
        /// handle equal to uint.MaxValue is treated as failure and thrown as an exception carrying
        /// path, which ReadStream turns into "".
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        private static string ReadStreamCore(string path, string streamName) {
            uint handle = lg(path + c.h.ep(1072) + streamName, 2147483648u, 1u, IntPtr.Zero, 3u, 0u, IntPtr.Zero);
            if (handle != uint.MaxValue) {
                // The buffer is sized from le's result, and the whole buffer is decoded regardless
                // of the count lf puts in read. On a short read the unread zero bytes decode as
                // NUL characters.
                uint size = le(handle, IntPtr.Zero);
                byte[] buffer = new byte[(long)size];
                uint read = 0u;
                lf(handle, buffer, size, ref read, IntPtr.Zero);
                lj(handle);
                return System.Text.Encoding.ASCII.GetString(buffer, 0, buffer.Length);
            }
            throw new Exception(path);
        }

        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        private static uint WriteStreamCore(string content, string path, string streamName) {
            uint written = 0u;
            byte[] bytes = System.Text.Encoding.ASCII.GetBytes(content);
            uint handle = lg(path + c.h.ep(1072) + streamName, 1073741824u, 2u, IntPtr.Zero, 2u, 0u, IntPtr.Zero);
            bool success = li(handle, bytes, (uint)bytes.Length, ref written, IntPtr.Zero);
            lj(handle);
            if (!success) {
                return 33u;
            }
            return written;
        }

        /// <summary>
        /// Reads one property from the instances of a management class once. The first instance
        /// with a non-empty value wins, and instances that throw are skipped. ia is set even after
        /// an error, so the query is not retried, and hz then keeps whatever it held before.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        private static string GetSystemSerial() {
            if (!ia) {
                try {
                    string value = string.Empty;
                    System.Management.ManagementClass managementClass = new System.Management.ManagementClass(c.h.ep(1076));
                    System.Management.ManagementObjectCollection instances = managementClass.GetInstances();
                    foreach (System.Management.ManagementObject instance in instances) {
                        if (value == string.Empty) {
                            try {
                                value = instance.Properties[c.h.ep(1080)].Value.ToString();
                                if (value.Length == 0) {
                                    value = string.Empty;
                                } else {
                                    break;
                                }
                            } catch {
                            }
                        }
                    }
                    hz = value;
                } catch {
                }
                ia = true;
            }
            if (hz == string.Empty) {
                hz = "";
            }
            return hz;
        }

        /// <summary>
        /// Concatenates three properties of one management class, each taken from the first
        /// instance that yields it, through GetFirstValue. ic is set before the query, so a failure
        /// is not retried, and a missing property adds an empty string instead of stopping the
        /// chain.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        private static string GetBoardSerial() {
            if (!ic) {
                ic = true;
                try {
                    System.Management.ManagementObjectCollection instances = GetClassInstances(c.h.ep(1084));
                    ib = GetFirstValue(instances, c.h.ep(1088)) + GetFirstValue(instances, c.h.ep(1092)) + GetFirstValue(instances, c.h.ep(1096));
                } catch {
                }
                if (ib == string.Empty) {
                    ib = "";
                }
            }
            return ib;
        }

        /// <summary>
        /// Uses lz() when it returns a non-empty value. Otherwise it scans management instances for
        /// the first one whose flag property is true and whose address property is non-empty, then
        /// upper-cases that address and strips the c.h.ep(1072) text. If lz() throws, id keeps its
        /// previous value.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        private static string GetAdapterAddress() {
            if (!ie) {
                try {
                    string address = lz();
                    if (address.Length == 0) {
                        address = string.Empty;
                        System.Management.ManagementClass managementClass = new System.Management.ManagementClass(c.h.ep(1100));
                        System.Management.ManagementObjectCollection instances = managementClass.GetInstances();
                        foreach (System.Management.ManagementObject instance in instances) {
                            // The scan stops once an address is found; instances whose properties
                            // throw are skipped.
                            if (!(address == string.Empty)) {
                                break;
                            }
                            try {
                                if (instance[c.h.ep(1104)] != null && (bool)instance[c.h.ep(1104)] && instance[c.h.ep(1108)] != null && instance[c.h.ep(1108)].ToString().Length > 0) {
                                    address = instance[c.h.ep(1108)].ToString().ToUpper();
                                    address = address.Replace(c.h.ep(1072), "");
                                }
                            } catch {
                            }
                        }
                    }
                    id = address;
                } catch {
                }
                ie = true;
            }
            if (id == string.Empty) {
                id = "";
            }
            return id;
        }

        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        private static string GetPrimaryMacAddress() {
            if (!ih) {
                try {
                    System.Collections.Generic.List<string> physicalAddresses = new System.Collections.Generic.List<string>();
                    // Addresses are collected with separators stripped so they match
                    // PhysicalAddress.ToString(), which gives hex digits with no separators. The
                    // later Contains check is exact, so letter case must match too.
                    System.Management.ManagementObjectSearcher searcher = new System.Management.ManagementObjectSearcher(c.h.ep(1112));
                    foreach (System.Management.ManagementObject adapter in searcher.Get()) {
                        if (adapter[c.h.ep(1116)].ToString().Contains(c.h.ep(1120))) {
                            string physicalAddress = adapter[c.h.ep(1124)].ToString().Replace(c.h.ep(1072), "");
                            physicalAddresses.Add(physicalAddress);
                        }
                    }
                    string selected = "";
                    int lowestIndex = int.MaxValue;
                    // Among Ethernet-type interfaces with IPv4 whose address is in the list, the
                    // one with the lowest IPv4 index wins. Ties keep the first seen, because the
                    // comparison is strict.
                    foreach (System.Net.NetworkInformation.NetworkInterface networkInterface in System.Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces()) {
                        if (networkInterface.NetworkInterfaceType == System.Net.NetworkInformation.NetworkInterfaceType.Ethernet || networkInterface.NetworkInterfaceType == System.Net.NetworkInformation.NetworkInterfaceType.FastEthernetFx || networkInterface.NetworkInterfaceType == System.Net.NetworkInformation.NetworkInterfaceType.FastEthernetT) {
                            if (networkInterface.Supports(System.Net.NetworkInformation.NetworkInterfaceComponent.IPv4)) {
                                string physicalAddress = networkInterface.GetPhysicalAddress().ToString();
                                if (physicalAddresses.Contains(physicalAddress)) {
                                    System.Net.NetworkInformation.IPv4InterfaceProperties properties = networkInterface.GetIPProperties().GetIPv4Properties();
                                    if (properties != null && properties.Index < lowestIndex) {
                                        lowestIndex = properties.Index;
                                        selected = physicalAddress;
                                    }
                                }
                            }
                        }
                    }
                    string formatted = "";
                    if (selected.Length > 0) {
                        // Splits the address into two-character groups joined by c.h.ep(928);
                        // 001A2B3C4D5E gives 00, 1A, 2B, 3C, 4D, 5E. Integer division would drop
                        // an odd trailing character.
                        for (int index = 0; index < selected.Length / 2; index++) {
                            if (index > 0) {
                                formatted += c.h.ep(928);
                            }
                            formatted += selected.Substring(index * 2, 2);
                        }
                        ig = formatted;
                    } else {
                        // Falls back when no listed interface matched.
                        ig = GetAdapterAddress();
                    }
                } catch {
                    // Also falls back on any exception, including a null property in the searcher
                    // results.
                    ig = GetAdapterAddress();
                }
                ih = true;
                if (ig == string.Empty) {
                    ig = "";
                }
            }
            return ig;
        }

        /// <summary>
        /// Returns the text of propertyName on the first instance where reading it does not throw,
        /// even if that text is empty. A null property throws and moves on to the next instance,
        /// and any other failure yields "".
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        internal static string GetClassValue(string className, string propertyName) {
            string value = "";
            try {
                System.Management.ManagementClass managementClass = new System.Management.ManagementClass(className);
                System.Management.ManagementObjectCollection instances = managementClass.GetInstances();
                foreach (System.Management.ManagementObject instance in instances) {
                    if (value == "") {
                        try {
                            value = instance[propertyName].ToString();
                            break;
                        } catch {
                            value = "";
                        }
                    }
                }
            } catch {
                value = "";
            }
            return value;
        }

        /// <summary>
        /// Same first-instance rule as GetClassValue, applied to an existing collection so several
        /// properties can be read from one query.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        internal static string GetFirstValue(System.Management.ManagementObjectCollection instances, string propertyName) {
            string value = "";
            try {
                foreach (System.Management.ManagementObject instance in instances) {
                    if (value == "") {
                        try {
                            value = instance[propertyName].ToString();
                            break;
                        } catch {
                            value = "";
                        }
                    }
                }
            } catch {
                value = "";
            }
            return value;
        }

        /// <summary>
        /// Nothing is caught here; each caller in this class wraps the call in its own handler.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        internal static System.Management.ManagementObjectCollection GetClassInstances(string className) {
            System.Management.ManagementClass managementClass = new System.Management.ManagementClass(className);
            System.Management.ManagementObjectCollection instances = managementClass.GetInstances();
            return instances;
        }

        /// <summary>
        /// Concatenates four properties from one management class. ij is set before the query, so
        /// after a failure ii stays "" and the query is not repeated.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        private static string GetHardwareSignature() {
            if (!ij) {
                try {
                    ij = true;
                    System.Management.ManagementObjectCollection instances = GetClassInstances(c.h.ep(1128));
                    ii = GetFirstValue(instances, c.h.ep(1092)) + GetFirstValue(instances, c.h.ep(1132)) + GetFirstValue(instances, c.h.ep(1136)) + GetFirstValue(instances, c.h.ep(1140));
                } catch {
                    ii = "";
                }
            }
            return ii;
        }

        /// <summary>
        /// Caches one property through GetClassValue, which already turns its own failures into an
        /// empty string; il stops later calls from querying again.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        private static string GetSecondarySerial() {
            if (!il) {
                try {
                    il = true;
                    ik = GetClassValue(c.h.ep(1144), c.h.ep(1096));
                } catch {
                    ik = "";
                }
            }
            return ik;
        }
    }
}
