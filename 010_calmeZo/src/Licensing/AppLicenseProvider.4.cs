/*
 * Derives machine-bound identifiers and keys from hardware data, and provides file and signature
 * helpers for the license provider. BuildLicenseKey and BuildFallbackKey pick or build an
 * identifying string and prefix LicenseData when present. They encrypt it with fixed parameters
 * through EncryptToBase64 and reformat part of the result into a separated key. The hardware
 * lookups query WMI or network interfaces and cache their answer in a static field guarded by a
 * boolean flag, so later calls return the cached value without querying again. The file helpers
 * wrap CreateFile-based reads and writes so that failures come back as empty or zero results.
 */
namespace Licensing {
   using System;
   using System.Collections.Generic;
   using System.ComponentModel;
   using System.IO;
   using System.Management;
   using System.Net.NetworkInformation;
   using System.Runtime.CompilerServices;
   using System.Security.Cryptography;
   using System.Text;
   using App.Verification;

   internal partial class AppLicenseProvider : LicenseProvider {
      /// <summary>
      /// Because the key and IV are fixed, the same input always yields the same ciphertext, which
      /// keeps derived machine keys stable across runs. The text is encoded as UTF-16 before
      /// encryption, so changing the encoding, key, IV or cipher mode changes every key built from
      /// this output. FlushFinalBlock must run before ToArray, or the final padded block is missing
      /// from the result.
      /// </summary>
      [MethodImpl(MethodImplOptions.NoInlining)]
      internal static string EncryptToBase64(string value) {
         byte[] key = Encoding.ASCII.GetBytes("KEY_PLACEHOLDER_32_BYTES_0000000");
         byte[] iv = Encoding.ASCII.GetBytes("IV_PLACEHOLDER16");
         SymmetricAlgorithm algorithm = ResourceStringDecoder.js();
         algorithm.Mode = CipherMode.CBC;
         ICryptoTransform encryptor = algorithm.CreateEncryptor(key, iv);
         MemoryStream memoryStream = new MemoryStream();
         CryptoStream cryptoStream = new CryptoStream(memoryStream, encryptor, CryptoStreamMode.Write);
         byte[] plainBytes = Encoding.Unicode.GetBytes(value);
         cryptoStream.Write(plainBytes, 0x0, plainBytes.Length);
         cryptoStream.FlushFinalBlock();
         byte[] cipherBytes = memoryStream.ToArray();
         memoryStream.Close();
         cryptoStream.Close();
         return Convert.ToBase64String(cipherBytes);
      }

      /// <summary>
      /// When storeResult is true, BuildFallbackKey runs first for its side effect of filling
      /// ComputerName, and the final key is saved to MachineId. When it is false, only the plain
      /// decoded suffix is encrypted and no LicenseData is mixed in.
      /// </summary>
      [MethodImpl(MethodImplOptions.NoInlining)]
      internal static string BuildLicenseKey(bool storeResult) {
         if (storeResult) {
            BuildFallbackKey();
         }
         string key = ResourceStringDecoder.DecodeResourceString(0x1b0);
         if (storeResult && LicenseData.Length > 0x0) {
            key = LicenseData + key;
         }
         key = EncryptToBase64(key);
         // The base64 text is ASCII, so in UTF-16 every second byte is zero: the 16 bytes read
         // below cover only the first 8 base64 characters, and the text must be at least that
         // long.
         byte[] keyBytes = Encoding.Unicode.GetBytes(key);
         key = "";
         for (int index = 0x0; index < 0x10; index++) {
            key += keyBytes[index].ToString(ResourceStringDecoder.DecodeResourceString(0x1a0));
         }
         key = ResourceStringDecoder.DecodeResourceString(0x1b4) + key + ResourceStringDecoder.DecodeResourceString(0x1b8);
         // Each offset is measured in the string as already changed by the earlier inserts, so
         // these four calls must stay in this order. Insert throws if the string is shorter than
         // the offset.
         key = key.Insert(9, ResourceStringDecoder.DecodeResourceString(0x130));
         key = key.Insert(14, ResourceStringDecoder.DecodeResourceString(0x130));
         key = key.Insert(19, ResourceStringDecoder.DecodeResourceString(0x130));
         key = key.Insert(24, ResourceStringDecoder.DecodeResourceString(0x130));
         if (storeResult) {
            MachineId = key;
         }
         return key;
      }

