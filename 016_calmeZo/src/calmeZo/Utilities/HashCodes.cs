namespace calmeZo.Utilities
{
    /// <summary>
    /// Hash codes combined from values, in order; with no values, one fixed code.
    /// </summary>
    public static class HashCodes
    {
        public static int CreateHashCode(params object[] values)
        {
            return CreateHashCode<object>(values);
        }

        public static int CreateHashCode<T>(params T[] values)
        {
            unchecked
            {
                int hash = 17;
                foreach (var value in values)
                {
                    hash = hash * 31 + (value == null ? 0 : value.GetHashCode());
                }
                return hash;
            }
        }
    }
}
