using calmeZo.Licensing.Common.Extensions;
using calmeZo.Licensing.Common.Properties;
using calmeZo.Utilities.Logging;
using System;
using System.IO;

namespace calmeZo.Licensing.Common
{
	/// <summary>
	/// The class constructor calls LicenseManager.Validate with this provider, so first use of any
	/// member fails if validation fails.
	/// </summary>
	[System.ComponentModel.LicenseProvider(typeof(calmeZo.Licensing.Common.CustomObfuscateLicenseProvider))]
public static class FileLocationService
	{
		private static readonly string _commonApplicationDataFolder;
		private static readonly string _applicationDataFolder;

		private static Serilog.ILogger _logger;
		private static Serilog.ILogger Logger
		{
			get { return _logger ?? (_logger = calmeZo.Utilities.Logging.LogManager.GetLogger(typeof(calmeZo.Licensing.Common.FileLocationService).FullName)); }
		}

		/// <summary>
		/// Gets the calmeZo application data folder.
		/// </summary>
		/// <value>
		/// The calmeZo application data folder.
		/// </value>
		public static string calmeZoAppDataFolder
		{
			// Each access combines the path and checks the disk again; nothing is cached, so a
			// deleted folder is recreated on next read.
			get
			{
				var folder = Path.Combine(_commonApplicationDataFolder, Properties.Resources.calmeZoFolder);
				EnsureFolderExists(folder);
				return folder;
			}
		}

		/// <summary>
		/// Gets the i ring user folder.
		/// </summary>
		/// <value>
		/// The i ring user folder.
		/// </value>
		public static string calmeZoUserFolder
		{
			get
			{
				var folder = Path.Combine(_applicationDataFolder, Properties.Resources.calmeZoFolder);
				EnsureFolderExists(folder);
				return folder;
			}
		}

		/// <summary>
		/// Gets the aegis folder - under calmeZoUserFolder.
		/// </summary>
		/// <value>
		/// The aegis folder.
		/// </value>
		public static string AegisFolder
		{
			// Reading this also creates calmeZoUserFolder, since every getter creates each parent
			// on the way down.
			get
			{
				var folder = Path.Combine(calmeZoUserFolder, Properties.Resources.AegisFolder);
				EnsureFolderExists(folder);
				return folder;
			}
		}

		/// <summary>
		/// Gets the server licensing folder.
		/// </summary>
		/// <value>
		/// The server licensing folder.
		/// </value>
		public static string ServerLicensingFolder
		{
			get
			{
				var folder = Path.Combine(calmeZoAppDataFolder, Properties.Resources.LicensingFolder);
				EnsureFolderExists(folder);
				return folder;
			}
		}

		/// <summary>
		/// Gets the client licensing folder.
		/// </summary>
		/// <value>
		/// The client licensing folder.
		/// </value>
		public static string ClientLicensingFolder
		{
			get
			{
				var folder = Path.Combine(AegisFolder, Properties.Resources.LicensingFolder);
				EnsureFolderExists(folder);
				return folder;
			}
		}

		/// <summary>
		/// Gets the client logs folder.
		/// </summary>
		/// <value>
		/// The client logs folder.
		/// </value>
		public static string ClientLogsFolder
		{
			get
			{
				var folder = Path.Combine(ClientLicensingFolder, Properties.Resources.LogsFolder);
				EnsureFolderExists(folder);
				return folder;
			}
		}

		/// <summary>
		/// Gets the server logs folder.
		/// </summary>
		/// <value>
		/// The server logs folder.
		/// </value>
		public static string ServerLogsFolder
		{
			get
			{
				var folder = Path.Combine(ServerLicensingFolder, Properties.Resources.LogsFolder);
				EnsureFolderExists(folder);
				return folder;
			}
		}

		/// <summary>
		/// Gets the admin logs folder.
		/// </summary>
		/// <value>
		/// The admin logs folder.
		/// </value>
		public static string AdminLogsFolder
		{
			// Resolves to the same path as ServerLogsFolder.
			get
			{
				var folder = Path.Combine(ServerLicensingFolder, Properties.Resources.LogsFolder);
				EnsureFolderExists(folder);
				return folder;
			}
		}

