using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;

namespace calmeZo.Utilities.Enumerations
{
    /// <summary>
    /// A class-based enumeration: each value is a public static field of its own type, with a number
    /// and a name. Two values are equal when they are of the same type and have the same number.
    /// </summary>
    public abstract class Enumeration : IComparable
    {
        protected Enumeration(int value, string displayName)
        {
            Value = value;
            DisplayName = displayName;
        }

        public int Value { get; }

        public string DisplayName { get; }

        /// <summary>
        /// Every value that <typeparamref name="T"/> declares as a public static field.
        /// </summary>
        public static IEnumerable<T> GetAll<T>() where T : Enumeration
        {
            return typeof(T).GetFields(BindingFlags.Public | BindingFlags.Static | BindingFlags.DeclaredOnly)
                .Select(field => field.GetValue(null))
                .OfType<T>();
        }

        public override string ToString()
        {
            return DisplayName;
        }

        public override bool Equals(object obj)
        {
            return obj is Enumeration other && other.GetType() == GetType() && other.Value == Value;
        }

        public override int GetHashCode()
        {
            return Value.GetHashCode();
        }

        public int CompareTo(object obj)
        {
            return Value.CompareTo(((Enumeration)obj).Value);
        }

        public static bool operator ==(Enumeration left, Enumeration right)
        {
            return Equals(left, right);
        }

        public static bool operator !=(Enumeration left, Enumeration right)
        {
            return !Equals(left, right);
        }
    }
}
