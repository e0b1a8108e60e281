/*
 * Wraps byte arrays for the licensing code in two ways: CheckAppBinary and ProcessData pass data
 * to a.o.kf under the shared a.o.gq lock, while Encrypt and Decrypt run a CBC cipher from c.h.el
 * with a.o.hd and a.o.he as key and IV. ProcessData returns its output through the static
 * ResultData field, so that field is state shared by every caller.
 */
using System;
using System.IO;
using System.Runtime.CompilerServices;
using System.Security.Cryptography;
using System.Text;

namespace IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG
{
  internal class LicenseDataProtector
  {
    /// <summary>
    /// Set to an empty array by the static constructor and again at the start of each ProcessData
    /// call; ProcessData returns whatever it holds once a.o.kf has returned.
    /// </summary>
    internal static byte[] ResultData;

    [MethodImpl(MethodImplOptions.NoInlining)]
    public LicenseDataProtector()
    {
      d.l.SLV0fFIsptsZtjvFft17();
    }

    [MethodImpl(MethodImplOptions.NoInlining)]
    static LicenseDataProtector()
    {
      d.l.SLV0fFIsptsZtjvFft17();
      ResultData = new byte[0];
    }

    [MethodImpl(MethodImplOptions.NoInlining)]
    public static bool CheckAppBinary(
      byte[] appBinaryContents)
    {
      lock (a.o.gq)
      {
        // True only when a.o.kf returns non-null; this call differs from the one in ProcessData
        // only in its last three flags.
        return new a.o().kf(null, Type.GetTypeFromHandle(f.m.e53w34m968awCm9P85taUZe(33554506)), null, true, false, false, false, "", "", appBinaryContents, false, true, false) != null;
      }
    }

    [MethodImpl(MethodImplOptions.NoInlining)]
    public static byte[] ProcessData(byte[] data)
    {
      // Reset before the call so that a result left by an earlier call is not returned again if
      // nothing assigns the field this time.
      ResultData = new byte[0];
      lock (a.o.gq)
      {
        new a.o().kf(null, Type.GetTypeFromHandle(f.m.e53w34m968awCm9P85taUZe(33554506)), null, true, false, false, false, "", "", data, false, false, true);
      }
      return ResultData;
    }

    [MethodImpl(MethodImplOptions.NoInlining)]
    public static byte[] Encrypt(
      byte[] data)
    {
      byte[] numArray = data;
      SymmetricAlgorithm algorithm = c.h.el();
      algorithm.Mode = CipherMode.CBC;
      // Encrypt and Decrypt must use the same a.o.hd key and a.o.he IV, or decrypting fails.
      ICryptoTransform transform = algorithm.CreateEncryptor(a.o.hd, a.o.he);
      MemoryStream memoryStream = new MemoryStream();
      CryptoStream cryptoStream = new CryptoStream((Stream) memoryStream, transform, CryptoStreamMode.Write);
      // A null data array throws here and the exception reaches the caller, unlike in Decrypt.
      cryptoStream.Write(numArray, 0, numArray.Length);
      cryptoStream.FlushFinalBlock();
      numArray = memoryStream.ToArray();
      memoryStream.Close();
      return numArray;
    }

    [MethodImpl(MethodImplOptions.NoInlining)]
    public static byte[] Decrypt(
      byte[] data)
    {
      ICryptoTransform cryptoTransform = (ICryptoTransform) null;
      MemoryStream memoryStream = (MemoryStream) null;
      CryptoStream cryptoStream = (CryptoStream) null;
      byte[] inArray = (byte[]) null;
      try
      {
        byte[] numArray = data;
        SymmetricAlgorithm algorithm = c.h.el();
        algorithm.Mode = CipherMode.CBC;
        cryptoTransform = algorithm.CreateDecryptor(a.o.hd, a.o.he);
        memoryStream = new MemoryStream();
        cryptoStream = new CryptoStream((Stream) memoryStream, cryptoTransform, CryptoStreamMode.Write);
        cryptoStream.Write(numArray, 0, numArray.Length);
        cryptoStream.FlushFinalBlock();
        inArray = memoryStream.ToArray();
        memoryStream.Close();
        cryptoStream.Close();
        return inArray;
      }
      catch
      {
        // Any failure, such as null input or data that does not decrypt under this key and IV,
        // yields null instead of an exception, so callers must check for null.
        return (byte[]) null;
      }
    }

    [MethodImpl(MethodImplOptions.NoInlining)]
    public static byte[] GetDerivedKey() => c.h.em(GetKeyMaterial());

    /// <summary>
    /// Encoding.Unicode is UTF-16 little-endian with two bytes per character, so a 10-character
    /// string becomes 20 bytes.
    /// </summary>
    [MethodImpl(MethodImplOptions.NoInlining)]
    internal static byte[] GetKeyMaterial() => Encoding.Unicode.GetBytes(c.h.ep(1008));
  }
}
