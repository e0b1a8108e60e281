/*
 * Abstract base type for every argument a statement can carry.
 */
namespace belderio.Mining.ObleZo.Language
{
    internal abstract class Argument
    {
        protected Argument()
        {
        }
    }
}
