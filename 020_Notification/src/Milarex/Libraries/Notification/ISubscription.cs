using System;

namespace Milarex.Libraries.Notification
{
    /// <summary>
    /// A subscription handle object returned from <see cref="INotificationManager.Subscribe{T}"/>.
    /// </summary>
    public interface ISubscription : IDisposable
    {
        /// <summary>
        /// Unregister this subscription from the notification manager
        /// if the target of this subscription has no other active
        /// subscriptions, it will also be removed from the manager
        /// as well. After calling this method, the subscription handle
        /// will no longer be actively receiving notifications.
        /// </summary>
        void Unsubscribe();
    }
}
