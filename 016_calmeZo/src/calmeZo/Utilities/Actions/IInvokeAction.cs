namespace calmeZo.Utilities.Actions
{
    /// <summary>
    /// A call held for later: <see cref="ActionInstance{T}"/> and its forms keep a delegate with its
    /// arguments and run it on <see cref="Invoke"/>.
    /// </summary>
    public interface IInvokeAction
    {
        void Invoke();
    }
}
