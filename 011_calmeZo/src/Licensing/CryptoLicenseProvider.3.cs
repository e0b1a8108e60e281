/*
 * Derives a machine code from hardware identifiers read through System.Management and the network
 * interfaces, and builds license keys by encrypting a string, Base64-encoding it and reformatting
 * its first bytes as a grouped code. GetMachineCode tries the board source first, then wj, then
 * the BIOS source. It salts the result with SaltPrefix and runs the same encrypt-and-format steps
 * that BuildLicenseKey uses, storing results in the shared static fields MachineCode and
 * LicenseKey. Each hardware reader queries once and keeps its value behind a loaded flag. The
 * other helpers read and write files and wrap a LicenseDataBag.
 */
using App.Crypto;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.IO;
using System.Linq;
using System.Management;
using System.Runtime.CompilerServices;
using System.Security.Cryptography;
using System.Text;
using Instances = System.Management.ManagementObjectCollection;
using NetworkInformation = System.Net.NetworkInformation;

namespace Licensing;

internal partial class CryptoLicenseProvider : LicenseProvider
{
   [MethodImpl(MethodImplOptions.NoInlining)]
   internal static string EncryptToBase64(string text)
   {
      // Key and IV are fixed ASCII literals, so the output depends only on the input text and on
      // the algorithm object that pc returns; the same text always yields the same Base64 string.
      byte[] key = Encoding.ASCII.GetBytes("ENCRYPTION-KEY-PLACEHOLDER-00000");
      ICryptoTransform encryptor;
      SymmetricAlgorithm algorithm = ResourceKeyLoader.pc();
      // CBC is set explicitly, overriding whatever mode the returned algorithm object carried.
      algorithm.Mode = CipherMode.CBC;
      encryptor = algorithm.CreateEncryptor(key, Encoding.ASCII.GetBytes("IV-PLACEHOLDER-0"));
      MemoryStream buffer = new MemoryStream();
      using (CryptoStream cryptoStream = new CryptoStream(buffer, encryptor, CryptoStreamMode.Write))
      {
         // The text is encoded as UTF-16, so each character contributes two bytes to the
         // plaintext.
         byte[] bytes = Encoding.Unicode.GetBytes(text);
         cryptoStream.Write(bytes, 0, bytes.Length);
         // FlushFinalBlock writes the last padded block into the buffer; without it the encrypted
         // bytes read below would be incomplete.
         cryptoStream.FlushFinalBlock();
      }

      byte[] encrypted = buffer.ToArray();
      buffer.Close();
      return Convert.ToBase64String(encrypted);
   }

   [MethodImpl(MethodImplOptions.NoInlining)]
   internal static string BuildLicenseKey(bool useMachine)
   {
      if (useMachine)
      {
         // Called only for its side effect of setting MachineCode and loading the cached hardware
         // values; its return value is not used here.
         GetMachineCode();
      }

      string key = ResourceKeyLoader.pg(368);
      // The salt is prepended only for machine-bound keys, so the same base string gives different
      // keys with and without useMachine.
      if (useMachine && SaltPrefix.Length > 0)
      {
         key = SaltPrefix + key;
      }

      key = EncryptToBase64(key);
      // Base64 text is plain ASCII, so in UTF-16 each character gives its code byte followed by a
      // zero byte; the 16 bytes taken below therefore cover only the first 8 Base64 characters.
      byte[] bytes = Encoding.Unicode.GetBytes(key);
      key = "";
      for (int i = 0; i < 16; i++)
      {
         // Each of the 16 bytes is formatted with the pg(352) format string and appended in order.
         key += bytes[i].ToString(ResourceKeyLoader.pg(352));
      }

      key = ResourceKeyLoader.pg(372) + key + ResourceKeyLoader.pg(376);
      // Inserts run in ascending order, so each later position counts the separators already
      // inserted before it.
      key = key.Insert(9, ResourceKeyLoader.pg(240));
      key = key.Insert(14, ResourceKeyLoader.pg(240));
      key = key.Insert(19, ResourceKeyLoader.pg(240));
      key = key.Insert(24, ResourceKeyLoader.pg(240));
      if (useMachine)
      {
         // Only machine-bound keys are stored in LicenseKey; plain keys are just returned.
         LicenseKey = key;
      }

      return key;
   }

