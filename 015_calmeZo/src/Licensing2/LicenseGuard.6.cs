/*
 * Checks and loads license data held in a byte blob laid out as a 4-byte signature length, the
 * signature bytes, then the payload. ValidateLicense first fills SharedCache, a single time, by
 * decrypting an embedded resource and reading its length-prefixed blocks into SequenceSolver
 * instances. It then passes the payload and signature to VerifySignature with that cache.
 * LoadLicense reads the same layout but does not check the signature itself. It decodes the
 * payload as UTF-16 text of '|'-separated key/value pairs and sets one property per recognised
 * key. ParseBool maps exactly one resource string to true.
 */
using System;
using System.Collections.Generic;
using System.Text;
using System.ComponentModel;
using System.IO;
using System.Management;
using System.Security.Cryptography;
using System.Reflection;
using System.Runtime.CompilerServices;
using Licensing2;
using App.Resources2;

namespace Licensing2
{
	internal partial class LicenseGuard: LicenseProvider
	{
		#region License Core

		internal partial class LicenseData3
		{
			/// <summary>
			/// Returns true only when the signature in data verifies against the payload. A null,
			/// malformed or unverifiable blob gives false, and no exception leaves the method.
			/// </summary>
			[MethodImpl(MethodImplOptions.NoInlining)]
			internal static bool ValidateLicense(byte[] data)
			{
				try
				{
					// The cache is built only on the first call that finds it null. Later calls
					// reuse it, and any exception during the build is caught so the method goes on
					// to examine data.
					if(SharedCache==null)
					{
						// The whole embedded resource stream is read into memory as the
						// ciphertext.
						BinaryReader resourceReader = new BinaryReader(typeof(LicenseGuard).Assembly.GetManifestResourceStream(EmbeddedResourceDecryptor.GetString(764)));
						resourceReader.BaseStream.Position = 0;
						byte[] encrypted = resourceReader.ReadBytes((int)resourceReader.BaseStream.Length); 
						byte[] key = new byte[32]; /* key placeholder */
						byte[] iv = new byte[16]; /* IV placeholder */
						SymmetricAlgorithm algorithm;
						ICryptoTransform decryptor;
						MemoryStream output;
						CryptoStream cryptoStream;
						byte[] decrypted;
										
						// The algorithm object comes from hc. Only its mode is set here, to CBC,
						// before a decryptor is made from key and iv.
						algorithm = EmbeddedResourceDecryptor.hc();
						algorithm.Mode = CipherMode.CBC;
						decryptor = algorithm.CreateDecryptor(key, iv);
						output = new MemoryStream();
						cryptoStream = new CryptoStream(output, decryptor, CryptoStreamMode.Write);
						cryptoStream.Write(encrypted, 0, encrypted.Length); 
						// FlushFinalBlock makes the transform process the last block and its
						// padding. Without it, ToArray would miss the final decrypted bytes.
						cryptoStream.FlushFinalBlock();
						decrypted = output.ToArray();
						output.Close();
						cryptoStream.Close();
						resourceReader.Close();
						SharedCache = new LicenseHolder2(1024);
						int offset = 0;
						// ReadLengthPrefixed advances offset by ref, so each call starts where the
						// previous one stopped, and the order of these assignments fixes which
						// block feeds which field.
						SharedCache.MMPEKGDAMPBKKJHEMCDJPHOEENAMOHBGGNGP = new SequenceSolver(ReadLengthPrefixed(ref offset, decrypted));
						SharedCache.EHFLELNHEFAOIMOAAELLNIHJDHIKCOFAFLBA = new SequenceSolver(ReadLengthPrefixed(ref offset, decrypted));
						// The six further blocks are read only when more than one byte is left.
						// For example, with 100 decrypted bytes, an offset of 98 continues (98 <
						// 99) but an offset of 99 or 100 stops.
						if(offset<decrypted.Length-1)
						{
							SharedCache.CGABHBODEDJFMCEPFPCAFGIFHLILPFIECMLP = new SequenceSolver(ReadLengthPrefixed(ref offset, decrypted));
							SharedCache.FMPCAKIFALHHILFEMMNELPDFDADMAACABOHI = new SequenceSolver(ReadLengthPrefixed(ref offset, decrypted));
							SharedCache.ACNMENEGAFEANJJBNJAOGCCCDHMEJCINAENC = new SequenceSolver(ReadLengthPrefixed(ref offset, decrypted));
							SharedCache.FLKDNFOIFHAFKJDANNEMBPOFCEMDNLLAPKHK = new SequenceSolver(ReadLengthPrefixed(ref offset, decrypted));
							SharedCache.BFFLKHEHOIFAKNHNINPKBDNLHOOAIFNEALPP = new SequenceSolver(ReadLengthPrefixed(ref offset, decrypted));
							SharedCache.MGAFJBKDDDDBIKJCHIHKCMGGNHOKJGCFMKGH = new SequenceSolver(ReadLengthPrefixed(ref offset, decrypted));
						}
					}
				}
				catch
				{
				}
				// The null check comes after the cache step, so a null blob still triggers the
				// one-time cache build.
				if(data==null)
				{ 
					return false;
				}
				try
				{
					MemoryStream stream = new MemoryStream(data);
					BinaryReader reader = new BinaryReader(stream);
					stream.Position=0;
					// BinaryReader reads the length as a little-endian Int32. The payload is
					// whatever follows the signature: a 300-byte blob with signatureLength 128
					// gives a payload of 300 - 4 - 128 = 168 bytes. A negative length makes
					// ReadBytes throw, which the catch turns into false.
					int signatureLength = reader.ReadInt32();
					byte[] signature = reader.ReadBytes(signatureLength);
					byte[] payload = reader.ReadBytes((int)(stream.Length-4-signature.Length));
					reader.Close();
							
					if(VerifySignature(SharedCache, payload, signature ))
					{
						return true;
					}
				}
				catch
				{
					return false;
				}			
				return false;
			}

