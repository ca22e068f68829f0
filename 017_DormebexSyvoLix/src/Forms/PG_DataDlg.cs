using System;
using System.Drawing;
using System.Windows.Forms;

using Dormebex.SyvoLix.StringTables;

namespace Dormebex.SyvoLix.Forms
{
	/// <summary>
	/// A small modal dialog: a property grid on one data object with OK and Cancel. Base of the
	/// global set and replace dialogs and of the height reference dialog.
	/// </summary>
	public class PG_DataDlg : Form
	{
		protected Dormebex.UserControl.NemPropertyPage.NemPG_PropertyGrid propertyGrid;
		protected Button btnOK;
		protected Button btnCancel;
		private Panel panelButtons;

		public PG_DataDlg()
		{
			InitializeComponent();
			btnOK.Text = ValHlpStringTable.ValStrTable.GetString("IDS_OK");
			btnCancel.Text = ValHlpStringTable.ValStrTable.GetString("IDS_CANCEL");
		}

		private void InitializeComponent()
		{
			this.propertyGrid = new Dormebex.UserControl.NemPropertyPage.NemPG_PropertyGrid();
			this.btnOK = new Button();
			this.btnCancel = new Button();
			this.panelButtons = new Panel();
			this.panelButtons.SuspendLayout();
			this.SuspendLayout();
			// propertyGrid
			this.propertyGrid.Dock = DockStyle.Fill;
			this.propertyGrid.ToolbarVisible = false;
			this.propertyGrid.PropertySort = PropertySort.Categorized;
			this.propertyGrid.Name = "propertyGrid";
			// panelButtons
			this.panelButtons.Dock = DockStyle.Bottom;
			this.panelButtons.Size = new Size(312, 36);
			this.panelButtons.Controls.Add(this.btnOK);
			this.panelButtons.Controls.Add(this.btnCancel);
			// btnOK
			this.btnOK.Anchor = AnchorStyles.Top | AnchorStyles.Right;
			this.btnOK.Location = new Point(150, 6);
			this.btnOK.Size = new Size(75, 23);
			this.btnOK.Name = "btnOK";
			this.btnOK.DialogResult = DialogResult.OK;
			// btnCancel
			this.btnCancel.Anchor = AnchorStyles.Top | AnchorStyles.Right;
			this.btnCancel.Location = new Point(231, 6);
			this.btnCancel.Size = new Size(75, 23);
			this.btnCancel.Name = "btnCancel";
			this.btnCancel.DialogResult = DialogResult.Cancel;
			// PG_DataDlg
			this.AcceptButton = this.btnOK;
			this.CancelButton = this.btnCancel;
			this.ClientSize = new Size(312, 300);
			this.Controls.Add(this.propertyGrid);
			this.Controls.Add(this.panelButtons);
			this.FormBorderStyle = FormBorderStyle.SizableToolWindow;
			this.ShowInTaskbar = false;
			this.StartPosition = FormStartPosition.CenterParent;
			this.panelButtons.ResumeLayout(false);
			this.ResumeLayout(false);
		}
	}

	/// <summary>
	/// Global set: one cover, diameter, bar count and leg length for the whole component. Values
	/// the component cannot take (EB) are read-only.
	/// </summary>
	public class GlobalSetzenDlg : PG_DataDlg
	{
		private Dormebex.SyvoLix.PG_Data.PG_GlobalSetzen_Data m_Data;

		public GlobalSetzenDlg(EB kannSetzen)
		{
			m_Data = new Dormebex.SyvoLix.PG_Data.PG_GlobalSetzen_Data(kannSetzen);
			Text = ValHlpStringTable.ValStrTable.GetString("IDS_GLOBAL_SETZEN");
			propertyGrid.SelectedObject = m_Data;
		}

		public Dormebex.SyvoLix.PG_Data.PG_GlobalSetzen_Data Data
		{
			get { return m_Data; }
		}
	}

	/// <summary>
	/// Global replace: each value as old and new.
	/// </summary>
	public class GlobalErsetzenDlg : PG_DataDlg
	{
		private Dormebex.SyvoLix.PG_Data.PG_GlobalErsetzen_Data m_Data;

		public GlobalErsetzenDlg(EB kannErsetzen)
		{
			m_Data = new Dormebex.SyvoLix.PG_Data.PG_GlobalErsetzen_Data(kannErsetzen);
			Text = ValHlpStringTable.ValStrTable.GetString("IDS_GLOBAL_ERSETZEN");
			propertyGrid.SelectedObject = m_Data;
		}

		public Dormebex.SyvoLix.PG_Data.PG_GlobalErsetzen_Data Data
		{
			get { return m_Data; }
		}
	}

	/// <summary>
	/// Height reference of a component; edits a copy, which hoehenbezug_data holds after OK.
	/// </summary>
	public class Hoehenbezug_UC : PG_DataDlg
	{
		public Dormebex.SyvoLix.PG_Data.Hoehenbezug_Data hoehenbezug_data;

		public Hoehenbezug_UC(Dormebex.SyvoLix.PG_Data.Hoehenbezug_Data pg_data)
		{
			hoehenbezug_data = new Dormebex.SyvoLix.PG_Data.Hoehenbezug_Data(pg_data);
			Text = ValHlpStringTable.ValStrTable.GetString("IDS_HB");
			propertyGrid.SelectedObject = hoehenbezug_data;
		}
	}
}
