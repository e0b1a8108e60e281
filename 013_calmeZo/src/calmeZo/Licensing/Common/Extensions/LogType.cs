namespace calmeZo.Licensing.Common.Extensions
{
  /// <summary>
  /// Value 2 is skipped, so Enum is 3 and Primitive is 4.
  /// </summary>
  public enum LogType
  {
    Entity = 0,
    Model = 1,
    Enum = 3,
    Primitive = 4,
  }
}
