/*
 * Produces random integers and strings from one shared System.Random. Whichever method runs first
 * creates it lazily, so successive calls draw from the same sequence. The one-argument
 * RandomString combines the other two into a token of lowercase letters, then digits, then
 * uppercase letters.
 */
using System;
using System.ComponentModel;
using System.Runtime.CompilerServices;
using System.Text;

namespace calmeZo.Licensing.Common.Helpers
{
    [LicenseProvider(typeof(LicensingCommonCS))]
    public class RandomGenerator
    {

        private static Random _random;

        [MethodImpl(MethodImplOptions.NoInlining)]
        static RandomGenerator()
        {
            LicenseManager.Validate(typeof(RandomGenerator));
        }

        /// <summary>
        /// Generate random number 
        /// </summary>
        /// <param name="min"></param>
        /// <param name="max"></param>
        /// <returns></returns>
        [MethodImpl(MethodImplOptions.NoInlining)]
        public static int RandomNumber(int min = 0, int max = 1000)
        {
            // Both RandomNumber and RandomString repeat this lazy creation, so call order does not
            // matter.
            if (_random == null)
            {
                _random = new Random();
            }
            // Next treats max as exclusive, so the defaults give 0 to 999. When min equals max it
            // returns min, and when min is greater than max it throws.
            return _random.Next(min, max);
        }

        /// <summary>
        /// Generate random string
        /// </summary>
        /// <param name="size"></param>
        /// <param name="lowerCase"></param>
        /// <returns></returns>
        [MethodImpl(MethodImplOptions.NoInlining)]
        public static string RandomString(int size, bool lowerCase)
        {
            var builder = new StringBuilder();
            if (_random == null)
            {
                _random = new Random();
            }
            for (var i = 0; i < size; i++)
            {
                // NextDouble lies in [0,1), so 26 times it plus 65 floors to 65..90, the ASCII
                // codes of 'A' to 'Z'.
                var ch = Convert.ToChar(Convert.ToInt32(Math.Floor(26 * _random.NextDouble() + 65)));
                builder.Append(ch);
            }

            // Lowercasing after the loop maps each 'A'..'Z' to 'a'..'z'.
            if (lowerCase) return builder.ToString().ToLower();

            return builder.ToString();
        }

        /// <summary>
        /// Generate random string with mixed numbers, alphabets 
        /// </summary>
        /// <param name="length"></param>
        /// <returns></returns>
        [MethodImpl(MethodImplOptions.NoInlining)]
        public static string RandomString(int length = 4)
        {
            var builder = new StringBuilder();
            builder.Append(RandomString(length, true));
            // Gives 1000 to 9998, since the upper bound is exclusive.
            builder.Append(RandomNumber(1000, 9999));
            // Integer division halves the length. The default 4 yields a string like abcd4821XY,
            // ten characters, and length 1 adds no uppercase part.
            builder.Append(RandomString(length / 2, false));
            return builder.ToString();
        }

    }
}