   [MethodImpl(MethodImplOptions.NoInlining)]
   internal static string GetMachineCode()
   {
      MachineCode = "";
      // A cached code of at least 29 characters is reused instead of querying hardware.
      if (CachedMachineCode != null && CachedMachineCode.Length >= 29)
      {
         MachineCode = CachedMachineCode;
      }
      else
      {
         // Each later source is tried only when the earlier call throws, not when it returns an
         // empty string; if all throw, the code is built from the suffix and salt alone.
         try
         {
            MachineCode = GetBoardSerial();
         }
         catch
         {
            try
            {
               MachineCode = wj();
            }
            catch
            {
               try
               {
                  MachineCode = GetBiosSerial();
               }
               catch
               {
                  MachineCode = "";
               }
            }
         }
      }

      // The pg(380) suffix is appended before salting, so the salt ends up in front and the suffix
      // at the end of the encrypted text.
      MachineCode += ResourceKeyLoader.pg(380);
      if (SaltPrefix.Length > 0)
      {
         MachineCode = SaltPrefix + MachineCode;
      }

      // From here the steps match BuildLicenseKey: encrypt, take 16 UTF-16 bytes, format them,
      // wrap and insert separators.
      MachineCode = EncryptToBase64(MachineCode);
      byte[] bytes = Encoding.Unicode.GetBytes(MachineCode);
      MachineCode = "";
      for (int i = 0; i < 16; i++)
      {
         MachineCode += bytes[i].ToString(ResourceKeyLoader.pg(352));
      }

      MachineCode = ResourceKeyLoader.pg(372) + MachineCode + ResourceKeyLoader.pg(376);
      MachineCode = MachineCode.Insert(9, ResourceKeyLoader.pg(240));
      MachineCode = MachineCode.Insert(14, ResourceKeyLoader.pg(240));
      MachineCode = MachineCode.Insert(19, ResourceKeyLoader.pg(240));
      MachineCode = MachineCode.Insert(24, ResourceKeyLoader.pg(240));
      return MachineCode;
   }