      /// <summary>
      /// Uses ComputerName as its working buffer and leaves the finished key there. It also returns
      /// that key.
      /// </summary>
      [MethodImpl(MethodImplOptions.NoInlining)]
      internal static string BuildFallbackKey() {
         ComputerName = "";
         // A ProductCode of at least 29 characters is used verbatim in place of hardware data.
         if (ProductCode != null && ProductCode.Length >= 29) {
            ComputerName = ProductCode;
         } else {
            // The chain moves to the next source only when a call throws. QueryProcessorId catches
            // its own errors, so an empty result from it is kept rather than replaced.
            try {
               ComputerName = QueryProcessorId();
            } catch {
               try {
                  ComputerName = rb();
               } catch {
                  try {
                     ComputerName = QueryBiosSerial();
                  } catch {
                     ComputerName = "";
                  }
               }
            }
         }
         // The steps below repeat BuildLicenseKey's encrypt-and-format pipeline with a different
         // suffix. Here LicenseData is prefixed whenever it is non-empty, with no storeResult
         // switch.
         ComputerName += ResourceStringDecoder.DecodeResourceString(0x1bc);
         if (LicenseData.Length > 0x0) {
            ComputerName = LicenseData + ComputerName;
         }
         ComputerName = EncryptToBase64(ComputerName);
         byte[] keyBytes = Encoding.Unicode.GetBytes(ComputerName);
         ComputerName = "";
         for (int index = 0x0; index < 0x10; index++) {
            ComputerName += keyBytes[index].ToString(ResourceStringDecoder.DecodeResourceString(0x1a0));
         }
         ComputerName = ResourceStringDecoder.DecodeResourceString(0x1b4) + ComputerName + ResourceStringDecoder.DecodeResourceString(0x1b8);
         ComputerName = ComputerName.Insert(9, ResourceStringDecoder.DecodeResourceString(0x130));
         ComputerName = ComputerName.Insert(14, ResourceStringDecoder.DecodeResourceString(0x130));
         ComputerName = ComputerName.Insert(19, ResourceStringDecoder.DecodeResourceString(0x130));
         ComputerName = ComputerName.Insert(24, ResourceStringDecoder.DecodeResourceString(0x130));
         return ComputerName;
      }

      /// <summary>
      /// Any exception becomes a return value of 0, so callers never see file errors from this
      /// method.
      /// </summary>
      [MethodImpl(MethodImplOptions.NoInlining)]
      internal static uint WriteFileSafe(string directory, string fileName, string content) {
         try {
            uint bytesWritten = WriteSharedFile(content, directory, fileName);
            return bytesWritten;
         }
         catch {
            return 0u;
         }
      }

      /// <summary>
      /// Any exception, including the one ReadSharedText throws when the file cannot be opened,
      /// becomes an empty string.
      /// </summary>
      [MethodImpl(MethodImplOptions.NoInlining)]
      internal static string ReadFileSafe(string directory, string fileName) {
         try {
            return ReadSharedText(directory, fileName);
         }
         catch {
            return "";
         }
      }

      /// <summary>
      /// The key size is passed to the LicenseKeyPair constructor before the XML key material is
      /// loaded into it.
      /// </summary>
      [MethodImpl(MethodImplOptions.NoInlining)]
      internal static AppLicenseProvider.LicenseKeyPair LoadRsaKey(string xmlKey, int keySize) {
         AppLicenseProvider.LicenseKeyPair keyPair = new AppLicenseProvider.LicenseKeyPair(keySize);
         keyPair.FromXmlString(xmlKey);
         return keyPair;
      }

