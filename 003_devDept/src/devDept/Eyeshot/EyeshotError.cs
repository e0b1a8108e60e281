/*
 * Declares two serializable exception types, each with the usual four constructors; the protected
 * one rebuilds an instance from serialized data. EyeshotMemoryLeakException derives directly from
 * Exception and not from EyeshotException, so a handler that catches EyeshotException does not
 * catch it.
 */
using System;
using System.Runtime.Serialization;

namespace devDept.Eyeshot
{
    [Serializable]
    public class EyeshotException : Exception
    {
        protected EyeshotException(SerializationInfo info, StreamingContext context) : base(info, context)
        {
        }

        public EyeshotException(string message, Exception innerException) : base(message, innerException)
        {
        }

        public EyeshotException(string message) : base(message)
        {
        }

        public EyeshotException()
        {
        }
    }


    [Serializable]
    public class EyeshotMemoryLeakException : Exception
    {
        protected EyeshotMemoryLeakException(SerializationInfo info, StreamingContext context) : base(info, context)
        {
        }

        public EyeshotMemoryLeakException(string message, Exception innerException) : base(message, innerException)
        {
        }

        public EyeshotMemoryLeakException(string message) : base(message)
        {
        }

        public EyeshotMemoryLeakException()
        {
        }
    }
}
