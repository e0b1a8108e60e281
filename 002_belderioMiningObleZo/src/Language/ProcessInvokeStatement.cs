/*
 * A named process call with its argument and response lists. The setters copy the given collection
 * into a new list, so later changes to the caller's collection are not seen. The getters hand out
 * the internal list itself, so adding through them changes the statement.
 */
using System.Collections.Generic;
using System.Linq;

namespace belderio.Mining.ObleZo.Language
{
  internal class ProcessInvokeStatement : Statement
  {
    private List<Argument> arguments = new List<Argument>();
    private List<Response> responses = new List<Response>();

    internal ProcessInvokeStatement()
    {
      // The name is empty rather than null.
      Name = "";
    }

    internal ProcessInvokeStatement(string iName)
    {
      Name = iName;
    }

    internal ProcessInvokeStatement(string iName, ICollection<Argument> iArguments)
    {
      Name = iName;
      Arguments = iArguments;
    }

    internal ProcessInvokeStatement(string iName, ICollection<Argument> iArguments, ICollection<Response> iResponses)
    {
      Name = iName;
      Arguments = iArguments;
      Responses = iResponses;
    }

    internal string Name { get; set; }
    internal ICollection<Argument> Arguments 
    {
      get
      {
        return arguments;
      }
      set
      {
        arguments = value.ToList();
      } 
    }
    
    internal ICollection<Response> Responses
    {
      get
      {
        return responses;
      }
      set
      {
        responses = value.ToList();
      }
    }
  }
}
