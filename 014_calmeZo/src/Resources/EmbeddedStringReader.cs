using System;
using System.IO;
using System.Runtime.CompilerServices;
using System.Security.Cryptography;
using System.Text;

namespace Resources
{
	internal partial class EmbeddedStringReader
	{
		[MethodImpl(MethodImplOptions.NoInlining)]
		internal static string DecryptString(int offset)
		{
			// The decoded table is cached in ex, so only the first call reads and decodes the
			// resource; later calls only index into it.
			if (ex.Length == 0)
			{
				BinaryReader reader = new BinaryReader(typeof(EmbeddedStringReader).Assembly.GetManifestResourceStream("81f4c647-83fe-4a23-987c-258cea444c87"));
				reader.BaseStream.Position = 0L;
				byte[] data = reader.ReadBytes((int)reader.BaseStream.Length);
				byte[] key = new byte[32];
				byte[] iv = new byte[16];
				byte[] publicKeyToken = typeof(EmbeddedStringReader).Assembly.GetName().GetPublicKeyToken();
				// An unsigned assembly has no public key token, so the IV stays as created and the
				// decoded text then differs from a signed build's.
				if (publicKeyToken != null && publicKeyToken.Length > 0)
				{
					// The eight token bytes fill the odd IV positions; the even positions stay
					// zero.
					iv[1] = publicKeyToken[0];
					iv[3] = publicKeyToken[1];
					iv[5] = publicKeyToken[2];
					iv[7] = publicKeyToken[3];
					iv[9] = publicKeyToken[4];
					iv[11] = publicKeyToken[5];
					iv[13] = publicKeyToken[6];
					iv[15] = publicKeyToken[7];
				}
				// Only the first 16 key bytes are touched here, so the last 16 keep their initial
				// values.
				for (int i = 0; i < iv.Length; i++)
				{
					key[i] = (byte)(key[i] ^ iv[i]);
				}
				if (offset == -1)
				{
					SymmetricAlgorithm algorithm = fp();
					algorithm.Mode = CipherMode.CBC;
					ICryptoTransform decryptor = algorithm.CreateDecryptor(key, iv);
					MemoryStream memoryStream = new MemoryStream();
					CryptoStream cryptoStream = new CryptoStream(memoryStream, decryptor, CryptoStreamMode.Write);
					cryptoStream.Write(data, 0, data.Length);
					cryptoStream.FlushFinalBlock();
					ex = memoryStream.ToArray();
					memoryStream.Close();
					cryptoStream.Close();
					reader.Close();
					data = ex;
				}
				// A trailing 1 to 3 bytes form one extra short block; 10 bytes give 2 full blocks
				// plus 1 partial.
				int remainder = data.Length % 4;
				int blockCount = data.Length / 4;
				byte[] output = new byte[data.Length];
				int keyWordCount = key.Length / 4;
				uint state = 0u;
				if (remainder > 0)
				{
					blockCount++;
				}
				for (int block = 0; block < blockCount; block++)
				{
					int keyIndex = block % keyWordCount;
					int outputIndex = block * 4;
					uint position = (uint)(keyIndex * 4);
					uint keyWord = (uint)key[position + 3u] << 24 | (uint)key[position + 2u] << 16 | (uint)key[position + 1u] << 8 | key[position];
					uint mask = 255u;
					int shift = 0;
					bool isPartialBlock = block == blockCount - 1 && remainder > 0;
					uint dataWord = 0u;
					// State carries over from block to block, so blocks must be decoded in order,
					// starting from block 0.
					state += keyWord;
					if (isPartialBlock)
					{
						for (int i = 0; i < remainder; i++)
						{
							if (i > 0)
							{
								dataWord <<= 8;
							}
							// The partial block takes the last bytes of data in reverse order,
							// with the final byte landing in the highest position used.
							dataWord |= data[data.Length - (1 + i)];
						}
					}
					else
					{
						position = (uint)outputIndex;
						dataWord = (uint)data[position + 3u] << 24 | (uint)data[position + 2u] << 16 | (uint)data[position + 1u] << 8 | data[position];
					}
					state = state + MixState(state);
					uint value = state ^ dataWord;
					if (isPartialBlock)
					{
						for (int i = 0; i < remainder; i++)
						{
							if (i > 0)
							{
								mask <<= 8;
								shift += 8;
							}
							output[outputIndex + i] = (byte)((value & mask) >> shift);
						}
					}
					else
					{
						output[outputIndex] = (byte)(value & 255u);
						output[outputIndex + 1] = (byte)((value & 65280u) >> 8);
						output[outputIndex + 2] = (byte)((value & 16711680u) >> 16);
						output[outputIndex + 3] = (byte)((value & 4278190080u) >> 24);
					}
				}
				ex = output;
			}
			// Each entry is a 4-byte little-endian length followed by that many bytes of UTF-16LE
			// text.
			int length = BitConverter.ToInt32(ex, offset);
			try
			{
				byte[] bytes = new byte[length];
				Array.Copy(ex, offset + 4, bytes, 0, length);
				return Encoding.Unicode.GetString(bytes, 0, bytes.Length);
			}
			catch
			{
				// A length that runs past the table gives an empty string instead of an exception.
				return "";
			}
		}

		/// <summary>
		/// Every local here starts from a fixed constant, so the result depends only on seed.
		/// </summary>
		private static uint MixState(uint seed)
		{
			uint mixI = 468415965u;
			uint mixG = 354133487u;
			uint mixJ = 420218852u;
			uint mixK = 269905972u;
			uint rotated = (mixI >> 5 | mixI << 27) + mixG;
			uint low = rotated & 252645135u;
			rotated &= 4042322160u;
			mixI = rotated >> 4 | low << 4;
			mixG = (1235838596u + mixI) ^ 772611207u;
			mixJ ^= mixI;
			// These guards keep the divisions below from dividing by zero.
			if (mixK == 0u)
			{
				mixK--;
			}
			uint divisor = (uint)((double)mixI / (double)mixK + mixK);
			if (divisor == 0u)
			{
				divisor--;
			}
			if (mixI == 0u)
			{
				mixI--;
			}
			mixK = (uint)((uint)(1.024471649e+09 / mixI) / divisor + 1.024471649e+09);
			uint hash = seed;
			hash ^= hash << 7;
			hash += mixG;
			hash ^= hash << 20;
			hash += mixJ;
			hash ^= hash >> 25;
			hash += mixK;
			return (((mixI << 9) + mixJ) ^ mixJ) - hash;
		}
	}
}
