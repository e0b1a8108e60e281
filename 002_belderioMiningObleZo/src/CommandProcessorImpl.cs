/*
 * Runs one command through the external DmServer program and keeps what was sent and received.
 * Process turns the command into text, starts the server in WorkingDirectory, writes the text to
 * its standard input and collects its standard output into LastInput and LastOutput. A timeout, a
 * non-zero exit code or any other failure is rethrown as CommandProcessorException carrying that
 * input, output and folder. The server field is shared with Cancel, which can kill a running
 * server.
 */
using System;
using System.Configuration;
using System.Diagnostics;
using System.IO;
using belderio.Mining.ObleZo.API;

namespace belderio.Mining.ObleZo
{
    /// <summary>
    /// Runs a command on the DmServer: the command string goes to the server's standard input,
    /// the server runs in the working folder, and its standard output is kept.
    /// </summary>
    internal static class CommandProcessorImpl
    {
        /// <summary>
        /// The DmServer program, a host program named by the application setting "DmServerPath".
        /// </summary>
        internal static string ServerPath = ConfigurationManager.AppSettings["DmServerPath"];

        /// <summary>
        /// Ten minutes; a longer run is killed and reported as a TimeoutException.
        /// </summary>
        internal static int commandTimeoutMilliSeconds = 600000;

        internal static string WorkingDirectory = Path.GetTempPath();

        internal static string LastInput = string.Empty;

        internal static string LastOutput = string.Empty;

        /// <summary>
        /// Set only while Process is running a server, so Cancel has something to kill.
        /// </summary>
        private static Process server;

        internal static void Process(ICommand command, bool iGenerateDiagnosticFiles)
        {
            LastInput = CommandGenerator.GenerateCommandString(command);
            // Reset so a failure before any output is read never reports the previous run's
            // output.
            LastOutput = string.Empty;
            try
            {
                if (string.IsNullOrEmpty(ServerPath))
                {
                    throw new InvalidOperationException("No DmServer is set (application setting DmServerPath).");
                }
                var startInfo = new ProcessStartInfo(ServerPath)
                {
                    WorkingDirectory = WorkingDirectory,
                    UseShellExecute = false,
                    CreateNoWindow = true,
                    RedirectStandardInput = true,
                    RedirectStandardOutput = true
                };
                using (server = System.Diagnostics.Process.Start(startInfo))
                {
                    // Reading starts before input is written, so a server that fills its output
                    // pipe before reading all input does not block both processes.
                    var output = server.StandardOutput.ReadToEndAsync();
                    server.StandardInput.Write(LastInput);
                    // Closing the stream marks the end of input for the server.
                    server.StandardInput.Close();
                    if (!server.WaitForExit(commandTimeoutMilliSeconds))
                    {
                        server.Kill();
                        // LastOutput stays empty here because the read result is never taken.
                        throw new TimeoutException(string.Format("DmServer did not finish within {0} ms.", commandTimeoutMilliSeconds));
                    }
                    LastOutput = output.Result;
                    if (server.ExitCode != 0)
                    {
                        throw new InvalidOperationException(string.Format("DmServer ended with code {0}.", server.ExitCode));
                    }
                }
            }
            catch (Exception e)
            {
                // The timeout and exit-code exceptions thrown above are wrapped here as well.
                throw new CommandProcessorException(string.Format("Process {0} failed: {1}", command.Name, e.Message), e)
                {
                    DmServerStdin = LastInput,
                    DmServerStdout = LastOutput,
                    DmServerWorkingDirectory = WorkingDirectory
                };
            }
            finally
            {
                server = null;
                if (iGenerateDiagnosticFiles)
                {
                    // Written on success and failure alike, replacing earlier files for the same
                    // command name.
                    File.WriteAllText(Path.Combine(WorkingDirectory, command.Name + ".stdin.txt"), LastInput);
                    File.WriteAllText(Path.Combine(WorkingDirectory, command.Name + ".stdout.txt"), LastOutput);
                }
            }
        }

        internal static void Cancel()
        {
            try
            {
                server?.Kill();
            }
            catch (InvalidOperationException)
            {
                // The server has already ended.
            }
        }
    }
}
