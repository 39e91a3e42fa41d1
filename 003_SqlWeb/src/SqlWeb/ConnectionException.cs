using System;

namespace SqlWeb
{
	/// <summary>
	/// Exception raised when communication with the server fails.
	/// </summary>
	public class ConnectionException : Exception
	{
		/// <summary>
		/// Holds the error code; HTTP status values are cast into it directly.
		/// </summary>
		private ConnectErrorEnum m_eError;
		public ConnectErrorEnum Error { get { return m_eError; } }

		public ConnectionException(ConnectErrorEnum eError, string sMessage) : base(sMessage)
		{
			m_eError = eError;
		}

		public ConnectionException(ConnectErrorEnum eError, string sMessage, Exception inner) : base(sMessage, inner)
		{
			m_eError = eError;
		}
	}
}
