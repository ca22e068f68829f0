namespace DorteTo {
	using System.ComponentModel;
	using System.Windows.Forms;

	public class RoofTerrainMoveOptionsDlg : RoofTerrainOptionsDlg {
		private System.ComponentModel.Container components = null;

		public RoofTerrainMoveOptionsDlg() {
			//
			// Required for Windows Form Designer support
			//

			try {
				InitializeComponent();
			}
			catch {
				Dispose();
				throw;
			}
		}

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose(bool disposing) {
			if (disposing) {
				if (components != null) {
					components.Dispose();
				}
			}
			base.Dispose(disposing);
		}

		#region Windows Form Designer generated code
		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent() {
			this.SuspendLayout();
			// 
			// RoofTerrainMoveOptionsDlg
			// 
			this.Name = "RoofTerrainMoveOptionsDlg";
			this.Text = "RoofTerrainMoveOptionsDlg";
			this.ResumeLayout(false);

		}
		#endregion
	}
}
