/*
 * Compares two expressions under a relation; it is generated as left operand, relation character
 * and right operand, with no separators.
 */
namespace belderio.Mining.ObleZo.Language
{
  internal class RetrievalArgument : Argument
  {
    internal RetrievalArgument(Expression iLhs, Relation iRelation, Expression iRhs)
    {
      Lhs = iLhs;
      Relation = iRelation;
      Rhs = iRhs;
    }

    internal Expression Lhs { get; set; }
    internal Relation Relation { get; set; }
    internal Expression Rhs { get; set; }
  }
}
