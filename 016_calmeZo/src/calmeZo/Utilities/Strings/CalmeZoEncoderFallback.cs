using System.Text;

namespace calmeZo.Utilities.Strings
{
    /// <summary>
    /// Used by <see cref="StringExtensions.UnicodeToASCII"/>: a character the encoding lacks becomes '?'.
    /// </summary>
    internal class CalmeZoEncoderFallback : EncoderFallback
    {
        private readonly EncoderFallback _replacement = new EncoderReplacementFallback("?");

        public override int MaxCharCount => _replacement.MaxCharCount;

        public override EncoderFallbackBuffer CreateFallbackBuffer()
        {
            return _replacement.CreateFallbackBuffer();
        }
    }
}
