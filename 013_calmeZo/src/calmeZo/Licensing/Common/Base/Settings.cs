/*
 * Holds the application's settings as typed properties stored as strings in a key-value settings
 * database. Load picks the database file for the machine type and creates the storage service.
 * Until a Load succeeds, getters return defaults and setters only raise the change event. Each
 * getter reads a string by key and parses it, falling back to a default when the value is absent
 * or empty. Each setter writes the value as a string and raises PropertyChanged.
 * ReadLocalServerLocation reads the server's URL and port from a temporary copy of the server
 * database and writes them through the storage service that Load created.
 */
using calmeZo.Licensing.Common.Base.Interfaces;
using calmeZo.Licensing.Common.Extensions;
using calmeZo.Licensing.Common.Services;
using calmeZo.Licensing.Common.Services.Interfaces;
using Serilog;
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Runtime.CompilerServices;
using System.Threading.Tasks;
using System.ServiceProcess;
using System.Management;
using System.ComponentModel;

namespace calmeZo.Licensing.Common.Base
{
    /// <summary>
    /// One shared instance is reached through Instance. It notifies bound views on every write, and
    /// Dispose releases the storage service it owns.
    /// </summary>
    public class Settings : ISettings, INotifyPropertyChanged, IDisposable
    {
        /// <summary>
        /// Set only by Load, and null until a Load succeeds; every property reaches it through the
        /// null-conditional operator.
        /// </summary>
        private ISettingsStorageService _storageService;
        private readonly ILogger _logger = calmeZo.Utilities.Logging.LogManager.GetLogger<Settings>();

        /// <summary>
        /// Created on the first read of Instance and returned on every later read.
        /// </summary>
        private static Settings _instance;
        /// <summary>
        /// Backing delegate for PropertyChanged; the add and remove accessors change it only
        /// through compare-exchange loops.
        /// </summary>
        private PropertyChangedEventHandler _propertyChanged;

        /// <summary>
        /// Implementation of the <see cref="INotifyPropertyChanged"/> interface
        /// </summary>
        /// <remarks>
        /// Ment to implmenet a full-observable data model that can be bounded to views
        /// </remarks>
        public event PropertyChangedEventHandler PropertyChanged
        {
            // Takes a snapshot of the delegate, combines the new handler with it, and installs the
            // result only if the field still holds the snapshot; CompareExchange returns the
            // field's actual value, so a mismatch means another thread changed it and the loop
            // retries from that value.
            add
            {
                var currentCount = _propertyChanged;
                var currentEvent = default(PropertyChangedEventHandler);

                do
                {
                    currentEvent = currentCount;

                    var handlerChange = (PropertyChangedEventHandler)Delegate.Combine(currentEvent, value);
                    var updatedHandlerCount = System.Threading.Interlocked.CompareExchange(ref _propertyChanged, handlerChange, currentEvent);
                    currentCount = updatedHandlerCount;

                } while (currentEvent != currentCount);
            }
            // Same retry loop as add; removing a handler that is not subscribed leaves the list as
            // it was, so the exchange succeeds with no change.
            remove
            {
                var currentCount = _propertyChanged;
                var currentEvent = default(PropertyChangedEventHandler);

                do
                {
                    currentEvent = currentCount;

                    var handlerChange = (PropertyChangedEventHandler)Delegate.Remove(currentEvent, value);
                    var updatedHandlerCount = System.Threading.Interlocked.CompareExchange(ref _propertyChanged, handlerChange, currentEvent);
                    currentCount = updatedHandlerCount;

                } while (currentEvent != currentCount);
            }
        }

        public static ISettings Instance
        {
            get
            {
                // Does not call Load, so callers must load before the properties reach stored
                // values.
                return _instance ?? (_instance = new Settings());
            }
        }

        public ISettings Load(MachineType machineType, bool readOnly = false)
        {
            string databaseFilePath;

            // Only Client and Server map to a database path; any other machine type falls through
            // to the temporary-file branch.
            switch (machineType)
            {
                case MachineType.Client:
                    databaseFilePath = FileLocationService.ClientSettingsDatabaseFilePath;
                    break;
                case MachineType.Server:
                    databaseFilePath = FileLocationService.ServerSettingsDatabaseFilePath;
                    break;
                default:
                    databaseFilePath = string.Empty;
                    break;
            }

            // If the path is empty, check if the configuration DB file is stored in TEMP folder
            // This may be the case when we are writing to the server settings and operating from the service
            if (string.IsNullOrEmpty(databaseFilePath))
            {
                // GetTempFileName creates a uniquely named empty file, and the suffix turns that
                // into a separate path; any file already there is deleted so the storage service
                // starts on a new database.
                databaseFilePath = Path.GetTempFileName() + Constants.TempDatabaseFileSuffix;

                if (File.Exists(databaseFilePath))
                {
                    File.Delete(databaseFilePath);
                }
            }

            // A failure is logged and swallowed, _storageService keeps its previous value (null on
            // a first load), and the instance is returned anyway for chaining.
            try
            {
                _storageService = new SettingsStorageService(databaseFilePath);
            }
            catch (Exception ex)
            {
                _logger.Error(Constants.LoadSettingsErrorMessage, ex);
            }

            return this;
        }

