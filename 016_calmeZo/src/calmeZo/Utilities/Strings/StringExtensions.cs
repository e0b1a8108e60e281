/*
 * Extension helpers that turn strings into other forms and back: CSV joining and splitting, number
 * extraction and parsing, Base64 and Base32 encoding, validation checks, unique names, bullet
 * lists, timestamps and tab-separated number tables. Most patterns, separators and messages are
 * fetched at call time from EncryptedStringTable.LookupString by integer key. Only two pieces of
 * static state are kept: one Pluralizer reused by every Plural call, and a lock object that lets
 * ToBase32String calls run one at a time. Several helpers call each other: ToBase64 and
 * FromBase64ToString go through IsBase64, and GetColumnOrderDoubleMatrix builds on
 * GetRowOrderDoubleMatrix.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Net.Mail;
using System.Runtime.CompilerServices;
using System.Text;
using System.Text.RegularExpressions;
using System.Windows.Forms;
using calmeZo.Utilities.Helpers;
using Pluralize.NET;
using Resources;
using Serilog;
using static System.StringComparer;

namespace calmeZo.Utilities.Strings {
	public static class StringExtensions
	{
		/// <summary>
		/// Alphabet of exactly 32 characters, so each 5-bit group produced in ToBase32String
		/// indexes one character.
		/// </summary>
		private const string allowedCharacters = "ABCDEFGHJKLMNPQRSTUVWXYZ01234567";
		private const string paddingCharacter = "=";

		#region Constants and Variables etc...
		// This preferred/recommended CSV delimiter value is for
		// systems where the decimal "." is used for decimal
		// numbers for instance part of GPS values.
		// For systems where the decimal comma is used, a "," cannot
		// be used as the CSV delimiter since that would cause
		// semes to be delimiters. Instead the ";" is then the better
		// choice.
		public const char ConstCsvDelimiter = ';';

		/// <summary>
		/// Created once and shared by every Plural call.
		/// </summary>
		private static readonly Pluralizer Pluralizer = new();
		/// <summary>
		/// Assigned in the static constructor and locked by ToBase32String, so concurrent encodings
		/// run one after another.
		/// </summary>
		private static readonly object SyncMutex;

		static StringExtensions()
		{
			SyncMutex = new object();
		}

		#endregion

		#region Public Static Methods ...

		[MethodImpl(MethodImplOptions.NoInlining)]
		public static string WrapInQuotes(this string input, string delimiter = ";")
		{
			// Wraps only when the delimiter occurs in the input. SplitSafeCSVString then treats
			// the quoted delimiter as data, so "a;b" survives a round trip as one field.
			return input.Contains(delimiter) ? $"\"{input}\"" : input;
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		public static string CleanForClipboard(this string input)
		{
			if ( string.IsNullOrEmpty(input) )
				return input;

			// Every occurrence of the strings at keys 20, 28 and 32 is replaced by the string at
			// key 24. Key 24 is also the string that IsBase64 strips before its length check.
			input = input.Replace(EncryptedStringTable.LookupString(20), EncryptedStringTable.LookupString(24));
			input = input.Replace(EncryptedStringTable.LookupString(28), EncryptedStringTable.LookupString(24))
				.Replace(EncryptedStringTable.LookupString(32), EncryptedStringTable.LookupString(24));
			return input;
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		public static int ExtractEndingNumber(this string input, int defaultValue)
		{
			if ( string.IsNullOrWhiteSpace(input) )
				return defaultValue;
			// Digits are read from the end backwards. The stack restores their order because
			// ToArray yields the last pushed character first: "abc123" pushes 3, 2, 1 and rebuilds
			// "123".
			Stack<char> numberStack = new Stack<char>();
			for ( int index = input.Length - 1; index >= 0; index--)
			{
				if (!char.IsNumber(input[index]))
					break;
				numberStack.Push(input[index]);
			}
			if (numberStack.Count == 0)
				return defaultValue;
			string numberString = new string(numberStack.ToArray());
			// A digit run too long for int, such as "99999999999", fails TryParse and falls back
			// to defaultValue.
			if (int.TryParse(numberString, out int result))
				return result;
			return defaultValue;
		}
		[MethodImpl(MethodImplOptions.NoInlining)]
		public static string ToTitleCase(this string input, char delimiter = ' ')
		{
			if ( string.IsNullOrEmpty(input) )
				return string.Empty;
			// A single character is returned unchanged, without lowering or upper-casing.
			if (input.Length == 1)
				return input;
			var lower = input.ToLower();
			var words = lower.Split(delimiter);
			var ucWords = new List<string>();
			foreach(var word in words)
			{
				// A word containing the looked-up string is title-cased again with '-' as the
				// delimiter, so each part between '-' characters gets its own capital.
				if (word.Contains(EncryptedStringTable.LookupString(36)))
				{
					var internalsTestWord = ToTitleCase(word, '-');
					ucWords.Add(internalsTestWord);
				} else if (word.Length == 0)
				{
					// Empty words come from adjacent delimiters; keeping them preserves the
					// original spacing when joined.
					ucWords.Add(word);
				} else
				{
					// Only the first letter is raised, and the rest stays lowered: "hELLO wORLD"
					// becomes "Hello World".
					ucWords.Add($"{char.ToUpper(word[0])}{word.Substring(1)}");
				}
			}
			return string.Join(delimiter.ToString(), ucWords);
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		public static string ToCsvString(this IEnumerable<string> values, char delimiter)
		{
			return values.ToCsvString(delimiter.ToString());
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		public static string ToCsvString(this IEnumerable<string> values, string delimiter = ", ")
		{
			// A null sequence gives an empty string, and null or empty entries are dropped: ["a",
			// "", "b"] joins to "a, b".
			return values == null ? string.Empty
				: string.Join(delimiter, values.Where(a => !string.IsNullOrEmpty(a)));
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		public static List<string> SplitSafeCSVString(this string input, char delimiter = ConstCsvDelimiter)
		{
			// Null or whitespace-only input gives null, not an empty list.
			if (string.IsNullOrWhiteSpace(input))
				return null;
			bool insideQuotes = false;
			List<string> values = new List<string>();
			StringBuilder sb = new StringBuilder();
			foreach (char ch in input)
			{
				switch (ch)
				{
					// A quote only toggles quoted mode and is never copied, so a doubled quote
					// disappears entirely.
					case '\"':
						insideQuotes = !insideQuotes;
						break;
					// A delimiter splits only outside quotes: a;"b;c";d yields a, b;c and d.
					case var _ when ch == delimiter && !insideQuotes:
						values.Add(sb.ToString());
						sb.Clear();
						break;
					default:
						sb.Append(ch);
						break;
				}
			}
			// The last field is always added, so a trailing delimiter yields a final empty field.
			values.Add(sb.ToString());
			return values;
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		public static string UnicodeToASCII(this string input)
		{
			if ( string.IsNullOrEmpty(input) )
				return input;

			// Characters the target encoding cannot represent go to CalmeZoEncoderFallback, while
			// invalid bytes on decoding throw. The text is converted from UTF-16 bytes to the
			// target encoding and then read back as characters.
			var ascii =
				Encoding.GetEncoding(EncryptedStringTable.LookupString(40), new CalmeZoEncoderFallback(),
					DecoderFallback.ExceptionFallback);
			var unicode = Encoding.Unicode;
			var unicodeBytes = unicode.GetBytes(input);
			var asciiBytes = Encoding.Convert(unicode, ascii, unicodeBytes);
			var asciiChars = new char[ascii.GetCharCount(asciiBytes, 0, asciiBytes.Length)];
			ascii.GetChars(asciiBytes, 0, asciiBytes.Length, asciiChars, 0);
			return new string(asciiChars);
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		public static bool TryInvariantCultureDoubleParse(this string input, ref double output)
		{
			// Parses with the invariant culture first; only if that fails are the text forms for
			// infinity checked, ignoring case.
			if ( double.TryParse(input, NumberStyles.Float | NumberStyles.AllowThousands, CultureInfo.InvariantCulture, out output) )
				return true;

			if (string.Equals(input, EncryptedStringTable.LookupString(44), System.StringComparison.InvariantCultureIgnoreCase) ||
				string.Equals(input, EncryptedStringTable.LookupString(48), System.StringComparison.InvariantCultureIgnoreCase) ||
			    string.Equals(input, EncryptedStringTable.LookupString(52), System.StringComparison.InvariantCultureIgnoreCase) ||
			    string.Equals(input, EncryptedStringTable.LookupString(56), System.StringComparison.InvariantCultureIgnoreCase))
			{
				output = double.PositiveInfinity;
				return true;
			}

			if (string.Equals(input, EncryptedStringTable.LookupString(60), System.StringComparison.InvariantCultureIgnoreCase) ||
			    string.Equals(input, EncryptedStringTable.LookupString(64), System.StringComparison.InvariantCultureIgnoreCase))
			{
				output = double.NegativeInfinity;
				return true;
			}

			return false;
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		public static List<string> Tokenize(this string input, int tokenSize)
		{
			// Null or empty input, or a non-positive size, gives null.
			if ( string.IsNullOrEmpty(input) || tokenSize <= 0 )
				return null;

			var tokens = new List<string>();
			var charInd = 0;
			do
			{
				if ( input.Length - charInd >= tokenSize )
					tokens.Add(input.Substring(charInd, tokenSize));
				else
					tokens.Add(input.Substring(charInd, input.Length- charInd).PadRight(tokenSize));
				charInd += tokenSize;
			} while (charInd < input.Length);

			return tokens;
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		public static List<string> AdjustListToLength(this List<string> values, int desiredCount,
			char fillerChar, int fillerCharRepeats)
		{
			if ( values == null )
				return null;

			if (desiredCount <= 0)
				return new List<string>();

			// Works on a copy, so the caller's list is never modified.
			var tmpValues = new List<string>(values);

			if (desiredCount == tmpValues.Count)
				return tmpValues;

			if (tmpValues.Count < desiredCount)
			{
				var paddingValuesToAddCount = desiredCount - tmpValues.Count;
				for (var i = 0; i < paddingValuesToAddCount; i++)
					tmpValues.Add(new string(fillerChar, fillerCharRepeats));
			}
			else if (tmpValues.Count > desiredCount)
			{
				var paddingValuesToRemoveCount = tmpValues.Count - desiredCount;
				for (var i = 0; i < paddingValuesToRemoveCount; i++)
					tmpValues.RemoveAt(tmpValues.Count - 1);
			}

			return tmpValues;
		}

		//http://stackoverflow.com/questions/6645952/how-can-i-tell-if-this-string-is-base64
		[MethodImpl(MethodImplOptions.NoInlining)]
		public static bool IsBase64(this string str)
		{
			try
			{
				// Only an exception from decoding matters here. A null string decodes to null,
				// then fails on Replace and lands in the catch, so null yields false.
				str.FromBase64ToByteArray();
				// Decodable text must also have a length divisible by 4 once the key-24 string is
				// removed.
				return str.Replace(EncryptedStringTable.LookupString(24), string.Empty).Length % 4 == 0;
			}
			catch (Exception)
			{
				return false;
			}
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		public static string ToBase64(this string str)
		{
			// Text that already passes IsBase64 is returned as is. For example, "abcd" is valid
			// Base64 and is not encoded again.
			if ( string.IsNullOrEmpty(str) || str.IsBase64() )
				return str;

			var bytes = Encoding.UTF8.GetBytes(str);
			return bytes.ToBase64();
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		public static string ToBase64(this byte[] data)
		{
			return data == null ? null : Convert.ToBase64String(data);
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		public static string FromBase64ToString(this string str)
		{
			// Text that is not Base64 is returned unchanged; decoded bytes are read as UTF-8.
			if ( string.IsNullOrEmpty(str) || !IsBase64(str) )
				return str;

			var bytes = str.FromBase64ToByteArray();
			return Encoding.UTF8.GetString(bytes);
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		public static byte[] FromBase64ToByteArray(this string data)
		{
			return data == null ? (byte[])null : Convert.FromBase64String(data);
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		public static string ToBase32String(this byte[] dataArray, bool includePadding = false)
		{
			lock (SyncMutex)
			{
				var outputList = new List<long>();
				var i = 0;
				// Input is taken in groups of up to 5 bytes, which make a 40-bit value in the low
				// bits of a long.
				while ( i < dataArray.Length )
				{
					long temp = 0;
					var readsInCurrentGroup = 0;
					for (; i < dataArray.Length & readsInCurrentGroup < 5; i++ , readsInCurrentGroup++)
					{
						temp <<= 8;
						temp += dataArray[i];
					}

					// A short final group is shifted left as if zero bytes followed, so its bits
					// line up with full groups.
					temp <<= 8 * (5 - readsInCurrentGroup);
					outputList.Add(temp);
				}

				var returnString = string.Empty;
				foreach (var group in outputList)
				for (var iByte = 0; iByte <= 7; iByte++)
				{
					// Each 40-bit group yields 8 characters, one per 5 bits, taken from the
					// highest bits down.
					returnString += allowedCharacters[(int) ((group >> (7 - iByte) * 5) & 31)].ToString();
				}
				// Counts the characters that carry data in the last group. With 1 byte left, (1 %
				// 5) * 8 / 5.0 = 1.6, which rounds up to 2, so 6 characters are cut. A length
				// divisible by 5 gives 0, which means a full 8.
				var validCharInLastByte = Convert.ToInt32(Math.Ceiling(dataArray.Length % 5 * 8 / 5.0));
				if ( validCharInLastByte == 0 )
					validCharInLastByte = 8;
				returnString = returnString.Substring(0, returnString.Length - (8 - validCharInLastByte));

				if (includePadding)
					returnString += new string(paddingCharacter[0], 8 - validCharInLastByte);

				return returnString;
			}
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		public static bool IsValidName(this string name)
		{
			// Null or empty names count as valid.
			if (string.IsNullOrEmpty(name))
				return true;

			try
			{
				// The pattern comes from key 80, and a new Regex is built on each call.
				var regex = new Regex(EncryptedStringTable.LookupString(80));
				return regex.IsMatch(name);
			}
			catch (RegexMatchTimeoutException regEx)
			{
				// Analyze the exception and log it. 
				Log.Logger.Error(regEx, EncryptedStringTable.LookupString(84));
				return false;
			}
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		public static bool IsValidEmailAddress(this string emailAddress)
		{
			if (string.IsNullOrEmpty(emailAddress))
				return false;

			try
			{
				var mailId = new MailAddress(emailAddress);
				// Parsing alone is not enough; the parsed address must equal the whole input. A
				// form with a display name parses, but its Address differs, so it returns false.
				return mailId.Address == emailAddress;
			}
			catch (System.FormatException fEx)
			{
				Log.Logger.Error(fEx, EncryptedStringTable.LookupString(88));
				return false;
			}
			catch (ArgumentException aEx)
			{
				Log.Logger.Error(aEx, EncryptedStringTable.LookupString(92));
				return false;
			}
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		public static string Plural(this string str)
		{
			return Pluralizer.Pluralize(str);
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		public static double ExtractDouble(this string str)
		{
			if ( string.IsNullOrWhiteSpace(str) )
				return double.NaN;
			var temp = new StringBuilder();
			foreach (var c in str)
			{
				// Keeps digits, '-' and the current culture's decimal separator characters and
				// drops everything else, including group separators. With "." as the decimal
				// separator, "abc-12.5kg" becomes "-12.5" and "1,234.5" becomes "1234.5".
				if (char.IsDigit(c) || c == '-' ||
				    CultureHelper.GetNumberDecimalSeparator().ToCharArray().Contains(c))
					temp.Append(c);
			}
			if (double.TryParse(temp.ToString(), out var result))
				return result;
			// Text with no parsable digits, including an empty result after filtering, gives NaN.
			return double.NaN;
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		public static List<double> ExtractDoubleList(this string str)
		{
			if (str == null)
				return null;

			var tmpList = new List<double>();

			// Splits on the current culture's group separator characters, and each piece goes
			// through ExtractDouble. An empty string therefore yields a single NaN.
			var tmpdValues = str.Split(CultureHelper.GetNumberGroupSeparator().ToCharArray());
			tmpdValues.ToList()
				.ForEach(a => tmpList.Add(a.ExtractDouble()));

			return tmpList;
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		public static string GetUniqueName(this string baseName, List<string> otherNames, bool useParentheses = false,
			int startingIndex = 0, bool ignoreCase = false)
		{
			if (otherNames == null || !otherNames.Any())
				return baseName;

			// Comparison uses the current culture, with case ignored only when asked.
			var comparer = ignoreCase ? CurrentCultureIgnoreCase : CurrentCulture;

			if (!otherNames.Contains(baseName, comparer))
				return baseName;

			var index = startingIndex;
			var formatString = useParentheses ? "{0}({1})" : "{0}_{1}";
			// Counts upward from startingIndex until a free name is found: "Item" with ["Item",
			// "Item_0"] gives "Item_1", or "Item(0)" with parentheses.
			while (otherNames.Contains(string.Format(formatString, baseName, index), comparer))
			{
				index += 1;
			}

			return string.Format(formatString, baseName, index);
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		/// <summary>
		/// Will make a string just the width and height b using trailing with the trimming of words ...
		/// </summary>
		/// <param name="message"></param>
		/// <param name="font"></param>
		/// <param name="width"></param>
		/// <param name="height"></param>
		/// <returns></returns>
		public static string TrimMessage(this string message, Font font, int width,
			int height)
		{
			var _ = TextRenderer.MeasureText(message, font, new Size(width, height),
				TextFormatFlags.ModifyString | TextFormatFlags.WordEllipsis);
			return message;
		}

		/// <summary>
		/// Makes a list of strings to a longer string using bullet points
		/// </summary>
		/// <param name="baseMessage"></param>
		/// <param name="messageList"></param>
		/// <param name="maxNumberOfBullets"></param>
		/// <returns></returns>
		[MethodImpl(MethodImplOptions.NoInlining)]
		public static string BulletPoints(this string baseMessage, List<string> messageList,
			int maxNumberOfBullets)
		{
			// A negative limit gives an empty string, even if a base message is given.
			if ( maxNumberOfBullets < 0 )
				return string.Empty;

			var output = new StringBuilder();

			// All items are shown when the count exceeds the limit by at most one. With a limit of
			// 4, 5 items all appear; 6 items show 4 plus a summary line.
			var maxNrOfBullets = messageList == null ? 0 :
				messageList.Count - 1 <= maxNumberOfBullets
					? messageList.Count
					: maxNumberOfBullets;

			if (baseMessage != null)
				output.AppendLine(baseMessage);

			if (messageList != null)
			{
				for (var i = 0; i < maxNrOfBullets; i++)
				{
					// Each bullet is the key-104 prefix followed by the item.
					output.AppendLine(EncryptedStringTable.LookupString(104) + messageList[i]);
				}
			}

			if (messageList != null && maxNrOfBullets < messageList.Count)
				output.AppendLine(string.Format(EncryptedStringTable.LookupString(108), messageList.Count - maxNrOfBullets));

			return output.ToString();
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		public static string CreateTimestampString(this string input, bool fromUtc0 = false)
		{
			DateTime now;
			if (fromUtc0)
			{
				now = DateTime.UtcNow;
			}
			else
			{
				var dateTime = DateTime.Now;
				now = dateTime.ToLocalTime();
			}
			// The key-112 format receives the input as argument 0 and the time as argument 1; in
			// UTC mode the key-116 string is appended.
			var retStr = string.Format(EncryptedStringTable.LookupString(112), input, now);
			if (fromUtc0)
				retStr += EncryptedStringTable.LookupString(116);
			return retStr;
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		public static bool IsAlphanumeric(this string input, string[] specialCharacters = null)
		{
			var special = string.Empty;
			if (specialCharacters != null &&
			    specialCharacters.Any())
				special = string.Join(string.Empty, specialCharacters);

			// The special characters are inserted into the pattern unescaped, so any regex
			// metacharacters among them keep their regex meaning.
			var mask = EncryptedStringTable.LookupString(120) + special + EncryptedStringTable.LookupString(124);
			var match = Regex.Match(input, mask);
			return match.Success;
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		public static string CleanFileName(this string fileName)
		{
			var invalids = Path.GetInvalidFileNameChars();
			// Runs of invalid characters are removed and the remaining pieces are joined with the
			// key-128 string; trailing dots are then trimmed.
			return string.Join(EncryptedStringTable.LookupString(128), fileName.Split(invalids, StringSplitOptions.RemoveEmptyEntries))
				.TrimEnd('.');
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		public static List<List<double>> GetRowOrderDoubleMatrix(in string text, double emptyValue = double.NaN)
		{
			if ( string.IsNullOrWhiteSpace(text) )
				return new List<List<double>>();

			var lines = new List<string>();
			using (StringReader reader = new StringReader(text))
			{
				while ( reader.ReadLine() is { } line )
					lines.Add(line);
			}

			if (!lines.Any())
				return new List<List<double>>();

			var tableRows =
				new List<List<double>>();

			foreach (var line in lines)
			{
				var splitted = line.Split('\t').ToList();
				// Cells are split on tabs and parsed with the current culture; any cell that fails
				// to parse becomes emptyValue.
				var numbers = splitted.Select(s => double.TryParse(s, out var result)
					? result
					: emptyValue);
				tableRows.Add(numbers.ToList());
			}

			var cols = tableRows.Select(a => a.Count).Max();
			foreach (var row in tableRows)
			{
				// Shorter rows are padded with emptyValue up to the widest row: "1\t2" over "3"
				// gives [[1, 2], [3, NaN]].
				var nrToAdd = cols - row.Count;
				row.AddRange(Enumerable.Repeat(emptyValue, nrToAdd));
			}

			return tableRows;
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		public static List<List<double>> GetColumnOrderDoubleMatrix(in string text,
			double emptyValue = double.NaN)
		{
			var tableRows = GetRowOrderDoubleMatrix(in text, emptyValue);
			if (!tableRows.Any())
				return new List<List<double>>();

			// Transposing requires every row to have the same count; otherwise the method throws
			// with the key-132 message.
			var allRowsCount = tableRows.Select(a => a.Count).Distinct().Count();
			if (allRowsCount > 1)
				throw new Exception(EncryptedStringTable.LookupString(132));

			var tablecols = tableRows.First().Count;
			var tableCols = new List<List<double>>();
			for (var ci = 0; ci < tablecols; ci++)
			{
				// A copy of the loop index is taken for the lambda, since the query runs inside
				// this iteration. The example rows become columns [[1, 3], [2, NaN]].
				var colIndex = ci;
				tableCols.Add(tableRows.Select(a => a[colIndex]).ToList());
			}

			return tableCols;
		}

		#endregion
	}
}
