/*
 * Abstract base for statements; the generator accepts only ProcessInvokeStatement instances.
 */
namespace belderio.Mining.ObleZo.Language
{
  internal abstract class Statement
  {

    protected Statement()
    {
    }
  }
}