        /// <summary>
        /// The server database is copied to a temporary path so reading it leaves the original file
        /// untouched. The URL and port read from the copy are then assigned through this instance's
        /// properties, so they are written to the storage from Load and raise change events.
        /// </summary>
        public async Task<ISettings> ReadLocalServerLocation()
        {
            var settingsPath = Path.GetTempFileName() + Constants.TempDatabaseFileSuffix;

            try
            {
                File.Copy(FileLocationService.ServerSettingsDatabaseFilePath, settingsPath);
                var settinsStorageService = new SettingsStorageService(settingsPath);

                LicensingUrl = settinsStorageService.GetValue(Constants.LicensingUrlKey);
                // Throws when the port key is missing or not numeric, which sends control to the
                // catch block and resets both values.
                ApiPort = int.Parse(settinsStorageService.GetValue(Constants.ApiPortKey));

                if (File.Exists(settingsPath))
                {
                    File.Delete(settingsPath);
                }
            }
            catch (Exception ex)
            {
                // On any failure the location is reset, and the reset also writes through the
                // current storage service.
                LicensingUrl = string.Empty;
                ApiPort = 0;

                _logger.Error(Constants.ReadLocalServerLocationErrorMessage, ex);
            }

            // All the work above is synchronous; awaiting a completed task returns at once.
            await Task.CompletedTask;

            return this;
        }

        public bool MinimizeToTaskBar
        {
            get
            {
                // A missing storage service or an empty value gives false; bool.Parse reads the
                // "True" or "False" written by the setter, ignoring case, and throws on any other
                // text.
                string value = _storageService?.GetValue(Constants.MinimizeToTaskBarKey);

                if (!string.IsNullOrEmpty(value))
                {
                    return bool.Parse(value);
                }

                return false;
            }
            set
            {
                _storageService?.SetValue(Constants.MinimizeToTaskBarKey, value.ToString());

                NotifyPropertyChanged();
            }
        }

        public bool DisplayMinimizeToTaskBarTooltip
        {
            get
            {
                string value = _storageService?.GetValue(Constants.DisplayMinimizeToTaskBarTooltipKey);

                if (!string.IsNullOrEmpty(value))
                {
                    return bool.Parse(value);
                }

                return false;
            }
            set
            {
                _storageService?.SetValue(Constants.DisplayMinimizeToTaskBarTooltipKey, value.ToString());

                NotifyPropertyChanged();
            }
        }

        public ArchiveLogsOlderThan ArchiveLogsOlderThan
        {
            get
            {
                string value = _storageService?.GetValue(Constants.ArchiveLogsOlderThanKey);

                if (!string.IsNullOrEmpty(value))
                {
                    // Enum names are matched ignoring case, so a stored "fivedays" reads back as
                    // FiveDays.
                    return ParseEnum<ArchiveLogsOlderThan>(value);
                }

                return ArchiveLogsOlderThan.FiveDays;
            }
            set
            {
                _storageService?.SetValue(Constants.ArchiveLogsOlderThanKey, value.ToString());

                NotifyPropertyChanged();
            }
        }

        public DeleteArchivesOlderThan DeleteArchivesOlderThan
        {
            get
            {
                string value = _storageService?.GetValue(Constants.DeleteArchivesOlderThanKey);

                if (!string.IsNullOrEmpty(value))
                {
                    return ParseEnum<DeleteArchivesOlderThan>(value);
                }

                return DeleteArchivesOlderThan.ThirtyDays;
            }
            set
            {
                _storageService?.SetValue(Constants.DeleteArchivesOlderThanKey, value.ToString());

                NotifyPropertyChanged();
            }
        }

        /// <summary>
        /// Enum.Parse with ignoreCase true accepts member names in any case and numeric strings,
        /// and throws when the text names no member or when T is not an enum type.
        /// </summary>
        public static T ParseEnum<T>(string value)
        {
            return (T)Enum.Parse(typeof(T), value, true);
        }

        /////////////////////////////////
        //    Server Configuration     //
        /////////////////////////////////
        #region Server Configuration

        public int ApiPort
        {
            get
            {
                string value = _storageService?.GetValue(Constants.ApiPortKey);

                if (!string.IsNullOrEmpty(value))
                {
                    return int.Parse(value);
                }

                // -1 marks that no port is stored.
                return -1;
            }
            set
            {
                _storageService?.SetValue(Constants.ApiPortKey, value.ToString());

                NotifyPropertyChanged();
            }
        }

        public string LicensingUrl
        {
            get
            {
                var value = _storageService?.GetValue(Constants.LicensingUrlKey);

                if (!string.IsNullOrEmpty(value))
                {
                    return value;
                }

                return string.Empty;
            }
            set
            {
                _storageService?.SetValue(Constants.LicensingUrlKey, value);

                NotifyPropertyChanged();
            }
        }

