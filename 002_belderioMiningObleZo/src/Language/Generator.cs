/*
 * Serializes a sequence of statements into fixed-width text in which every line is padded with
 * spaces to exactly 256 characters. Each statement starts with '!', its name and a space. Then
 * comes one argument per line, with a comma after all but the last, and then one line per response
 * text. Characters collect in the current-line buffer, and NextLine pads that buffer and moves it
 * to the output, so the name shares its line with the first argument. Anything that would push a
 * line past 256 characters throws InvalidOperationException.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Text;

namespace belderio.Mining.ObleZo.Language
{
  internal class Generator
  {
    /// <summary>
    /// Width of every emitted line, and the limit both Append overloads enforce.
    /// </summary>
    private const int fixedLineLength = 256;

    /// <summary>
    /// Finished, padded lines, joined with no line separators.
    /// </summary>
    StringBuilder sb = new StringBuilder();
    /// <summary>
    /// The line under construction; it is empty again after each statement.
    /// </summary>
    StringBuilder line = new StringBuilder();

    /// <summary>
    /// A fresh generator per call keeps buffers from earlier calls out of the result.
    /// </summary>
    internal static string GenerateCodeFromStatementCollection(params Statement[] iStatements)
    {
      var generator = new Generator();
      generator.GenerateCode(iStatements);
      return generator.sb.ToString();
    }

    private void Append(string iCode)
    {
      // Checked before appending, so a failed call leaves the line unchanged.
      if (iCode.Length + line.Length > fixedLineLength)
      {
        throw new InvalidOperationException(string.Format("Line \"{0}\" cannot exceed fixed character limit of {1} characters. Cannot append string \"{2}\".", line.ToString(), fixedLineLength, iCode));
      }

      line.Append(iCode);
    }

    private void Append(char iC)
    {
      if (1 + line.Length > fixedLineLength)
      {
        throw new InvalidOperationException(string.Format("Line \"{0}\" cannot exceed fixed character limit of {1} characters. Cannot append character '{2}'.", line.ToString(), fixedLineLength, iC));
      }

      line.Append(iC);
    }

    private void NextLine()
    {
      // The padding fills exactly the remaining width; a line already at 256 gets an empty pad.
      Append(new string(' ', fixedLineLength - line.Length));
      sb.Append(line.ToString());
      line.Clear();
    }

    /// <summary>
    /// Every element must be a ProcessInvokeStatement; any other Statement makes the cast throw
    /// InvalidCastException.
    /// </summary>
    internal void GenerateCode(ICollection<Statement> statements)
    {
      foreach (var st in statements)
      {
        Append('!');
        GenerateCode((ProcessInvokeStatement)st);
      }
    }

    private void GenerateCode(ProcessInvokeStatement iPInvoke)
    {
      Append(iPInvoke.Name);
      Append(' ');
      GenerateCode(iPInvoke.Arguments);
      GenerateCode(iPInvoke.Responses);
    }

    private void GenerateCode(ICollection<Argument> iArguments)
    {
      var i = 1;
      var count = iArguments.Count;
      // With no arguments the name line is still flushed, so responses start on lines of their
      // own.
      if (count == 0)
      {
        NextLine();
      }

      foreach (var a in iArguments)
      {
        GenerateCode(a);
        // For three arguments only the first two get a comma: "a,", "b,", "c".
        if (i != count)
        {
          Append(',');
        }

        NextLine();            
        ++i;
      }
    }
    
    private void GenerateCode(Argument iArgument)
    {
      // Types are matched exactly, so a subclass of these argument types falls through to
      // NotSupportedException.
      if (iArgument.GetType() == typeof(FileArgument))
      {
        GenerateCode((FileArgument)iArgument);
        return;
      }
      if (iArgument.GetType() == typeof(FieldArgument))
      {
        GenerateCode((FieldArgument)iArgument);
        return;
      }
      if (iArgument.GetType() == typeof(ParameterArgument))
      {
        GenerateCode((ParameterArgument)iArgument);
        return;
      }
      if (iArgument.GetType() == typeof(RetrievalArgument))
      {
        GenerateCode((RetrievalArgument)iArgument);
        return;
      }
      throw new NotSupportedException("Cannot generate code for Argument of type: " + iArgument.GetType().Name);
    }

    private void GenerateCode(FileArgument iArgument)
    {
      Append('&');
      Append(iArgument.Name);
      Append('(');
      GenerateCode(iArgument.Expression);
      Append(')');
    }

    private void GenerateCode(FieldArgument iArgument)
    {
      Append('*');
      Append(iArgument.Name);
      Append('(');
      GenerateCode(iArgument.Expression);
      Append(')');
    }

    private void GenerateCode(ParameterArgument iArgument)
    {
      Append('@');
      Append(iArgument.Name);
      Append('=');
      GenerateCode(iArgument.Expression);
    }

    private void GenerateCode(RetrievalArgument iArgument)
    {
      // Written with no spaces: Lhs "A", Relation GE and Rhs 5 give "A>5", because the enum value
      // converts to its character.
      GenerateCode(iArgument.Lhs);
      Append(Convert.ToChar(iArgument.Relation));
      GenerateCode(iArgument.Rhs);
    }

    private void GenerateCode(Expression iExpression)
    {
      // Same exact-type dispatch as for arguments.
      if (iExpression.GetType() == typeof(NumericExpression))
      {
        GenerateCode((NumericExpression)iExpression);
        return;
      }
      if (iExpression.GetType() == typeof(AlphaExpression))
      {
        GenerateCode((AlphaExpression)iExpression);
        return;
      }
      throw new NotSupportedException("Cannot generate code for Expression of type: " + iExpression.GetType().Name);
    }

    private void GenerateCode(NumericExpression iNumericExpression)
    {
      // Uses the invariant culture's number format, so the decimal separator is the same on all
      // machines.
      Append(Convert.ToString(iNumericExpression.Value, CultureInfo.InvariantCulture));
    }

    private void GenerateCode(AlphaExpression iAlphaExpression)
    {
      // Alpha values are written as they are, with no quoting or escaping.
      Append(iAlphaExpression.Value);
    }

    private void GenerateCode(ICollection<Response> iResponses)
    {
      // Each response gets its own line, padded like the others.
      foreach (var r in iResponses)
      {
        Append(r.Text);
        NextLine();
      }
    }
  }
}
