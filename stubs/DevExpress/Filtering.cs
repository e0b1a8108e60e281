// Stand-in for the DevExpress library, written from its callers in 001_Aegis and 015_calmeZo:
// criteria. CriteriaOperator.Parse reads a criteria string such as
//   [Name] = 'A' And Not Contains([Tags], 'x') Or [Type] In ('Solid', 'Wire') Or MyFunction([Tags], 'y')
// (properties in brackets, quoted strings, numbers, True/False/Null, = <> != < <= > >=, And Or Not,
// Is [Not] Null, Like with % and _, In (...), Between(a, b), the functions Contains, StartsWith,
// EndsWith, IsNullOrEmpty and the registered custom functions), and CriteriaCompiler turns it
// into a predicate over the properties of a type. Also the arguments of the filter editor's events.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Globalization;
using System.Linq;
using System.Text;
using System.Text.RegularExpressions;
using DevExpress.Data.Filtering.Helpers;

namespace DevExpress.Data.Filtering
{
    /// <summary>
    /// Only Text is defined in this stub, whereas the DevExpress enumeration also has other
    /// categories such as Math, Logical and DateTime.
    /// </summary>
    public enum FunctionCategory { Text }

    /// <summary>A function that criteria can call by its name, once registered.</summary>
    public interface ICustomFunctionOperator
    {
        string Name { get; }
        object Evaluate(params object[] operands);
        Type ResultType(params Type[] operands);
    }

    /// <summary>A registered function as the filter editor lists it.</summary>
    public interface ICustomFunctionDisplayAttributes : ICustomFunctionOperator
    {
        string DisplayName { get; }
        string Description { get; }
        FunctionCategory Category { get; }
        object Image { get; }
        int MinOperandCount { get; }
        int MaxOperandCount { get; }
        bool IsValidOperandCount(int count);
        bool IsValidOperandType(int operandIndex, int operandCount, Type type);
    }

    /// <summary>What an expression reads its properties from, and how it compares strings.</summary>
    internal sealed class CriteriaContext
    {
        public Func<string, object> Property;
        public StringComparison Comparison;
    }

    /// <summary>A parsed criteria expression.</summary>
    public class CriteriaOperator
    {
        private static readonly Dictionary<string, ICustomFunctionDisplayAttributes> customFunctions =
            new Dictionary<string, ICustomFunctionDisplayAttributes>(StringComparer.OrdinalIgnoreCase);

        private readonly Func<CriteriaContext, object> evaluate;

        internal CriteriaOperator(Func<CriteriaContext, object> evaluate, IEnumerable<string> properties)
        {
            this.evaluate = evaluate;
            Properties = properties.ToList();
        }

        /// <summary>The names of the properties that the expression reads.</summary>
        internal IReadOnlyList<string> Properties { get; }

        internal object Evaluate(CriteriaContext context) => evaluate(context);

        /// <summary>Reads a criteria string; null when it is empty. Throws CriteriaParserException when it is not valid.</summary>
        public static CriteriaOperator Parse(string criteria) =>
            string.IsNullOrWhiteSpace(criteria) ? null : new CriteriaParser(criteria).ParseAll();

        /// <summary>The custom function registered under the name; null when none is.</summary>
        public static ICustomFunctionOperator GetCustomFunction(string functionName) => FindCustomFunction(functionName);

        public static void RegisterCustomFunction(ICustomFunctionDisplayAttributes function)
        {
            lock (customFunctions) customFunctions[function.Name] = function;
        }

        public static bool UnregisterCustomFunction(ICustomFunctionDisplayAttributes function)
        {
            lock (customFunctions)
                return customFunctions.TryGetValue(function.Name, out ICustomFunctionDisplayAttributes found) && found == function && customFunctions.Remove(function.Name);
        }

        internal static ICustomFunctionDisplayAttributes FindCustomFunction(string name)
        {
            lock (customFunctions) return customFunctions.TryGetValue(name, out ICustomFunctionDisplayAttributes function) ? function : null;
        }
    }

    public class CriteriaParserException : Exception
    {
        public CriteriaParserException(string message) : base(message) { }
    }

    /// <summary>The properties of a type that compiled criteria read.</summary>
    public class CriteriaCompilerDescriptor
    {
        private CriteriaCompilerDescriptor(PropertyDescriptorCollection properties) { Properties = properties; }

        internal PropertyDescriptorCollection Properties { get; }

