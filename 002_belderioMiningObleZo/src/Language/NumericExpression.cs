/*
 * A numeric literal held as a double, written in invariant-culture format.
 */
namespace belderio.Mining.ObleZo.Language
{
  internal class NumericExpression : Expression
  {
    internal NumericExpression(double iValue)
    {
      Value = iValue;
    }

    internal double Value { get; set; }
  }
}
