#region Imports

using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using System.IO;
using Dormebex.DordaVik.UserControls;
using Dormebex.DordaVik.PG_Data;
using Dormebex.Masslinie.StringTables;
using Dormebex.Masslinie.PG_Data;
#endregion

namespace Dormebex.Masslinie
{
	/// <summary>
	/// Palette panel for the five dimension-line types; the overrides below supply the file,
	/// folder, registry and string-table names the base palette control uses.
	/// </summary>
	public class NPMasslinieUC : Dormebex.DordaVik.UserControls.Palette_UserControl
	{
		private System.ComponentModel.IContainer components	= null;

		#region Konstruktors, Dispose

		public NPMasslinieUC()
		{
			InitializeComponent();
			// The graphic area is hidden until a type is selected and its pictures are
			// initialised.
			Palette_Ctrl.GrafikVisible		= false;
		}

		/// <summary> 
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			if( disposing && components != null )
				components.Dispose();
			base.Dispose( disposing );
		}

		/// <summary>
		/// Set config xml file
		/// </summary>
		/// <returns>string with config file</returns>
		protected override string SetConfigurationXMLFile()
		{
			return "Masslinie_Config.xml";
		}

		/// <summary>
		/// Set configuration path
		/// </summary>
		/// <returns>string with configuration path</returns>
		protected override string SetConfigurationPath()
		{
			return "Npmasslinie";
		}

		/// <summary>
		/// Set ini files path
		/// </summary>
		/// <returns>string with ini files path</returns>
		protected override string SetIniFilesPath()
		{
			return "Npmasslinie";
		}

		/// <summary>
		/// Set registry key name
		/// </summary>
		/// <returns>registry key name</returns>
		protected override string SetRegistryKey()
		{
			return "NPMasslinie";
		}

		/// <summary>
		/// Set Assembly with string tabble
		/// </summary>
		/// <returns>Assembly with string table</returns>
		protected override System.Reflection.Assembly SetAssemblyWithStringTable()
		{
			return System.Reflection.Assembly.GetExecutingAssembly();
		}

		/// <summary>
		/// Set name of string table
		/// </summary>
		/// <returns>name of string table</returns>
		protected override string SetStringTableName()
		{
			return "NPMasslinieStringTable";

		}
	
		/// <summary>
		/// Rebuilds the data object for the selected type, so every switch of type starts from
		/// fresh default settings.
		/// </summary>
		public override void SetActualSelectedItemToUC()
		{
			DataClass	= new Masslinie_Data(m_selectedListItem);
			Palette_Ctrl.SelectedTabItemIndex = 0;

			switch	(m_selectedListItem)
			{
				case	"Masslinientyp_A":
				case	"Masslinientyp_B":
						// Type B shares the settings class with type A; the two extra property
						// commands are added only for B.
						if (m_selectedListItem == "Masslinientyp_B" )
						{
							((Masslinie_Data)DataClass).PagesInput.MasslinieInput.PropertyCommands.Add(new PropertyGrid.Commands.PropertyCommand("Stuckzahl", false, false));
							((Masslinie_Data)DataClass).PagesInput.MasslinieInput.PropertyCommands.Add(new PropertyGrid.Commands.PropertyCommand("StuckzahlAbstand", false, false));
						}
						break;	
				case	"Masslinientyp_C":
						// Type C opens on the second tab; all other types keep the first tab set
						// above.
						Palette_Ctrl.SelectedTabItemIndex = 1;
						break;

				case	"Masslinientyp_D":
						break;

				case	"Masslinientyp_E":
						break;
			}

			// Graphic initialisation runs after the data object is replaced so it works with the
			// new type's settings.
			DLG_Ctrl.GrafikInitialisation(base.ConfigurationXMLFile, base.ConfigurationPath, base.StringTable);
			Palette_Ctrl.InitPictureInActiveGraphic_All();
		}

		/// <summary>
		/// Initialize User Control specified Delegates
		/// </summary>
		protected override void InitializeDataClassDelegates()
		{

		}

		#endregion
		#region Component Designer generated code
		/// <summary> 
		/// Required method for Designer support - do not modify 
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			this.SuspendLayout();
			// 
			// NPMasslinieUC
			// 
			this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.Name = "NPMasslinieUC";
			this.Load += new System.EventHandler(this.NPMasslinieUC_Load);
			this.ResumeLayout(false);

		}
		#endregion

		private void NPMasslinieUC_Load(object sender, System.EventArgs e)
		{
		}

		/// <summary>
		/// Stores the dimension-line settings and the laying text in separate files, one name per
		/// settings object; nothing is written while no type is selected.
		/// </summary>
		public override void Write_LastState()
		{
			if	(DataClass != null)
			{
				Favorit_ReadWrite.FavoritFileWrite(((Masslinie_Data)DataClass).PagesInput.MasslinieInput, GetLastStateFileName(((Masslinie_Data)DataClass).PagesInput.MasslinieInput));
				Favorit_ReadWrite.FavoritFileWrite(((Masslinie_Data)DataClass).PagesInput.VerlegetextInput, GetLastStateFileName(((Masslinie_Data)DataClass).PagesInput.VerlegetextInput));
			}
		}

		/// <summary>
		/// Reads the dimension-line settings and then the laying text, each from its own file;
		/// returns true when both files were there.
		/// </summary>
		public override bool Read_LastState()
		{
			PG_BaseClass basisOptions;

			// DataClass is cast here before the null check further down, so a missing data object
			// throws at this point.
			string lastStatefileName = GetLastStateFileName(((Masslinie_Data)DataClass).PagesInput.MasslinieInput);

			if	(File.Exists(lastStatefileName) == true)
			{
				if	(DataClass != null)
				{
					basisOptions						= ((Masslinie_Data)DataClass).PagesInput.MasslinieInput;
					Favorit_ReadWrite.FavoritFileRead(ref basisOptions, lastStatefileName);
					((Masslinie_Data)DataClass).PagesInput.MasslinieInput	= (MasslinieBase)basisOptions;
					// Delegates are rebound because the settings object was replaced.
					DataClass.InitDataClassDelegats();
				}
			}
			else
			{
				return false;
			}

			PG_BaseClass basisPages;

			lastStatefileName = GetLastStateFileName(((Masslinie_Data)DataClass).PagesInput.VerlegetextInput);

			if	(File.Exists(lastStatefileName) == true)
			{
				if	(DataClass != null)
				{
					basisPages							= ((Masslinie_Data)DataClass).PagesInput.VerlegetextInput;
					Favorit_ReadWrite.FavoritFileRead(ref basisPages, lastStatefileName);
					((Masslinie_Data)DataClass).PagesInput.VerlegetextInput	= (VerlegetextBase)basisPages;
					DataClass.InitDataClassDelegats();
				}
			}
			else
			{
				return false;
			}

			return true;
		}

		/// <summary>
		/// Sets selected TabItemIndex
		/// </summary>
		/// <param name="tabItemindex">index of the tab item to select</param>
		public void SetSelectedTabItemIndex(int tabItemindex)
		{
			Palette_Ctrl.SelectedTabItemIndex	= tabItemindex;
		}
	}
}