        public static CriteriaCompilerDescriptor Get<T>() => new CriteriaCompilerDescriptor(TypeDescriptor.GetProperties(typeof(T)));
    }

    public class CriteriaCompilerAuxSettings
    {
        public CriteriaCompilerAuxSettings(bool caseSensitive) { CaseSensitive = caseSensitive; }

        public bool CaseSensitive { get; }
    }

    public static class CriteriaCompiler
    {
        /// <summary>A predicate that is true for the objects the criteria holds for. Throws ArgumentException for a property the type lacks.</summary>
        public static Func<T, bool> ToPredicate<T>(CriteriaOperator criteria, CriteriaCompilerDescriptor descriptor, CriteriaCompilerAuxSettings settings)
        {
            if (criteria == null) return item => true;
            var properties = new Dictionary<string, PropertyDescriptor>(StringComparer.Ordinal);
            foreach (string name in criteria.Properties)
                properties[name] = descriptor.Properties.Find(name, false) ?? throw new ArgumentException($"The property '{name}' does not exist.", nameof(criteria));
            StringComparison comparison = settings?.CaseSensitive == true ? StringComparison.Ordinal : StringComparison.OrdinalIgnoreCase;
            return item => criteria.Evaluate(new CriteriaContext { Property = name => properties[name].GetValue(item), Comparison = comparison }) is bool result && result;
        }
    }

    /// <summary>Reads a criteria string into a tree of functions, by recursive descent.</summary>
    internal sealed class CriteriaParser
    {
        private enum Kind { Property, String, Number, Word, Symbol, End }

        private readonly List<(Kind kind, string text, object value)> tokens = new List<(Kind, string, object)>();
        private readonly HashSet<string> properties = new HashSet<string>(StringComparer.Ordinal);
        private int position;

        public CriteriaParser(string text) { Tokenize(text); }

        public CriteriaOperator ParseAll()
        {
            Func<CriteriaContext, object> expression = ParseOr();
            if (Current.kind != Kind.End) throw Error($"unexpected '{Current.text}'");
            return new CriteriaOperator(expression, properties);
        }

        private (Kind kind, string text, object value) Current => tokens[position];

        private CriteriaParserException Error(string message) => new CriteriaParserException("Criteria: " + message + ".");

        private bool IsWord(string word, int offset = 0) =>
            position + offset < tokens.Count && tokens[position + offset].kind == Kind.Word && string.Equals(tokens[position + offset].text, word, StringComparison.OrdinalIgnoreCase);

        private bool IsSymbol(string symbol) => Current.kind == Kind.Symbol && Current.text == symbol;

        private bool TakeWord(string word)
        {
            if (!IsWord(word)) return false;
            position++;
            return true;
        }

        private bool TakeSymbol(params string[] symbols)
        {
            if (Current.kind != Kind.Symbol || !symbols.Contains(Current.text)) return false;
            position++;
            return true;
        }

        private void Expect(string symbol)
        {
            if (!TakeSymbol(symbol)) throw Error($"'{symbol}' expected before '{Current.text}'");
        }

        private Func<CriteriaContext, object> ParseOr()
        {
            Func<CriteriaContext, object> left = ParseAnd();
            while (TakeWord("Or") || TakeSymbol("||"))
            {
                Func<CriteriaContext, object> a = left, b = ParseAnd();
                left = c => IsTrue(a(c)) || IsTrue(b(c));
            }
            return left;
        }

        private Func<CriteriaContext, object> ParseAnd()
        {
            Func<CriteriaContext, object> left = ParseNot();
            while (TakeWord("And") || TakeSymbol("&&"))
            {
                Func<CriteriaContext, object> a = left, b = ParseNot();
                left = c => IsTrue(a(c)) && IsTrue(b(c));
            }
            return left;
        }

        private Func<CriteriaContext, object> ParseNot()
        {
            if (TakeWord("Not") || TakeSymbol("!"))
            {
                Func<CriteriaContext, object> operand = ParseNot();
                return c => !IsTrue(operand(c));
            }
            return ParseRelation();
        }

