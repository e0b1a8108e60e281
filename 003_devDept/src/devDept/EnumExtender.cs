using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Diagnostics;

namespace devDept
{
    /// <summary>
    /// Helps to give values of an 
    /// <see langword="enum"/> user-defined description (name). 
    /// It is often used as a User Interface text.
    /// </summary>
    public static class EnumExtender
    {
        //Stores the mapping between an enum value and its description-name.
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private static readonly Dictionary<Type, Dictionary<Enum, string>> enumMapping =
            new Dictionary<Type, Dictionary<Enum, string>>();

        /// <summary>
        /// Gets the name of an enum value.
        /// </summary>
        /// <param name="value">The enum value.</param>
        private static string GetEnum(Enum value)
        {
            // Falls back to Enum.GetName when the enum type has no registered names at all, or
            // when this value has none. For a value that isn't a defined member GetName returns
            // null.
            Dictionary<Enum, string> dictionary;
            if (enumMapping.TryGetValue(value.GetType(), out dictionary))
            {
                string name = null;
                return dictionary.TryGetValue(value, out name) ? name : Enum.GetName(value.GetType(), value);
            }
            return Enum.GetName(value.GetType(), value);
        }

        /// <summary>
        /// Sets an user-defined description (name) to an
        /// <see langword="enum"/> value.
        /// </summary>
        /// <param name="value">The enum value.</param>
        /// <param name="name">The desired description (name) for the enum value.</param>
        public static void SetDisplayName(this Enum value, string name)
        {
            Dictionary<Enum, string> dictionary;
            // The per-type table is created lazily on the first SetDisplayName for that enum type.
            // The static dictionary has no locking, so concurrent registration from several
            // threads is not guarded.
            if (!enumMapping.TryGetValue(value.GetType(), out dictionary))
            {
                dictionary = new Dictionary<Enum, string>();
                enumMapping.Add(value.GetType(), dictionary);
            }
            // Setting a name twice replaces the earlier one instead of throwing on a duplicate
            // key.
            if (dictionary.ContainsKey(value))
            {
                dictionary[value] = name;
            }
            else
            {
                dictionary.Add(value, name);
            }       
        }

        /// <summary>
        /// Gets an user-defined description (name) of an
        /// <see langword="enum"/> value.
        /// </summary>
        /// <param name="value">The enum value.</param>
        /// <returns>
        /// The user-defined enum description (name), or if it hasn't one, then the real
        /// enum value name will be returned.
        /// </returns>
        public static string GetDisplayName(this Enum value)
        {
            // Non-flags enums map straight to one name; only [Flags] types are split into their
            // set bits.
            if (null == Attribute.GetCustomAttribute(value.GetType(), typeof(FlagsAttribute)))
                return GetEnum(value);

            Array values = Enum.GetValues(value.GetType());
            StringBuilder builder = new StringBuilder();
            // The zero member is skipped because HasFlag(0) is true for every value. As a result,
            // a flags value of 0 yields "[]".
            foreach (Enum oneValue in values)
                if (!object.Equals(oneValue, Enum.ToObject(value.GetType(), 0)) &&
                    value.HasFlag(oneValue))
                {
                    // For example, Read|Write with names "R" and "W" gives "[R | W]". Composite
                    // members such as ReadWrite = Read|Write also match, so they are listed as
                    // well.
                    if (builder.Length > 0)
                        builder.Append(" | ");
                    builder.Append(GetEnum(oneValue));
                }
            builder.Insert(0, '[');
            builder.Append(']');
            return builder.ToString();
        }

        /// <summary>
        /// Figures out what enum value is associated to the specified 
        /// user-defined description (name).
        /// </summary>
        /// <typeparam name="T">The enum type</typeparam>
        /// <param name="displayName">The user-defined enum description (name).</param>
        /// <returns>
        /// If the description is found for the specified
        /// <see langword="enum"/> then returns the associated enum value.
        /// </returns>
        /// <exception cref="System.ArgumentOutOfRangeException">
        /// If the specified description is not found for the enum type,
        /// then ArgumentOutOfRangeException is thrown
        /// </exception>
        public static T GetValueFromDisplayName<T>(string displayName) where T : Enum
        {
            // The lookup compares with Equals, so matching is case-sensitive.
            Type type = typeof(T);
            if (enumMapping.TryGetValue(type, out Dictionary<Enum, string> dictionary) &&
                dictionary.ContainsValue(displayName))
            {
                // When several values share the same display name, the first pair in dictionary
                // enumeration order wins.
                return (T)dictionary.First(a => a.Value.Equals(displayName)).Key;
            }
            // Also thrown when no name was ever registered for T, even if displayName equals a
            // real member name.
            throw new ArgumentOutOfRangeException("Display name not found");
        }
    }
}
