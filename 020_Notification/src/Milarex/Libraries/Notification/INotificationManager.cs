namespace Milarex.Libraries.Notification
{
    /// <summary>
    /// Describes the contract for all implementations of a notification manager.
    /// The notification manager exposes operations to allow publishers of a given
    /// message are able to send a notification to any subscribers.
    /// </summary>
    public interface INotificationManager
    {
        /// <summary>
        /// Registers a (non-null) delegate with the notification manager to
        /// be called when notifications of a given type are published.
        /// </summary>
        /// <typeparam name="T">
        /// The target notification message type. By default, the subscriber will
        /// receive all messages regardless of the notification message. See <see cref="IMessageType"/>
        /// derived types. They are good examples of what a message type might transport from
        /// publisher to subscriber.
        /// </typeparam>
        /// <param name="handler">
        /// The (non-null) method to be called when the notification event is published.
        /// </param>
        /// <param name="messageFilter">
        /// This is an optional filter. By default, the subscriber will receive all messages. After
        /// Implementing <see cref="IMessageFilter"/> the handler will only receive a message if
        /// the filter passes the context provided by the publisher for the specific message.
        /// </param>
        /// <returns>A subscription object that can be used to unsubscribe to notifications.</returns>
        ISubscription Subscribe<T>(NotificationHandler<T> handler, IMessageFilter messageFilter = null) where T : class, IMessageType;

        /// <summary>
        /// Unregisters a delegate with the notification manager;
        /// if the note type has no other listeners it is also removed
        /// from the manager's tracking.
        /// </summary>
        /// <param name="subscriptionReference">The subscription to unsubscribe.</param>
        void Unsubscribe(ISubscription subscriptionReference);

        /// <summary>
        /// Publishes the given payload to all notification manager subscribers that have a
        /// notification handle matching the type of this object and the scope.
        /// </summary>
        /// <typeparam name="T">
        /// The (non-null) type of the notification to publish.
        /// </typeparam>
        /// <param name="message">The details (payload) of the message being published.</param>
        /// <param name="messageContext">Message context used when publishing for filtering purposes.</param>
        /// <param name="waitForAllSubscribersToProcess">
        /// If true notification manager will wait for all targeted notifications to complete before
        /// exiting the publish method. Note that if the notification handler module registered
        /// without loading the module then the notification will silently return without
        /// been received and processed.
        /// </param>
        void Publish<T>(T message, IMessageContext messageContext, bool waitForAllSubscribersToProcess = false) where T : class, IMessageType;
    }
}
