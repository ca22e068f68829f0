/*
 * A text box that keeps a copy of its last committed text. Escape puts that text back, and Return
 * or Escape moves focus on to the next control. Entering the box selects all its text, and the
 * first mouse click after entry selects it again. Validation fails and reselects the text whenever
 * the virtual ValidInput says no; once validation passes, the shown text becomes the new committed
 * copy.
 */
using System;
using System.ComponentModel;
using System.Runtime.InteropServices;
using System.Windows.Forms;

namespace DorteTo
{
	public class CMNemEditBox : TextBox
	{
		private Container components;

		private string m_String;

		private bool m_bSelect;

		public CMNemEditBox()
		{
			bool constructed = false;
			try
			{
				m_bSelect = false;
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

		/// <summary>
		/// Does nothing until a string has been stored by SetText(string) or by a passed
		/// validation, so Escape leaves the text alone before then.
		/// </summary>
		protected virtual void SetText()
		{
			if (m_String != null)
			{
				this.Clear();
				this.AppendText(m_String);
			}
		}

		public void SetText(string sText)
		{
			m_String = string.Copy(sText);
			SetText();
		}

		private void DisposeComponents()
		{
			components?.Dispose();
		}

		[return: MarshalAs(UnmanagedType.U1)]
		protected override bool ProcessCmdKey(ref Message m, Keys k)
		{
			// 256 is the Windows key-down message; returning true marks Return and Escape as
			// handled, so the base never processes them.
			if (m.Msg == 256 && (k == Keys.Return || k == Keys.Escape))
			{
				if (k == Keys.Escape)
				{
					SetText();
				}
				Form form = base.FindForm();
				if (form != null)
				{
					form.SelectNextControl(form, true, true, true, true);
				}
				return true;
			}
			return base.ProcessCmdKey(ref m, k);
		}

		protected override void OnValidating(CancelEventArgs e)
		{
			if (!ValidInput())
			{
				e.Cancel = true;
				this.SelectAll();
			}
			base.OnValidating(e);
		}

		protected override void OnValidated(EventArgs e)
		{
			m_String = string.Copy(((TextBox)this).Text);
			base.OnValidated(e);
		}

		protected override void OnEnter(EventArgs e)
		{
			base.OnEnter(e);
			this.SelectAll();
			m_bSelect = true;
		}

		protected override void OnMouseDown(MouseEventArgs Mouse)
		{
			base.OnMouseDown(Mouse);
			// A click would move the caret and drop the selection made in OnEnter, so the first
			// click after entry selects all the text again.
			if (m_bSelect)
			{
				this.SelectAll();
				m_bSelect = false;
			}
		}

		[return: MarshalAs(UnmanagedType.U1)]
		protected virtual bool ValidInput()
		{
			return true;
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
