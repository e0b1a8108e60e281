/*
 * Checks a byte array's signature using key material decrypted from an embedded assembly resource.
 * On a call where xt is still null, xw reads that resource, decrypts it in CBC mode with the
 * algorithm from c.ae.ky, and splits the plaintext into sections through xv, storing them on the
 * shared field xt. It then splits data into a length-prefixed signature and a payload and hands
 * both, with xt, to rn. Any exception makes the method return false.
 */
#region Using directives
using System;
using System.ComponentModel;
#endregion

namespace a {
 internal partial class al:LicenseProvider {
  internal partial class ao {
   [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
   internal static bool xw(byte[] data) {
    // The outer catch turns any failure in parsing or verifying data into false.
    try {
     // The inner catch swallows loading errors, so verification still runs with xt possibly null
     // or partly filled.
     try {
      // xt is cached across calls, so the resource is decrypted only while it is unset.
      if (xt==null) {
       System.IO.BinaryReader resourceReader=new System.IO.BinaryReader(System.Type.
       GetTypeFromHandle(f.aj.e53w34m968awCm9P85taUZe(33554504)).Assembly.GetManifestResourceStream(c.ae.lc(1356)));
       resourceReader.BaseStream.Position=0L;
       byte[] encrypted=resourceReader.ReadBytes((int)resourceReader.BaseStream.Length);
       byte[] key=new byte[32] /* key placeholder */;
       byte[] iv=new byte[16] /* IV placeholder */;
       var algorithm=c.ae.ky();
       algorithm.Mode=System.Security.Cryptography.CipherMode.CBC;
       System.Security.Cryptography.ICryptoTransform decryptor=algorithm.CreateDecryptor(key,iv);
       System.IO.MemoryStream output=new System.IO.MemoryStream();
       System.Security.Cryptography.CryptoStream cryptoStream=new System.Security.Cryptography.CryptoStream(output,decryptor,
        System.Security.Cryptography.CryptoStreamMode.Write);
       cryptoStream.Write(encrypted,0,encrypted.Length);
       // FlushFinalBlock processes the final block and its padding; without it, trailing plaintext
       // would be missing from output.
       cryptoStream.FlushFinalBlock();
       byte[] decrypted=output.ToArray();
       output.Close();
       cryptoStream.Close();
       resourceReader.Close();
       xt=new GDCNOJIGBCPDNFFFIJKJMCFGJFNPPGOHLLEL(1024);
       // xv advances offset by ref, so each call reads the next section in order.
       int offset=0;
       xt.MMPEKGDAMPBKKJHEMCDJPHOEENAMOHBGGNGP=new HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH(xv(ref offset,decrypted));
       xt.EHFLELNHEFAOIMOAAELLNIHJDHIKCOFAFLBA=new HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH(xv(ref offset,decrypted));
       // The six further sections are read only when at least two bytes remain after the first
       // two.
       if (offset<decrypted.Length-1) {
        xt.CGABHBODEDJFMCEPFPCAFGIFHLILPFIECMLP=new HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH(xv(ref offset,decrypted));
        xt.FMPCAKIFALHHILFEMMNELPDFDADMAACABOHI=new HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH(xv(ref offset,decrypted));
        xt.ACNMENEGAFEANJJBNJAOGCCCDHMEJCINAENC=new HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH(xv(ref offset,decrypted));
        xt.FLKDNFOIFHAFKJDANNEMBPOFCEMDNLLAPKHK=new HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH(xv(ref offset,decrypted));
        xt.BFFLKHEHOIFAKNHNINPKBDNLHOOAIFNEALPP=new HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH(xv(ref offset,decrypted));
        xt.MGAFJBKDDDDBIKJCHIHKCMGGNHOKJGCFMKGH=new HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH(xv(ref offset,decrypted));
       }
      }
     }
     catch {}
     if (data==null) return false;
     System.IO.MemoryStream dataStream=new System.IO.MemoryStream(data);
     System.IO.BinaryReader dataReader=new System.IO.BinaryReader(dataStream);
     dataStream.Position=0L;
     // Layout is a 4-byte little-endian length, then that many signature bytes, then the payload;
     // for 100 bytes with prefix 64, the payload is 100-4-64 = 32 bytes.
     byte[] signature=dataReader.ReadBytes(dataReader.ReadInt32());
     byte[] payload=dataReader.ReadBytes((int)(dataStream.Length-4L-signature.Length));
     dataReader.Close();
     if (rn(xt,payload,signature)) return true; else return false;
    }
    catch {
     return false;
    }
   }
  }
 }
}
