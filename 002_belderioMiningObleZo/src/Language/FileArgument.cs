/*
 * Named file argument. CommandGenerator creates one for each command file whose name and value are
 * both non-null.
 */
namespace belderio.Mining.ObleZo.Language
{
    internal class FileArgument : Argument
    {
        internal FileArgument(string iName, Expression iExpression)
        {
            this.Name = iName;
            this.Expression = iExpression;
        }
        internal string Name { get; set; }
        internal Expression Expression { get; set; }
    }
}
