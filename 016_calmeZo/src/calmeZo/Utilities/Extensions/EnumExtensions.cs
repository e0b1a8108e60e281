/*
 * Returns the description or plural description attached to an enum member, or the member's name
 * when none is found. Both public methods share one private lookup.
 */
using System;
using System.ComponentModel;
using System.Linq;
using System.Reflection;

namespace calmeZo.Utilities.Extensions
{
    public static class EnumExtensions
    {
        public static string GetDescription(this Enum @enum)
        {
            return GetDescription(@enum, typeof(DescriptionAttribute));
        }

        public static string GetPluralDescription(this Enum @enum)
        {
            return GetDescription(@enum, typeof(PluralDescriptionAttribute));
        }

        private static string GetDescription(Enum value, Type attributeType)
        {
            Type type = value.GetType();
            MemberInfo[] memberInfoArray = type.GetMember(value.ToString());
            // Values with no matching member, such as undefined numbers or combined flags, fall
            // back to their ToString text.
            if (memberInfoArray.Length == 0) return value.ToString();
            // A plural attribute is also a DescriptionAttribute, and GetCustomAttributes matches
            // derived types, so this filter keeps plural text out of the singular lookup.
            object[] objArray = memberInfoArray[0].GetCustomAttributes(attributeType, false)
                .Where(a => attributeType == typeof(PluralDescriptionAttribute) || !(a is PluralDescriptionAttribute))
                .ToArray();
            if (!objArray.Any<object>()) return value.ToString();

            return ((DescriptionAttribute)objArray.ElementAt<object>(0)).Description;
        }
    }

    public class PluralDescriptionAttribute : DescriptionAttribute
    {
        public PluralDescriptionAttribute(string pluralDescription)
            : base(pluralDescription)
        {
        }
    }
}
