/*
 * Checks a byte blob against key numbers that are loaded once from an embedded, encrypted
 * resource. On the first call the resource is read, decrypted in CBC mode and parsed into
 * length-prefixed numbers held in the shared CurrentState; later calls reuse that state. The blob
 * is then split into two parts and handed with the state to VerifySignature.
 */
using System;
using System.ComponentModel;
using System.IO;
using System.Runtime.CompilerServices;
using System.Security.Cryptography;
using Metadata;
using Resources;

namespace Licensing
{
	internal partial class CustomLicenseProvider : LicenseProvider
	{
		internal partial class LicenseSettings
		{
			/// <summary>
			/// Returns true only when VerifySignature passes; key-loading errors are swallowed by
			/// the inner catch so the check still runs, and any other exception yields false.
			/// </summary>
			[MethodImpl(MethodImplOptions.NoInlining)]
			internal static bool ValidateLicense(byte[] a)
			{
				try
				{
					try
					{
						// Loading happens only while CurrentState is null, so the resource is
						// decrypted at most once per successful load.
						if (CustomLicenseProvider.LicenseSettings.CurrentState == null)
						{
							BinaryReader binaryReader = new BinaryReader(Type.GetTypeFromHandle(MetadataResolver.GetTypeHandle(33554513)).Assembly.GetManifestResourceStream(EncryptedStringTable.LookupString(1112)));
							binaryReader.BaseStream.Position = 0L;
							byte[] array = binaryReader.ReadBytes((int)binaryReader.BaseStream.Length);
							// Key material placeholder
							byte[] array2 = new byte[32];
							// IV placeholder
							byte[] array3 = new byte[16];
							SymmetricAlgorithm symmetricAlgorithm = EncryptedStringTable.pg();
							symmetricAlgorithm.Mode = CipherMode.CBC;
							ICryptoTransform transform = symmetricAlgorithm.CreateDecryptor(array2, array3);
							MemoryStream memoryStream = new MemoryStream();
							CryptoStream cryptoStream = new CryptoStream(memoryStream, transform, CryptoStreamMode.Write);
							cryptoStream.Write(array, 0, array.Length);
							// FlushFinalBlock must run before ToArray so the last cipher block is
							// decrypted and its padding removed; otherwise the buffer would lack
							// its final bytes.
							cryptoStream.FlushFinalBlock();
							byte[] buffer = memoryStream.ToArray();
							memoryStream.Close();
							cryptoStream.Close();
							binaryReader.Close();
							CustomLicenseProvider.LicenseSettings.CurrentState = new CustomLicenseProvider.KeyStore(1024);
							// index is the read position in buffer; each ReadLengthPrefixed call
							// advances it past the entry it returns.
							int index = 0;
							CustomLicenseProvider.LicenseSettings.CurrentState.MMPEKGDAMPBKKJHEMCDJPHOEENAMOHBGGNGP = new CustomLicenseProvider.BigNumber(CustomLicenseProvider.LicenseSettings.ReadLengthPrefixed(ref index, buffer));
							CustomLicenseProvider.LicenseSettings.CurrentState.EHFLELNHEFAOIMOAAELLNIHJDHIKCOFAFLBA = new CustomLicenseProvider.BigNumber(CustomLicenseProvider.LicenseSettings.ReadLengthPrefixed(ref index, buffer));
							// The first two numbers are always read; the other six only when more
							// than one byte remains, so a two-entry buffer leaves them unset.
							if (index < buffer.Length - 1)
							{
								CustomLicenseProvider.LicenseSettings.CurrentState.CGABHBODEDJFMCEPFPCAFGIFHLILPFIECMLP = new CustomLicenseProvider.BigNumber(CustomLicenseProvider.LicenseSettings.ReadLengthPrefixed(ref index, buffer));
								CustomLicenseProvider.LicenseSettings.CurrentState.FMPCAKIFALHHILFEMMNELPDFDADMAACABOHI = new CustomLicenseProvider.BigNumber(CustomLicenseProvider.LicenseSettings.ReadLengthPrefixed(ref index, buffer));
								CustomLicenseProvider.LicenseSettings.CurrentState.ACNMENEGAFEANJJBNJAOGCCCDHMEJCINAENC = new CustomLicenseProvider.BigNumber(CustomLicenseProvider.LicenseSettings.ReadLengthPrefixed(ref index, buffer));
								CustomLicenseProvider.LicenseSettings.CurrentState.FLKDNFOIFHAFKJDANNEMBPOFCEMDNLLAPKHK = new CustomLicenseProvider.BigNumber(CustomLicenseProvider.LicenseSettings.ReadLengthPrefixed(ref index, buffer));
								CustomLicenseProvider.LicenseSettings.CurrentState.BFFLKHEHOIFAKNHNINPKBDNLHOOAIFNEALPP = new CustomLicenseProvider.BigNumber(CustomLicenseProvider.LicenseSettings.ReadLengthPrefixed(ref index, buffer));
								CustomLicenseProvider.LicenseSettings.CurrentState.MGAFJBKDDDDBIKJCHIHKCMGGNHOKJGCFMKGH = new CustomLicenseProvider.BigNumber(CustomLicenseProvider.LicenseSettings.ReadLengthPrefixed(ref index, buffer));
							}
						}
					}
					catch
					{
					}
					if (a != null)
					{
						MemoryStream input = new MemoryStream(a);
						BinaryReader binaryReader2 = new BinaryReader(input);
						input.Position = 0L;
						// Layout is a 4-byte little-endian length N, N bytes, then the rest: a
						// 100-byte blob with N = 64 gives 64 bytes here and 100 - 4 - 64 = 32
						// below.
						byte[] ibaba = binaryReader2.ReadBytes(binaryReader2.ReadInt32());
						byte[] ibabb = binaryReader2.ReadBytes((int)(input.Length - 4L - ibaba.Length));
						binaryReader2.Close();
						// The parts are passed in reverse of their read order: the trailing bytes
						// first, then the length-prefixed block.
						if (CustomLicenseProvider.VerifySignature(CustomLicenseProvider.LicenseSettings.CurrentState, ibabb, ibaba))
						{
							return true;
						}
					}
				}
				catch
				{
				}
				// Reached for a null blob, a failed check, or any exception.
				return false;
			}
		}
	}
}
