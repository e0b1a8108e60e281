namespace Milarex.Libraries.Notification
{
    /// <summary>
    /// Delegate methods passed to the <see cref="INotificationManager"/> for
    /// subscribing for notifications.
    /// </summary>
    /// <typeparam name="T">
    /// The message type the handler wants to receive.
    /// </typeparam>
    /// <param name="message">The notification payload, if included.</param>
    /// <param name="messageContext">The message context, if included.</param>
    public delegate void NotificationHandler<T>(T message, IMessageContext messageContext) where T : class, IMessageType;
}