        private Func<CriteriaContext, object> ParseRelation()
        {
            Func<CriteriaContext, object> left = ParsePrimary();
            if (TakeWord("Is"))
            {
                bool not = TakeWord("Not");
                if (!TakeWord("Null")) throw Error("'Null' expected after 'Is'");
                return c => (left(c) == null) != not;
            }
            if (TakeWord("Like"))
            {
                Func<CriteriaContext, object> pattern = ParsePrimary();
                return c => Like(left(c), pattern(c), c.Comparison);
            }
            if (TakeWord("In"))
            {
                List<Func<CriteriaContext, object>> list = ParseArguments();
                return c => { object value = left(c); return list.Any(item => Compare(value, item(c), c.Comparison) == 0); };
            }
            if (TakeWord("Between"))
            {
                List<Func<CriteriaContext, object>> range = ParseArguments();
                if (range.Count != 2) throw Error("Between takes two values");
                return c =>
                {
                    object value = left(c);
                    return Ordered(Compare(value, range[0](c), c.Comparison), r => r >= 0) && Ordered(Compare(value, range[1](c), c.Comparison), r => r <= 0);
                };
            }
            string op = Current.kind == Kind.Symbol ? Current.text : null;
            if (!TakeSymbol("=", "==", "<>", "!=", "<", "<=", ">", ">=")) return left;
            Func<CriteriaContext, object> right = ParsePrimary();
            switch (op)
            {
                case "=": case "==": return c => Compare(left(c), right(c), c.Comparison) == 0;
                case "<>": case "!=": return c => Compare(left(c), right(c), c.Comparison) != 0;
                case "<": return c => Ordered(Compare(left(c), right(c), c.Comparison), r => r < 0);
                case "<=": return c => Ordered(Compare(left(c), right(c), c.Comparison), r => r <= 0);
                case ">": return c => Ordered(Compare(left(c), right(c), c.Comparison), r => r > 0);
                default: return c => Ordered(Compare(left(c), right(c), c.Comparison), r => r >= 0);
            }
        }

        private Func<CriteriaContext, object> ParsePrimary()
        {
            var token = Current;
            switch (token.kind)
            {
                case Kind.Property:
                    position++;
                    properties.Add(token.text);
                    return c => c.Property(token.text);
                case Kind.String:
                case Kind.Number:
                    position++;
                    return c => token.value;
                case Kind.Symbol when token.text == "(":
                    position++;
                    Func<CriteriaContext, object> inner = ParseOr();
                    Expect(")");
                    return inner;
                case Kind.Word:
                    position++;
                    if (string.Equals(token.text, "True", StringComparison.OrdinalIgnoreCase)) return c => true;
                    if (string.Equals(token.text, "False", StringComparison.OrdinalIgnoreCase)) return c => false;
                    if (string.Equals(token.text, "Null", StringComparison.OrdinalIgnoreCase)) return c => null;
                    if (IsSymbol("(")) return ParseFunction(token.text, ParseArguments());
                    throw Error($"unknown word '{token.text}'");
                default:
                    throw Error(token.kind == Kind.End ? "the criteria ends too soon" : $"unexpected '{token.text}'");
            }
        }

        private List<Func<CriteriaContext, object>> ParseArguments()
        {
            Expect("(");
            var arguments = new List<Func<CriteriaContext, object>>();
            if (TakeSymbol(")")) return arguments;
            do arguments.Add(ParseOr()); while (TakeSymbol(","));
            Expect(")");
            return arguments;
        }

        private Func<CriteriaContext, object> ParseFunction(string name, List<Func<CriteriaContext, object>> arguments)
        {
            string Text(CriteriaContext c, int index) => arguments[index](c)?.ToString();
            void Count(int count)
            {
                if (arguments.Count != count) throw Error($"{name} takes {count} operands");
            }
            switch (name.ToLowerInvariant())
            {
                case "contains":
                    Count(2);
                    return c => Text(c, 0) is string s && Text(c, 1) is string part && s.IndexOf(part, c.Comparison) >= 0;
                case "startswith":
                    Count(2);
                    return c => Text(c, 0) is string s && Text(c, 1) is string part && s.StartsWith(part, c.Comparison);
                case "endswith":
                    Count(2);
                    return c => Text(c, 0) is string s && Text(c, 1) is string part && s.EndsWith(part, c.Comparison);
                case "isnullorempty":
                    Count(1);
                    return c => string.IsNullOrEmpty(Text(c, 0));
            }
            ICustomFunctionDisplayAttributes function = CriteriaOperator.FindCustomFunction(name) ?? throw Error($"unknown function '{name}'");
            if (!function.IsValidOperandCount(arguments.Count)) throw Error($"{name} does not take {arguments.Count} operands");
            return c => function.Evaluate(arguments.Select(a => a(c)).ToArray());
        }

