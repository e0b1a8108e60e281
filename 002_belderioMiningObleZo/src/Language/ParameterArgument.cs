/*
 * Binds a name to an expression; it is generated as '@', the name, '=' and the value, e.g. "@N=3".
 */
namespace belderio.Mining.ObleZo.Language
{
  internal class ParameterArgument : Argument
  {
    internal ParameterArgument(string iName, Expression iExpression)
    {
      Name = iName;
      Expression = iExpression;
    }

    internal string Name { get; set; }
    internal Expression Expression { get; set; }
  }
}
