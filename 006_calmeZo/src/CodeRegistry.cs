using System.Collections.Generic;

internal class CodeRegistry
{
    internal static Dictionary<string, int> CodeIndex;
}
