using System.Diagnostics;
using belderio.Mining.ObleZo.API;

namespace belderio.Mining.ObleZo
{
    /// <summary>
    /// Command processor that executes a dm model ICommand to integrate a DataMine
    /// Server with C# applications.
    /// </summary>
    public static class CommandProcessor
    {
        /// <summary>
        /// Gets or sets a value indicating if the process is cancelled.
        /// </summary>
        public static bool IsCancelled { get; set; }


        /// <summary>
        /// The process method.
        /// </summary>
        /// <param name="command">The command to execute.</param>
        public static void Process(ICommand command, bool iGenerateDiagnosticFiles = false)
        {
            // Once Cancel has been called, every later call throws, because nothing here clears
            // IsCancelled.
            if (!IsCancelled)
            {
                CommandProcessorImpl.Process(command, iGenerateDiagnosticFiles);
            }
            else
            {
                // Empty stdin and stdout in the exception mark that nothing was sent to the
                // server.
                throw new CommandProcessorException(
                    string.Format("Process {0} not executed as command processor was cancelled.", command.Name),
                    null)
                {
                    DmServerStdin = string.Empty,
                    DmServerStdout = string.Empty,
                    DmServerWorkingDirectory = CommandProcessorImpl.WorkingDirectory
                };
            }
        }

        /// <summary>
        /// The set command timeout method.
        /// </summary>
        /// <param name="iTimeOut">The timeout in milliseconds.</param>
        public static void SetCommandTimeout(int iTimeOut)
        {
            // The value is passed on without any range check, so zero or negative values reach the
            // implementation as given.
            CommandProcessorImpl.commandTimeoutMilliSeconds = iTimeOut;
        }

        /// <summary>
        /// The set working folder method.
        /// </summary>
        /// <param name="iFolder">The name of the folder where intermediary files will be saved.</param>
        public static void SetWorkingFolder(string iFolder)
        {
            CommandProcessorImpl.WorkingDirectory = iFolder;
        }

        /// <summary>
        /// Gets the current working folder.
        /// </summary>
        /// <returns>The current working folder.</returns>
        public static string GetWorkingFolder()
        {
            return CommandProcessorImpl.WorkingDirectory;
        }

        /// <summary>
        /// Gets the last input to the DmServer.
        /// </summary>
        /// <returns>The last input to the DmServer.</returns>
        public static string GetLastInput()
        {
            return CommandProcessorImpl.LastInput;
        }

        /// <summary>
        /// Gets the last output from the DmServer.
        /// </summary>
        /// <returns>The last output from the DmServer.</returns>
        public static string GetLastOutput()
        {
            return CommandProcessorImpl.LastOutput;
        }

        /// <summary>
        /// Cancels the process.
        /// </summary>
        public static void Cancel()
        {
            // The flag is set before the running work is cancelled, so a Process call that arrives
            // meanwhile is refused.
            IsCancelled = true;
            CommandProcessorImpl.Cancel();
        }
    }
}
