namespace Milarex.Libraries.Notification
{
  /// <summary>
  /// Object to pass as a context for a notification.
  /// </summary>
  public class MessageContextName : IMessageContext
  {
    /// <summary>
    /// Gets the name of the context.
    /// </summary>
    public string Name { get; private set; }

    /// <summary>
    /// Initializes a new instance of the <see cref="MessageContextName"/> class.
    /// </summary>
    /// <param name="name">
    /// Name of the context.
    /// </param>
    public MessageContextName(string name)
    {
      // The name is stored without any check, so null or empty is kept as given and never changed
      // afterwards.
      Name = name;
    }
  }
}