   [MethodImpl(MethodImplOptions.NoInlining)]
   internal static uint TryWriteAsciiFile(string directory, string fileName, string content)
   {
      try
      {
         // Any exception from the native file calls is swallowed and reported as 0 bytes written.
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
      try
      {
         // A missing or unreadable file, which makes ReadAsciiFile throw, comes back as an empty
         // string.
         return ReadAsciiFile(directory, fileName);
      }
      catch
      {
         return "";
      }
   }

   [MethodImpl(MethodImplOptions.NoInlining)]
   internal static LicenseDataBag LoadRsaKey(string xml, int keySize)
   {
      // The bag is built with the requested key size and then filled from the XML string.
      LicenseDataBag rsa = new LicenseDataBag(keySize);
      rsa.FromXmlString(xml);
      return rsa;
   }

   [MethodImpl(MethodImplOptions.NoInlining)]
   internal static bool VerifyData(LicenseDataBag rsa, byte[] data, byte[] signature)
   {
      // The result of the bag's own check on the data and signature is returned unchanged.
      return rsa.NOHHFAMEKPLFIHHDMABPLMBHOODPEIFLCNCH(data, signature);
   }

   [MethodImpl(MethodImplOptions.NoInlining)]
   internal static byte[] ReadAllBytes(string path)
   {
      using FileStream fileStream =
          new FileStream(path, FileMode.Open, FileAccess.Read, FileShare.Read);
      int num = 0;
      long length = fileStream.Length;
      int num2 = (int)length;
      byte[] array = new byte[num2];
      // Read may return fewer bytes than asked, so the loop advances the offset and shrinks the
      // remaining count until the whole file length is filled.
      while (num2 > 0)
      {
         int num3 = fileStream.Read(array, num, num2);
         num += num3;
         num2 -= num3;
      }

      return array;
   }

   [MethodImpl(MethodImplOptions.NoInlining)]
   public static void WriteAllBytes(string path, byte[] data)
   {
      using FileStream fileStream = new FileStream(path, FileMode.Create, FileAccess.Write, FileShare.Read);
      fileStream.Write(data, 0, data.Length);
   }

   [MethodImpl(MethodImplOptions.NoInlining)]
   private static string ReadAsciiFile(string directory, string fileName)
   {
      // The path is directory plus the pg(384) separator plus file name, with no check for an
      // existing separator.
      uint num = CreateFile(directory + ResourceKeyLoader.pg(384) + fileName, 2147483648u, 1u, IntPtr.Zero, 3u, 0u,
          IntPtr.Zero);
      // A handle equal to uint.MaxValue is treated as failure and turned into an exception
      // carrying the directory, which TryReadAsciiFile catches.
      if (num != uint.MaxValue)
      {
         uint num2 = GetFileSize(num, IntPtr.Zero);
         byte[] array = new byte[num2];
         uint bytesRead = 0u;
         ReadFile(num, array, num2, ref bytesRead, IntPtr.Zero);
         CloseHandle(num);
         // The whole buffer is decoded as ASCII using the size reported for the file, not
         // bytesRead.
         return Encoding.ASCII.GetString(array, 0, array.Length);
      }

      throw new Exception(directory);
   }

   [MethodImpl(MethodImplOptions.NoInlining)]
   private static uint WriteAsciiFile(string content, string directory, string fileName)
   {
      uint written = 0u;
      // Encoding.ASCII replaces characters outside ASCII with '?', so such content is not written
      // as given.
      byte[] bytes = Encoding.ASCII.GetBytes(content);
      uint handle = CreateFile(directory + ResourceKeyLoader.pg(384) + fileName, 1073741824u, 2u, IntPtr.Zero, 2u, 0u,
          IntPtr.Zero);
      bool success = WriteFile(handle, bytes, (uint)bytes.Length, ref written, IntPtr.Zero);
      CloseHandle(handle);
      if (!success)
      {
         // A failed write returns 33 in place of a byte count.
         return 33u;
      }

      return written;
   }

   [MethodImpl(MethodImplOptions.NoInlining)]
   private static string GetBiosSerial()
   {
      // Runs the query only on the first call; the flag is set even when the query throws, so a
      // failure is not retried.
      if (!biosLoaded)
      {
         try
         {
            string text = string.Empty;
            _ = string.Empty;
            ManagementClass managementClass = new ManagementClass(ResourceKeyLoader.pg(388));
            Instances instances = managementClass.GetInstances();
            using ManagementObjectCollection.ManagementObjectEnumerator managementObjectEnumerator = instances.GetEnumerator();
            while (managementObjectEnumerator.MoveNext())
            {
               ManagementObject managementObject = (ManagementObject)managementObjectEnumerator.Current;
               // The first instance whose property is non-empty wins; an instance whose property
               // read throws is skipped and the next one is tried.
               if (text == string.Empty)
               {
                  try
                  {
                     text = managementObject.Properties[ResourceKeyLoader.pg(392)].Value.ToString();
                     if (text.Length == 0)
                     {
                        text = string.Empty;
                        continue;
                     }

                     break;
                  }
                  catch
                  {
                  }
               }
            }

            BiosSerial = text;
         }
         catch
         {
         }

         biosLoaded = true;
      }

      if (BiosSerial == string.Empty)
      {
         BiosSerial = "";
      }

      return BiosSerial;
   }

   [MethodImpl(MethodImplOptions.NoInlining)]
   private static string GetBoardSerial()
   {
      if (!boardLoaded)
      {
         // The flag is set before the query, so an exception still counts as loaded and the stored
         // value is returned from then on.
         boardLoaded = true;
         try
         {
            Instances instances = wg(ResourceKeyLoader.pg(396));
            // Three property values from the same instance collection are concatenated in a fixed
            // order.
            BoardSerial = wf(instances, ResourceKeyLoader.pg(400)) + wf(instances, ResourceKeyLoader.pg(404)) + wf(instances, ResourceKeyLoader.pg(408));
         }
         catch
         {
         }

         if (BoardSerial == string.Empty)
         {
            BoardSerial = "";
         }
      }

      return BoardSerial;
   }

   [MethodImpl(MethodImplOptions.NoInlining)]
    private static string GetDiskSerial()
    {
        if (!diskLoaded)
        {
            try
            {
                // wn is tried first; the enumeration below runs only when it returns an empty
                // string.
                string text = wn();
                if (text.Length == 0)
                {
                    text = string.Empty;
                    ManagementClass managementClass = new ManagementClass(ResourceKeyLoader.pg(412));
                    Instances instances = managementClass.GetInstances();
                    using ManagementObjectCollection.ManagementObjectEnumerator managementObjectEnumerator = instances.GetEnumerator();
                    while (managementObjectEnumerator.MoveNext())
                    {
                        if (text != string.Empty)
                        {
                            break;
                        }

                        try
                        {
                            // An instance is used only when the pg(416) flag is present and true
                            // and pg(420) is present and non-empty; the first such instance stops
                            // the loop.
                            if (((ManagementObject)managementObjectEnumerator.Current)[ResourceKeyLoader.pg(416)] != null && (bool)((ManagementObject)managementObjectEnumerator.Current)[ResourceKeyLoader.pg(416)] && ((ManagementObject)managementObjectEnumerator.Current)[ResourceKeyLoader.pg(420)] != null && ((ManagementObject)managementObjectEnumerator.Current)[ResourceKeyLoader.pg(420)].ToString().Length > 0)
                            {
                                // The value is upper-cased and stripped of every pg(384) character
                                // before it is stored.
                                text = ((ManagementObject)managementObjectEnumerator.Current)[ResourceKeyLoader.pg(420)].ToString().ToUpper();
                                text = text.Replace(ResourceKeyLoader.pg(384), "");
                            }
                        }
                        catch
                        {
                        }
                    }
                }

                DiskSerial = text;
            }
            catch
            {
            }

            diskLoaded = true;
        }

        if (DiskSerial == string.Empty)
        {
            DiskSerial = "";
        }
        return DiskSerial;
    }

   [MethodImpl(MethodImplOptions.NoInlining)]
   private static string GetMacAddress()
   {
      if (!macLoaded)
      {
         try
         {
            List<string> list = [];
            ManagementObjectSearcher managementObjectSearcher = new ManagementObjectSearcher(ResourceKeyLoader.pg(424));
            foreach (ManagementObject managementObject in managementObjectSearcher.Get())
            {
               // Addresses are collected only from objects whose pg(428) property contains
               // pg(432); the pg(384) characters are removed so they can be compared with
               // PhysicalAddress.ToString(), which has no separators.
               if (managementObject[ResourceKeyLoader.pg(428)].ToString().Contains(ResourceKeyLoader.pg(432)))
               {
                  string text = managementObject[ResourceKeyLoader.pg(436)].ToString().Replace(ResourceKeyLoader.pg(384), "");
                  list.Add(text);
               }
            }

            string text2 = "";
            int num = int.MaxValue;
            NetworkInformation.NetworkInterface[] allNetworkInterfaces = NetworkInformation.NetworkInterface.GetAllNetworkInterfaces();
            foreach (NetworkInformation.NetworkInterface networkInterface in allNetworkInterfaces)
            {
               // Only Ethernet, FastEthernetFx and FastEthernetT interfaces are considered.
               if (networkInterface.NetworkInterfaceType != NetworkInformation.NetworkInterfaceType.Ethernet && networkInterface.NetworkInterfaceType != NetworkInformation.NetworkInterfaceType.FastEthernetFx && networkInterface.NetworkInterfaceType != NetworkInformation.NetworkInterfaceType.FastEthernetT)
               {
                  continue;
               }

               if (networkInterface.Supports(NetworkInformation.NetworkInterfaceComponent.IPv4))
               {
                  string text3 = networkInterface.GetPhysicalAddress().ToString();
                  // The comparison is exact and case-sensitive, so an interface is kept only if
                  // its address string appears in the list built above.
                  if (!list.Contains(text3))
                  {
                     continue;
                  }

                  NetworkInformation.IPv4InterfaceProperties iPv4Properties = networkInterface.GetIPProperties().GetIPv4Properties();
                  // Among matching interfaces the one with the lowest IPv4 index wins; interfaces
                  // without IPv4 properties are skipped.
                  if (iPv4Properties != null && iPv4Properties.Index < num)
                  {
                     num = iPv4Properties.Index;
                     text2 = text3;
                  }
               }
            }

            string text4 = "";
            if (text2.Length > 0)
            {
               // Splits the hex string into two-character pairs joined by pg(240); for example
               // "001A2B3C4D5E" gives six pairs with five separators, and an odd trailing
               // character would be dropped.
               for (int j = 0; j < text2.Length / 2; j++)
               {
                  if (j > 0)
                  {
                     text4 += ResourceKeyLoader.pg(240);
                  }

                  text4 += text2.Substring(j * 2, 2);
               }

               MacAddress = text4;
            }
            else
            {
               // When no interface matched, or the query threw, the disk serial is used in place
               // of an address.
               MacAddress = GetDiskSerial();
            }
         }
         catch
         {
            MacAddress = GetDiskSerial();
         }

         macLoaded = true;
         if (MacAddress == string.Empty)
         {
            MacAddress = "";
         }
      }

      return MacAddress;
   }
}
