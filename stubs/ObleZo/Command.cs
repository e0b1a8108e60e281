// Stand-in for the host's command API (belderio.Mining.ObleZo.API), which no registry serves:
// a Datamine process command as the command processor reads it (written from its callers).
using System.Collections.Generic;

namespace belderio.Mining.ObleZo.API
{
    /// <summary>
    /// A Datamine process to run: its name, its files, fields and parameters, its retrieval
    /// criteria and the replies it is given.
    /// </summary>
    public interface ICommand
    {
        string Name { get; }
        IList<NamedValue> Files { get; }
        IList<NamedValue> Fields { get; }
        IList<NamedValue> Parameters { get; }
        IList<Criterion> Retrievals { get; }
        IList<Reply> Responses { get; }
    }

    /// <summary>
    /// A command built by the host.
    /// </summary>
    public class Command : ICommand
    {
        public Command(string name)
        {
            Name = name;
        }

        public string Name { get; set; }
        public IList<NamedValue> Files { get; set; } = new List<NamedValue>();
        public IList<NamedValue> Fields { get; set; } = new List<NamedValue>();
        public IList<NamedValue> Parameters { get; set; } = new List<NamedValue>();
        public IList<Criterion> Retrievals { get; set; } = new List<Criterion>();
        public IList<Reply> Responses { get; set; } = new List<Reply>();
    }

    /// <summary>
    /// A file, field or parameter of a command.
    /// </summary>
    public class NamedValue
    {
        public NamedValue(string name, string value)
        {
            Name = name;
            Value = value;
        }

        public string Name { get; set; }
        public string Value { get; set; }
    }

    public enum Relation
    {
        EQUAL_TO,
        GREATER_THAN_OR_EQUAL_TO,
        LESS_THAN_OR_EQUAL_TO
    }

    /// <summary>
    /// A retrieval criterion: Lhs, the relation, Rhs.
    /// </summary>
    public class Criterion
    {
        public Criterion(string lhs, Relation relation, string rhs)
        {
            Lhs = lhs;
            Relation = relation;
            Rhs = rhs;
        }

        public string Lhs { get; set; }
        public Relation Relation { get; set; }
        public string Rhs { get; set; }
    }

    /// <summary>
    /// A reply the process is given when it asks.
    /// </summary>
    public class Reply
    {
        public Reply(string value)
        {
            Value = value;
        }

        public string Value { get; set; }
    }
}
