/*
 * A property-grid palette for modification settings: overridden setters supply the configuration
 * file, paths, registry key and string table, and SetActualSelectedItemToUC builds the dialog data
 * from the selected list item. Two extra toolbar buttons open global set and global replace
 * dialogs. On OK, the descriptor resolved from the selected tree item (or its selected tab) takes
 * the dialog data, and the palette refreshes. Write_LastState and Read_LastState save and restore
 * the first General and first Rotation entry of the data object to per-object last-state files,
 * rebinding delegates after each restored entry.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.IO;
using System.Windows.Forms;
using System.Xml.Serialization;

namespace Dormebex.QualeTraDlg
{
	public class NP_RVerlegungUC : Dormebex.DordaVik.UserControls.Palette_UserControl
	{
		private System.Windows.Forms.ToolBarButton button_GlobalSetzen;
		private System.Windows.Forms.ToolBarButton button_GlobalErsetzen;
		private System.ComponentModel.IContainer components = null;

		public NP_RVerlegungUC()
		{
			InitializeComponent();
			// Runs after InitializeComponent and creates the two button fields that
			// tbFunctions_ButtonClick compares against; without it those fields stay null and
			// every click goes to the base handler.
			InitializeNewToolBarButtons();
		}

		#region overridden overrider methoden

		protected override string SetConfigurationXMLFile()
		{
			return "VerlegungModi_Svg_Config.xml";
		}

		protected override string SetConfigurationPath()
		{
			return "NVerlegungModi";
		}

		protected override string SetIniFilesPath()
		{
			return "NVerlegungModi";
		}

		protected override string SetRegistryKey()
		{
			return "NPVerlegungModi";
		}

		protected override System.Reflection.Assembly SetAssemblyWithStringTable()
		{
			return System.Reflection.Assembly.GetExecutingAssembly();
		}

		protected override string SetStringTableName()
		{
			return "NP_RVerlegung_StringTable";
		}

		//Ändern der Datenklasse im UserControl
		public override void SetActualSelectedItemToUC()
		{
			// The data object is replaced before the graphics are initialised; the list item
			// decides which page is shown ("rotation" shows Rotation, anything else shows
			// General).
			DataClass = new Dormebex.QualeTraDlg.RVerlegung_Modif.RVerl_Modif_Dlg_Data(m_selectedListItem);
			this.DLG_Ctrl.GrafikInitialisation(this.ConfigurationXMLFile, this.ConfigurationPath, this.StringTable);
			this.DLG_Ctrl.InitPictureInActiveGraphic_All();
		}

		/// <summary>
		/// Left empty; in this control delegates are bound only in Read_LastState, through
		/// DataClass.InitDataClassDelegats.
		/// </summary>
		protected override void InitializeDataClassDelegates()
		{
		}
		#endregion

		//Methode erzeugt neue Buttons für die Toolbar  und fügt sie hinzu
		private void InitializeNewToolBarButtons()
		{
			this.SuspendLayout();
			this.button_GlobalSetzen = new ToolBarButton();
			this.button_GlobalSetzen.ToolTipText = "Globales Setzen";

			this.button_GlobalErsetzen = new ToolBarButton();
			this.button_GlobalErsetzen.ToolTipText = "Globales Ersetzen";

			// Both buttons get the same bitmap resource and are passed indices 0 and 1.
			this.AddToolBarButton(0, this.button_GlobalSetzen, Dormebex.Interfaces.GrResourcesType.ID_BMP_GLOBAL_MOD);
			this.AddToolBarButton(1, this.button_GlobalErsetzen, Dormebex.Interfaces.GrResourcesType.ID_BMP_GLOBAL_MOD);
			this.ResumeLayout();
		}

		#region eigener methoden

		private void RunGlobalSetzenDlg()
		{
			// With no resolvable descriptor the value becomes 0, and 0 means no dialog is opened
			// at all.
			Dormebex.SyvoLix.EB kannSetzenErsetzen = this.RelevantDataBaseClass == null ? 0 : this.RelevantDataBaseClass.KannSetzenErsetzen;

			if(kannSetzenErsetzen != 0)
			{
				Dormebex.SyvoLix.Forms.GlobalSetzenDlg dlg = 
					new Dormebex.SyvoLix.Forms.GlobalSetzenDlg(kannSetzenErsetzen);
				dlg.ShowDialog();
				// Only OK applies the data; any other result, such as Cancel, leaves the
				// descriptor unchanged.
				if(dlg.DialogResult.Equals(System.Windows.Forms.DialogResult.OK))
				{
					// The property is evaluated again here, so it resolves from the tree and tab
					// selection current at this point.
					this.RelevantDataBaseClass.SetDataByGlobalData(dlg.Data);
					// The refresh is passed the currently selected tab index.
					Palette_Ctrl.RefreshTreeAndTabPages(Palette_Ctrl.SelectedTabItemIndex);
				}
			}
		}

		private void RunGlobalErsetzenDlg()
		{
			// Same gate as RunGlobalSetzenDlg; only the dialog type and the apply call
			// (ReplaceDataByGlobalData) differ.
			Dormebex.SyvoLix.EB kannSetzenErsetzen = this.RelevantDataBaseClass == null ? 0 : this.RelevantDataBaseClass.KannSetzenErsetzen;

			if(kannSetzenErsetzen != 0)
			{
				Dormebex.SyvoLix.Forms.GlobalErsetzenDlg dlg =
					new Dormebex.SyvoLix.Forms.GlobalErsetzenDlg(kannSetzenErsetzen);

				dlg.ShowDialog();
				if(dlg.DialogResult.Equals(System.Windows.Forms.DialogResult.OK))
				{
					this.RelevantDataBaseClass.ReplaceDataByGlobalData(dlg.Data);
					Palette_Ctrl.RefreshTreeAndTabPages(Palette_Ctrl.SelectedTabItemIndex);
				}
			}
		}
		#endregion

		#region private properties 
		/// <summary>
		/// Resolves the descriptor behind the selected tree item; for a tab page collection it goes
		/// one level deeper, to the selected tab. The result is null when the object is not this
		/// descriptor type (this palette's pages are plain PG_BaseClass), which reports nothing to set or replace.
		/// </summary>
		private Dormebex.SyvoLix.Descriptor.BewBauteilDynamicTypeDescriptor RelevantDataBaseClass
		{
			get
			{
				try
				{
					// The selected tree item is the key into dataobjects; if the entry is not a
					// DataBaseClass, localDataBaseClass is null and the next line throws.
					Dormebex.DordaVik.PG_Data.DataBaseClass localDataBaseClass = Palette_Ctrl.DataClass.dataobjects[Palette_Ctrl.SelectedItemTreeCtrl] as Dormebex.DordaVik.PG_Data.DataBaseClass;
			
					if(localDataBaseClass.DataBaseClass_Type == Dormebex.DordaVik.PG_Data.DataType.PROPERTYTABPAGECOLLECTION)
					{
						try
						{
							return (((localDataBaseClass.DataBaseClass_Datobject as Dormebex.DordaVik.PG_Data.PropertyTabPagesBaseClass).dataobjects[Palette_Ctrl.SelectedTabItemIndex] as Dormebex.DordaVik.PG_Data.DataBaseClass).DataBaseClass_Datobject as Dormebex.SyvoLix.Descriptor.BewBauteilDynamicTypeDescriptor);
						}
						catch(Exception)
						{
							// Rethrows unchanged, so an invalid tab index surfaces to the caller;
							// the Run dialog methods do not catch it.
							throw;
						}
					}
					else
					{
						return localDataBaseClass.DataBaseClass_Datobject as Dormebex.SyvoLix.Descriptor.BewBauteilDynamicTypeDescriptor;
					}
				}
				catch(Exception)
				{
					throw;
				}
			}
		}
		
		#endregion

		private void NP_RVerlegungUC_Load(object sender, System.EventArgs e)
		{
		
		}

		//OnClick-Ereignismethode für die Toolbar
		//Hier wird von dem Objekt "Sender" das passende Button- oder Toolbar-Objekt genommen
		//und die entsprechende Behandlungsroutine mit dem ToolBarButtonClickEventArgs-Objekt aufgerufen 
		//(falls notwendig)
		protected override void tbFunctions_ButtonClick(object sender, System.Windows.Forms.ToolBarButtonClickEventArgs e)
		{
			// Own buttons are handled and return early; every other button goes to the base
			// handler.
			if(e.Button == this.button_GlobalSetzen)
			{
				RunGlobalSetzenDlg();
				return;
			}
			if(e.Button == this.button_GlobalErsetzen)
			{
				RunGlobalErsetzenDlg();
				return;
			}
			base.tbFunctions_ButtonClick(sender, e);
		}

		public override void Write_LastState()
		{
			// Only index 0 of each array is written, to a file named by GetLastStateFileName for
			// that entry; an empty array writes nothing.
			if(DataClass != null)
			{	
				if(((Dormebex.QualeTraDlg.RVerlegung_Modif.RVerl_Modif_Dlg_Data)DataClass).Data_ModifGeneral.Length>0)
					Dormebex.DordaVik.UserControls.Favorit_ReadWrite.FavoritFileWrite(((Dormebex.QualeTraDlg.RVerlegung_Modif.RVerl_Modif_Dlg_Data)DataClass).Data_ModifGeneral[0],this.GetLastStateFileName(((Dormebex.QualeTraDlg.RVerlegung_Modif.RVerl_Modif_Dlg_Data)DataClass).Data_ModifGeneral[0]));
				if(((Dormebex.QualeTraDlg.RVerlegung_Modif.RVerl_Modif_Dlg_Data)DataClass).Data_ModifRotation.Length>0)
					Dormebex.DordaVik.UserControls.Favorit_ReadWrite.FavoritFileWrite(((Dormebex.QualeTraDlg.RVerlegung_Modif.RVerl_Modif_Dlg_Data)DataClass).Data_ModifRotation[0],this.GetLastStateFileName(((Dormebex.QualeTraDlg.RVerlegung_Modif.RVerl_Modif_Dlg_Data)DataClass).Data_ModifRotation[0]));
			}
		}

		/// <summary>
		/// Returns false as soon as an expected file is missing; General is checked first, so a
		/// missing General file also skips Rotation. It returns true when DataClass is null or both
		/// arrays are empty.
		/// </summary>
		public override bool Read_LastState()
		{
			if(DataClass != null)
			{
				string FilePath=string.Empty;

				if(((Dormebex.QualeTraDlg.RVerlegung_Modif.RVerl_Modif_Dlg_Data)DataClass).Data_ModifGeneral.Length>0)
				{
					FilePath = this.GetLastStateFileName(((Dormebex.QualeTraDlg.RVerlegung_Modif.RVerl_Modif_Dlg_Data)DataClass).Data_ModifGeneral[0]);
					if(File.Exists(FilePath))
					{
						Dormebex.DordaVik.PG_Data.PG_BaseClass temp=((Dormebex.QualeTraDlg.RVerlegung_Modif.RVerl_Modif_Dlg_Data)DataClass).Data_ModifGeneral[0];
						// FavoritFileRead takes the entry by ref and may hand back a different
						// object, so the result is cast and stored back into slot 0.
						Dormebex.DordaVik.UserControls.Favorit_ReadWrite.FavoritFileRead(ref temp,FilePath);
						((Dormebex.QualeTraDlg.RVerlegung_Modif.RVerl_Modif_Dlg_Data)DataClass).Data_ModifGeneral[0]=(Dormebex.QualeTraDlg.RVerlegung_Modif.RVerlModif_General)temp;
						// Rebinds the BuegelDurchm handlers so the entry now in slot 0 is wired to
						// the parameter object's GetDurchmesser.
						DataClass.InitDataClassDelegats();
					}
					else
						return false;
				}
				if(((Dormebex.QualeTraDlg.RVerlegung_Modif.RVerl_Modif_Dlg_Data)DataClass).Data_ModifRotation.Length>0)
				{
					FilePath = this.GetLastStateFileName(((Dormebex.QualeTraDlg.RVerlegung_Modif.RVerl_Modif_Dlg_Data)DataClass).Data_ModifRotation[0]);
					if(File.Exists(FilePath))
					{
						Dormebex.DordaVik.PG_Data.PG_BaseClass temp=((Dormebex.QualeTraDlg.RVerlegung_Modif.RVerl_Modif_Dlg_Data)DataClass).Data_ModifRotation[0];
						Dormebex.DordaVik.UserControls.Favorit_ReadWrite.FavoritFileRead(ref temp,FilePath);
						((Dormebex.QualeTraDlg.RVerlegung_Modif.RVerl_Modif_Dlg_Data)DataClass).Data_ModifRotation[0]=(Dormebex.QualeTraDlg.RVerlegung_Modif.RVerlModif_Rotation)temp;
						DataClass.InitDataClassDelegats();
					}
					else
						return false;
				}

			}
			return true;
		}

		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				if(components != null)
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}

		/// <summary>
		/// Sets only scaling, the name and the (empty) Load handler; the toolbar buttons are added
		/// afterwards in InitializeNewToolBarButtons.
		/// </summary>
		private void InitializeComponent()
		{
			this.SuspendLayout();
			// 
			// NP_RVerlegungUC
			// 
			this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.Name = "NP_RVerlegungUC";
			this.Load += new System.EventHandler(this.NP_RVerlegungUC_Load);
			this.ResumeLayout(false);

		}
	}
}
