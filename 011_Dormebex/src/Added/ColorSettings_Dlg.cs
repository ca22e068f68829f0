using System.Reflection;
using System.Windows.Forms;
using Dormebex.Resource;
using Dormebex.UserControl.NemPropertyPage;

namespace Dormebex.NemAll_FemPlatte
{
	/// <summary>
	/// The colours of the FEM elements and the labels in a property grid. Data holds them; the view
	/// that opens the dialog reads them in (GetColorSettings) and takes them over on OK
	/// (SetColorSettings).
	/// </summary>
	public class ColorSettings_Dlg : System.Windows.Forms.Form
	{
		private readonly ColorSettings m_data = new ColorSettings();

		public ColorSettings_Dlg()
		{
			NemStringTable buttons = new NemStringTable(Assembly.GetExecutingAssembly(), "NemAll_FemPlatte_Lastfall_Dialog");
			Text = new NemStringTable(Assembly.GetExecutingAssembly(), "FemPlatte_CommonData").GetString("ColorSettings_Title");
			ClientSize = new System.Drawing.Size(320, 460);
			StartPosition = FormStartPosition.CenterParent;

			Button ok = new Button { Text = buttons.GetString("OK_Button"), DialogResult = DialogResult.OK, Dock = DockStyle.Right };
			Button cancel = new Button { Text = buttons.GetString("Cancel_Button"), DialogResult = DialogResult.Cancel, Dock = DockStyle.Right };
			Panel bottom = new Panel { Dock = DockStyle.Bottom, Height = 28 };
			bottom.Controls.Add(ok);
			bottom.Controls.Add(cancel);
			NemPG_PropertyGrid grid = new NemPG_PropertyGrid { Dock = DockStyle.Fill, SelectedObject = m_data };
			Controls.Add(grid);
			Controls.Add(bottom);
			AcceptButton = ok;
			CancelButton = cancel;
		}

		public ColorSettings Data
		{
			get { return m_data; }
		}
	}
}
