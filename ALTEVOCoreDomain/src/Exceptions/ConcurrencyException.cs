using System;
using System.Runtime.Serialization;
using System.Security;

namespace ALTEVO.Core.Domain.Exceptions
{
    /// <summary>
    /// Serializable exception thrown by ef2 repository when ef2 concurrency 
    /// exception is caught.
    /// </summary>
    [Serializable]
    public class ConcurrencyException : Exception
    {
        /// <summary>
        /// Initializes a new instance of the <see cref="ConcurrencyException"/> class.
        /// </summary>
        public ConcurrencyException(string message) : base(message) { }

        /// <summary>
        /// Initializes a new instance of the <see cref="ConcurrencyException"/> class.
        /// </summary>
        public ConcurrencyException(string message, Exception innerException) : base(message, innerException) { }

        /// <summary>
        /// Initializes a new instance of the <see cref="ConcurrencyException"/> class.
        /// </summary>
        /// <param name="info">Holds the serialized data.</param>
        /// <param name="context">Describes the source and destination of the serialized stream.</param>
        [Obsolete("https://github.com/dotnet/docs/issues/34893", DiagnosticId = "SYSLIB0051")]
        protected ConcurrencyException(SerializationInfo info, StreamingContext context) : base(info, context) { }

        /// <summary>
        /// When overridden in a derived class, sets the <see cref="SerializationInfo"/>
        /// with information about the exception.
        /// </summary>
        /// <param name="info">Holds the serialized data to transmit.</param>
        /// <param name="context">Describes the source and destination of the serialized stream.</param>
        [SecurityCritical]
        [Obsolete("https://github.com/dotnet/docs/issues/34893", DiagnosticId = "SYSLIB0051")]
        public override void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            // No extra fields exist, so only the base data is serialized.
            base.GetObjectData(info, context);
        }
    }
}
