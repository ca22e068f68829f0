/*
 * An edit box that holds either a number or its own copy of a string, and IsText tells which was
 * set last. SetValue clears the string copy, while SetText(string) stores it and also hands the
 * text to the base for display. SetText(double) stores the number and then calls the base's
 * SetText(), which shows the text the base last stored rather than the number.
 */
using System.ComponentModel;
using System.Runtime.InteropServices;

namespace DorteTo
{
	public class CMNemValueEditBox : CMNemEditBox
	{
		private bool preventNegativeValues;

		private Container components;

		private double dValue;

		private string m_String;

		public CMNemValueEditBox()
		{
			bool constructed = false;
			try
			{
				PreventNegativeValues = false;
				constructed = true;
			}
			finally
			{
				if (!constructed)
				{
					base.Dispose(true);
				}
			}
		}

		public void SetValue(double dVal)
		{
			if (m_String != null)
			{
				m_String = null;
			}
			dValue = dVal;
		}

		public double GetValue()
		{
			return dValue;
		}

		public virtual void SetText(double dVal)
		{
			SetValue(dVal);
			SetText();
		}

		/// <summary>
		/// Stores text in this class's field and passes it to the base so that it is
		/// displayed.
		/// </summary>
		public new void SetText(string sText)
		{
			m_String = string.Copy(sText);
			base.SetText(sText);
		}

		[return: MarshalAs(UnmanagedType.U1)]
		public bool IsText()
		{
			// True only when SetText(string) ran after the last SetValue or SetText(double).
			return m_String != (string)null;
		}

		public bool PreventNegativeValues
		{
			[return: MarshalAs(UnmanagedType.U1)]
			get
			{
				return preventNegativeValues;
			}
			[param: MarshalAs(UnmanagedType.U1)]
			set
			{
				preventNegativeValues = value;
			}
		}

		private void DisposeComponents()
		{
			components?.Dispose();
		}

		private void InitializeComponent()
		{
		}

		protected override void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
		{
			if (disposing)
			{
				try
				{
					DisposeComponents();
				}
				finally
				{
					base.Dispose(true);
				}
			}
			else
			{
				base.Dispose(false);
			}
		}
	}
}
