/*
 * An ApplicationException carrying only a message, plus a protected constructor that rebuilds it
 * from serialized data.
 */
using System;
using System.Runtime.Serialization;

namespace SYTANIA.NEO.CL.Morpheus.Integration.DataServiceIntegrations.Exceptions;

[Serializable()]
public class DataServiceConfigException : System.ApplicationException
{
	public DataServiceConfigException(string message) : base(message) { }

	protected DataServiceConfigException(SerializationInfo info, StreamingContext context) : base(info, context) { }
}
