/*
 * Checks a signed license blob and reads named settings out of it. On first use,
 * TryLoadLicenseData decrypts an embedded resource with a CBC block cipher and fills the shared
 * SharedState with FibonacciMatrix values cut from length-prefixed segments. It then checks the
 * blob's signature against that state through VerifySignature. ParseLicenseSettings reads the same
 * blob layout but only the data part: UTF-16 text of '|'-separated name/value pairs, which it maps
 * through a lazily built 72-name index to typed settings. ParseFlag, ParseNumber and ParseText
 * turn each raw value into a bool, an int or a string.
 */
using System;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Data;
using System.Text;
using System.IO;
using System.Reflection;
using System.Windows.Forms;
using System.Security.Cryptography;
using System.Collections.Generic;
using Licensing;
using App.Resources;
using System.Runtime.CompilerServices;

namespace Licensing
{
	internal partial class ComponentLicenseProvider:LicenseProvider
	{
		internal partial class LicenseSettings
		{
			/// <summary>
			/// Returns true only when the blob's signature verifies against SharedState; a null
			/// blob, a malformed blob or any exception during verification gives false.
			/// </summary>
			[MethodImpl(MethodImplOptions.NoInlining)]
			internal static bool TryLoadLicenseData(byte[] license)
			{
				try {
					try {
						// SharedState is built only while it is null, so the decryption runs once
						// per process. If a later step throws after the assignment below, the
						// partly filled state stays and is not rebuilt.
						if(object.ReferenceEquals(SharedState, null))
						{
							// The resource is read whole from position 0. A missing resource or a
							// decryption error lands in the empty catch, so the method still goes
							// on to the license check with whatever SharedState holds.
							BinaryReader reader = new BinaryReader(typeof(LicenseSettings).Assembly.GetManifestResourceStream(KeyValidator.DecodeResourceString(512)));
							reader.BaseStream.Position = 0;
							byte[] encrypted = reader.ReadBytes((int)reader.BaseStream.Length);
							byte[] key = Encoding.ASCII.GetBytes("KEY_PLACEHOLDER_32_BYTES________");
							byte[] iv = Encoding.ASCII.GetBytes("IV_PLACEHOLDER__");
							System.Security.Cryptography.SymmetricAlgorithm algorithm = KeyValidator.jf();
							algorithm.Mode = System.Security.Cryptography.CipherMode.CBC;
							// CBC is set explicitly before the decryptor is created; the key and
							// IV come from fixed ASCII text.
							System.Security.Cryptography.ICryptoTransform decryptor = algorithm.CreateDecryptor(key, iv);
							System.IO.MemoryStream output = new System.IO.MemoryStream();
							System.Security.Cryptography.CryptoStream cryptoStream = new System.Security.Cryptography.CryptoStream(output, decryptor, System.Security.Cryptography.CryptoStreamMode.Write);
							cryptoStream.Write(encrypted, 0, encrypted.Length);
							// FlushFinalBlock pushes the last cipher block through and strips its
							// padding; without it the tail of the plaintext would never reach the
							// output stream.
							cryptoStream.FlushFinalBlock();
							// ToArray is taken before the streams are closed, so the plaintext is
							// complete when it is copied out.
							byte[] plain = output.ToArray();
							output.Close();
							cryptoStream.Close();
							reader.Close();
							SharedState = new LicenseState(1024);
							int offset = 0;
							// Segments are read in a fixed order, and offset is passed by ref so
							// each read continues where the previous one stopped. The first two
							// matrices are always expected.
							SharedState.MMPEKGDAMPBKKJHEMCDJPHOEENAMOHBGGNGP = new FibonacciMatrix(ReadLengthPrefixed(ref offset, plain));
							SharedState.EHFLELNHEFAOIMOAAELLNIHJDHIKCOFAFLBA = new FibonacciMatrix(ReadLengthPrefixed(ref offset, plain));
							// The six further matrices are read only when at least two bytes
							// remain after the first two segments; otherwise those fields keep
							// their defaults.
							if(offset<plain.Length-1)
							{ SharedState.CGABHBODEDJFMCEPFPCAFGIFHLILPFIECMLP = new FibonacciMatrix(ReadLengthPrefixed(ref offset, plain));
								SharedState.FMPCAKIFALHHILFEMMNELPDFDADMAACABOHI = new FibonacciMatrix(ReadLengthPrefixed(ref offset, plain));
								SharedState.ACNMENEGAFEANJJBNJAOGCCCDHMEJCINAENC = new FibonacciMatrix(ReadLengthPrefixed(ref offset, plain));
								SharedState.FLKDNFOIFHAFKJDANNEMBPOFCEMDNLLAPKHK = new FibonacciMatrix(ReadLengthPrefixed(ref offset, plain));
								SharedState.BFFLKHEHOIFAKNHNINPKBDNLHOOAIFNEALPP = new FibonacciMatrix(ReadLengthPrefixed(ref offset, plain));
								SharedState.MGAFJBKDDDDBIKJCHIHKCMGGNHOKJGCFMKGH = new FibonacciMatrix(ReadLengthPrefixed(ref offset, plain));}
						}
					} catch {
					}
					if(license==null) { return false; }
					MemoryStream stream = new MemoryStream(license);
					BinaryReader licenseReader = new BinaryReader(stream);
					stream.Position = 0;
					// Blob layout is a 4-byte Int32 length N, then N signature bytes, then the
					// signed data. For a 300-byte blob with N = 128, the signature is bytes 4 to
					// 131.
					byte[] signature = licenseReader.ReadBytes(licenseReader.ReadInt32());
					// The data length is whatever follows the signature: 300 - 4 - 128 = 168 bytes
					// in the example above. If the blob is shorter than N claims, ReadBytes
					// returns fewer bytes, and the data part comes out empty.
					byte[] data = licenseReader.ReadBytes((int)(stream.Length-4-signature.Length));
					licenseReader.Close();
					if(ComponentLicenseProvider.VerifySignature(SharedState, data, signature))
					{ return true; }
					return false;
				} catch {
				return false;}
			}

