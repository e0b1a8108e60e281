/*
 * Turns one API command into generated code text. CreateStatementFromCommand gathers the command's
 * files, fields, parameters and retrievals as arguments and its responses separately, and builds
 * one ProcessInvokeStatement named after the command. GenerateCommandString places that statement
 * between fixed statements: an empty one, "LOCDBON" before it and "svquit" after it. It then
 * passes all four to Generator. Entries whose name or value is null are skipped without error. An
 * unmapped retrieval relation throws and stops the whole command from being generated.
 */
using System.Collections.Generic;
using System.Linq;
using belderio.Mining.ObleZo.API;
using belderio.Mining.ObleZo.Language;

namespace belderio.Mining.ObleZo
{
    internal static class CommandGenerator
    {
        /// <summary>
        /// The statements are passed in this order, so the command's own statement is always third.
        /// Any NotImplementedException from GetRetrievalArguments reaches the caller from here.
        /// </summary>
        internal static string GenerateCommandString(ICommand iCommand)
        {
            return Generator.GenerateCodeFromStatementCollection(
                new ProcessInvokeStatement(),
                new ProcessInvokeStatement("LOCDBON"),
                CreateStatementFromCommand(iCommand),
                new ProcessInvokeStatement("svquit")
                );
        }

        /// <summary>
        /// A null Files collection gives an empty list, not an exception, so the concatenation in
        /// CreateStatementFromCommand always has a list to work with.
        /// </summary>
        private static List<Argument> GetFileArguments(ICommand iCommand)
        {
            var FileArguments = new List<Argument>();
            if (iCommand.Files != null)
            {
                foreach (var File in iCommand.Files)
                {
                    // Entries missing a name or a value are dropped without error. Each kept value
                    // is wrapped as an AlphaExpression, so it is treated as text whatever it
                    // holds.
                    if (File.Name != null && File.Value != null)
                    {
                        FileArguments.Add(new FileArgument(File.Name, new AlphaExpression(File.Value)));
                    }
                }
            }
            return FileArguments;
        }

        /// <summary>
        /// Follows the same rules as GetFileArguments: a null collection gives an empty list, and
        /// entries with a null Name or Value are skipped.
        /// </summary>
        private static List<Argument> GetFieldArguments(ICommand iCommand)
        {
            var FieldArguments = new List<Argument>();
            if (iCommand.Fields != null)
            {
                foreach (var Field in iCommand.Fields)
                {
                    if (Field.Name != null && Field.Value != null)
                    {
                        FieldArguments.Add(new FieldArgument(Field.Name, new AlphaExpression(Field.Value)));
                    }
                }
            }
            return FieldArguments;
        }

        /// <summary>
        /// Follows the same rules as the file and field helpers, producing ParameterArgument
        /// instances.
        /// </summary>
        private static List<Argument> GetParameterArguments(ICommand iCommand)
        {
            var ParameterArguments = new List<Argument>();
            if (iCommand.Parameters != null)
            {
                foreach (var Parameter in iCommand.Parameters)
                {
                    if (Parameter.Name != null && Parameter.Value != null)
                    {
                        ParameterArguments.Add(new ParameterArgument(Parameter.Name, new AlphaExpression(Parameter.Value)));
                    }
                }
            }
            return ParameterArguments;
        }

        private static List<Argument> GetRetrievalArguments(ICommand iCommand)
        {
            var RetrievalArguments = new List<Argument>();
            if (iCommand.Retrievals != null)
            {
                foreach (var Retrieval in iCommand.Retrievals)
                {
                    // Unlike the file, field and parameter loops, this one also skips null entries
                    // in the collection itself.
                    if (Retrieval != null && Retrieval.Lhs != null && Retrieval.Rhs != null)
                    {
                        Language.Relation Relation;
                        // Only three API relations are mapped. For example,
                        // GREATER_THAN_OR_EQUAL_TO becomes GE, and EQUAL_TO becomes EQ.
                        switch (Retrieval.Relation)
                        {
                            case API.Relation.GREATER_THAN_OR_EQUAL_TO:
                                Relation = Language.Relation.GE;
                                break;
                            case API.Relation.LESS_THAN_OR_EQUAL_TO:
                                Relation = Language.Relation.LE;
                                break;
                            case API.Relation.EQUAL_TO:
                                Relation = Language.Relation.EQ;
                                break;
                            default:
                                // Any other relation throws, and the message includes the
                                // relation's integer value so the case can be identified.
                                throw new System.NotImplementedException("Unsupported relation." + ((int)Retrieval.Relation).ToString());
                        }
                        RetrievalArguments.Add(
                            new RetrievalArgument(
                                new AlphaExpression(Retrieval.Lhs),
                                Relation,
                                new AlphaExpression(Retrieval.Rhs)));
                    }
                }
            }
            return RetrievalArguments;
        }

        private static List<Response> GetResponses(ICommand iCommand)
        {
            // A null Responses collection gives an empty list. Null entries, and entries with a
            // null Value, are skipped.
            var Responses = new List<Response>();
            if (iCommand.Responses != null)
            {
                foreach (var _Response in iCommand.Responses)
                {
                    if (_Response != null && _Response.Value != null)
                    {
                        Responses.Add(new Response(_Response.Value));
                    }
                }
            }
            return Responses;
        }

        private static Statement CreateStatementFromCommand(ICommand iCommand)
        {
            // Arguments keep a fixed order: files, then fields, then parameters, then retrievals.
            // For example, one file and two parameters give [file, parameter, parameter].
            // Responses are passed as a separate list.
            return new ProcessInvokeStatement(
                iCommand.Name,
                GetFileArguments(iCommand)
                    .Concat(GetFieldArguments(iCommand))
                    .ToList()
                    .Concat(GetParameterArguments(iCommand))
                    .ToList()
                    .Concat(GetRetrievalArguments(iCommand))
                    .ToList(),
                GetResponses(iCommand));
        }
    }
}
