/*
 * Exception for operations that need a connected device; it only passes a message and an optional
 * inner exception to the base.
 */
using System;

namespace GALRILOR.Common
{
	public sealed class DeviceNotConnectedException : Exception
	{
		public DeviceNotConnectedException(string message, Exception innerException) : base(message, innerException)
		{
		}

		public DeviceNotConnectedException(string message) : base(message)
		{
		}

		public DeviceNotConnectedException()
		{
		}
	}
}
