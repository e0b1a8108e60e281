/*
 * Two service states; Stopped is zero, so it is the default.
 */
namespace calmeZo.Licensing.Common.Services
{
  public enum ServiceStatus
  {
    Stopped,
    Running,
  }
}