      [MethodImpl(MethodImplOptions.NoInlining)]
      internal static bool VerifySignature(AppLicenseProvider.LicenseKeyPair keyPair, byte[] data, byte[] signature) {
         return keyPair.NOHHFAMEKPLFIHHDMABPLMBHOODPEIFLCNCH(data, signature);
      }

      /// <summary>
      /// Read may return fewer bytes than requested, so the loop keeps reading and advancing the
      /// offset until the whole file length has been consumed.
      /// </summary>
      [MethodImpl(MethodImplOptions.NoInlining)]
      internal static byte[] ReadAllBytes(string path) {
         byte[] buffer;
         using (FileStream stream = new FileStream(path, FileMode.Open, FileAccess.Read, FileShare.Read)) {
            int offset = 0x0;
            long length = stream.Length;
            int remaining = (int)length;
            buffer = new byte[remaining];

            while (remaining > 0x0) {
               int read = stream.Read(buffer, offset, remaining);
               offset += read;
               remaining -= read;
            }
         }

         return buffer;
      }

      [MethodImpl(MethodImplOptions.NoInlining)]
      public static void WriteAllBytes(string path, byte[] data) {
         // FileMode.Create replaces any existing file, truncating it before data is written.
         using (FileStream stream = new FileStream(path, FileMode.Create, FileAccess.Write, FileShare.Read)) {
            stream.Write(data, 0, data.Length);
         }
      }

      [MethodImpl(MethodImplOptions.NoInlining)]
      private static string ReadSharedText(string directory, string fileName) {
         // The path is built as directory + decoded separator + fileName.
         uint handle = CreateFile(directory + ResourceStringDecoder.DecodeResourceString(0x1c0) + fileName, 2147483648u, 1u, IntPtr.Zero, 3u, 0u, IntPtr.Zero);
         // A handle equal to uint.MaxValue is treated as failure. In that case the method throws,
         // with the directory as the message.
         if (handle != uint.MaxValue) {
            uint size = GetFileSize(handle, IntPtr.Zero);
            byte[] buffer = new byte[(long)size];
            uint bytesRead = 0u;
            ReadFile(handle, buffer, size, ref bytesRead, IntPtr.Zero);
            CloseHandle(handle);
            // The bytes are decoded as ASCII, matching the ASCII encoding used by WriteSharedFile.
            return Encoding.ASCII.GetString(buffer, 0, buffer.Length);
         }
         throw new Exception(directory);
      }

      [MethodImpl(MethodImplOptions.NoInlining)]
      private static uint WriteSharedFile(string content, string directory, string fileName) {
         uint bytesWritten = 0u;
         // Encoding.ASCII replaces non-ASCII characters with '?', so such content is not preserved
         // exactly.
         byte[] buffer = Encoding.ASCII.GetBytes(content);
         uint handle = CreateFile(directory + ResourceStringDecoder.DecodeResourceString(0x1c0) + fileName, 1073741824u, 2u, IntPtr.Zero, 2u, 0u, IntPtr.Zero);
         bool succeeded = WriteFile(handle, buffer, (uint)buffer.Length, ref bytesWritten, IntPtr.Zero);
         CloseHandle(handle);
         // If WriteFile reports failure, the method returns 33 instead of a byte count.
         if (!succeeded) {
            return 33u;
         }
         return bytesWritten;
      }

