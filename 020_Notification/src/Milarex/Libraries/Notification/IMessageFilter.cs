namespace Milarex.Libraries.Notification
{
    /// <summary>
    /// This interface is used when subscribing to specific notifications using
    /// <see cref="INotificationManager.Subscribe{T}"/>. Users should implement this interface
    /// to indicate specific one or more classes that meet the context requirement.
    /// Subscribers will only receive message notification filtered by one of more
    /// <see cref="MessageContextName"/>.
    /// </summary>
    public interface IMessageFilter
    {
        /// <summary>
        /// Returns true if the given message context should be used in the notification otherwise
        /// return false. If true then subscribers will receive notification from this publisher.
        /// Subscribers by default will not receive any notification unless they subscribe using
        /// the appropriate filter.
        /// </summary>
        /// <param name="messageContext">The publisher supplied message context.</param>
        /// <returns>True if this message will be sent; otherwise, false.</returns>
        bool MessageContextNotFiltered(IMessageContext messageContext);
    }
}
