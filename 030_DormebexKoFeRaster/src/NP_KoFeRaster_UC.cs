/*
 * A palette user control that shows the editing palette and toolbars for the "ID_Raster" and
 * "ID_Ax" selections, and a centered message label for "ID_Modify". The constructor builds the
 * static string table before the designer layout, adds one extra toolbar button and starts the
 * graphics hidden. SetModifySelectedItemToUC stores a selection and passes it to
 * SetActualSelectedItemToUC, which resets the graphics, swaps DataClass and toggles which controls
 * are visible. Clicks on the extra button go out through ReloadFromKataloge, and the Set…
 * overrides give the base class its configuration file, paths, registry key and string table.
 */
using Dormebex.Interfaces;
using Dormebex.DordaVik.UserControls;
using Dormebex.Resource;
using System;
using System.Drawing;
using System.Reflection;
using System.Windows.Forms;

namespace Dormebex.KoFeRaster
{
	public class NP_KoFeRaster_UC : Palette_UserControl
	{
		private ToolBarButton tbbReloadFromKataloge = null;

		private Label label1;

		public EventHandler ReloadFromKataloge = null;

		public EventHandler XMLExport = null;

		public EventHandler XMLImport = null;

		/// <summary>
		/// Every constructed control overwrites this. The validation in PG_Data reads it, so a
		/// control must exist before a validation message is looked up.
		/// </summary>
		public static NemStringTable KoFeRaster_StringTable = null;

		/// <summary>
		/// Required designer variable.
		/// </summary>
		private System.ComponentModel.IContainer components = null;

		protected override void Dispose(bool disposing)
		{
			if (disposing && (components != null))
			{
				components.Dispose();
			}
			base.Dispose(disposing);
		}

		private void InitializeComponent()
		{
			this.label1 = new System.Windows.Forms.Label();
			this.SuspendLayout();
			// 
			// NP_KoFeRaster_UC
			// 
			this.Name = "NP_KoFeRaster_UC";
			// 
			// label1
			// 
			this.label1.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left)
						| System.Windows.Forms.AnchorStyles.Right)));
			this.label1.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.label1.Location = new System.Drawing.Point(26, 64);
			this.label1.Name = "label1";
			this.label1.Size = new System.Drawing.Size(260, 40);
			this.label1.TabIndex = 0;
			this.label1.Text = "ID_No_Selected_Element";
			this.label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			// 
			// NP_KoFeRaster_UC
			// 
			this.Controls.Add(this.label1);
			this.ResumeLayout(false);

		}

		public NP_KoFeRaster_UC()
		{
			// Runs before InitializeComponent so the thread language and KoFeRaster_StringTable
			// are in place before later calls use them.
			SetLanguage();
			//
			// Required for Windows Form Designer support
			//
			this.InitializeComponent();

			this.tbbReloadFromKataloge = new System.Windows.Forms.ToolBarButton();
			// Holds the raw ID until SetActualSelectedItemToUC replaces it with the localized
			// text.
			this.tbbReloadFromKataloge.ToolTipText = "ID_Reset_InputParam";
			this.AddToolBarButton(0, tbbReloadFromKataloge, GrResourcesType.USER_1);

			Palette_Ctrl.GrafikInitialisation(this.ConfigurationXMLFile, this.ConfigurationPath, StringTable);
			Palette_Ctrl.GrafikVisible = false;

		}

		public void SetModifySelectedItemToUC(string type)
		{
			this.m_selectedListItem = type;
			this.SetActualSelectedItemToUC();
		}

		protected override void tbFunctions_ButtonClick(object sender, System.Windows.Forms.ToolBarButtonClickEventArgs e)
		{
			if (e.Button == this.tbbReloadFromKataloge)
			{
				// With no handler attached, the click is ignored.
				if (ReloadFromKataloge != null)
					ReloadFromKataloge(this, EventArgs.Empty);
			}
			else
				base.tbFunctions_ButtonClick(sender, e);
		}

		private void SetLanguage()
		{
			NemAll_UtilityLanguage.SetLanguageForThread();
			KoFeRaster_StringTable = new NemStringTable(Assembly.GetExecutingAssembly(), "NP_KoFeRaster_StringTable");
		}

		// implements abstract functions of base class
		protected override string SetConfigurationXMLFile()
		{
			return "NP_KoFeRaster_Config.xml";
		}
		protected override string SetConfigurationPath()
		{
			return "NP_KoFeRaster";
		}
		protected override string SetIniFilesPath()
		{
			return "NP_KoFeRaster";
		}
		protected override string SetRegistryKey()
		{
			return "NP_KoFeRaster";
		}

		protected override Assembly SetAssemblyWithStringTable()
		{
			return Assembly.GetExecutingAssembly();
		}
		protected override string SetStringTableName()
		{
			return "NP_KoFeRaster_StringTable";
		}

		public override void SetActualSelectedItemToUC()
		{
			Palette_Ctrl.ActiveGraphicControl.FeldFuerAktiveGrafikLoeschen();
			Palette_Ctrl.GrafikInitialisation(this.ConfigurationXMLFile, this.ConfigurationPath, StringTable);
			Palette_Ctrl.GrafikVisible = false;

			// For "ID_Modify" or any unmatched value, DataClass keeps whatever it held before.
			switch (m_selectedListItem)
			{
				case "ID_Raster":
					{
						this.DataClass = new Dormebex.KoFeRaster.PG_Data.KoFeRaster_Data_Raster();
						break;
					}
				case "ID_Ax":
					{
						this.DataClass = new Dormebex.KoFeRaster.PG_Data.KoFeRaster_Data_Ax();
						break;
					}
				case "ID_Modify":
					{
						
						break;
					}
			}
			Palette_Ctrl.InitPictureInActiveGraphic_All();
			
			// Any value other than "ID_Modify", including an unmatched one, takes the palette
			// branch.
			if (m_selectedListItem != "ID_Modify")
			{
				// SuspendLayout and ResumeLayout batch the show and hide calls, and
				// ResumeLayout(false) does not force an immediate layout pass.
				this.SuspendLayout();
				tbbReloadFromKataloge.ToolTipText = KoFeRaster_StringTable.GetString("ID_Reset_InputParam");
				this.label1.Hide();
				this.Palette_Ctrl.Show();
				this.ToolBarFunctionsControl.Show();
				this.ToolBarFavoritsControl.Show();
				this.ComboFavoritsNames.Show();
				this.ResumeLayout(false);
			}
			else
			{
				this.SuspendLayout();
				this.label1.Text = KoFeRaster_StringTable.GetString("ID_No_Selected_Element");
				this.Palette_Ctrl.Hide();
				this.ToolBarFunctionsControl.Hide();
				this.ToolBarFavoritsControl.Hide();
				this.ComboFavoritsNames.Hide();
				this.label1.Show();
				this.label1.BringToFront();
				this.ResumeLayout(false);
			}
		}
		
		protected override void InitializeDataClassDelegates()
		{
			
		}
	}
}
