using System;

namespace belderio.Mining.ObleZo
{
    /// <summary>
    /// Thrown when a command could not be run on the DmServer; carries what was sent to it, what it
    /// answered and the folder it ran in.
    /// </summary>
    public class CommandProcessorException : Exception
    {
        public CommandProcessorException(string message, Exception innerException)
            : base(message, innerException)
        {
        }

        public string DmServerStdin { get; set; }

        public string DmServerStdout { get; set; }

        public string DmServerWorkingDirectory { get; set; }
    }
}