			/// <summary>
			/// Overwrites the license fields from the blob's payload and returns false if any step
			/// throws. In that case the fields and collections keep whatever was set before the
			/// failure.
			/// </summary>
			[MethodImpl(MethodImplOptions.NoInlining)]
			internal bool LoadLicense(byte[] data)
			{
				try
				{
					MemoryStream stream = new MemoryStream(data);
					BinaryReader reader = new BinaryReader(stream);
					stream.Position=0;
					int signatureLength = reader.ReadInt32();
					byte[] signature = reader.ReadBytes(signatureLength);
					byte[] payload = reader.ReadBytes((int)(stream.Length-4-signature.Length));
					reader.Close();

					// Encoding.Unicode is UTF-16 little-endian, so each character takes two
					// payload bytes.
					string text = Encoding.Unicode.GetString(payload,0,payload.Length);
					
					string[] pairs,products;		
					int productIndex=0;
					string productList;

					// Entries and Cache are emptied first, so entries from an earlier load do not
					// carry over.
					Entries.Clear();
					Cache.Clear();

					// The text alternates key and value. Only Length/2 pairs are read, so with
					// "a|1|b|2|c" the trailing "c" is ignored.
					pairs = text.Split('|');
					for(int pairIndex=0;pairIndex<pairs.Length/2;pairIndex++)
					{
						// The shared key table is built lazily on the first pair. It holds 72
						// resource strings taken at indices 768, 772, 776 and so on, each mapped
						// to its position 0 to 71. Dictionary.Add throws on a repeated string, and
						// the catch then returns false.
						if(LookupTable.Entries==null)
						{
							Dictionary<string,int> keys = new Dictionary<string,int>(72);
							for(int keyIndex=0;keyIndex<72;keyIndex++)
							{
								keys.Add(EmbeddedResourceDecryptor.GetString(768+keyIndex*4), keyIndex);
							}
							LookupTable.Entries = keys;
						}
						int field;
						// Keys not in the table are skipped without error.
						if(!LookupTable.Entries.TryGetValue(pairs[pairIndex*2], out field))
						{
							continue;
						}
						string value = pairs[pairIndex*2+1];
						// Each field index sets one property. Flags go through ParseBool and the
						// others through uh, ug or ui. If a key appears twice, the later value
						// wins.
						switch(field)
						{							
							case 0:
								IsEnabled = ParseBool(value);
								break;
							case 1:
								IsLocked = ParseBool(value);
								break;
							case 2:
								OwnerName = uh(value);
								break;
							case 3:
								OwnerEmail = uh(value);
								break;
							case 4:
								IsPerpetual = ParseBool(value);
								break;
							case 5:
								AllowOffline = ParseBool(value);
								break;
							case 6:
								AllowNetwork = ParseBool(value);
								break;
							case 7:
								AllowExport = ParseBool(value);
								break;
							case 8:
								AllowPrinting = ParseBool(value);
								break;
							case 9:
								AllowEditing = ParseBool(value);
								break;
							case 10:
								AllowSharing = ParseBool(value);
								break;
							case 11:
								AllowImport = ParseBool(value);
								break;
							case 12:
								AllowReporting = ParseBool(value);
								break;
							case 13:
								AllowApi = ParseBool(value);
								break;
							case 14:
								AllowPlugins = ParseBool(value);
								break;
							case 15:
								ContactUrl = uh(value);
								break;
							case 16:
								AllowUpdates = ParseBool(value);
								break;
							case 17:
								AllowBackup = ParseBool(value);
								break;
							case 18:
								AllowSync = ParseBool(value);
								break;
							case 19:
								AllowCustomBranding = ParseBool(value);
								break;
							case 20:
								ProductId = uh(value);
								break;
							case 21:
								AllowReadOnly = ParseBool(value);
								break;
							case 22:
								MaxUsers = ug(value);
								break;
							case 23:
								ProductKey = uh(value);
								break;
							case 24:
								MaxDevices = ug(value);
								break;
							case 25:
								MaxSessions = ug(value);
								break;
							case 26:
								IsSubscription = ParseBool(value);
								break;
							case 27:
								IsDebug = ParseBool(value);
								break;
							case 28:
								ExpiryGraceDays = ug(value);
								break;
							case 29:
								HasExpiry = ParseBool(value);
								break;
							case 30:
								ExpiryDate = ui(value);
								break;
							case 31:
								IsActivated = ParseBool(value);
								break;
							case 32:
								ActivationCount = ug(value);
								break;
							case 33:
								HasWarning = ParseBool(value);
								break;
							case 34:
								MaxActivations = ug(value);
								break;
							case 35:
								AutoRenew = ParseBool(value);
								break;
							case 36:
								CheckInterval = ug(value);
								break;
							case 37:
								IsAutoRenew = ParseBool(value);
								break;
							case 38:
								Level = ug(value);
								break;
							case 39:
								Enabled = ParseBool(value);
								break;
							case 40:
								AllowPrint = ParseBool(value);
								break;
							case 41:
								AllowExport2 = ParseBool(value);
								break;
							case 42:
								AllowEdit = ParseBool(value);
								break;
							case 43:
								AllowSave = ParseBool(value);
								break;
							case 44:
								AllowShare = ParseBool(value);
								break;
							case 45:
								AllowSync2 = ParseBool(value);
								break;
							case 46:
								AllowImport2 = ParseBool(value);
								break;
							case 47:
								AllowMultiSeat = ParseBool(value);
								break;
							case 48:
								AllowRestore = ParseBool(value);
								break;
							case 49:
								AllowReport = ParseBool(value);
								break;
							case 50:
								AllowAnalytics = ParseBool(value);
								break;
							case 51:
								AllowAccess = ParseBool(value);
								break;
							case 52:
								AllowAutoUpdate = ParseBool(value);
								break;
							case 53:
								AllowBetaChannel = ParseBool(value);
								break;
							case 54:
								AllowDeveloperMode = ParseBool(value);
								break;
							case 55:
								AllowBackup2 = ParseBool(value);
								break;
							case 56:
								CustomerId = uh(value);
								break;
							case 57:
								BackupUrl = uh(value);
								break;

							case 58:
								ProductName = uh(value);
								break;
							case 59:
								ContactName = uh(value);
								break;
							case 60:
								ContactEmail = uh(value);
								break;
							case 61:
								AppName = uh(value);
								break;

							case 62:
								Company = uh(value);
								break;
							case 63:
								FileName = uh(value);
								break;
							case 64:
								Folder = uh(value);
								break;
							case 65:
								MachineName = uh(value);
								break;
							case 66:
								CompanyName = uh(value);
								break;
							case 67:
								IsHardwareBound = ParseBool(value);
								break;
							case 68:
								Revision = ug(value);
								break;
							case 69:
								Signature = uh(value);
								break;
							case 70:
								Comment = uh(value);
								break;
							case 71:
								#region Products
								{
									// The product value holds its own '|'-separated list of pairs.
									// Both halves of each pair have every occurrence of resource
									// string 1056 replaced by resource string 692 before being
									// added to Cache. An unpaired trailing item is dropped.
									productList = uh(value);
									products = productList.Split(new char[] {'|'});

									for(productIndex=0;productIndex<products.Length/2;productIndex++)
									{
										Cache.Add(products[productIndex*2].Replace(EmbeddedResourceDecryptor.GetString(1056), EmbeddedResourceDecryptor.GetString(692)), products[productIndex*2+1].Replace(EmbeddedResourceDecryptor.GetString(1056), EmbeddedResourceDecryptor.GetString(692)));										
									}
								}
								#endregion
								break;
						}
					}
					// If any of these six flags ends up true, Enabled is forced to false whatever
					// key 39 said. For example, a payload setting Enabled true and HasExpiry true
					// leaves Enabled false.
					if( IsDebug ||HasExpiry || IsActivated || HasWarning || AutoRenew || IsAutoRenew)
					{
						Enabled = false;
					}
				}
				catch
				{
					return false;
				}
				return true;
			}

			/// <summary>
			/// Returns true only for an exact, case-sensitive match with resource string 300. Any
			/// other text, including null, gives false.
			/// </summary>
			[MethodImpl(MethodImplOptions.NoInlining)]
			internal bool ParseBool(string value)
			{
				if(value==EmbeddedResourceDecryptor.GetString(300)) return true;
				return false;
			}
		}			
	}
}	
#endregion
