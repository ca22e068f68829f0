/*
 * Plugs the modeler into the shared palette control. It supplies the base class with its
 * configuration file, folder, registry key and string table, and ties the chosen component to a
 * new Bauteil_Data. Selecting an item, through SetActualSelectedItemToUC or the
 * ModifySelectedListItem setter, clears and reinitializes the active graphic and replaces
 * DataClass. InitializeDataClassDelegates then hooks the refresh events of that data to
 * ProductionInput.Masse_PGRefresh. The component input can be saved to and restored from a
 * last-state file, and an extra toolbar button raises ReloadFromKataloge. StartHoehenbezug_UC runs
 * the height-reference dialog and stores its result in the current component.
 */
using System;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.IO;
using System.Windows.Forms;
using System.Reflection;

using Dormebex.Interfaces;
using Dormebex.AktiveGrafik;
using Dormebex.DataProvider;
using Dormebex.DordaVik.PG_Data;
using Dormebex.DordaVik.UserControls;
using Dormebex.Modelierer.StringTables;
using Dormebex.Modelierer.PG_Data;

namespace Dormebex.Modelierer
{
	/// <summary>
	/// Summary description for NPModeliererUC.
	/// </summary>
	public class NPModeliererUC : Palette_UserControl
	{
		private System.ComponentModel.IContainer components = null;
        /// <summary>
        /// Item set through ModifySelectedListItem. SetConfigurationXMLFile falls back on it when
        /// m_selectedListItem matches no known ID.
        /// </summary>
        private string m_ModifySelectedListItem;

        private System.Windows.Forms.ToolBarButton tbbReloadFromKataloge;
        
        #region delegate Properties

        /// <summary>
        /// A public delegate field rather than an event, so outside code can invoke it, and
        /// assigning with = drops earlier handlers. While it is null, the reload button does
        /// nothing.
        /// </summary>
        public System.EventHandler ReloadFromKataloge = null;
        #endregion 

        public NPModeliererUC()
		{
			// This call is required by the Windows Form Designer.
			InitializeComponent();

            //Reload From Kataloge
            tbbReloadFromKataloge = new ToolBarButton();
            tbbReloadFromKataloge.ToolTipText = "Eingabeparameter zurücksetzen";
            // The button goes to the base toolbar with an icon from NemAll_Icons_Svg11. Clicks on
            // it come back through tbFunctions_ButtonClick, which recognizes it by reference.
            base.AddToolBarButton(0, tbbReloadFromKataloge,  GrResourcesType.NemAll_Icons_Svg11);
        }

        protected override void Dispose( bool disposing )
        {
            if( disposing )
            {
                if (components != null) 
                {
                    components.Dispose();
                }
            }
            base.Dispose( disposing );
        }

        #region Component Designer generated code
        private void InitializeComponent()
        {
            this.SuspendLayout();
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Name = "NPModeliererUC";
            this.Load += new System.EventHandler(this.NPModeliererUC_Load);
            this.ResumeLayout(false);
        }
        #endregion

        /// <summary>
        /// Handles only the reload button here and passes every other button to the base handler,
        /// so the base toolbar functions keep working.
        /// </summary>
        protected override void tbFunctions_ButtonClick(object sender, System.Windows.Forms.ToolBarButtonClickEventArgs e)
        {
            if (e.Button == tbbReloadFromKataloge)
            {
                if (ReloadFromKataloge != null) ReloadFromKataloge(this, EventArgs.Empty);
            }
            else base.tbFunctions_ButtonClick(sender, e);
        }
        /// <summary>
        /// Maps the selected item ID to a configuration file. IDs with the Rectangle or 6Edges
        /// prefix, or ending in 1, get the plain file; the bare IDs get the F variant. For example,
        /// ID_Wall1 gives Wall_Config.xml and ID_Wall gives WallF_Config.xml. The comparison is
        /// exact and case-sensitive.
        /// </summary>
        protected override string SetConfigurationXMLFile()
        {
            if (m_selectedListItem == "ID_RectangleColumn")
                return "Stuetze_Config.xml";
            if (m_selectedListItem == "ID_RectangleFoundation")
                return "Foundation_Config.xml";
            if (m_selectedListItem == "ID_6EdgesFoundation")
                return "6EdgesFoundation_Config.xml";
            if (m_selectedListItem == "ID_TieBeam1")
                return "Balken_Config.xml";
            if (m_selectedListItem == "ID_Girder1")
                return "Binder_Config.xml";
            if (m_selectedListItem == "ID_Board1")
                return "Slab_Config.xml";
            if (m_selectedListItem == "ID_Wall1")
                return "Wall_Config.xml";
            if (m_selectedListItem == "ID_Column")
                return "StuetzeF_Config.xml";
            if (m_selectedListItem == "ID_Foundation")
                return "FoundationF_Config.xml";
            if (m_selectedListItem == "ID_TieBeam")
                return "BalkenF_Config.xml";
            if (m_selectedListItem == "ID_Girder")
                return "BinderF_Config.xml";
            if (m_selectedListItem == "ID_Stairs")
                return "StairsF_Config.xml";
            if (m_selectedListItem == "ID_Wall")
                return "WallF_Config.xml";
            // The else pairs only with this if. Every earlier if returns, though, so the switch
            // runs exactly when m_selectedListItem matched none of the fourteen IDs.
            if (m_selectedListItem == "ID_Board")
                return "SlabF_Config.xml";
            else
                switch (m_ModifySelectedListItem)
                {
                    // Applies the same table to m_ModifySelectedListItem. A null or unknown value
                    // matches no case.
                    case "ID_RectangleColumn":
                        return "Stuetze_Config.xml";
                    case "ID_RectangleFoundation":
                        return "Foundation_Config.xml";
                    case "ID_6EdgesFoundation":
                        return "6EdgesFoundation_Config.xml";
                    case "ID_TieBeam1":
                        return "Balken_Config.xml";
                    case "ID_Girder1":
                        return "Binder_Config.xml";
                    case "ID_Board1":
                        return "Slab_Config.xml";
                    case "ID_Wall1":
                        return "Wall_Config.xml";
                    case "ID_Column":
                        return "StuetzeF_Config.xml";
                    case "ID_Foundation":
                        return "FoundationF_Config.xml";
                    case "ID_TieBeam":
                        return "BalkenF_Config.xml";
                    case "ID_Girder":
                        return "BinderF_Config.xml";
                    case "ID_Stairs":
                        return "StairsF_Config.xml";
                    case "ID_Wall":
                        return "WallF_Config.xml";
                    case "ID_Board":
                        return "SlabF_Config.xml";

                }
            // Reached when neither field matched, for example when both are empty.
            return "StuetzeF_Config.xml";
        }

