using System;
using System.Drawing;
using System.Reflection;
using System.Windows.Forms;

using Dormebex.Resource;
using Dormebex.UserControl.NemPropertyPage;

namespace Dormebex.FertigteileGUI.StatusLockHandlingGUI
{
	/// <summary>
	/// Status and locking dialog of precast units: the tree (StatusLockTree_Ctrl) picks the page,
	/// the grid shows its data (Aendern: pg_ChangeData, Darstellung: pg_DisplayData). The host's
	/// export fills pg_ChangeData before ShowDialog and reads it back after OK.
	/// </summary>
	public class StatusLockHandlingDlg : System.Windows.Forms.Form
	{
		/// <summary>String table of the dialog, its tree and its converters.</summary>
		public static NemStringTable STR_TABLE = new NemStringTable(Assembly.GetExecutingAssembly(), "StatusLockHandlingStringTable");

		/// <summary>The host's array of selected parts; IntPtr.Zero while none is handed in.</summary>
		public static IntPtr ptrArrayData = IntPtr.Zero;

		public PG_Change_Data pg_ChangeData;
		public PG_Display_Data pg_DisplayData;

		private StatusLockTree_Ctrl statusLockTreeCtrl;
		private NemPG_PropertyGrid propertyGrid;
		private Splitter splitter;
		private Panel panelButtons;
		private Button btnOK;
		private Button btnCancel;

		public StatusLockHandlingDlg()
		{
			pg_ChangeData = new PG_Change_Data();
			pg_DisplayData = new PG_Display_Data();

			InitializeComponent();
		}

		private void InitializeComponent()
		{
			statusLockTreeCtrl = new StatusLockTree_Ctrl();
			propertyGrid = new NemPG_PropertyGrid();
			splitter = new Splitter();
			panelButtons = new Panel();
			btnOK = new Button();
			btnCancel = new Button();
			SuspendLayout();

			statusLockTreeCtrl.Dock = DockStyle.Left;
			statusLockTreeCtrl.Width = 140;
			statusLockTreeCtrl.SelectedItemChange += new StatusLockTree_Ctrl.SelectedItemChangeDelegate(statusLockTreeCtrl_SelectedItemChange);

			splitter.Dock = DockStyle.Left;

			propertyGrid.Dock = DockStyle.Fill;
			propertyGrid.ToolbarVisible = false;

			btnOK.Text = STR_TABLE.GetString("IDS_OK");
			btnOK.Anchor = AnchorStyles.Top | AnchorStyles.Right;
			btnOK.SetBounds(250, 6, 80, 24);
			btnOK.Click += new EventHandler(btnOK_Click);
			btnCancel.Text = STR_TABLE.GetString("IDS_CANCEL");
			btnCancel.Anchor = AnchorStyles.Top | AnchorStyles.Right;
			btnCancel.SetBounds(336, 6, 80, 24);
			btnCancel.Click += new EventHandler(btnCancel_Click);
			panelButtons.Dock = DockStyle.Bottom;
			panelButtons.Size = new Size(424, 36);
			panelButtons.Controls.Add(btnOK);
			panelButtons.Controls.Add(btnCancel);

			AcceptButton = btnOK;
			CancelButton = btnCancel;
			ClientSize = new Size(424, 300);
			Controls.Add(propertyGrid);
			Controls.Add(splitter);
			Controls.Add(statusLockTreeCtrl);
			Controls.Add(panelButtons);
			FormBorderStyle = FormBorderStyle.SizableToolWindow;
			ShowInTaskbar = false;
			StartPosition = FormStartPosition.CenterParent;
			Text = STR_TABLE.GetString("IDS_TITLE");
			Load += new EventHandler(StatusLockHandlingDlg_Load);
			ResumeLayout(false);
		}

		private void StatusLockHandlingDlg_Load(object sender, EventArgs e)
		{
			// The first page (Aendern) is shown on opening.
			if (statusLockTreeCtrl.MyTreeView.Nodes.Count > 0)
				statusLockTreeCtrl.MyTreeView.SelectedNode = statusLockTreeCtrl.MyTreeView.Nodes[0];
		}

		private void statusLockTreeCtrl_SelectedItemChange(object sender, StatusLockHandling_TreeItems item)
		{
			switch (item)
			{
				case StatusLockHandling_TreeItems.Aendern:
					propertyGrid.NemPG_SelectedObject = pg_ChangeData;
					break;
				case StatusLockHandling_TreeItems.Darstellung:
					propertyGrid.NemPG_SelectedObject = pg_DisplayData;
					break;
				default:
					propertyGrid.NemPG_SelectedObject = null;
					break;
			}
		}

		private void btnOK_Click(object sender, EventArgs e)
		{
			propertyGrid.NemPG_SelectedObject = null;
			DialogResult = DialogResult.OK;
			Close();
		}

		private void btnCancel_Click(object sender, EventArgs e)
		{
			propertyGrid.NemPG_SelectedObject = null;
			DialogResult = DialogResult.Cancel;
			Close();
		}
	}
}
