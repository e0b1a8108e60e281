/*
 * Reads and checks signed license data. VerifyLicenseData builds the static SharedHost key once by
 * decrypting an embedded resource. It then splits a license blob into a length-prefixed leading
 * block and a trailing payload, and passes both to VerifySignature. LoadSettings reads the same
 * blob layout, skips the leading block, and parses the payload as UTF-16 text of '|'-separated
 * name/value pairs into the settings fields through ParseBool, ParseInt, DecodeString and
 * ParseDate. Both methods turn any exception into a false result, so callers see only success or
 * failure.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.IO;
using System.Management;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Security.Cryptography;
using System.Text;
using System.Web;
using System.Web.Services.Description;
using System.Windows.Forms;
using System.Xml.Serialization;
using Resources;

namespace Licensing
{
	/// <summary>
	/// License provider.
	/// </summary>
	internal partial class LicenseKeyProvider : LicenseProvider
	{

		/// <summary>
		/// License settings.
		/// </summary>
		internal partial class LicenseSettings
		{
			#region Class Methods
			/// <summary>
			/// Verify the signature of license data.
			/// </summary>
			[MethodImpl(MethodImplOptions.NoInlining)]
			internal static bool VerifyLicenseData(byte[] e)
			{
				try
				{
					// SharedHost is static, so the key is built only while it is null and later
					// calls reuse it. Any exception in this block is swallowed, and the signature
					// check below still runs with SharedHost as it stands.
					if (SharedHost == null)
					{
						// The resource name comes from EmbeddedStringReader, and the whole
						// resource stream is read into memory in one call.
						BinaryReader binaryReader = new BinaryReader(typeof(LicenseSettings).Assembly.GetManifestResourceStream(EmbeddedStringReader.GetString(520)));
						binaryReader.BaseStream.Position = 0L;
						byte[] array = binaryReader.ReadBytes((int)binaryReader.BaseStream.Length);
						byte[] key = Encoding.ASCII.GetBytes("KEY_PLACEHOLDER_32_BYTES_LONG___");
						byte[] iV = Encoding.ASCII.GetBytes("IV_PLACEHOLDER__");
						// The symmetric algorithm comes from EmbeddedStringReader, and the mode is
						// forced to CBC before the decryptor is made, so the key and IV must match
						// that mode.
						SymmetricAlgorithm symmetricAlgorithm = EmbeddedStringReader.CreateSymmetricAlgorithm();
						symmetricAlgorithm.Mode = CipherMode.CBC;
						ICryptoTransform transform = symmetricAlgorithm.CreateDecryptor(key, iV);
						MemoryStream memoryStream = new MemoryStream();
						CryptoStream cryptoStream = new CryptoStream(memoryStream, transform, CryptoStreamMode.Write);
						cryptoStream.Write(array, 0, array.Length);
						// FlushFinalBlock processes the last block and its padding; ToArray before
						// this would miss the final plaintext block.
						cryptoStream.FlushFinalBlock();
						byte[] array2 = memoryStream.ToArray();
						memoryStream.Close();
						cryptoStream.Close();
						binaryReader.Close();
						// Key parts are attached only after the resource has decrypted, so a
						// decryption failure leaves SharedHost null and lets the next call retry.
						SharedHost = new LicenseHost(1024);
						int num = 0;
						// ReadChunk advances the shared cursor num, so the parts must be read in
						// this fixed order: modulus, then exponent, then the private parts.
						SharedHost.Modulus = new KeyPart(ReadChunk(ref num, array2));
						SharedHost.Exponent = new KeyPart(ReadChunk(ref num, array2));
						// The private parts are read only if at least two bytes remain past the
						// cursor. A resource holding only modulus and exponent leaves P, Q, DP,
						// DQ, InverseQ and D unset.
						if (num < checked(array2.Length - 1))
						{
							SharedHost.P = new KeyPart(ReadChunk(ref num, array2));
							SharedHost.Q = new KeyPart(ReadChunk(ref num, array2));
							SharedHost.DP = new KeyPart(ReadChunk(ref num, array2));
							SharedHost.DQ = new KeyPart(ReadChunk(ref num, array2));
							SharedHost.InverseQ = new KeyPart(ReadChunk(ref num, array2));
							SharedHost.D = new KeyPart(ReadChunk(ref num, array2));
						}
					}
				}
				catch
				{
				}
				try
				{
					// A null blob fails at once, without touching the reader.
					if (e == null)
					{
						return false;
					}
					var memoryStream = new MemoryStream(e);
					var binaryReader = new BinaryReader(memoryStream);
					memoryStream.Position = 0L;
					// The blob layout is a little-endian Int32 length L, then L bytes, then the
					// rest. For a 100-byte blob with L = 64, the first block is 64 bytes and the
					// remainder is 100 - 4 - 64 = 32 bytes. A short or negative L throws, and the
					// catch returns false.
					var array = binaryReader.ReadBytes(binaryReader.ReadInt32());
					var array2 = binaryReader.ReadBytes((int)(memoryStream.Length - 4L - array.Length));
					binaryReader.Close();
					// The trailing payload and the leading block go to VerifySignature together
					// with the shared key. Any exception inside also ends in false.
					if (LicenseKeyProvider.VerifySignature(SharedHost, array2, array))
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
			/// Convert Content to instance.
			/// </summary>
			[MethodImpl(MethodImplOptions.NoInlining)]
			internal bool LoadSettings(byte[] e)
			{
				try
				{
					var stream = new MemoryStream(e);
					var binaryReader = new BinaryReader(stream);
					stream.Position = 0L;
					// The layout matches VerifyLicenseData, but the leading block is read only to
					// skip it, so this method does not check the signature itself.
					var array = binaryReader.ReadBytes(binaryReader.ReadInt32());
					var array2 = binaryReader.ReadBytes((int)(stream.Length - 4L - array.Length));
					binaryReader.Close();
					// The payload is UTF-16 text. Its bytes come from the same blob that
					// VerifyLicenseData checks.
					var text = Encoding.Unicode.GetString(array2, 0, array2.Length);
					// Only AllowedAddresses and Properties are emptied. Any field whose name is
					// missing from the text keeps its earlier value.
					this.AllowedAddresses.Clear();
					this.Properties.Clear();
					var array3 = text.Split('|');
					// Elements are taken as name/value pairs, and an odd trailing element is
					// ignored. For example, "a|1|b|2|c" yields two pairs.
					for (var i = 0; i < (array3.Length / 2); i++)
					{
						var text2 = array3[(i * 2)];

						if (text2 != null)
						{
							// The name table is static and filled lazily from 72 embedded strings
							// at 524, 528 and so on up to 808. Each string maps to its position k,
							// and that position picks the case below.
							if (ValueIndex.NameIndex == null)
							{
								var nameIndex = new Dictionary<string, int>(72);
								for (var k = 0; k < 72; k++)
								{
									nameIndex.Add(EmbeddedStringReader.GetString(524 + (k * 4)), k);
								}
								ValueIndex.NameIndex = nameIndex;
							}
							int num;
							// Names not in the table are skipped silently, so unknown entries do
							// not make the load fail.
							if (!ValueIndex.NameIndex.TryGetValue(text2, out num))
							{
								continue;
							}
							// Each case parses the paired value with the converter for its field.
							// A value that fails to parse throws, and the catch returns false with
							// the earlier fields already set.
							switch (num)
							{
								case 0:
									this.AllowOffline = this.ParseBool(array3[(i * 2) + 1]);
									break;
								case 1:
									this.IsNetwork = this.ParseBool(array3[(i * 2) + 1]);
									break;
								case 2:
									this.ProductName = this.DecodeString(array3[(i * 2) + 1]);
									break;
								case 3:
									this.ProductVersion = this.DecodeString(array3[(i * 2) + 1]);
									break;
								case 4:
									this.IsOffline = this.ParseBool(array3[(i * 2) + 1]);
									break;
								case 5:
									this.CheckHardware = this.ParseBool(array3[(i * 2) + 1]);
									break;
								case 6:
									this.CheckNetwork = this.ParseBool(array3[(i * 2) + 1]);
									break;
								case 7:
									this.CheckClock = this.ParseBool(array3[(i * 2) + 1]);
									break;
								case 8:
									this.AutoRenew = this.ParseBool(array3[(i * 2) + 1]);
									break;
								case 9:
									this.IsShared = this.ParseBool(array3[(i * 2) + 1]);
									break;
								case 10:
									this.AllowTrial = this.ParseBool(array3[(i * 2) + 1]);
									break;
								case 11:
									this.IsMetered = this.ParseBool(array3[(i * 2) + 1]);
									break;
								case 12:
									this.IsAudited = this.ParseBool(array3[(i * 2) + 1]);
									break;
								case 13:
									this.DebugMode = this.ParseBool(array3[(i * 2) + 1]);
									break;
								case 14:
									this.IsRevocable = this.ParseBool(array3[(i * 2) + 1]);
									break;
								case 15:
									this.ProductCode = this.DecodeString(array3[(i * 2) + 1]);
									break;
								case 16:
									this.IsDeferred = this.ParseBool(array3[(i * 2) + 1]);
									break;
								case 17:
									this.IsDemo = this.ParseBool(array3[(i * 2) + 1]);
									break;
								case 18:
									this.EncryptStorage = this.ParseBool(array3[(i * 2) + 1]);
									break;
								case 19:
									this.Compressed = this.ParseBool(array3[(i * 2) + 1]);
									break;
								case 20:
									this.Edition = this.DecodeString(array3[(i * 2) + 1]);
									break;
								case 21:
									this.AllowRemote = this.ParseBool(array3[(i * 2) + 1]);
									break;
								case 22:
									this.MaxUsers = this.ParseInt(array3[(i * 2) + 1]);
									break;
								case 23:
									this.OwnerName = this.DecodeString(array3[(i * 2) + 1]);
									break;
								case 24:
									this.GraceDays = this.ParseInt(array3[(i * 2) + 1]);
									break;
								case 25:
									this.RetryDelay = this.ParseInt(array3[(i * 2) + 1]);
									break;
								case 26:
									this.AllowProxy = this.ParseBool(array3[(i * 2) + 1]);
									break;
								case 27:
									this.IsActivated = this.ParseBool(array3[(i * 2) + 1]);
									break;
								case 28:
									this.GracePeriodDays = this.ParseInt(array3[(i * 2) + 1]);
									break;
								case 29:
									this.IgnoreErrors = this.ParseBool(array3[(i * 2) + 1]);
									break;
								case 30:
									this.ExpiryDate = this.ParseDate(array3[(i * 2) + 1]);
									break;
								case 31:
									this.IsTransferable = this.ParseBool(array3[(i * 2) + 1]);
									break;
								case 32:
									this.Revision = this.ParseInt(array3[(i * 2) + 1]);
									break;
								case 33:
									this.AllowDowngrade = this.ParseBool(array3[(i * 2) + 1]);
									break;
								case 34:
									this.PollIntervalMinutes = this.ParseInt(array3[(i * 2) + 1]);
									break;
								case 35:
									this.IsTagged = this.ParseBool(array3[(i * 2) + 1]);
									break;
								case 36:
									this.Level = this.ParseInt(array3[(i * 2) + 1]);
									break;
								case 37:
									this.IsLogged = this.ParseBool(array3[(i * 2) + 1]);
									break;
								case 38:
									this.MajorVersion = this.ParseInt(array3[(i * 2) + 1]);
									break;
								case 39:
									this.ForceOnline = this.ParseBool(array3[(i * 2) + 1]);
									break;
								case 40:
									this.CheckMacAddress = this.ParseBool(array3[(i * 2) + 1]);
									break;
								case 41:
									this.CheckCpuId = this.ParseBool(array3[(i * 2) + 1]);
									break;
								case 42:
									this.CheckBiosId = this.ParseBool(array3[(i * 2) + 1]);
									break;
								case 43:
									this.CheckDiskId = this.ParseBool(array3[(i * 2) + 1]);
									break;
								case 44:
									this.CheckVolumeId = this.ParseBool(array3[(i * 2) + 1]);
									break;
								case 45:
									this.CheckMachineName = this.ParseBool(array3[(i * 2) + 1]);
									break;
								case 46:
									this.CheckUserName = this.ParseBool(array3[(i * 2) + 1]);
									break;
								case 47:
									this.CheckDomain = this.ParseBool(array3[(i * 2) + 1]);
									break;
								case 48:
									this.CheckMemory = this.ParseBool(array3[(i * 2) + 1]);
									break;
								case 49:
									this.CheckOsVersion = this.ParseBool(array3[(i * 2) + 1]);
									break;
								case 50:
									this.CheckDisplay = this.ParseBool(array3[(i * 2) + 1]);
									break;
								case 51:
									this.AllowVirtualMachine = this.ParseBool(array3[(i * 2) + 1]);
									break;
								case 52:
									this.CheckNetworkAdapter = this.ParseBool(array3[(i * 2) + 1]);
									break;
								case 53:
									this.CheckLocale = this.ParseBool(array3[(i * 2) + 1]);
									break;
								case 54:
									this.CheckTimeZone = this.ParseBool(array3[(i * 2) + 1]);
									break;
								case 55:
									this.CheckProcessor = this.ParseBool(array3[(i * 2) + 1]);
									break;
								case 56:
									this.Company = this.DecodeString(array3[(i * 2) + 1]);
									break;
								case 57:
									this.Contact = this.DecodeString(array3[(i * 2) + 1]);
									break;
								case 58:
									this.Region = this.DecodeString(array3[(i * 2) + 1]);
									break;
								case 59:
									this.Country = this.DecodeString(array3[(i * 2) + 1]);
									break;
								case 60:
									this.ActivationMessage = this.DecodeString(array3[(i * 2) + 1]);
									break;
								case 61:
									this.Address = this.DecodeString(array3[(i * 2) + 1]);
									break;
								case 62:
									this.Email = this.DecodeString(array3[(i * 2) + 1]);
									break;
								case 63:
									this.RevokedMessage = this.DecodeString(array3[(i * 2) + 1]);
									break;
								case 64:
									this.Comments = this.DecodeString(array3[(i * 2) + 1]);
									break;
								case 65:
									this.HelpText = this.DecodeString(array3[(i * 2) + 1]);
									break;
								case 66:
									this.NetworkErrorMessage = this.DecodeString(array3[(i * 2) + 1]);
									break;
								case 67:
									this.EnableLogging = this.ParseBool(array3[(i * 2) + 1]);
									break;
								case 68:
									this.SeatCount = this.ParseInt(array3[(i * 2) + 1]);
									break;
								case 69:
									this.Hostname = this.DecodeString(array3[(i * 2) + 1]);
									break;
								case 70:
									this.Signature = this.DecodeString(array3[(i * 2) + 1]);
									break;
								case 71:
									// The value is decoded before the second split. Base64 has no
									// '|', so the nested pairs survive the outer split intact.
									var propertyText = this.DecodeString(array3[(i * 2) + 1]);
									var array4 = propertyText.Split('|');
									for (var j = 0; j < (array4.Length / 2); j++)
									{
										// Each nested key and value has every occurrence of string
										// 812 replaced by string 448 before it is added. A
										// repeated key may throw, depending on the Properties
										// collection, and that ends the load with false.
										this.Properties.Add(array4[(j * 2)].Replace(EmbeddedStringReader.GetString(812), EmbeddedStringReader.GetString(448)), array4[(j * 2) + 1].Replace(EmbeddedStringReader.GetString(812), (EmbeddedStringReader.GetString(448))));
									}
									break;
							}
						}
					}
					// This runs after the whole text is parsed, so ForceOnline ends false whenever
					// any of these six flags is set, wherever its pair sits in the text.
					if (((((this.IsActivated || this.IgnoreErrors) || this.IsTransferable) || this.AllowDowngrade) || this.IsTagged) || this.IsLogged)
					{
						this.ForceOnline = false;
					}
				}
				catch
				{
					// Earlier assignments are not rolled back, so after a false result the object
					// may hold a mix of new and old values.
					return false;
				}
				return true;
			}

			/// <summary>
			/// Convert string to bool value.
			/// </summary>
			[MethodImpl(MethodImplOptions.NoInlining)]
			internal bool ParseBool(string e)
			{
				// Only an exact, case-sensitive match with string 56 gives true. Any other text,
				// including null, gives false.
				if (e == EmbeddedStringReader.GetString(56))
				{
					return true;
				}
				return false;
			}

			/// <summary>
			/// Convert string to int value.
			/// </summary>
			[MethodImpl(MethodImplOptions.NoInlining)]
			internal int ParseInt(string e)
			{
				// A null string gives 0. Text that is not an integer, or is out of Int32 range,
				// throws, and LoadSettings turns that into false.
				return Convert.ToInt32(e);
			}

			/// <summary>
			/// Convert string to string.
			/// </summary>
			[MethodImpl(MethodImplOptions.NoInlining)]
			internal string DecodeString(string e)
			{
				// An empty value gives an empty string without decoding. A null value throws on
				// the Length check.
				if (e.Length != 0)
				{
					var array = Convert.FromBase64String(e);
					// The value is Base64 of UTF-16 bytes, and surrounding whitespace is trimmed
					// from the result. Invalid Base64 throws a FormatException.
					return Encoding.Unicode.GetString(array, 0, array.Length).Trim();
				}
				return "";
			}

			/// <summary>
			/// Convert string to DateTime.
			/// </summary>
			[MethodImpl(MethodImplOptions.NoInlining)]
			internal DateTime ParseDate(string e)
			{
				// Fixed positions are used: four year digits, then two month digits, then two day
				// digits. Characters after the eighth are ignored, and fewer than eight throw.
				var text = e.Substring(0, 4);
				var text2 = e.Substring(4, 2);
				var text3 = e.Substring(6, 2);
				// Fields that are not numeric throw from Convert.ToInt32. An impossible month or
				// day throws from the DateTime constructor.
				return new DateTime(Convert.ToInt32(text), Convert.ToInt32(text2), Convert.ToInt32(text3));
			}
			#endregion
		}
	}
}