		/// <summary>
		/// Gets the client database folder.
		/// </summary>
		/// <value>
		/// The client database folder.
		/// </value>
		public static string ClientDatabaseFolder
		{
			get
			{
				var folder = Path.Combine(ClientLicensingFolder, Properties.Resources.DatabaseFolder);
				EnsureFolderExists(folder);
				return folder;
			}
		}

		/// <summary>
		/// Gets the server database folder.
		/// </summary>
		/// <value>
		/// The server database folder.
		/// </value>
		public static string ServerDatabaseFolder
		{
			get
			{
				var folder = Path.Combine(ServerLicensingFolder, Properties.Resources.DatabaseFolder);
				EnsureFolderExists(folder);
				return folder;
			}
		}

		/// <summary>
		/// Gets the client licensing database file path.
		/// </summary>
		/// <value>
		/// The client licensing database file path.
		/// </value>
		public static string ClientLicensingDatabaseFilePath
		{
			get
			{
				var folder = ClientDatabaseFolder;
				// The machine type name is lowercased so the file name stays the same whatever the
				// enum's casing, e.g. Client gives "client" in the format.
				var file = string.Format(Properties.Resources.LicensingDatabaseFile, MachineType.Client.ToString().ToLowerInvariant());
				return Path.Combine(folder, file);
			}
		}

		/// <summary>
		/// Gets the server licensing database file path.
		/// </summary>
		/// <value>
		/// The server licensing database file path.
		/// </value>
		public static string ServerLicensingDatabaseFilePath
		{
			get
			{
				var folder = ServerDatabaseFolder;
				var file = string.Format(Properties.Resources.LicensingDatabaseFile, MachineType.Server.ToString().ToLowerInvariant());
				return Path.Combine(folder, file);
			}
		}

		/// <summary>
		/// Gets the Client settings database file path.
		/// </summary>
		/// <value>
		/// The Client settings database file path.
		/// </value>
		public static string ClientSettingsDatabaseFilePath
		{
			get
			{
				// The settings file sits directly in the licensing folder, not in the database
				// subfolder.
				var folder = ClientLicensingFolder;
				var file = string.Format(Properties.Resources.ConfigurationDatabaseFile, MachineType.Client.ToString().ToLowerInvariant());
				return Path.Combine(folder, file);
			}
		}

		/// <summary>
		/// Gets the Server settings database file path.
		/// </summary>
		/// <value>
		/// The Server settings database file path.
		/// </value>
		public static string ServerSettingsDatabaseFilePath
		{
			get
			{
				var folder = ServerLicensingFolder;
				var file = string.Format(Properties.Resources.ConfigurationDatabaseFile, MachineType.Server.ToString().ToLowerInvariant());
				return Path.Combine(folder, file);
			}
		}

		/// <summary>
		/// Ensures the folder exists.
		/// </summary>
		/// <param name="folder">The folder.</param>
		private static void EnsureFolderExists(string folder)
		{
			try
			{
				if (!Directory.Exists(folder))
				{
					Directory.CreateDirectory(folder);
				}
			}
			catch (Exception exception)
			{
				// A folder that cannot be created is only logged, so callers still get the path
				// and fail later when they use it.
				Logger.Error(string.Format(Properties.Resources.CannotCreateFolder_Error, folder, exception), exception);
			}
		}

		/// <summary>
		/// Initializes the <see cref="calmeZo.Licensing.Common.FileLocationService" /> class.
		/// </summary>
		static FileLocationService()
		{
			System.ComponentModel.LicenseManager.Validate(typeof(FileLocationService));
			// Shared folders sit under CommonApplicationData for all users; per-user ones sit
			// under ApplicationData, so client data is kept apart per Windows user.
			_commonApplicationDataFolder = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData);
			_applicationDataFolder = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData);
		}
	}
}
