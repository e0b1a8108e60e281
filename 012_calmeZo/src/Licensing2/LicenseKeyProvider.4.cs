/*
 * Validates a license blob. On first use it decrypts an embedded resource and caches its
 * length-prefixed fragments in the static ValidationState. It then splits the blob into a
 * signature and data and passes both, with that cached state, to VerifyRsaSignature. Once
 * ValidationState is non-null, later calls skip the decryption.
 */
using App.Crypto;
using System.ComponentModel;
using System.IO;
using System.Runtime.CompilerServices;
using System.Security.Cryptography;

namespace Licensing2
{
	internal partial class LicenseKeyProvider : LicenseProvider
	{
		internal partial class LicenseState
		{
			[MethodImpl(MethodImplOptions.NoInlining)]
			internal static bool TryValidateLicense(byte[] e)
			{
				BinaryReader reader;
				// Loading errors are swallowed. A failure before ValidationState is assigned
				// leaves it null, so the next call retries. A failure after that leaves a partly
				// filled table that is never reloaded.
				try
				{
					if (LicenseKeyProvider.LicenseState.ValidationState == null)
					{
						reader = new BinaryReader(typeof(LicenseKeyProvider).Assembly.GetManifestResourceStream(EmbeddedPayloadDecryptor.DecryptString(568)));
						reader.BaseStream.Position = 0L;
						byte[] encrypted = reader.ReadBytes((int)reader.BaseStream.Length);
						// placeholder: 32-byte resource decryption key
						byte[] key = new byte[32];
						// placeholder: 16-byte resource decryption IV
						byte[] iv = new byte[16];
						SymmetricAlgorithm algorithm = EmbeddedPayloadDecryptor.st();
						algorithm.Mode = CipherMode.CBC;
						ICryptoTransform decryptor = algorithm.CreateDecryptor(key, iv);
						MemoryStream output = new MemoryStream();
						CryptoStream cryptoStream = new CryptoStream(output, decryptor, CryptoStreamMode.Write);
						cryptoStream.Write(encrypted, 0, encrypted.Length);
						// FlushFinalBlock processes the last block and removes padding, so the
						// plaintext is only complete after this call.
						cryptoStream.FlushFinalBlock();
						byte[] decrypted = output.ToArray();
						output.Close();
						cryptoStream.Close();
						reader.Close();
						// The table is assigned before any fragment is read, which is what makes a
						// partial load permanent.
						LicenseKeyProvider.LicenseState.ValidationState = new LicenseKeyProvider.AdapterTable(1024);
						int offset = 0;
						// Each call advances offset past one length-prefixed entry, so these reads
						// must stay in this order.
						LicenseKeyProvider.LicenseState.ValidationState.MMPEKGDAMPBKKJHEMCDJPHOEENAMOHBGGNGP = new LicenseKeyProvider.KeyFragment(ReadLengthPrefixed(ref offset, decrypted));
						LicenseKeyProvider.LicenseState.ValidationState.EHFLELNHEFAOIMOAAELLNIHJDHIKCOFAFLBA = new LicenseKeyProvider.KeyFragment(ReadLengthPrefixed(ref offset, decrypted));
						// The six further fragments are read only if more than one byte remains
						// after the first two.
						if (offset < decrypted.Length - 1)
						{
							LicenseKeyProvider.LicenseState.ValidationState.CGABHBODEDJFMCEPFPCAFGIFHLILPFIECMLP = new LicenseKeyProvider.KeyFragment(ReadLengthPrefixed(ref offset, decrypted));
							LicenseKeyProvider.LicenseState.ValidationState.FMPCAKIFALHHILFEMMNELPDFDADMAACABOHI = new LicenseKeyProvider.KeyFragment(ReadLengthPrefixed(ref offset, decrypted));
							LicenseKeyProvider.LicenseState.ValidationState.ACNMENEGAFEANJJBNJAOGCCCDHMEJCINAENC = new LicenseKeyProvider.KeyFragment(ReadLengthPrefixed(ref offset, decrypted));
							LicenseKeyProvider.LicenseState.ValidationState.FLKDNFOIFHAFKJDANNEMBPOFCEMDNLLAPKHK = new LicenseKeyProvider.KeyFragment(ReadLengthPrefixed(ref offset, decrypted));
							LicenseKeyProvider.LicenseState.ValidationState.BFFLKHEHOIFAKNHNINPKBDNLHOOAIFNEALPP = new LicenseKeyProvider.KeyFragment(ReadLengthPrefixed(ref offset, decrypted));
							LicenseKeyProvider.LicenseState.ValidationState.MGAFJBKDDDDBIKJCHIHKCMGGNHOKJGCFMKGH = new LicenseKeyProvider.KeyFragment(ReadLengthPrefixed(ref offset, decrypted));
						}
					}
				}
				catch
				{
				}
				bool result;
				try
				{
					if (e == null)
					{
						result = false;
					}
					else
					{
						MemoryStream stream = new MemoryStream(e);
						BinaryReader licenseReader = new BinaryReader(stream);
						stream.Position = 0L;
						// The first Int32 gives the signature length.
						byte[] signature = licenseReader.ReadBytes(licenseReader.ReadInt32());
						// The data is everything after the 4-byte prefix and the signature. For
						// example, a 300-byte blob with prefix 128 gives 168 data bytes.
						byte[] data = licenseReader.ReadBytes((int)(stream.Length - 4L - (long)signature.Length));
						licenseReader.Close();
						result = LicenseKeyProvider.VerifyRsaSignature(LicenseKeyProvider.LicenseState.ValidationState, data, signature);
					}
				}
				catch
				{
					// Malformed input ends here as false, including a negative length.
					result = false;
				}
				return result;
			}
		}
	}
}