        /// <summary>
        /// The configuration and ini files share the folder name Npmodelierer, while the registry
        /// key below is spelled NPModelierer.
        /// </summary>
        protected override string SetConfigurationPath()
        {
            return "Npmodelierer";
        }

        protected override string SetIniFilesPath()
        {
            return "Npmodelierer";
        }

        protected override string SetRegistryKey()
        {
            return "NPModelierer";
        }

        /// <summary>
        /// String tables are looked up in the assembly that holds this control.
        /// </summary>
        protected override Assembly SetAssemblyWithStringTable()
        {
            return Assembly.GetExecutingAssembly();
        }

        protected override string SetStringTableName()
        {
            return "NPModeliererStringTable";
        }

        public override void Write_LastState()
        {
            if (DataClass != null)
            { 
                // DataClass must be a Bauteil_Data, or the cast throws. Only
                // PagesInput.BauteilInput is saved, under a file name that GetLastStateFileName
                // derives from that input.
                Favorit_ReadWrite.FavoritFileWrite((PG_BaseClass)((Bauteil_Data)DataClass).PagesInput.BauteilInput, GetLastStateFileName(((Bauteil_Data)DataClass).PagesInput.BauteilInput));
            }
        }

        public override bool Read_LastState()
        {
            // Returns false without reading when there is no DataClass or no state file yet.
            if (DataClass == null) return false;
            string fileName = GetLastStateFileName(((Bauteil_Data)DataClass).PagesInput.BauteilInput);
            if (File.Exists(fileName))
            {
                if (DataClass != null)
                {
                    // FavoritFileRead takes the object by ref and may return a different one. The
                    // result is read into a local and cast back to BauteilBase before it is
                    // stored, and the cast throws if the file yields another type.
                    PG_BaseClass data = ((Bauteil_Data)DataClass).PagesInput.BauteilInput;
                    Favorit_ReadWrite.FavoritFileRead(ref data, fileName);
                    ((Bauteil_Data)DataClass).PagesInput.BauteilInput = (BauteilBase)data;
                    // Runs after the input is replaced. If the read returned a new object, the
                    // PGRefresh subscription made in InitializeDataClassDelegates still belongs to
                    // the previous one.
                    DataClass.InitDataClassDelegats();
                    return true;

                }
            }
            return false;
        }

        public override void SetActualSelectedItemToUC()
        {
            // Same order as the ModifySelectedListItem setter: clear the graphic, initialize it
            // from the configuration file, create the Bauteil_Data for the item, and only then
            // build the pictures.
            Palette_Ctrl.ActiveGraphicControl.FeldFuerAktiveGrafikLoeschen();
            Palette_Ctrl.GrafikInitialisation(base.ConfigurationXMLFile, base.ConfigurationPath, base.StringTable);
            //DataClass
            DataClass = new Bauteil_Data(m_selectedListItem);
            Palette_Ctrl.InitPictureInActiveGraphic_All();	

        }
        
