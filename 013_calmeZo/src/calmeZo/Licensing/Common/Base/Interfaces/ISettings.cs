/*
 * Settings contract that raises property-change events and must be disposed. Load takes the
 * machine type and an optional read-only flag (default false) and returns ISettings, so calls can
 * be chained.
 */
using System;
using System.ComponentModel;
using System.Threading.Tasks;
using calmeZo.Licensing.Common.Extensions;

namespace calmeZo.Licensing.Common.Base.Interfaces
{
  public interface ISettings : INotifyPropertyChanged, IDisposable
  {
    ISettings Load(MachineType machineType, bool readOnly = false);

    Task<ISettings> ReadLocalServerLocation();

    bool MinimizeToTaskBar { get; set; }

    bool DisplayMinimizeToTaskBarTooltip { get; set; }

    /// <summary>
    /// Both archive settings are enums whose numeric values are day counts, with 0 meaning none.
    /// </summary>
    ArchiveLogsOlderThan ArchiveLogsOlderThan { get; set; }

    DeleteArchivesOlderThan DeleteArchivesOlderThan { get; set; }

    int ApiPort { get; set; }

    string LicensingUrl { get; set; }

    string LicensingIp { get; set; }

    int ClientTimerTriggerTime { get; set; }

    bool AutomaticallyRenewLicenses { get; set; }

    int LicenseCheckoutTime { get; set; }

    int MaximumLicenseCheckoutTime { get; set; }

    int MinutesToLicenseExpiration { get; set; }
  }
}
