/*
 * A serializable exception type for mask errors. It offers the standard constructor set, including
 * the serialization constructor.
 */
using System;

namespace SYTANIA.NEO.CL.Morpheus.SequenceNumbers.Exceptions
{
    [Serializable]
    public class MaskException : Exception
    {
        public MaskException()
        {
            
        }
        public MaskException(string message) : base(message)
        {
        }

        public MaskException(string message, Exception inner) : base(message, inner)
        {
        }

        protected MaskException(System.Runtime.Serialization.SerializationInfo info, System.Runtime.Serialization.StreamingContext context) :
            base(info, context)
        {
        }
    }
}
