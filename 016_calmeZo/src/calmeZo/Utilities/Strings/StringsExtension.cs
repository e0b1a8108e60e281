/*
 * Provides a string comparer that splits strings into parts with a regex and compares them part by
 * part, numerically where both parts parse as integers, plus extension methods on string sequences
 * for uniqueness checks and joining. The comparer caches each input's parts in a dictionary keyed
 * by the original string, so repeated comparisons during a sort split each string once. Dispose
 * empties and drops that cache. CompactCsvList builds on ConvertToCsvList and shortens the joined
 * text to fit a pixel width in a given font.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Text.RegularExpressions;
using System.Windows.Forms;

namespace calmeZo.Utilities.Strings
{
    /// <summary>
    /// 自然字串比較器
    /// </summary>
    public class NaturalStringComparer : IComparer<string>, IDisposable
    {
        /// <summary>
        /// The regex pattern that cuts strings into parts is loaded once from the string table and
        /// shared by every instance.
        /// </summary>
        private static readonly string _splitPattern = global::Resources.EncryptedStringTable.LookupString(136);

        /// <summary>
        /// Controls sign handling: when true, part comparison results are returned unchanged,
        /// otherwise they are negated.
        /// </summary>
        private readonly bool _reverse;
        /// <summary>
        /// Maps each input string to its split parts; entries are added the first time a string is
        /// seen and stay until Dispose.
        /// </summary>
        private Dictionary<string, string[]> _splitPool;

        /// <inheritdoc />
        public int Compare(string x, string y)
        {
            #region Null Check

            // Null is treated as the empty string, and identical strings return 0 before any
            // splitting or caching.
            if (x == null) x = string.Empty;
            if (y == null) y = string.Empty;

            if (x == y)
            {
                return 0;
            }

            #endregion Null Check

            #region Split with Pool

            // Get Splited from x and y
            var arrayX = default(string[]);
            var arrayY = default(string[]);

            // Spaces are removed before splitting, but the cache key is the unmodified string, so
            // "a 1" and "a1" get separate entries holding equal parts.
            if (!_splitPool.TryGetValue(x, out arrayX))
            {
                arrayX = Regex.Split(
                    x.Replace(" ", string.Empty),
                    _splitPattern);
                _splitPool.Add(x, arrayX);
            }

            if (!_splitPool.TryGetValue(y, out arrayY))
            {
                arrayY = Regex.Split(
                    y.Replace(" ", string.Empty),
                    _splitPattern);
                _splitPool.Add(y, arrayY);
            }

            #endregion Split with Pool

            // Check sub part
            var result = 0;

            // Parts are compared in pairs up to the length of the shorter array, and the first
            // differing pair decides the result.
            for (var i = 0; i < arrayX.Length && i < arrayY.Length; i++)
            {
                if (arrayX[i] == arrayY[i])
                {
                    continue;
                }

                result = NaturalCompare(arrayX[i], arrayY[i]);

                return _reverse
                           ? result
                           : -result;
            }

            // When all shared parts match, the part counts decide: y having more parts gives 1
            // before sign handling, so with _reverse false, x = ["a"] and y = ["a", "1"] returns
            // -1.
            if (arrayY.Length > arrayX.Length)
            {
                result = 1;
            }
            else if (arrayX.Length > arrayY.Length)
            {
                result = -1;
            }

            return _reverse
                       ? result
                       : -result;

            #region Local Function

            // Parts compare as integers only when both parse with int.TryParse, so "9" vs "10"
            // gives -1, while "9" vs "x", or a part too large for Int32, falls back to the
            // culture-sensitive string.CompareTo.
            int NaturalCompare(string stringA, string stringB)
            {
                if (!int.TryParse(stringA, out var nA))
                {
                    return stringA.CompareTo(stringB);
                }

                if (!int.TryParse(stringB, out var nB))
                {
                    return stringA.CompareTo(stringB);
                }

                return nA.CompareTo(nB);
            }

            #endregion Local Function
        }

        /// <inheritdoc />
        public void Dispose()
        {
            // After this the cache is null, so Compare must not be called on a disposed instance.
            _splitPool.Clear();
            _splitPool = null;
        }
    }

    /// <summary>
    /// string 類型的延伸函式工具類別
    /// </summary>
    public static class StringListExtensions
    {
        /// <summary>
        /// 檢查傳入的新字串 <paramref name="newValue" /> ，
        /// 是否與目前 <paramref name="existingValues" /> 裡現存的所有字串值都不相同。
        /// </summary>
        /// <param name="existingValues">
        /// 代表整個字串集合的 <see cref="IEnumerable{String}" /> 型別物件。
        /// </param>
        /// <param name="newValue">
        /// 代表要比對的新字串值的 <see cref="string" /> 型別物件。
        /// </param>
        /// <returns>
        /// 如果字串集合為空或者傳入的新字串不在集合裡，回傳 true；否則回傳 false。
        /// </returns>
        public static bool IsUnique(this IEnumerable<string> existingValues, string newValue)
        {
            // A null sequence counts as having no conflict, so the new value is reported unique.
            if (existingValues == null)
            {
                return true;
            }

            // The sequence is materialized once so the emptiness check and the search do not
            // enumerate the source twice.
            var realExistingValues = existingValues.ToList();

            if (!realExistingValues.Any())
            {
                return true;
            }

            // string.Equals here is ordinal and case-sensitive, and a null newValue matches a null
            // element.
            return !realExistingValues.Any(n => string.Equals(n, newValue));
        }

        /// <summary>
        /// 將 <see cref="IEnumerable{String}" /> 型別的物件中的字串組合成一個以指定分隔字串分開的單一字串。
        /// </summary>
        /// <param name="list">其元素為要加以組合的字串之 <see cref="IEnumerable{String}" /> 型別物件。</param>
        /// <param name="delimiter">每一個字串元素之間的分隔字串。</param>
        /// <returns>
        /// 元素由 <paramref name="list" /> 的每一個字串所組成的單一字串，以 <paramref name="delimiter" /> 分隔每個字串。
        /// 若 <paramref name="list" /> 內無任何字串則回傳 <see cref="string.Empty" />。
        /// </returns>
        /// <exception cref="ArgumentException">
        /// 傳入的參數中有 <paramref name="list" /> 為 <see langword="null" />。
        /// </exception>
        public static string GetSeparatedList(this IEnumerable<string> list, string delimiter)
        {
            // A null list throws ArgumentException rather than ArgumentNullException.
            if (list == null)
            {
                throw new ArgumentException("list 不能為空或是未定義。");
            }

            var realList = list.ToList();

            // An empty list gives string.Empty; otherwise string.Join places the delimiter between
            // elements, so {"a","b"} with ";" gives "a;b".
            return realList.Any()
                       ? string.Join(delimiter, realList)
                       : string.Empty;
        }

        /// <summary>
        /// 將 <paramref name="strings" /> 中的所有元素合併成一個用逗號分隔的字串。
        /// </summary>
        /// <param name="strings">要組合的字串陣列。</param>
        /// <returns>已經組合起來的字串。</returns>
        public static string ConvertToCsvList(this IEnumerable<string> strings)
        {
            // Null and empty elements are dropped before joining, so {"a", "", null, "b"} becomes
            // "a,b"; a null sequence throws from Where.
            return string.Join(",", strings.Where(s => !string.IsNullOrEmpty(s)).ToArray());
        }

        /// <summary>
        /// 將 <paramref name="strings" /> 中的所有元素合併成一個用逗號分隔的字串。
        /// 如果字串太長，則會在字串尾加上"..."
        /// </summary>
        /// <param name="strings">要組合的字串陣列。</param>
        /// <param name="font">該字串將顯示在</param>
        /// <param name="width">顯示的寬度</param>
        /// <returns>已經組合起來的字串。</returns>
        public static string CompactCsvList(this IEnumerable<string> strings, Font font, int width)
        {
            string commalist = strings.ConvertToCsvList();
            // With ModifyString, MeasureText rewrites the characters of commalist itself to the
            // ellipsis-shortened text that fits the width, with the height fixed at 20; the
            // returned size is ignored, and the code looks for a null character to find where the
            // shortened text ends.
            TextRenderer.MeasureText(commalist, font, new Size(width, 20), TextFormatFlags.ModifyString | TextFormatFlags.WordEllipsis);

            //看看被切到第幾個字
            int index = commalist.IndexOf(Convert.ToChar(0));
            // If there is no null character, nothing was cut and the full list is returned.
            if (index > -1)
            {
                commalist = commalist.Substring(0, index);
            }

            return commalist;
        }
    }
}
