/*
 * Holds the outcome of one validation check: a failure flag and a message that a validator fills
 * in. FromFailureException turns that message into a plain Exception, putting PREFIX in front of
 * it.
 */
using System;

namespace Dormebex.PropertyGrid.Commands
{
	/// <summary>
	/// Summary description for FailureArgs.
	/// </summary>
	public class FailureArgs
	{
		public const string PREFIX = "###";
		
		private bool m_bFailure = false;
		private string m_Message = string.Empty;

		public bool Failure
		{
			set 
			{
				m_bFailure = value;
			}
			get 
			{
				return m_bFailure;
			}
		}

		public string Message
		{
			set 
			{
				m_Message = value;
			}
			get 
			{
				return m_Message;
			}
		}


		/// <summary>
		/// The message text becomes PREFIX followed by the stored message; for example "out of
		/// range" becomes "###out of range".
		/// </summary>
		public Exception FromFailureException()
		{
			string msg = PREFIX + m_Message;
			return new Exception(msg);
		}

	}
}
