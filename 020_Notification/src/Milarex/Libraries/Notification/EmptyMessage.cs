namespace Milarex.Libraries.Notification
{
    /// <summary>
    /// An empty notification, useful if no payload is required.
    /// </summary>
    public class EmptyMessage : IMessageType
    {
    }
}
