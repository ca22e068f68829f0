using System;
using System.Collections;
using System.ComponentModel;
using System.Windows.Forms;
using System.Windows.Forms.Design;
using Dormebex.UserControl.ElsatraPropertyPage.ElsatraPG_ErrorStr;
using Dormebex.PropertyGrid.Commands;

namespace Dormebex.UserControl.NemPropertyPage
{
	/// <summary>
	/// Service provider that NemPG_PropertyGrid puts into its internal grid view. Requests go to
	/// the grid (GetServiceInternal); as IUIService it shows the grid's error messages, a
	/// validation failure (FailureArgs.PREFIX) without that prefix.
	/// </summary>
	public class NemPropertyGridServiceProxy : IServiceProvider, IUIService
	{
		private NemPG_PropertyGrid m_Grid;
		private IDictionary m_Styles = new Hashtable();

		public NemPropertyGridServiceProxy(NemPG_PropertyGrid grid)
		{
			m_Grid = grid;
		}

		public object GetService(Type serviceType)
		{
			return m_Grid.GetServiceInternal(serviceType);
		}

		#region IUIService

		public IDictionary Styles
		{
			get { return m_Styles; }
		}

		public bool CanShowComponentEditor(object component)
		{
			return false;
		}

		public IWin32Window GetDialogOwnerWindow()
		{
			return m_Grid;
		}

		public void SetUIDirty()
		{
		}

		public bool ShowComponentEditor(object component, IWin32Window parent)
		{
			return false;
		}

		public DialogResult ShowDialog(Form form)
		{
			return form.ShowDialog(m_Grid);
		}

		public void ShowError(string message)
		{
			if (message != null && message.StartsWith(FailureArgs.PREFIX))
				message = message.Substring(FailureArgs.PREFIX.Length);
			MessageBox.Show(m_Grid, message, ErrorString.GetString("Error.Caption"), MessageBoxButtons.OK, MessageBoxIcon.Error);
		}

		public void ShowError(Exception ex)
		{
			ShowError(ex.Message);
		}

		public void ShowError(Exception ex, string message)
		{
			ShowError(ex != null && ex.Message.StartsWith(FailureArgs.PREFIX) ? ex.Message : message);
		}

		public void ShowMessage(string message)
		{
			MessageBox.Show(m_Grid, message);
		}

		public void ShowMessage(string message, string caption)
		{
			MessageBox.Show(m_Grid, message, caption);
		}

		public DialogResult ShowMessage(string message, string caption, MessageBoxButtons buttons)
		{
			return MessageBox.Show(m_Grid, message, caption, buttons);
		}

		public bool ShowToolWindow(Guid toolWindow)
		{
			return false;
		}

		#endregion
	}
}
