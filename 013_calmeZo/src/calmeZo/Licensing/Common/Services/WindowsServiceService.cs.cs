/*
 * Controls the licensing Windows service through static methods that look it up by name among
 * installed services. Start and stop each fetch a fresh controller, issue the command, wait for
 * the target state off the calling thread, then raise WindowsServiceStatusEvent. When the service
 * is not installed they log and return without raising the event. No controller or status is
 * cached between calls.
 */
using System;
using System.Linq;
using System.ServiceProcess;
using System.Threading.Tasks;
using calmeZo.Licensing.Common.Base;
using calmeZo.Licensing.Common.Resources;

namespace calmeZo.Licensing.Common.Services
{
    public class WindowsServiceService
    {
        public delegate void WindowsServiceStatusEventEventHandler(ServiceStatus status);

        private static Serilog.ILogger _logger = calmeZo.Utilities.Logging.LogManager.GetLogger<WindowsServiceService>();
        /// <summary>
        /// Re-queried on every read, so any state other than Running, such as StartPending or not
        /// installed, reports Stopped.
        /// </summary>
        public static ServiceStatus ServiceStatus => ServiceIsRunning() ? ServiceStatus.Running : ServiceStatus.Stopped;
        public static event WindowsServiceStatusEventEventHandler WindowsServiceStatusEvent;

        public static async Task StartWindowsService()
        {
            _logger.Information("Starting calmeZo Licensing Service...");

            ServiceController service = GetWindowsServiceController();

            if (service is null)
            {
                _logger.Information("WindowsServiceService is not installed");
                return;
            }

            _logger.Information("Licensing URL = " + Settings.Instance.LicensingUrl);
            _logger.Information(string.Format("Licensing Port = {0}", Settings.Instance.ApiPort));

            // The service receives the URL first and the port second as its start arguments.
            service.Start(args: new[] { Settings.Instance.LicensingUrl, Settings.Instance.ApiPort.ToString() });
            // WaitForStatus blocks with no timeout, so it runs on a separate task, and this await
            // completes only once Running is reached.
            await Task.Factory.StartNew(() =>
            {
                service.WaitForStatus(ServiceControllerStatus.Running);
            });
            // The event fires only after the wait completes.
            var eventCalls = WindowsServiceStatusEvent;
            eventCalls?.Invoke(ServiceStatus.Running);
            _logger.Information("Licensing Service Started");
        }

        public static async Task StopWindowsService()
        {
            _logger.Information("Stopping calmeZo Licensing Service...");

            ServiceController service = GetWindowsServiceController();

            if (service is null)
            {
                _logger.Information("WindowsServiceService is not installed");
                return;
            }

            service.Stop();
            await Task.Factory.StartNew(() =>
            {
                service.WaitForStatus(ServiceControllerStatus.Stopped);
            });
            var eventCalls = WindowsServiceStatusEvent;
            eventCalls?.Invoke(ServiceStatus.Stopped);
            _logger.Information("Licensing Service Stopped");
        }

        public static bool ServiceIsInstalled() => GetWindowsServiceController() != null;

        /// <summary>
        /// Enumerates every installed service on each call and matches the exact name, giving null
        /// when none matches.
        /// </summary>
        private static ServiceController GetWindowsServiceController() => ServiceController.GetServices().FirstOrDefault(s => s.ServiceName == UIStrings.calmeZoLicensingServiceName);

        /// <summary>
        /// A missing service yields null, which compares unequal to Running, so this returns false.
        /// </summary>
        public static bool ServiceIsRunning() => ServiceController.GetServices().FirstOrDefault(s => s.ServiceName == UIStrings.calmeZoLicensingServiceName)?.Status == ServiceControllerStatus.Running;
    }
}