			/// <summary>
			/// Fills the settings from the blob's data part and returns false on any exception.
			/// Values assigned before the failure are kept, and this method does not check the
			/// signature itself.
			/// </summary>
			[MethodImpl(MethodImplOptions.NoInlining)]
			internal bool ParseLicenseSettings(byte[] content)
			{
				try {
					MemoryStream stream = new MemoryStream(content);
					BinaryReader reader = new BinaryReader(stream);
					stream.Position = 0;
					byte[] signature = reader.ReadBytes(reader.ReadInt32());
					byte[] data = reader.ReadBytes((int)(stream.Length-4-signature.Length));
					reader.Close();
					// The signed data is UTF-16 text, so two bytes make each character.
					string text = Encoding.Unicode.GetString(data, 0, data.Length);
					// Only Features and Properties are cleared. Scalar settings whose names are
					// absent from this blob keep their earlier values.
					Features.Clear();
					Properties.Clear();
					char[] separators = new char[]{'|'};
					string[] parts = text.Split(separators);
					// Parts are taken as name/value pairs, so an odd trailing part is ignored. For
					// example, "A|x|B|y|C" yields the two pairs A/x and B/y.
					for(int i = 0; i<parts.Length/2; i++)
					{
						string name = parts[i*2];
						if(name == null) { continue; }
						// The name index is built on the first pair only and then reused. A
						// duplicate decoded name would make Add throw, and the parse would return
						// false.
						if(Lookups.NameIndex == null)
						{
							Dictionary<string, int> names = new Dictionary<string, int>(72);
							names.Add(KeyValidator.DecodeResourceString(516), 0);
							names.Add(KeyValidator.DecodeResourceString(520), 1);
							names.Add(KeyValidator.DecodeResourceString(524), 2);
							names.Add(KeyValidator.DecodeResourceString(528), 3);
							names.Add(KeyValidator.DecodeResourceString(532), 4);
							names.Add(KeyValidator.DecodeResourceString(536), 5);
							names.Add(KeyValidator.DecodeResourceString(540), 6);
							names.Add(KeyValidator.DecodeResourceString(544), 7);
							names.Add(KeyValidator.DecodeResourceString(548), 8);
							names.Add(KeyValidator.DecodeResourceString(552), 9);
							names.Add(KeyValidator.DecodeResourceString(556), 10);
							names.Add(KeyValidator.DecodeResourceString(560), 11);
							names.Add(KeyValidator.DecodeResourceString(564), 12);
							names.Add(KeyValidator.DecodeResourceString(568), 13);
							names.Add(KeyValidator.DecodeResourceString(572), 14);
							names.Add(KeyValidator.DecodeResourceString(576), 15);
							names.Add(KeyValidator.DecodeResourceString(580), 16);
							names.Add(KeyValidator.DecodeResourceString(584), 17);
							names.Add(KeyValidator.DecodeResourceString(588), 18);
							names.Add(KeyValidator.DecodeResourceString(592), 19);
							names.Add(KeyValidator.DecodeResourceString(596), 20);
							names.Add(KeyValidator.DecodeResourceString(600), 21);
							names.Add(KeyValidator.DecodeResourceString(604), 22);
							names.Add(KeyValidator.DecodeResourceString(608), 23);
							names.Add(KeyValidator.DecodeResourceString(612), 24);
							names.Add(KeyValidator.DecodeResourceString(616), 25);
							names.Add(KeyValidator.DecodeResourceString(620), 26);
							names.Add(KeyValidator.DecodeResourceString(624), 27);
							names.Add(KeyValidator.DecodeResourceString(628), 28);
							names.Add(KeyValidator.DecodeResourceString(632), 29);
							names.Add(KeyValidator.DecodeResourceString(636), 30);
							names.Add(KeyValidator.DecodeResourceString(640), 31);
							names.Add(KeyValidator.DecodeResourceString(644), 32);
							names.Add(KeyValidator.DecodeResourceString(648), 33);
							names.Add(KeyValidator.DecodeResourceString(652), 34);
							names.Add(KeyValidator.DecodeResourceString(656), 35);
							names.Add(KeyValidator.DecodeResourceString(660), 36);
							names.Add(KeyValidator.DecodeResourceString(664), 37);
							names.Add(KeyValidator.DecodeResourceString(668), 38);
							names.Add(KeyValidator.DecodeResourceString(672), 39);
							names.Add(KeyValidator.DecodeResourceString(676), 40);
							names.Add(KeyValidator.DecodeResourceString(680), 41);
							names.Add(KeyValidator.DecodeResourceString(684), 42);
							names.Add(KeyValidator.DecodeResourceString(688), 43);
							names.Add(KeyValidator.DecodeResourceString(692), 44);
							names.Add(KeyValidator.DecodeResourceString(696), 45);
							names.Add(KeyValidator.DecodeResourceString(700), 46);
							names.Add(KeyValidator.DecodeResourceString(704), 47);
							names.Add(KeyValidator.DecodeResourceString(708), 48);
							names.Add(KeyValidator.DecodeResourceString(712), 49);
							names.Add(KeyValidator.DecodeResourceString(716), 50);
							names.Add(KeyValidator.DecodeResourceString(720), 51);
							names.Add(KeyValidator.DecodeResourceString(724), 52);
							names.Add(KeyValidator.DecodeResourceString(728), 53);
							names.Add(KeyValidator.DecodeResourceString(732), 54);
							names.Add(KeyValidator.DecodeResourceString(736), 55);
							names.Add(KeyValidator.DecodeResourceString(740), 56);
							names.Add(KeyValidator.DecodeResourceString(744), 57);
							names.Add(KeyValidator.DecodeResourceString(748), 58);
							names.Add(KeyValidator.DecodeResourceString(752), 59);
							names.Add(KeyValidator.DecodeResourceString(756), 60);
							names.Add(KeyValidator.DecodeResourceString(760), 61);
							names.Add(KeyValidator.DecodeResourceString(764), 62);
							names.Add(KeyValidator.DecodeResourceString(768), 63);
							names.Add(KeyValidator.DecodeResourceString(772), 64);
							names.Add(KeyValidator.DecodeResourceString(776), 65);
							names.Add(KeyValidator.DecodeResourceString(780), 66);
							names.Add(KeyValidator.DecodeResourceString(784), 67);
							names.Add(KeyValidator.DecodeResourceString(788), 68);
							names.Add(KeyValidator.DecodeResourceString(792), 69);
							names.Add(KeyValidator.DecodeResourceString(796), 70);
							names.Add(KeyValidator.DecodeResourceString(800), 71);
							Lookups.NameIndex = names;
						}
						int index;
						// Names not in the index are skipped silently.
						if(!Lookups.NameIndex.TryGetValue(name, out index)) { continue; }
						string value = parts[i*2+1];
						switch(index) {
						case 0: AllowExport = ParseFlag(value); break;
						case 1: AllowPrint = ParseFlag(value); break;
						case 2: ProductEdition = ParseText(value); break;
						case 3: ProductName = ParseText(value); break;
						case 4: AllowRemoteUse = ParseFlag(value); break;
						case 5: FlagOption5 = ParseFlag(value); break;
						case 6: AllowOffline = ParseFlag(value); break;
						case 7: FlagOption7 = ParseFlag(value); break;
						case 8: AllowBatchMode = ParseFlag(value); break;
						case 9: FlagOption9 = ParseFlag(value); break;
						case 10: AllowTrial = ParseFlag(value); break;
						case 11: CheckOnStartup = ParseFlag(value); break;
						case 12: CheckPeriodically = ParseFlag(value); break;
						case 13: AllowOverride = ParseFlag(value); break;
						case 14: AllowRenewal = ParseFlag(value); break;
						case 15: ContactUrl = ParseText(value); break;
						case 16: AllowUpgrade = ParseFlag(value); break;
						case 17: EnforceExpiry = ParseFlag(value); break;
						case 18: AllowReactivation = ParseFlag(value); break;
						case 19: AllowTransfer = ParseFlag(value); break;
						case 20: TextOption20 = ParseText(value); break;
						case 21: FlagOption21 = ParseFlag(value); break;
						case 22: GraceDays = ParseNumber(value); break;
						case 23: RegistryRoot = ParseText(value); break;
						case 24: MaxRetries = ParseNumber(value); break;
						case 25: NumberOption25 = ParseNumber(value); break;
						case 26: AllowDebug = ParseFlag(value); break;
						case 27: AllowVirtual = ParseFlag(value); break;
						case 28: NumberOption28 = ParseNumber(value); break;
						case 29: AllowCloning = ParseFlag(value); break;
						case 30: ExpiryDate = wi(value); break;
						case 31: AllowMigration = ParseFlag(value); break;
						case 32: NumberOption32 = ParseNumber(value); break;
						case 33: AllowDowngrade = ParseFlag(value); break;
						case 34: NumberOption34 = ParseNumber(value); break;
						case 35: AllowLocalOnly = ParseFlag(value); break;
						case 36: CacheMinutes = ParseNumber(value); break;
						case 37: AllowSilentMode = ParseFlag(value); break;
						case 38: MaxActivations = ParseNumber(value); break;
						case 39: AllowFloating = ParseFlag(value); break;
						case 40: AllowHeadless = ParseFlag(value); break;
						case 41: AllowServiceMode = ParseFlag(value); break;
						case 42: AllowMultiUser = ParseFlag(value); break;
						case 43: AllowRemoteDesktop = ParseFlag(value); break;
						case 44: AllowVmRun = ParseFlag(value); break;
						case 45: AllowTimeRollback = ParseFlag(value); break;
						case 46: AllowClockSkew = ParseFlag(value); break;
						case 47: AllowProxyAuth = ParseFlag(value); break;
						case 48: AllowCrashReport = ParseFlag(value); break;
						case 49: AllowUpdateCheck = ParseFlag(value); break;
						case 50: AllowAutoRenew = ParseFlag(value); break;
						case 51: AllowBackup = ParseFlag(value); break;
						case 52: AllowRestore = ParseFlag(value); break;
						case 53: AllowImportKeys = ParseFlag(value); break;
						case 54: AllowExportKeys = ParseFlag(value); break;
						case 55: AllowTelemetry = ParseFlag(value); break;
						case 56: ErrorTitle = ParseText(value); break;
						case 57: ErrorMessage = ParseText(value); break;
						case 58: SupportEmail = ParseText(value); break;
						case 59: SupportPhone = ParseText(value); break;
						case 60: PurchaseUrl = ParseText(value); break;
						case 61: RenewUrl = ParseText(value); break;
						case 62: ForumUrl = ParseText(value); break;
						case 63: DocsUrl = ParseText(value); break;
						case 64: BlogUrl = ParseText(value); break;
						case 65: ReleaseNotesUrl = ParseText(value); break;
						case 66: HelpUrl = ParseText(value); break;
						case 67: AllowLegacy = ParseFlag(value); break;
						case 68: ExpiryWarningDays = ParseNumber(value); break;
						case 69: StatusText = ParseText(value); break;
						case 70: LicenseFileName = ParseText(value); break;
						case 71:
							{
							// Case 71 holds a nested list. Its base64 text can carry '|' inside
							// because the base64 alphabet has no '|', so the outer split leaves it
							// whole.
							string properties = ParseText(value);
							char[] propertySeparators = new char[]{'|'};
							string[] pairs = properties.Split(propertySeparators);
							for(int j = 0; j<pairs.Length/2; j++)
							{
								// Inner pairs are added as key/value after the same text
								// replacement is applied to both sides. As in the outer loop, an
								// odd trailing inner part is dropped.
								Properties.Add((object)pairs[j*2].Replace(KeyValidator.DecodeResourceString(804), KeyValidator.DecodeResourceString(440)), (object)pairs[j*2+1].Replace(KeyValidator.DecodeResourceString(804), KeyValidator.DecodeResourceString(440)));
							}
							break;
							}
						}
					}
					// Applied after the loop, so AllowFloating is forced off whenever any of these
					// six flags ends up set, whatever order the pairs came in.
					if(AllowVirtual|AllowCloning|AllowMigration|AllowDowngrade|AllowLocalOnly|AllowSilentMode)
					{
						AllowFloating = false;
					}
				} catch {
					return false;}
				return true;
			}

			/// <summary>
			/// A value is true only when it equals one decoded string exactly (case-sensitive
			/// ordinal compare); any other text, including null, gives false.
			/// </summary>
			[MethodImpl(MethodImplOptions.NoInlining)]
			internal bool ParseFlag(string value)
			{
				if(value==KeyValidator.DecodeResourceString(48)) { return true; } return false;
			}

			/// <summary>
			/// Convert.ToInt32 throws on non-numeric or out-of-range text, which makes
			/// ParseLicenseSettings return false.
			/// </summary>
			[MethodImpl(MethodImplOptions.NoInlining)]
			internal int ParseNumber(string value)
			{
				return Convert.ToInt32(value);
			}

			/// <summary>
			/// Empty input gives "". Otherwise the value is base64-decoded, read as UTF-16 and
			/// trimmed; invalid base64 throws to the caller.
			/// </summary>
			[MethodImpl(MethodImplOptions.NoInlining)]
			internal string ParseText(string value)
			{
				if(value.Length!=0)
				{ byte[] bytes = Convert.FromBase64String(value);
					return Encoding.Unicode.GetString(bytes, 0, bytes.Length).Trim(); }
				return "";
			}
		}
	}
}
