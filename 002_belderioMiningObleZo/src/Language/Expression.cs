/*
 * Abstract base for argument values, such as the text-holding AlphaExpression.
 */
namespace belderio.Mining.ObleZo.Language
{
    internal abstract class Expression
    {
        protected Expression()
        {
        }
    }
}