      [MethodImpl(MethodImplOptions.NoInlining)]
      private static string QueryBiosSerial() {
         // UseProxy marks the lookup as done and ServerUrl holds its cached result. The flag is
         // set even when the query throws, so a failed lookup is not retried and ServerUrl keeps
         // its previous value.
         if (!UseProxy) {
            try {
               string serial = string.Empty;
               ManagementClass managementClass = new ManagementClass(ResourceStringDecoder.DecodeResourceString(0x1c4));
               ManagementObjectCollection instances = managementClass.GetInstances();
               foreach (ManagementObject instance in instances) {
                  // The loop takes the first instance whose property converts to a non-empty
                  // string. Instances that throw, for example on a null value, are skipped.
                  if (serial == string.Empty) {
                     try {
                        serial = instance.Properties[ResourceStringDecoder.DecodeResourceString(0x1c8)].Value.ToString();
                        if (serial.Length == 0) {
                           serial = string.Empty;
                        } else {
                           break;
                        }
                     } catch {
                     }
                  }
               }
               ServerUrl = serial;
            } catch {
            }
            UseProxy = true;
         }
         if (ServerUrl == string.Empty) {
            ServerUrl = string.Empty;
         }
         return ServerUrl;
      }

      [MethodImpl(MethodImplOptions.NoInlining)]
      private static string QueryProcessorId() {
         // The flag is set before querying, so a query that throws is not retried on later calls.
         // In that case ProxyAddress keeps whatever it held before.
         if (!AllowOffline) {
            AllowOffline = true;
            try {
               ManagementObjectCollection instances = qy(ResourceStringDecoder.DecodeResourceString(0x1cc));
               // The result is the three decoded properties concatenated in this fixed order, each
               // read through qx from the same qy collection.
               ProxyAddress = qx(instances, ResourceStringDecoder.DecodeResourceString(0x1d0)) + qx(instances, ResourceStringDecoder.DecodeResourceString(0x1d4)) + qx(instances, ResourceStringDecoder.DecodeResourceString(0x1d8));
            } catch {
            }
            if (ProxyAddress == string.Empty) {
               ProxyAddress = "";
            }
         }
         return ProxyAddress;
      }

      [MethodImpl(MethodImplOptions.NoInlining)]
      private static string QueryDiskSerial() {
         // IsOffline and OfflineToken follow the same run-once caching pattern as the other
         // lookups. If rf throws, OfflineToken is left unchanged.
         if (!IsOffline) {
            try {
               string serial = rf();
               if (serial.Length == 0) {
                  serial = string.Empty;
                  ManagementClass managementClass = new ManagementClass(ResourceStringDecoder.DecodeResourceString(0x1dc));
                  ManagementObjectCollection instances = managementClass.GetInstances();
                  foreach (ManagementObject instance in instances) {
                     if (serial != string.Empty) {
                        break;
                     }
                     try {
                        // An instance is accepted only when the first decoded property is non-null
                        // and true and the second is non-null with non-empty text. That text is
                        // then upper-cased and stripped of the decoded separator.
                        if ((instance[ResourceStringDecoder.DecodeResourceString(0x1e0)] != null) && ((bool)instance[ResourceStringDecoder.DecodeResourceString(0x1e0)]) && (instance[ResourceStringDecoder.DecodeResourceString(0x1e4)] != null) && (instance[ResourceStringDecoder.DecodeResourceString(0x1e4)].ToString().Length > 0x0)) {
                           serial = instance[ResourceStringDecoder.DecodeResourceString(0x1e4)].ToString().ToUpper();
                           serial = serial.Replace(ResourceStringDecoder.DecodeResourceString(0x1c0), "");
                        }
                     }
                     catch {
                     }
                  }
               }
               OfflineToken = serial;
            }
            catch {
            }
            IsOffline = true;
         }
         if (OfflineToken == string.Empty) {
            OfflineToken = string.Empty;
         }
         return OfflineToken;
      }

