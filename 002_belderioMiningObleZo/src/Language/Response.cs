/*
 * One line of text that the generator writes verbatim after a statement's arguments.
 */
namespace belderio.Mining.ObleZo.Language
{
  internal class Response
  {
    internal Response(string iText)
    {
      Text = iText;
    }

    internal string Text { get; set; }
  }
}
