/*
 * String key-value settings store that declares Dispose itself rather than implementing
 * IDisposable.
 */
namespace calmeZo.Licensing.Common.Services.Interfaces
{
  public interface ISettingsStorageService
  {
    void SetValue(string key, string value);

    string GetValue(string key);

    void Dispose();
  }
}