        /// <summary>
        /// A change reported by PM, VM or the component input runs Masse_PGRefresh. Each call adds
        /// another subscription with +=, so a second call for the same objects makes the handler
        /// run twice. Other DataClass types get no wiring.
        /// </summary>
        protected override void InitializeDataClassDelegates()
        {
            if (this.DataClass is Bauteil_Data)
            {
                Bauteil_Data data = this.DataClass as Bauteil_Data;
                data.PagesInput.ProductionInput.PM.PGRefresh += new PGRefreshDelegate(data.PagesInput.ProductionInput.Masse_PGRefresh);    //#1
                data.PagesInput.ProductionInput.VM.PGRefresh += new PGRefreshDelegate(data.PagesInput.ProductionInput.Masse_PGRefresh);    //#2
                data.PagesInput.BauteilInput.PGRefresh += new PGRefreshDelegate(data.PagesInput.ProductionInput.Masse_PGRefresh);          //#3

            }
        }

        public override void Palette_UserControl_Close()
        {
            // Clearing the shared instance makes the next FTW_Verrechnungs_Data access build a new
            // one, which reads the .vpos file again.
            Verrechnungs_Data_Instance.FTW_Verrechnungs_Data = null;
            base.Palette_UserControl_Close();
        }

        private void NPModeliererUC_Load(object sender, System.EventArgs e)
        {

        }

        public string ModifySelectedListItem
        {
            get { return m_ModifySelectedListItem; }
            set
            {
                // Stored first, because SetConfigurationXMLFile reads this field when
                // m_selectedListItem matches no ID.
                m_ModifySelectedListItem = value;
                int index = base.Get_cmbSelectionItemIndex(m_ModifySelectedListItem);
                // For an unknown ID the index is -1, so the combo box keeps its selection. The
                // graphic and DataClass are still rebuilt for the new value.
                if (index != -1)
                    base.ComboBox_Selection.SelectedIndex = index;

                Palette_Ctrl.ActiveGraphicControl.FeldFuerAktiveGrafikLoeschen();
                Palette_Ctrl.GrafikInitialisation(base.ConfigurationXMLFile, base.ConfigurationPath, base.StringTable);
                //DataClass
                DataClass = new Bauteil_Data(m_ModifySelectedListItem);
                Palette_Ctrl.InitPictureInActiveGraphic_All();
            }
        }

        public void StartHoehenbezug_UC(Dormebex.SyvoLix.PG_Data.Hoehenbezug_Data pg_data, double dMinZ, double dMaxZ)
        {
            // Component-relative heights are turned into fixed input heights before the dialog
            // opens: OberBauteil takes dMaxZ, UnterBauteil takes dMinZ. The upper and lower
            // references are converted independently of each other.
            if (pg_data.Ober_Typ == Dormebex.SyvoLix.Converters.Ober_Typs.OberBauteil)
            {
                // For example, OberBauteil with dMinZ 0 and dMaxZ 3.5 becomes Eingabe with
                // Ober_Kote 3.5. Other types, including Eingabe, are left as they are.
                pg_data.Ober_Kote = dMaxZ;
                pg_data.Ober_Typ = Dormebex.SyvoLix.Converters.Ober_Typs.Eingabe;
            }
            else if (pg_data.Ober_Typ == Dormebex.SyvoLix.Converters.Ober_Typs.UnterBauteil)
            {
                pg_data.Ober_Kote = dMinZ;
                pg_data.Ober_Typ = Dormebex.SyvoLix.Converters.Ober_Typs.Eingabe;
            }
            if (pg_data.Unter_Typ == Dormebex.SyvoLix.Converters.Unter_Typs.OberBauteil)
            {
                pg_data.Unter_Kote = dMaxZ;
                pg_data.Unter_Typ = Dormebex.SyvoLix.Converters.Unter_Typs.Eingabe;
            }
            else if (pg_data.Unter_Typ == Dormebex.SyvoLix.Converters.Unter_Typs.UnterBauteil)
            {
                pg_data.Unter_Kote = dMinZ;
                pg_data.Unter_Typ = Dormebex.SyvoLix.Converters.Unter_Typs.Eingabe;
            }

            // pg_data has already been changed in place at this point. A cancelled dialog
            // therefore still leaves the converted heights in the caller's object.
            Dormebex.SyvoLix.Forms.Hoehenbezug_UC hoeheRef_UC = new Dormebex.SyvoLix.Forms.Hoehenbezug_UC(pg_data);
            hoeheRef_UC.ShowDialog();
            // Only OK stores the dialog result into the component and refreshes the grid.
            // Selecting and focusing the active grid control then returns keyboard input to it.
            if (hoeheRef_UC.DialogResult == DialogResult.OK)
            {
                if (DataClass != null)
                {
                    ((Bauteil_Data)DataClass).PagesInput.BauteilInput.Hoehenbezug = hoeheRef_UC.hoehenbezug_data;
                    Palette_Ctrl.PGTab_Panel.pgData_OnPropertyGridViewRefresh();
                    Palette_Ctrl.PGTab_Panel.SelectedPGCtrl().Select();
                    Palette_Ctrl.PGTab_Panel.SelectedPGCtrl().Focus();
                }
            }
        }
    }
}
