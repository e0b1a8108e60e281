namespace GlobalResources
{
    /// <summary>
    /// How a licence build locks to a machine; <see cref="GenericAPI"/> starts with Child.
    /// </summary>
    internal enum LockType
    {
        Child
    }

    /// <summary>
    /// How a licence build is activated; <see cref="GenericAPI"/> starts with None.
    /// </summary>
    internal enum ActivationType
    {
        None
    }
}