        private void Tokenize(string text)
        {
            int i = 0;
            while (i < text.Length)
            {
                char ch = text[i];
                if (char.IsWhiteSpace(ch)) { i++; continue; }
                int start = i;
                if (ch == '[')
                {
                    int end = text.IndexOf(']', i);
                    if (end < 0) throw Error("']' expected");
                    tokens.Add((Kind.Property, text.Substring(i + 1, end - i - 1), null));
                    i = end + 1;
                }
                else if (ch == '\'')
                {
                    var value = new StringBuilder();
                    for (i++; ; i++)
                    {
                        if (i >= text.Length) throw Error("a string is not closed");
                        if (text[i] == '\'')
                        {
                            if (i + 1 < text.Length && text[i + 1] == '\'') { value.Append('\''); i++; }
                            else break;
                        }
                        else value.Append(text[i]);
                    }
                    i++;
                    tokens.Add((Kind.String, value.ToString(), value.ToString()));
                }
                else if (char.IsDigit(ch) || (ch == '-' && i + 1 < text.Length && char.IsDigit(text[i + 1]) && !EndsOperand()))
                {
                    i++;
                    while (i < text.Length && (char.IsDigit(text[i]) || text[i] == '.')) i++;
                    string number = text.Substring(start, i - start);
                    while (i < text.Length && char.IsLetter(text[i])) i++; // type suffixes such as 'm' or 'f'
                    object value;
                    // The letter suffix skipped above never picks the type in this stub: a dot
                    // gives a double and any other number an int or a long, so 1.5m is a double
                    // here, while DevExpress reads it as a decimal.
                    if (number.IndexOf('.') >= 0) value = double.Parse(number, CultureInfo.InvariantCulture);
                    else if (int.TryParse(number, NumberStyles.AllowLeadingSign, CultureInfo.InvariantCulture, out int small)) value = small;
                    else value = long.Parse(number, NumberStyles.AllowLeadingSign, CultureInfo.InvariantCulture);
                    tokens.Add((Kind.Number, number, value));
                }
                else if (char.IsLetter(ch) || ch == '_')
                {
                    while (i < text.Length && (char.IsLetterOrDigit(text[i]) || text[i] == '_')) i++;
                    tokens.Add((Kind.Word, text.Substring(start, i - start), null));
                }
                else
                {
                    string two = i + 1 < text.Length ? text.Substring(i, 2) : null;
                    string symbol = two == "<>" || two == "!=" || two == "<=" || two == ">=" || two == "==" || two == "&&" || two == "||" ? two : ch.ToString();
                    // Any other character, such as '+', '*', '/', a '-' after an operand or the
                    // '#' that opens a date, throws here, whereas DevExpress criteria also take
                    // arithmetic operators and #date# literals.
                    if ("=<>!(),&|".IndexOf(symbol[0]) < 0) throw Error($"unexpected '{ch}'");
                    tokens.Add((Kind.Symbol, symbol, null));
                    i += symbol.Length;
                }
            }
            tokens.Add((Kind.End, "", null));
        }

        /// <summary>Whether the last token ends an operand, so that a following '-' cannot start a number.</summary>
        private bool EndsOperand() =>
            tokens.Count > 0 && (tokens[tokens.Count - 1].kind == Kind.Property || tokens[tokens.Count - 1].kind == Kind.Number || tokens[tokens.Count - 1].kind == Kind.String);

        private const int Unordered = int.MaxValue;

        private static bool IsTrue(object value) => value is bool b && b;

        private static bool Ordered(int order, Func<int, bool> test) => order != Unordered && test(order);

        /// <summary>Orders two values: numbers by value, enumeration values by name or number, strings by the comparison given; Unordered when they cannot be.</summary>
        private static int Compare(object a, object b, StringComparison comparison)
        {
            if (a == null || b == null) return a == null && b == null ? 0 : Unordered;
            if (a is Enum && !(b is Enum)) return b is string ? string.Compare(a.ToString(), (string)b, comparison) : CompareNumbers(Convert.ToInt64(a), b);
            if (b is Enum && !(a is Enum))
            {
                int reversed = Compare(b, a, comparison);
                return reversed == Unordered ? Unordered : -reversed;
            }
            if (IsNumber(a) && IsNumber(b)) return CompareNumbers(a, b);
            if (a is string || b is string) return string.Compare(Convert.ToString(a, CultureInfo.InvariantCulture), Convert.ToString(b, CultureInfo.InvariantCulture), comparison);
            if (a is IComparable comparable && a.GetType() == b.GetType()) return comparable.CompareTo(b);
            return Equals(a, b) ? 0 : Unordered;
        }