      [MethodImpl(MethodImplOptions.NoInlining)]
      private static string QueryMacAddress() {
         // IsReferred and ReferralCode cache the result. Every path below sets ReferralCode,
         // falling back to QueryDiskSerial when nothing matches or anything throws.
         if (!IsReferred) {
            try {
               List<string> adapterAddresses = new List<string>();
               ManagementObjectSearcher searcher = new ManagementObjectSearcher(ResourceStringDecoder.DecodeResourceString(0x1e8));

               foreach (ManagementObject instance in searcher.Get()) {
                  // Builds the list of candidate addresses from WMI instances whose decoded
                  // property contains the decoded marker, with the separator removed so they can
                  // be compared with PhysicalAddress text.
                  if (instance[ResourceStringDecoder.DecodeResourceString(0x1ec)].ToString().Contains(ResourceStringDecoder.DecodeResourceString(0x1f0))) {
                     string address = instance[ResourceStringDecoder.DecodeResourceString(0x1f4)].ToString().Replace(ResourceStringDecoder.DecodeResourceString(0x1c0), "");
                     adapterAddresses.Add(address);
                  }
               }

               string selectedAddress = "";
               IPv4InterfaceProperties ipv4Properties;
               int lowestIndex = Int32.MaxValue;

               // Among Ethernet-type interfaces with IPv4 whose address also appears in the WMI
               // list, the one with the lowest IPv4 index wins. This makes the choice independent
               // of enumeration order.
               foreach (NetworkInterface networkInterface in NetworkInterface.GetAllNetworkInterfaces()) {
                  if ((networkInterface.NetworkInterfaceType == NetworkInterfaceType.Ethernet) || (networkInterface.NetworkInterfaceType == NetworkInterfaceType.FastEthernetFx) || (networkInterface.NetworkInterfaceType == NetworkInterfaceType.FastEthernetT)) {
                     if (networkInterface.Supports(NetworkInterfaceComponent.IPv4)) {
                        // PhysicalAddress.ToString yields uppercase hex digits with no separators,
                        // so the WMI strings must be in the same form to match.
                        string address = networkInterface.GetPhysicalAddress().ToString();
                        if (adapterAddresses.Contains(address)) {
                           ipv4Properties = networkInterface.GetIPProperties().GetIPv4Properties();
                           if ((ipv4Properties != null) && (ipv4Properties.Index < lowestIndex)) {
                              lowestIndex = ipv4Properties.Index;
                              selectedAddress = address;
                           }
                        }
                     }
                  }
               }

               string formattedAddress = "";

               if (selectedAddress.Length > 0x0) {
                  // The address is regrouped in two-character pairs joined by the decoded
                  // separator. For example, 12 hex digits give 6 pairs with 5 separators, and an
                  // odd trailing character would be dropped.
                  for (int index = 0x0; index < selectedAddress.Length / 0x2; index++) {
                     if (index > 0x0) {
                        formattedAddress += ResourceStringDecoder.DecodeResourceString(0x130);
                     }
                     formattedAddress += selectedAddress.Substring(index * 0x2, 0x2);
                  }
                  ReferralCode = formattedAddress;
               } else { //backup if we cannot find ethernet card
                  ReferralCode = QueryDiskSerial();
               }
            } catch {
               ReferralCode = QueryDiskSerial();
            }
            IsReferred = true;
            if (ReferralCode == string.Empty) {
               ReferralCode = "";
            }
         }
         return ReferralCode;
      }

      /// <summary>
      /// Returns the property text from the first instance whose value converts without throwing; a
      /// null value throws and moves on to the next instance. Failing to open the class or
      /// enumerate instances yields an empty string.
      /// </summary>
      [MethodImpl(MethodImplOptions.NoInlining)]
      internal static string QueryWmiProperty(string className, string propertyName) {
         string result = "";
         try {
            ManagementClass managementClass = new ManagementClass(className);
            ManagementObjectCollection instances = managementClass.GetInstances();
            foreach (ManagementObject instance in instances) {
               if (result == "") {
                  try {
                     result = instance[propertyName].ToString();
                     break;
                  } catch {
                     result = "";
                  }
               }
            }
         } catch {
            result = "";
         }
         return result;
      }
   }
}
