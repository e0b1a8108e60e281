/*
 * Holds one static map from string names to integers, null until assigned.
 */
using System.Collections.Generic;

internal class ValueIndex
{
    internal static Dictionary<string, int> NameIndex;
}
