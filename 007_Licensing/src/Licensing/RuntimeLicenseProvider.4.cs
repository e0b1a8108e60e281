/*
 * Validates and parses signed license blobs whose layout is a 4-byte signature length, the
 * signature bytes, then a payload. ValidateLicense first decrypts an embedded resource into key
 * material, caching it in the shared static KeyCache, then hands the payload and signature of the
 * given blob to RuntimeLicenseProvider.VerifySignature. LoadLicenseData reads the same layout but
 * does no signature check; it decodes the payload as name|value text and copies recognised names
 * onto the instance's properties. ParseFlag turns a value into a boolean for both the scalar flags
 * and the name switch.
 */
#pragma warning disable
using System;
using System.IO;
using System.Text;
using System.Management;
using System.ComponentModel;
using System.Windows.Forms;
using System.Reflection;
using System.Security.Policy;
using System.Runtime.CompilerServices;
using System.Security.Permissions;
using System.Security.Cryptography;
using System.Collections.Generic;
using App.Resources2;

namespace Licensing
{
	internal partial class RuntimeLicenseProvider : LicenseProvider
	{
		internal partial class LicenseConfig
		{
			/// <summary>
			/// Returns true only when the blob splits into signature and payload and
			/// VerifySignature accepts them with KeyCache; any exception while framing or verifying
			/// gives false.
			/// </summary>
			[MethodImpl(MethodImplOptions.NoInlining)]
			internal static bool ValidateLicense(byte[] data)
			{
				try
				{
					// The key material is built once and kept in the static KeyCache, so later
					// calls skip the resource read and decryption.
					if(KeyCache == null)
					{
						// Any exception from here to the end of this block, such as a missing
						// resource or a bad decryption, is swallowed, and execution goes on to the
						// data check below.
						BinaryReader resourceReader = new BinaryReader(typeof(RuntimeLicenseProvider).Assembly.GetManifestResourceStream(EmbeddedStringLoader.LookupString(612)));
						resourceReader.BaseStream.Position = 0L;
						// The whole resource is read in one call, so its length must fit in an
						// int.
						byte[] encrypted = resourceReader.ReadBytes((int)resourceReader.BaseStream.Length);
						byte[] key = new byte[32];
						byte[] iv = new byte[16];
						SymmetricAlgorithm algorithm = EmbeddedStringLoader.cz();
						algorithm.Mode = CipherMode.CBC;
						// A 32-byte key and a 16-byte IV are passed in, so the algorithm returned
						// by cz must accept those sizes in CBC mode.
						ICryptoTransform decryptor = algorithm.CreateDecryptor(key, iv);
						MemoryStream output = new MemoryStream();
						CryptoStream cryptoStream = new CryptoStream(output, decryptor, CryptoStreamMode.Write);
						cryptoStream.Write(encrypted, 0, encrypted.Length);
						// FlushFinalBlock processes the last block; without it output would lack
						// the final decrypted bytes.
						cryptoStream.FlushFinalBlock();
						byte[] keyData = output.ToArray();
						output.Close();
						cryptoStream.Close();
						resourceReader.Close();
						// KeyCache is assigned before its components are read, so a throw in any
						// qc call below leaves it non-null with only some fields set, and the load
						// is not tried again.
						KeyCache = new KeyTable(1024);
						int offset = 0;
						// Components are read in a fixed order, each call advancing offset past
						// what it consumed; Modulus and Exponent are always present.
						KeyCache.Modulus = new FieldElement(qc(ref offset, keyData));
						KeyCache.Exponent = new FieldElement(qc(ref offset, keyData));
						// The six further components are read only when at least two bytes remain
						// after the exponent; otherwise they stay unset.
						if(offset < keyData.Length - 1)
						{
							KeyCache.P = new FieldElement(qc(ref offset, keyData));
							KeyCache.Q = new FieldElement(qc(ref offset, keyData));
							KeyCache.DP = new FieldElement(qc(ref offset, keyData));
							KeyCache.DQ = new FieldElement(qc(ref offset, keyData));
							KeyCache.InverseQ = new FieldElement(qc(ref offset, keyData));
							KeyCache.D = new FieldElement(qc(ref offset, keyData));
						}
					}
				}
				catch
				{
				}
				// This check comes after the key load, so even a null call fills KeyCache.
				if(data == null)
				{
					return false;
				}
				try
				{
					MemoryStream stream = new MemoryStream(data);
					BinaryReader reader = new BinaryReader(stream);
					stream.Position = 0L;
					// BinaryReader reads the length prefix as a little-endian Int32; a negative
					// value makes ReadBytes throw, which the catch turns into false.
					byte[] signature = reader.ReadBytes(reader.ReadInt32());
					// The payload is everything after the 4-byte prefix and the signature, e.g. a
					// 300-byte blob with prefix 128 gives a 128-byte signature and a 300 - 4 - 128
					// = 168-byte payload.
					byte[] payload = reader.ReadBytes((int)(stream.Length - 4L - signature.Length));
					reader.Close();
					// KeyCache may still be null here if the load above failed before its
					// assignment.
					if(RuntimeLicenseProvider.VerifySignature(KeyCache, payload, signature))
					{
						return true;
					}
					return false;
				}
				catch
				{
					return false;
				}
			}
			/// <summary>
			/// Fills this instance from the payload of a blob without checking its signature;
			/// returns false if anything throws and true otherwise.
			/// </summary>
			[MethodImpl(MethodImplOptions.NoInlining)]
			internal bool LoadLicenseData(byte[] data)
			{
				try
				{
					MemoryStream stream = new MemoryStream(data);
					BinaryReader reader = new BinaryReader(stream);
					stream.Position = 0L;
					byte[] signature = reader.ReadBytes(reader.ReadInt32());
					byte[] payload = reader.ReadBytes((int)(stream.Length - 4L - signature.Length));
					reader.Close();
					// Encoding.Unicode reads the payload as UTF-16 little-endian, two bytes per
					// character.
					string text = Encoding.Unicode.GetString(payload, 0, payload.Length);
					// Only these two collections are reset; scalar properties keep their previous
					// values when a blob omits their names.
					Entries.Clear();
					ParsedValues.Clear();
					// Parts are taken as name/value pairs, and integer division drops an odd
					// trailing part, e.g. "a|1|b|2|c" gives 5 parts, 2 pairs, and "c" is ignored.
					string[] parts = text.Split('|');
					for(int i = 0; i < parts.Length/2; i++)
					{
						string name;
						if((name = parts[i * 2]) != null)
						{
							// The name table is built on first use and shared; if two looked-up
							// names were equal, Dictionary.Add would throw, the method would
							// return false and the table would stay unset.
							if(NameIndex.Entries == null)
							{
								Dictionary<string, int> map = new Dictionary<string, int>(72);
								map.Add(EmbeddedStringLoader.LookupString(616), 0);
								map.Add(EmbeddedStringLoader.LookupString(620), 1);
								map.Add(EmbeddedStringLoader.LookupString(624), 2);
								map.Add(EmbeddedStringLoader.LookupString(628), 3);
								map.Add(EmbeddedStringLoader.LookupString(632), 4);
								map.Add(EmbeddedStringLoader.LookupString(636), 5);
								map.Add(EmbeddedStringLoader.LookupString(640), 6);
								map.Add(EmbeddedStringLoader.LookupString(644), 7);
								map.Add(EmbeddedStringLoader.LookupString(648), 8);
								map.Add(EmbeddedStringLoader.LookupString(652), 9);
								map.Add(EmbeddedStringLoader.LookupString(656), 10);
								map.Add(EmbeddedStringLoader.LookupString(660), 11);
								map.Add(EmbeddedStringLoader.LookupString(664), 12);
								map.Add(EmbeddedStringLoader.LookupString(668), 13);
								map.Add(EmbeddedStringLoader.LookupString(672), 14);
								map.Add(EmbeddedStringLoader.LookupString(676), 15);
								map.Add(EmbeddedStringLoader.LookupString(680), 16);
								map.Add(EmbeddedStringLoader.LookupString(684), 17);
								map.Add(EmbeddedStringLoader.LookupString(688), 18);
								map.Add(EmbeddedStringLoader.LookupString(692), 19);
								map.Add(EmbeddedStringLoader.LookupString(696), 20);
								map.Add(EmbeddedStringLoader.LookupString(700), 21);
								map.Add(EmbeddedStringLoader.LookupString(704), 22);
								map.Add(EmbeddedStringLoader.LookupString(708), 23);
								map.Add(EmbeddedStringLoader.LookupString(712), 24);
								map.Add(EmbeddedStringLoader.LookupString(716), 25);
								map.Add(EmbeddedStringLoader.LookupString(720), 26);
								map.Add(EmbeddedStringLoader.LookupString(724), 27);
								map.Add(EmbeddedStringLoader.LookupString(728), 28);
								map.Add(EmbeddedStringLoader.LookupString(732), 29);
								map.Add(EmbeddedStringLoader.LookupString(736), 30);
								map.Add(EmbeddedStringLoader.LookupString(740), 31);
								map.Add(EmbeddedStringLoader.LookupString(744), 32);
								map.Add(EmbeddedStringLoader.LookupString(748), 33);
								map.Add(EmbeddedStringLoader.LookupString(752), 34);
								map.Add(EmbeddedStringLoader.LookupString(756), 35);
								map.Add(EmbeddedStringLoader.LookupString(760), 36);
								map.Add(EmbeddedStringLoader.LookupString(764), 37);
								map.Add(EmbeddedStringLoader.LookupString(768), 38);
								map.Add(EmbeddedStringLoader.LookupString(772), 39);
								map.Add(EmbeddedStringLoader.LookupString(776), 40);
								map.Add(EmbeddedStringLoader.LookupString(780), 41);
								map.Add(EmbeddedStringLoader.LookupString(784), 42);
								map.Add(EmbeddedStringLoader.LookupString(788), 43);
								map.Add(EmbeddedStringLoader.LookupString(792), 44);
								map.Add(EmbeddedStringLoader.LookupString(796), 45);
								map.Add(EmbeddedStringLoader.LookupString(800), 46);
								map.Add(EmbeddedStringLoader.LookupString(804), 47);
								map.Add(EmbeddedStringLoader.LookupString(808), 48);
								map.Add(EmbeddedStringLoader.LookupString(812), 49);
								map.Add(EmbeddedStringLoader.LookupString(816), 50);
								map.Add(EmbeddedStringLoader.LookupString(820), 51);
								map.Add(EmbeddedStringLoader.LookupString(824), 52);
								map.Add(EmbeddedStringLoader.LookupString(828), 53);
								map.Add(EmbeddedStringLoader.LookupString(832), 54);
								map.Add(EmbeddedStringLoader.LookupString(836), 55);
								map.Add(EmbeddedStringLoader.LookupString(840), 56);
								map.Add(EmbeddedStringLoader.LookupString(844), 57);
								map.Add(EmbeddedStringLoader.LookupString(848), 58);
								map.Add(EmbeddedStringLoader.LookupString(852), 59);
								map.Add(EmbeddedStringLoader.LookupString(856), 60);
								map.Add(EmbeddedStringLoader.LookupString(860), 61);
								map.Add(EmbeddedStringLoader.LookupString(864), 62);
								map.Add(EmbeddedStringLoader.LookupString(868), 63);
								map.Add(EmbeddedStringLoader.LookupString(872), 64);
								map.Add(EmbeddedStringLoader.LookupString(876), 65);
								map.Add(EmbeddedStringLoader.LookupString(880), 66);
								map.Add(EmbeddedStringLoader.LookupString(884), 67);
								map.Add(EmbeddedStringLoader.LookupString(888), 68);
								map.Add(EmbeddedStringLoader.LookupString(892), 69);
								map.Add(EmbeddedStringLoader.LookupString(896), 70);
								map.Add(EmbeddedStringLoader.LookupString(900), 71);
								NameIndex.Entries = map;
							}
							int index;
							// Names missing from the table are skipped; a name repeated in the
							// blob overwrites the earlier value for scalar fields.
							if(NameIndex.Entries.TryGetValue(name, out index))
							{
								// Each case but 71 sets one property and continues with the next
								// pair, so only index 71 reaches the nested parsing after the
								// switch.
								switch(index)
								{
								case 0:
									IsEvaluation = ParseFlag(parts[i * 2 + 1]);
									continue;
								case 1:
									IsSubscription = ParseFlag(parts[i * 2 + 1]);
									continue;
								case 2:
									LicenseeName = qh(parts[i * 2 + 1]);
									continue;
								case 3:
									ProductName = qh(parts[i * 2 + 1]);
									continue;
								case 4:
									IsLifetime = ParseFlag(parts[i * 2 + 1]);
									continue;
								case 5:
									IsPerpetual = ParseFlag(parts[i * 2 + 1]);
									continue;
								case 6:
									IsOffline = ParseFlag(parts[i * 2 + 1]);
									continue;
								case 7:
									IsTrusted = ParseFlag(parts[i * 2 + 1]);
									continue;
								case 8:
									IsTransferable = ParseFlag(parts[i * 2 + 1]);
									continue;
								case 9:
									IsUnlimitedSeats = ParseFlag(parts[i * 2 + 1]);
									continue;
								case 10:
									IsSupportIncluded = ParseFlag(parts[i * 2 + 1]);
									continue;
								case 11:
									IsNetworked = ParseFlag(parts[i * 2 + 1]);
									continue;
								case 12:
									IsMaintenance = ParseFlag(parts[i * 2 + 1]);
									continue;
								case 13:
									IsRenewable = ParseFlag(parts[i * 2 + 1]);
									continue;
								case 14:
									IsFloating = ParseFlag(parts[i * 2 + 1]);
									continue;
								case 15:
									LicenseKeyText = qh(parts[i * 2 + 1]);
									continue;
								case 16:
									IsUpgradeable = ParseFlag(parts[i * 2 + 1]);
									continue;
								case 17:
									IsBundled = ParseFlag(parts[i * 2 + 1]);
									continue;
								case 18:
									IsCommercial = ParseFlag(parts[i * 2 + 1]);
									continue;
								case 19:
									IsLoggingEnabled = ParseFlag(parts[i * 2 + 1]);
									continue;
								case 20:
									ContactEmail = qh(parts[i * 2 + 1]);
									continue;
								case 21:
									IsSignedLicense = ParseFlag(parts[i * 2 + 1]);
									continue;
								case 22:
									SeatCount = qg(parts[i * 2 + 1]);
									continue;
								case 23:
									EditionName = qh(parts[i * 2 + 1]);
									continue;
								case 24:
									MajorVersion = qg(parts[i * 2 + 1]);
									continue;
								case 25:
									MinorVersion = qg(parts[i * 2 + 1]);
									continue;
								case 26:
									IsWatermarked = ParseFlag(parts[i * 2 + 1]);
									continue;
								case 27:
									IsLegacy = ParseFlag(parts[i * 2 + 1]);
									continue;
								case 28:
									BuildNumber = qg(parts[i * 2 + 1]);
									continue;
								case 29:
									IsTimeLimited = ParseFlag(parts[i * 2 + 1]);
									continue;
								case 30:
									IssueDate = qi(parts[i * 2 + 1]);
									continue;
								case 31:
									IsRevoked = ParseFlag(parts[i * 2 + 1]);
									continue;
								case 32:
									MaxUsers = qg(parts[i * 2 + 1]);
									continue;
								case 33:
									IsDemo = ParseFlag(parts[i * 2 + 1]);
									continue;
								case 34:
									MaxSessions = qg(parts[i * 2 + 1]);
									continue;
								case 35:
									IsHostLocked = ParseFlag(parts[i * 2 + 1]);
									continue;
								case 36:
									ConcurrentLimit = qg(parts[i * 2 + 1]);
									continue;
								case 37:
									IsLocalOnly = ParseFlag(parts[i * 2 + 1]);
									continue;
								case 38:
									UsageCount = qg(parts[i * 2 + 1]);
									continue;
								case 39:
									IsExpiring = ParseFlag(parts[i * 2 + 1]);
									continue;
								case 40:
									IsAllowedOffline = ParseFlag(parts[i * 2 + 1]);
									continue;
								case 41:
									IsAllowedOnline = ParseFlag(parts[i * 2 + 1]);
									continue;
								case 42:
									IsDeveloper = ParseFlag(parts[i * 2 + 1]);
									continue;
								case 43:
									IsStudent = ParseFlag(parts[i * 2 + 1]);
									continue;
								case 44:
									IsNonprofit = ParseFlag(parts[i * 2 + 1]);
									continue;
								case 45:
									IsGovernment = ParseFlag(parts[i * 2 + 1]);
									continue;
								case 46:
									IsEducation = ParseFlag(parts[i * 2 + 1]);
									continue;
								case 47:
									IsPartner = ParseFlag(parts[i * 2 + 1]);
									continue;
								case 48:
									IsPreview = ParseFlag(parts[i * 2 + 1]);
									continue;
								case 49:
									IsEnterprise = ParseFlag(parts[i * 2 + 1]);
									continue;
								case 50:
									IsTeam = ParseFlag(parts[i * 2 + 1]);
									continue;
								case 51:
									IsPersonal = ParseFlag(parts[i * 2 + 1]);
									continue;
								case 52:
									IsProfessional = ParseFlag(parts[i * 2 + 1]);
									continue;
								case 53:
									IsPremium = ParseFlag(parts[i * 2 + 1]);
									continue;
								case 54:
									IsStandard = ParseFlag(parts[i * 2 + 1]);
									continue;
								case 55:
									IsBeta = ParseFlag(parts[i * 2 + 1]);
									continue;
								case 56:
									ProductCode = qh(parts[i * 2 + 1]);
									continue;
								case 57:
									CustomerId = qh(parts[i * 2 + 1]);
									continue;
								case 58:
									OrderNumber = qh(parts[i * 2 + 1]);
									continue;
								case 59:
									ResellerName = qh(parts[i * 2 + 1]);
									continue;
								case 60:
									DomainName = qh(parts[i * 2 + 1]);
									continue;
								case 61:
									MachineId = qh(parts[i * 2 + 1]);
									continue;
								case 62:
									IssuerName = qh(parts[i * 2 + 1]);
									continue;
								case 63:
									RegionCode = qh(parts[i * 2 + 1]);
									continue;
								case 64:
									LanguageCode = qh(parts[i * 2 + 1]);
									continue;
								case 65:
									SupportLevel = qh(parts[i * 2 + 1]);
									continue;
								case 66:
									ChecksumText = qh(parts[i * 2 + 1]);
									continue;
								case 67:
									IsSigned = ParseFlag(parts[i * 2 + 1]);
									continue;
								case 68:
									MaxActivations = qg(parts[i * 2 + 1]);
									continue;
								case 69:
									ProductFamily = qh(parts[i * 2 + 1]);
									continue;
								case 70:
									ProductVersionText = qh(parts[i * 2 + 1]);
									continue;
								case 71:
									// Leaving the switch here, instead of continuing, leads into
									// the nested key/value parsing below.
									break;
								default:
									continue;
								}
								// The outer Split already consumed every '|', so this second split
								// finds only separators present in the string qh returns.
								string nested = qh(parts[i * 2 + 1]);
								string[] pairs = nested.Split('|');
								// Again an odd trailing part is dropped; pairs from every index-71
								// entry accumulate in ParsedValues, which was cleared only once at
								// the start.
								for(int j = 0; j < pairs.Length/2; j++)
								{
									// Each key and value has every occurrence of one looked-up
									// string replaced by another before being stored.
									ParsedValues.Add(pairs[j * 2].Replace(EmbeddedStringLoader.LookupString(904), EmbeddedStringLoader.LookupString(36)), pairs[j * 2 + 1].Replace(EmbeddedStringLoader.LookupString(904), EmbeddedStringLoader.LookupString(36)));
								}
							}
						}
					}
					// This runs after all pairs are read, so any of these six flags clears
					// IsExpiring whatever order the names appeared in.
					if(IsLegacy || IsTimeLimited || IsRevoked || IsDemo || IsHostLocked || IsLocalOnly)
					{
						IsExpiring = false;
					}
				}
				catch
				{
					// Any exception, including a short or malformed blob or a null data argument,
					// returns false, possibly after some properties were already changed.
					return false;
				}
				return true;
			}
			/// <summary>
			/// Returns true only for an exact, case-sensitive ordinal match with one looked-up
			/// string; null and every other value give false.
			/// </summary>
			[MethodImpl(MethodImplOptions.NoInlining)]
			internal bool ParseFlag(string value)
			{
				if(value == EmbeddedStringLoader.LookupString(152))
				{
					return true;
				}
				return false;
			}
		}

	}
}
