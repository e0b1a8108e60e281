/*
 * Text-valued expression. The parameterless constructor sets Value to an empty string rather than
 * null.
 */
namespace belderio.Mining.ObleZo.Language
{
    internal class AlphaExpression : Expression
    {
        internal AlphaExpression()
        {
            this.Value = "";
        }
        internal AlphaExpression(string iValue)
        {
            this.Value = iValue;
        }
        internal string Value { get; set; }
    }
}
