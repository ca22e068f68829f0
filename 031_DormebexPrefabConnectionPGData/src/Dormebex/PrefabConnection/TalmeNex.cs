/*
 * Palette user control for prefab connection types. The constructor sets the thread language,
 * loads the shared string table, adds a reload toolbar button and initializes the palette
 * graphics. A caller picks a type with SetModifySelectedItemToUC, which stores the key and lets
 * SetActualSelectedItemToUC create the matching data object and switch between the palette and a
 * placeholder label. Clicks on the reload button go to the ReloadFromKataloge delegate; every
 * other button goes to the base handler.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;

namespace Dormebex.PrefabConnection
{
	public class TalmeNex : Dormebex.DordaVik.UserControls.Palette_UserControl
	{
		/// <summary>
		/// Built in the constructor rather than in InitializeComponent; the click handler
		/// recognizes it by reference.
		/// </summary>
		private System.Windows.Forms.ToolBarButton tbbReloadFromKataloge;
		private System.Windows.Forms.Label label1;

		/// <summary> 
		/// Erforderliche Designervariable.
		/// </summary>
		private System.ComponentModel.Container components = null;

		#region public Functions
		public TalmeNex()
		{
			// SetLanguage runs first, before any control is built or the palette graphics are
			// initialized.
			SetLanguage();
			// Dieser Aufruf ist für den Windows Form-Designer erforderlich.
			InitializeComponent();
			// ToolBarButtons anlegen
			this.tbbReloadFromKataloge = new System.Windows.Forms.ToolBarButton();
			// ToolBarButtons konfigurieren
			this.tbbReloadFromKataloge.ToolTipText = "Eingabeparameter zurücksetzen";
			// ToolBarButtons übergeben
			this.AddToolBarButton(0, tbbReloadFromKataloge, Dormebex.Interfaces.GrResourcesType.CONNECTION_CIRCULAR_ARROW);

			Palette_Ctrl.GrafikInitialisation(this.ConfigurationXMLFile, this.ConfigurationPath, this.StringTable);
		}

        /// <summary>
        /// Example: passing "CB_4" stores the key, so the following call creates a
        /// PrefabConnection_Data_CB_4 and shows the palette.
        /// </summary>
        public void SetModifySelectedItemToUC(string type)
        {
            m_selectedListItem = type;
            SetActualSelectedItemToUC();
        }
		#endregion

		#region Event Controlling Functions
		protected override void tbFunctions_ButtonClick(object sender, ToolBarButtonClickEventArgs e)
		{
			if(e.Button == tbbReloadFromKataloge)
			{
				// The null check skips the call when no handler is attached, so the button then
				// does nothing.
				if(ReloadFromKataloge != null) ReloadFromKataloge(this, EventArgs.Empty);
			}
			else
				base.tbFunctions_ButtonClick(sender, e);
		}
		#endregion

		#region EventHandlers
		/// <summary>
		/// These are public delegate fields, not events, so outside code can assign or invoke them
		/// directly.
		/// </summary>
		public EventHandler ReloadFromKataloge;
		public EventHandler XMLExport;
		public EventHandler XMLImport;
		#endregion EventHandlers

		#region Interface Functions
		private void SetLanguage()//Muss vor der Ladeung des StringTable gemacht werden
		{
			Dormebex.Interfaces.NemAll_UtilityLanguage.SetLanguageForThread();
			PrefabConnection_StringTable = new Dormebex.Resource.NemStringTable(System.Reflection.Assembly.GetExecutingAssembly(), "NP_PrefabConnection_StringTable");
		}

		/// <summary>
		/// The config file, config path, INI path and registry key all derive from the fixed name
		/// NP_PrefabConnection.
		/// </summary>
		protected override string SetConfigurationXMLFile() {  return "NP_PrefabConnection_Config.xml"; }
		protected override string SetConfigurationPath()    { return "NP_PrefabConnection"; }
		protected override string SetIniFilesPath()         { return "NP_PrefabConnection"; }
		protected override string SetRegistryKey()          { return "NP_PrefabConnection";}

		protected override System.Reflection.Assembly SetAssemblyWithStringTable() { return System.Reflection.Assembly.GetExecutingAssembly(); }
		/// <summary>
		/// Matches the table name loaded in SetLanguage and the BaseName on the data classes.
		/// </summary>
		protected override string SetStringTableName()      { return "NP_PrefabConnection_StringTable"; }
		#endregion

		#region Visible Controls
		/// <summary>
		/// Static, so all instances share it; each new instance's SetLanguage replaces it.
		/// </summary>
		public static Dormebex.Resource.NemStringTable PrefabConnection_StringTable;
        
		public override void SetActualSelectedItemToUC()
		{
			// Each known key replaces DataClass with a new object; "Modify" and unknown keys leave
			// the current DataClass as it is.
			switch(m_selectedListItem)
			{
				case "CB_1_outer":
					DataClass = new PG_Data.PrefabConnection_Data_CB_1_outer();
					break;
				case "CB_1_inner":
					DataClass = new PG_Data.PrefabConnection_Data_CB_1_inner();
					break;
				case "CB_2_outer":
					DataClass = new PG_Data.PrefabConnection_Data_CB_2_outer();
					break;
				case "CB_2_inner":
					DataClass = new PG_Data.PrefabConnection_Data_CB_2_inner();
					break;
				case "CB_3_outer":
					DataClass = new PG_Data.PrefabConnection_Data_CB_3_outer();
					break;
				case "CB_3_inner":
					DataClass = new PG_Data.PrefabConnection_Data_CB_3_inner();
					break;
				case "CB_4":
					DataClass = new PG_Data.PrefabConnection_Data_CB_4();
					break;
				case "CF_1_only_column":
					DataClass = new PG_Data.PrefabConnection_Data_CF_C();
					break;
				case "CF_1":
					DataClass = new PG_Data.PrefabConnection_Data_CF_CF();
					break;
				case "Modify":
					break;
				default:
					break;
			}
			Palette_Ctrl.InitPictureInActiveGraphic_All();
            // Any key other than "Modify", including unknown ones, shows the palette and toolbars;
            // layout is suspended so the visibility changes apply in one pass.
            if (m_selectedListItem != "Modify")
            {
                this.SuspendLayout();
                this.label1.Hide();
                Palette_Ctrl.Show();
                ToolBarFunctionsControl.Show();
                ToolBarFavoritsControl.Show();
                ComboFavoritsNames.Show();
                this.ResumeLayout(false);
            }
            else
            {
                // For "Modify" only the label reading "no item is selected" stays visible, and
                // BringToFront keeps it above the other child controls.
                this.SuspendLayout();
                Palette_Ctrl.Hide();
                ToolBarFunctionsControl.Hide();
                ToolBarFavoritsControl.Hide();
                ComboFavoritsNames.Hide();
                this.label1.Show();
                this.label1.BringToFront();
                this.ResumeLayout(false);
            }
		}
		#endregion

		#region Clean up after executing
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
		#endregion

		#region Component Designer generated code
		/// <summary>
		/// Designer code: label1 is anchored top, left and right so it stretches with the control's
		/// width.
		/// </summary>
		private void InitializeComponent()
		{
            this.label1 = new System.Windows.Forms.Label();
            this.SuspendLayout();
            // 
            // TalmeNex
            // 
            this.Name = "TalmeNex";
            // 
            // label1
            // 
            this.label1.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left)
                        | System.Windows.Forms.AnchorStyles.Right)));
            this.label1.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.label1.Location = new System.Drawing.Point(26, 64);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(260, 16);
            this.label1.TabIndex = 0;
            this.label1.Text = "no item is selected";
            this.label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // TalmeNex
            // 
            this.Controls.Add(this.label1);
            this.ResumeLayout(false);
		}
		#endregion

		#region Datenschnittstelle

		protected override void InitializeDataClassDelegates()
		{
		}

		#endregion
	}
}
