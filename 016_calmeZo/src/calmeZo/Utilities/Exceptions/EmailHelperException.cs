using System;
using System.Runtime.Serialization;
using System.Security;

namespace calmeZo.Utilities.Exceptions
{
    /// <summary>
    ///   Exception for the EmailHelper class.
    /// </summary>
    public class EmailHelperException : Exception
    {
        /// <summary>
        ///   Initializes a new instance of the <see cref="EmailHelperException" /> class.
        /// </summary>
        public EmailHelperException()
        {
        }

        /// <summary>
        ///   Initializes a new instance of the <see cref="EmailHelperException" /> class.
        /// </summary>
        /// <param name="message">The message.</param>
        public EmailHelperException(string message)
            : base(message)
        {
        }

        /// <summary>
        ///   Initializes a new instance of the <see cref="EmailHelperException" /> class.
        /// </summary>
        /// <param name="message">The message.</param>
        /// <param name="innerException">The inner exception.</param>
        public EmailHelperException(string message, Exception innerException)
            : base(message, innerException)
        {
        }

        /// <summary>
        /// The serialization constructor lets the exception cross binary serialization boundaries
        /// in .NET Framework.
        /// </summary>
        [SecuritySafeCritical]
        protected EmailHelperException(SerializationInfo info, StreamingContext context) : base(info, context)
        {
        }
    }

    /// <summary>
    /// Signals a folder with no content where content was expected. It carries no message.
    /// </summary>
    public class EmptyFolderException : Exception
	{
		public EmptyFolderException() { }
	}
/// <summary>
/// Signals a file over the allowed attachment size. The limit is decided by the caller.
/// </summary>
public class FileTooLargeToAttachToEmailException : Exception
	{
		public FileTooLargeToAttachToEmailException() { }
	}
}
