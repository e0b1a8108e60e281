using System;

namespace Milarex.Libraries.Notification
{
    /// <summary>
    /// A notification filter based on a single name.
    /// </summary>
    public class MessageFilterName : IMessageFilter
    {
        /// <summary>
        /// The message name that this filter will except.
        /// </summary>
        public string TargetName { get; private set; }

        /// <summary>
        /// Creates a new instance of <see cref="MessageFilterName"/>.
        /// </summary>
        /// <param name="targetName">The target notification name.</param>
        public MessageFilterName(string targetName)
        {
            TargetName = targetName;
        }

        /// <inheritdoc />
        public bool MessageContextNotFiltered(IMessageContext messageContext)
        {
            // Any other context kind, scope contexts included, never passes a name filter.
            if(!(messageContext is MessageContextName nameContext))
            {
                return false;
            }
            // Ordinal and case-sensitive: "Save" does not pass a filter for "save".
            return String.Equals(nameContext.Name, TargetName, StringComparison.Ordinal);
        }
    }
}
