namespace calmeZo.Licensing.Common.Extensions
{
  /// <summary>
  /// Sensitive marks entries that carry secrets, such as a whole certificate.
  /// </summary>
  public enum LogType
  {
    Entity = 0,
    Model = 1,
    Sensitive = 2,
    Enum = 3,
    Primitive = 4,
    Json = 5,
    Server = 6,
    ServiceClient = 7,
  }
}
