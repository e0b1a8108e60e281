/*
 * Comparison relations whose underlying values are the characters written between retrieval
 * operands.
 */
namespace belderio.Mining.ObleZo.Language
{
  internal enum Relation
  {
    GE = '>',
    LE = '<',
    EQ = '='
  }
}
