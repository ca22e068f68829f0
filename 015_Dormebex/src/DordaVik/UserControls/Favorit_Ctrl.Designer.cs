#region Using Directives

using System;
using System.Collections;
using System.Drawing;
using System.Windows.Forms;
using System.Resources;

using Dormebex.Delegates;
using Dormebex.Interfaces;

#endregion

namespace Dormebex.DordaVik.UserControls {
	public class Favorit_Ctrl : System.Windows.Forms.UserControl {
		public delegate void FavoritFileLoadDelegate(string filename);
		public delegate void FavoritFileSaveDelegate(string filename);

		private System.Windows.Forms.Button btnReadFavorit;
		private System.Windows.Forms.Button btnStoreFavorit;
		private System.Windows.Forms.ComboBox cmbFavoritFileName;
		private System.ComponentModel.IContainer components;
		private System.Windows.Forms.ToolTip toolTip1;
		private FavoritFileSaveDelegate favoritFileSave;
		public event FavoritFileSaveDelegate FavoritFileSave
		{
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)] 
			add { favoritFileSave += value; }
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)] 
			remove { favoritFileSave -= value; }
		}
		
		private FavoritFileLoadDelegate favoritFileLoad;
		public event FavoritFileLoadDelegate FavoritFileLoad
		{
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)] 
			add { favoritFileLoad += value; }
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)] 
			remove { favoritFileLoad -= value; }
		}

		private ServiceOfDesignMode actualDesignMode;
		public event ServiceOfDesignMode ActualDesignMode
		{
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)] 
			add { actualDesignMode = (ServiceOfDesignMode)Delegate.Combine(actualDesignMode, value); }
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)] 
			remove { actualDesignMode = (ServiceOfDesignMode)Delegate.Remove(actualDesignMode, value); }
		}



		public string file_extension = String.Empty;
		public string actual_path = String.Empty;
		public ArrayList favorit_files;

#region Constructor, Destructor
		public Favorit_Ctrl() {
			favorit_files = new ArrayList();
			InitializeComponent();
			cmbFavoritFileName.Items.Clear();
		}

		public void SetFilter(string FavoritFileExtension) {
			if (FavoritFileExtension != String.Empty)	{
				file_extension = FavoritFileExtension;
				Favorit_ReadWrite.FavoritComboInit(ref actual_path, file_extension, ref cmbFavoritFileName, ref toolTip1, ref favorit_files);
			}
		}

		protected override void Dispose( bool disposing ) {
			if( disposing	&& components != null ) {
				components.Dispose();
			}
			base.Dispose( disposing );
		}


#endregion Constructor, Destructor

#region Vom Designer generierter Code

		/// <summary> 
		/// Erforderliche Methode für die Designerunterstützung. 
		/// Der Inhalt der Methode darf nicht mit dem Code-Editor geändert werden.
		/// </summary>
		private void InitializeComponent() {
			this.components = new System.ComponentModel.Container();
			this.btnReadFavorit = new System.Windows.Forms.Button();
			this.btnStoreFavorit = new System.Windows.Forms.Button();
			this.cmbFavoritFileName = new System.Windows.Forms.ComboBox();
			this.toolTip1 = new System.Windows.Forms.ToolTip(this.components);
			this.SuspendLayout();
			// 
			// btnReadFavorit
			// 
			this.btnReadFavorit.Location = new System.Drawing.Point(3, 0);
			this.btnReadFavorit.Name = "btnReadFavorit";
			this.btnReadFavorit.Size = new System.Drawing.Size(24, 24);
			this.btnReadFavorit.TabIndex = 0;
			this.btnReadFavorit.Click += new System.EventHandler(this.btnReadFavorit_Click);
			// 
			// btnStoreFavorit
			// 
			this.btnStoreFavorit.Location = new System.Drawing.Point(32, 0);
			this.btnStoreFavorit.Name = "btnStoreFavorit";
			this.btnStoreFavorit.Size = new System.Drawing.Size(24, 24);
			this.btnStoreFavorit.TabIndex = 1;
			this.btnStoreFavorit.Click += new System.EventHandler(this.btnStoreFavorit_Click);
			// 
			// cmbFavoritFileName
			// 
			this.cmbFavoritFileName.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
			this.cmbFavoritFileName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.cmbFavoritFileName.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.cmbFavoritFileName.Location = new System.Drawing.Point(64, 2);
			this.cmbFavoritFileName.Name = "cmbFavoritFileName";
			this.cmbFavoritFileName.Size = new System.Drawing.Size(198, 21);
			this.cmbFavoritFileName.TabIndex = 2;
			this.cmbFavoritFileName.SelectedIndexChanged += new System.EventHandler(this.cmbFavoritFileName_SelectedIndexChanged);
			// 
			// Favorit_Ctrl
			// 
			this.Controls.Add(this.cmbFavoritFileName);
			this.Controls.Add(this.btnStoreFavorit);
			this.Controls.Add(this.btnReadFavorit);
			this.Name = "Favorit_Ctrl";
			this.Size = new System.Drawing.Size(264, 24);
			this.Load += new System.EventHandler(this.Favorit_Ctrl_Load);
			this.ResumeLayout(false);

		}
