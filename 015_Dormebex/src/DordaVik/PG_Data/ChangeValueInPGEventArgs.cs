/*
 * Carries one property change from the grid to event handlers: the property name, the new value
 * split by runtime type into typed fields, a mouse-move flag and a result code that handlers may
 * set.
 */
using System;
using Dormebex.Delegates;

namespace Dormebex.DordaVik.PG_Data
{
  public class ChangeValueInPGEventArgs : EventArgs
  {
		private string		m_PropertyName;
		private bool		m_bMouseMoveProcess;
		private int			m_nReturnValue;

		private bool		m_bValue;	
		private int			m_iValue;	
		private double		m_dValue;	
		private string		m_sValue;	


		public string PropertyName
		{
			get
			{
				return m_PropertyName;
			}
		}

		public bool MouseMoveProcess
		{
			get
			{
				return m_bMouseMoveProcess;
			}
			set
			{
				m_bMouseMoveProcess = value;
			}
		}

		public int ReturnValue
		{
			get
			{
				return m_nReturnValue;
			}
			set
			{
				m_nReturnValue = value;
			}
		}

		public bool bValue
		{
			get
			{
				return m_bValue;
			}
		}

		public int iValue
		{
			get
			{
				return m_iValue;
			}
		}

		public double dValue
		{
			get
			{
				return m_dValue;
			}
		}

		public string sValue
		{
			get
			{
				return m_sValue;
			}
		}



		public ChangeValueInPGEventArgs() : this("", null)
		{
		}

		/// <summary>
		/// Only bool, int, double and string are recognised; any other type, or null, leaves every
		/// value field at its default, with sValue null. Numbers are also stored as text in the
		/// current culture, so 1.5 may become "1,5".
		/// </summary>
		public ChangeValueInPGEventArgs(string propertyName, object value)
		{
			this.m_PropertyName = propertyName;
			this.m_nReturnValue = 0;
			this.m_bMouseMoveProcess = false;
			
			if (value is bool)
			{
				m_bValue = Convert.ToBoolean(value);
				m_sValue = Convert.ToString(value);
			}
			else if (value is int)
			{
				m_iValue = Convert.ToInt32(value);
				m_sValue = Convert.ToString(value);
			}
			else if (value is double)
			{
				m_dValue = Convert.ToDouble(value);
				m_sValue = Convert.ToString(value);
			}
			else if (value is string)
			{
				m_sValue = Convert.ToString(value);
			}
		}

	}
}