        public string LicensingIp
        {
            get
            {
                var value = _storageService?.GetValue(Constants.LicensingIpKey);

                if (!string.IsNullOrEmpty(value))
                {
                    return value;
                }

                return string.Empty;
            }
            set
            {
                _storageService?.SetValue(Constants.LicensingIpKey, value);

                NotifyPropertyChanged();
            }
        }

        public int ClientTimerTriggerTime
        {
            get
            {
                string value = _storageService?.GetValue(Constants.ClientTimerTriggerTimeKey);

                if (!string.IsNullOrEmpty(value))
                {
                    return int.Parse(value);
                }

                // With no stored value, the default comes from a resource string that is parsed on
                // every read.
                return int.Parse(Properties.Resources.ClientTimerTriggerTime);
            }
            set
            {
                _storageService?.SetValue(Constants.ClientTimerTriggerTimeKey, value.ToString());

                NotifyPropertyChanged();
            }
        }

        public bool AutomaticallyRenewLicenses
        {
            get
            {
                string value = _storageService?.GetValue(Constants.AutomaticallyRenewLicensesKey);

                if (!string.IsNullOrEmpty(value))
                {
                    return bool.Parse(value);
                }

                return false;
            }
            set
            {
                _storageService?.SetValue(Constants.AutomaticallyRenewLicensesKey, value.ToString());

                NotifyPropertyChanged();
            }
        }

        public int LicenseCheckoutTime
        {
            get
            {
                string value = _storageService?.GetValue(Constants.LicenseCheckoutTimeKey);

                if (!string.IsNullOrEmpty(value))
                {
                    return int.Parse(value);
                }

                return int.Parse(Properties.Resources.LicenseCheckoutTime);
            }
            set
            {
                // A write equal to the stored value returns without storing or notifying; for
                // example, with "5" stored, setting 5 raises no event.
                var checkoutSetting = _storageService?.GetValue(Constants.LicenseCheckoutTimeKey);

                if (!string.IsNullOrEmpty(checkoutSetting))
                {
                    if (int.Parse(checkoutSetting) == value)
                    {
                        return;
                    }
                }

                int validatedValue = value;

                // Values below 1 are stored as 1. The equality check above compares the unclamped
                // value, so with "1" stored, setting 0 still writes "1" and notifies.
                if (validatedValue < 1)
                {
                    validatedValue = 1;
                }

                _storageService?.SetValue(Constants.LicenseCheckoutTimeKey, validatedValue.ToString());

                NotifyPropertyChanged();

                return;
            }
        }

        public int MaximumLicenseCheckoutTime
        {
            get
            {
                string value = _storageService?.GetValue(Constants.MaximumLicenseCheckoutTimeKey);

                if (!string.IsNullOrEmpty(value))
                {
                    return int.Parse(value);
                }

                return int.Parse(Properties.Resources.MaximumLicenseCheckoutTime);
            }
            set
            {
                // Skips writes equal to the stored value, as LicenseCheckoutTime does, but applies
                // no lower bound, so zero or negative values are stored as given.
                var checkoutSetting = _storageService?.GetValue(Constants.MaximumLicenseCheckoutTimeKey);

                if (!string.IsNullOrEmpty(checkoutSetting))
                {
                    if (int.Parse(checkoutSetting) == value)
                    {
                        return;
                    }
                }

                _storageService?.SetValue(Constants.MaximumLicenseCheckoutTimeKey, value.ToString());

                NotifyPropertyChanged();

                return;
            }
        }

        public int MinutesToLicenseExpiration
        {
            get
            {
                string value = _storageService?.GetValue(Constants.MinutesToLicenseExpirationKey);

                if (!string.IsNullOrEmpty(value))
                {
                    return int.Parse(value);
                }

                return int.Parse(Properties.Resources.MinutesToLicenseExpiration);
            }
            set
            {
                // Formats with the invariant culture, while the other integer setters use the
                // current culture.
                _storageService?.SetValue(Constants.MinutesToLicenseExpirationKey, value.ToString(CultureInfo.InvariantCulture));

                NotifyPropertyChanged();
            }
        }

        #endregion

        /// <summary>
        /// CallerMemberName supplies the calling property's name, so a setter on ApiPort raises the
        /// event with "ApiPort". The null-conditional invoke reads the delegate field once, so a
        /// concurrent remove cannot null it between the check and the call.
        /// </summary>
        protected void NotifyPropertyChanged([CallerMemberName] string propertyName = "")
        {
            _logger.Information(propertyName + Constants.PropertyChangedLogSuffix);

            _propertyChanged?.Invoke(this, new PropertyChangedEventArgs(propertyName));
        }

        /// <summary>
        /// Disposes the storage service from the latest successful Load and does nothing when no
        /// Load has succeeded.
        /// </summary>
        public void Dispose()
        {
            _storageService?.Dispose();
        }
    }
}
