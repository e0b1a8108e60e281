/*
 * Named field argument. CommandGenerator creates one for each command field whose name and value
 * are both non-null.
 */
namespace belderio.Mining.ObleZo.Language
{
    internal class FieldArgument : Argument
    {
        internal FieldArgument(string iName, Expression iExpression)
        {
            this.Name = iName;
            this.Expression = iExpression;
        }
        internal string Name { get; set; }
        internal Expression Expression { get; set; }
    }
}