        private static bool IsNumber(object value) => value is IConvertible && !(value is string) && !(value is bool) && !(value is char) && !(value is DateTime) && !(value is Enum);

        private static int CompareNumbers(object a, object b)
        {
            try { return Convert.ToDouble(a, CultureInfo.InvariantCulture).CompareTo(Convert.ToDouble(b, CultureInfo.InvariantCulture)); }
            catch (FormatException) { return Unordered; }
        }

        private static bool Like(object value, object pattern, StringComparison comparison)
        {
            if (value == null || pattern == null) return false;
            string regex = "^" + Regex.Escape(pattern.ToString()).Replace("%", ".*").Replace("_", ".") + "$";
            RegexOptions options = RegexOptions.Singleline | (comparison == StringComparison.OrdinalIgnoreCase ? RegexOptions.IgnoreCase : RegexOptions.None);
            return Regex.IsMatch(value.ToString(), regex, options);
        }
    }
}

namespace DevExpress.Data.Filtering.Helpers
{
    /// <summary>
    /// Only these values are defined in this stub; the DevExpress ClauseType has more, such as the
    /// date operations IsToday and IsYesterday.
    /// </summary>
    public enum ClauseType
    {
        Equals, DoesNotEqual, Greater, GreaterOrEqual, Less, LessOrEqual, Between, NotBetween,
        Contains, DoesNotContain, BeginsWith, EndsWith, Like, NotLike, IsNull, IsNotNull,
        AnyOf, NoneOf, IsNullOrEmpty, IsNotNullOrEmpty, IsBeyondThisYear, IsLaterThisYear,
    }
}

namespace DevExpress.XtraEditors.Filtering
{
    public enum FilterControlMenuType { Clause }

    /// <summary>A node of the filter editor's tree.</summary>
    public class Node { }

    /// <summary>A condition on one property.</summary>
    public class ClauseNode : Node
    {
        public ClauseNode(PropertyDescriptor property) { Property = property; }

        public PropertyDescriptor Property { get; }
    }

    /// <summary>The operations offered in the filter editor's menu; the hidden ones are left out.</summary>
    public class FilterMenu
    {
        public HashSet<ClauseType> Hidden { get; } = new HashSet<ClauseType>();

        public void Hide(ClauseType type) => Hidden.Add(type);
    }

    public class PopupMenuShowingEventArgs : EventArgs
    {
        public PopupMenuShowingEventArgs(FilterControlMenuType menuType, Node currentNode, FilterMenu menu)
        {
            MenuType = menuType;
            CurrentNode = currentNode;
            Menu = menu;
        }

        public FilterControlMenuType MenuType { get; }
        public Node CurrentNode { get; }
        public FilterMenu Menu { get; }
    }

    /// <summary>Asks which custom functions a property offers; the handler adds their names.</summary>
    public class CustomFunctionEventArgs : EventArgs
    {
        public CustomFunctionEventArgs(string propertyName) { PropertyName = propertyName; }

        public string PropertyName { get; }
        public List<string> FunctionNames { get; } = new List<string>();

        public void Add(string functionName) => FunctionNames.Add(functionName);
    }

    /// <summary>Asks which operation a new clause on a property starts with; the handler sets it.</summary>
    public class InitNodeEventArgs : EventArgs
    {
        public InitNodeEventArgs(string propertyName) { PropertyName = propertyName; }

        public string PropertyName { get; }
        public ClauseType? Operation { get; private set; }
        public string FunctionName { get; private set; }

        public void SetOperation(ClauseType operation)
        {
            Operation = operation;
            FunctionName = null;
        }

        public void SetOperation(string functionName)
        {
            FunctionName = functionName;
            Operation = null;
        }
    }

    /// <summary>Asks which editor the values of a property are entered with; the handler may set one.</summary>
    public class CustomValueEditorArgs : EventArgs
    {
        public CustomValueEditorArgs(Type propertyType) { PropertyType = propertyType; }

        public Type PropertyType { get; }
        public Repository.RepositoryItem RepositoryItem { get; set; }
    }
}
