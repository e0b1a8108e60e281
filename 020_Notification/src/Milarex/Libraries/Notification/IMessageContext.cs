namespace Milarex.Libraries.Notification
{
  /// <summary>
  /// Marker interface that defines a context that a notification exists in.
  /// </summary>
  public interface IMessageContext
  {
  }
}
