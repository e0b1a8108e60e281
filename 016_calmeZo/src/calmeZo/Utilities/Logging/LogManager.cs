using Microsoft.Extensions.Configuration;
using Serilog;
using Serilog.Core;

namespace calmeZo.Utilities.Logging
{
    /// <summary>
    /// Hands out the program's loggers. All of them write through one Serilog logger, built on first
    /// use from the "Serilog" section of <see cref="Configuration"/> (the start reads it from the
    /// appsettings*.json files); each carries its context as SourceContext. Before a configuration is
    /// set, they write through Serilog's static <see cref="Log.Logger"/>.
    /// </summary>
    public static class LogManager
    {
        private static readonly object SyncRoot = new object();
        private static IConfiguration _configuration;
        private static ILogger _root;

        /// <summary>
        /// The context of <see cref="GetDefaultContextLogger"/>.
        /// </summary>
        public static string DefaultContext { get; set; }

        /// <summary>
        /// The settings the loggers are built from. Setting it closes the logger built from the
        /// previous one.
        /// </summary>
        public static IConfiguration Configuration
        {
            get { return _configuration; }
            set
            {
                lock (SyncRoot)
                {
                    if (_root != null)
                    {
                        Log.CloseAndFlush();
                        _root = null;
                    }
                    _configuration = value;
                }
            }
        }

        private static ILogger Root
        {
            get
            {
                lock (SyncRoot)
                {
                    if (_root == null && _configuration != null)
                    {
                        // The static logger is the same one, so code that logs through Log.Logger
                        // writes where these loggers do.
                        _root = Log.Logger = new LoggerConfiguration().ReadFrom.Configuration(_configuration).CreateLogger();
                    }
                    return _root ?? Log.Logger;
                }
            }
        }

        public static ILogger GetLogger(string context)
        {
            return Root.ForContext(Constants.SourceContextPropertyName, context);
        }

        public static ILogger GetLogger<T>()
        {
            return Root.ForContext<T>();
        }

        public static ILogger GetDefaultContextLogger()
        {
            return GetLogger(DefaultContext);
        }
    }
}