#endregion

		public void CloseFavoritCtrl() {
			Favorit_ReadWrite.CloseFavoritToRegister(ref actual_path, file_extension, ref cmbFavoritFileName, ref favorit_files);
		}

		private void btnReadFavorit_Click(object sender, System.EventArgs e) {
			string filename = Favorit_ReadWrite.OpenFavoritDlg(file_extension, ref actual_path);

			if (filename != String.Empty && favoritFileLoad != null) {
				favoritFileLoad(filename);
				Favorit_ReadWrite.AddFavoritFileToCombo(ref favorit_files, ref cmbFavoritFileName, ref toolTip1, filename, true);
			}
		}

		private void btnStoreFavorit_Click(object sender, System.EventArgs e) {
			string filename = Favorit_ReadWrite.StoreFavoritDlg(file_extension, ref actual_path);

			if (filename != String.Empty && favoritFileSave != null) {
				favoritFileSave(filename);
				Favorit_ReadWrite.AddFavoritFileToCombo(ref favorit_files, ref cmbFavoritFileName, ref toolTip1, filename, true);
			}
		}

		private void Favorit_Ctrl_Load(object sender, System.EventArgs e) {
			bool executeDesignMode = DesignMode;
			if (actualDesignMode != null) executeDesignMode = actualDesignMode();
			if (!executeDesignMode) {
				InitElsatraControl();
			}
			
			Favorit_ReadWrite.FavoritComboInit(ref actual_path, file_extension, ref cmbFavoritFileName, ref toolTip1, ref favorit_files);
		}

		private void InitElsatraControl() {
			IntPtr hBitmap = IntPtr.Zero;

			hBitmap = NemAll_GrResources.getGDIBitmap(GrResourcesType.ICO_OLDFAVORIT_OPEN, System.Drawing.SystemColors.Control);
			if (hBitmap != IntPtr.Zero) {
				btnReadFavorit.Image = System.Drawing.Image.FromHbitmap(hBitmap);
				gdi32.DeleteObject(hBitmap);
			}

			hBitmap = IntPtr.Zero;
			hBitmap = NemAll_GrResources.getGDIBitmap(GrResourcesType.ICO_OLDFAVORIT_STORE, System.Drawing.SystemColors.Control);
			if (hBitmap != IntPtr.Zero) {
				btnStoreFavorit.Image = System.Drawing.Image.FromHbitmap(hBitmap);
				gdi32.DeleteObject(hBitmap);
			}
		}

		private void cmbFavoritFileName_SelectedIndexChanged(object sender, System.EventArgs e) {
			if (favoritFileLoad != null && cmbFavoritFileName.SelectedIndex > -1) {
				favoritFileLoad((string) favorit_files[cmbFavoritFileName.SelectedIndex]);
			}
			if (cmbFavoritFileName.SelectedIndex > -1) {
				string str = (string)favorit_files[cmbFavoritFileName.SelectedIndex];
				toolTip1.SetToolTip(cmbFavoritFileName, str);
			}
		}
	}
}
