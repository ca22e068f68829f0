/*
 * A numeric up-down that moves focus on to the next control on Return or Escape and restores the
 * committed value on Escape. It selects all its text on entry and again on the first mouse click
 * after entry, and it refuses to validate while its text is empty. Each up or down step raises
 * Validated at once, so listeners learn of button changes without waiting for focus to leave.
 */
using System;
using System.ComponentModel;
using System.Runtime.InteropServices;
using System.Windows.Forms;

namespace DorteTo
{
	public class CMNemNumericUpDown : NumericUpDown
	{
		private Container components;

		private bool m_bSelect;

		public CMNemNumericUpDown()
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

		public override void UpButton()
		{
			// Clearing m_bSelect stops a later mouse down from selecting all the text again after
			// a step.
			m_bSelect = false;
			base.UpButton();
			EventArgs e = new EventArgs();
			this.OnValidated(e);
		}

		public override void DownButton()
		{
			m_bSelect = false;
			base.DownButton();
			EventArgs e = new EventArgs();
			this.OnValidated(e);
		}

		private void DisposeComponents()
		{
			components?.Dispose();
		}

		[return: MarshalAs(UnmanagedType.U1)]
		protected override bool ProcessCmdKey(ref Message m, Keys k)
		{
			if (m.Msg == 256 && (k == Keys.Return || k == Keys.Escape))
			{
				if (k == Keys.Escape)
				{
					// Reading Value with UserEdit cleared gives the committed value without
					// parsing the typed text. The text is rebuilt from that value before the flag
					// is restored, so the typed text is not parsed and committed either.
					bool userEdit = base.UserEdit;
					base.UserEdit = false;
					decimal value = base.Value;
					this.UpdateEditText();
					base.UserEdit = userEdit;
					base.Value = value;
					// ChangingText is set before Text is written so the base treats that text
					// change as its own rather than as a user edit; typing 12.5 over a committed 3
					// thus shows 3 again.
					base.ChangingText = true;
					((NumericUpDown)this).Text = value.ToString();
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
			// An empty box has no number to commit, so validation is cancelled and focus stays
			// here.
			if (string.IsNullOrEmpty(((NumericUpDown)this).Text))
			{
				e.Cancel = true;
			}
			base.OnValidating(e);
		}

		protected override void OnEnter(EventArgs e)
		{
			base.OnEnter(e);
			this.Select(0, ((NumericUpDown)this).Text.Length);
			m_bSelect = true;
		}

		protected override void OnMouseDown(MouseEventArgs Mouse)
		{
			base.OnMouseDown(Mouse);
			if (m_bSelect)
			{
				this.Select(0, ((NumericUpDown)this).Text.Length);
				m_bSelect = false;
			}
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
