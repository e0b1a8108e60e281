namespace Milarex.Libraries.Notification
{
    /// <summary>
    /// Marker of the messages that the notification manager carries from publishers to subscribers.
    /// </summary>
    public interface IMessageType
    {
    }
}
