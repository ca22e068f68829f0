/*
 * Root data of the wall panel parameter dialog. It holds the wall design attributes, four layer
 * pages (Massiv, Sandwich, Sockel, Vorsatz) and one EBT object that all four pages reference. The
 * constructor builds the pages, gives each the shared EBT object and registers a property command
 * per property. It then applies visibility: GlobalEBT_Data and WallDesign are hidden and the four
 * pages are shown. After deserialization, UpdateAfterDeserialize links GlobalEBT_Data back into
 * every page. Visibility is reapplied when WallDesign is assigned or the design data raises
 * SetVisibilityCommand.
 */
using Dormebex.DordaVik.PG_Data;
using Dormebex.FertigteileGUI.IxsaVex;
using Dormebex.FertigteileGUI.Converters;
using Dormebex.Interfaces;
using Dormebex.Resource;
using Dormebex.PropertyGrid.Attribut;

namespace Dormebex.FertigteileGUI.WallPanelGUI
{
	[GlobalizedType(BaseName = "WallPanelGUIStringTable")]
    public class WallParamDlg_Data : AllDataBaseClass
    {
        #region class members
        private PG_WallDesignAttrib_Data pg_WallDesignAttribData;
        private MassivLayerParamsDlg_Data layerparams_Dlg_massiv;
        private SandwichLayerParamsDlg_Data layerparams_Dlg_sandwich;
        private SockelLayerparamsDlg_Data layerparams_Dlg_sockel;
        private VorsatzLayerparamsDlg_Data layerparams_Dlg_vorsatz;
        /// <summary>
        /// A single object referenced by every layer page, so an edit made through any page shows
        /// on all of them.
        /// </summary>
        private PG_WandTafelEBT_Data m_GlobalEBT_Data;
        #endregion
            
        #region Properties
        [System.ComponentModel.Browsable(false)]
		[PropertyOrder(0)]
        public PG_WandTafelEBT_Data GlobalEBT_Data
        {
            get { return m_GlobalEBT_Data; }
            // Only stores the reference. The pages keep their previous object until
            // SetTheEBTGlobal runs, as it does in UpdateAfterDeserialize.
            set 
            {
                m_GlobalEBT_Data = value;
            }
        }
        
        [System.ComponentModel.Browsable(false)]
		[PropertyOrder(1)]
		public PG_WallDesignAttrib_Data WallDesign
        {
            get { return pg_WallDesignAttribData; }
            set
            {
                pg_WallDesignAttribData = value;
                SetVisibility();
				FillPrivateArray();
			}
        }

		[System.ComponentModel.Browsable(true)]
		[PropertyOrder(2)]
		[PropertySvgAttribute(ActiveSvgFile = "WANDTAFEL_MASSIV")]
        [GlobalizedProperty(DisplayNameId = "IDS_TREE_WANDTAFEL_MASSIV")]
		public MassivLayerParamsDlg_Data LayerParams_Dlg_Massiv
        {
            get { return layerparams_Dlg_massiv; }
            set { layerparams_Dlg_massiv = value;}
        }

		[PropertyOrder(3)]
		[PropertySvgAttribute(ActiveSvgFile = "WANDTAFEL_SANDWICH")]
        [GlobalizedProperty(DisplayNameId = "IDS_TREE_WANDTAFEL_SANDWICH")]
        [System.ComponentModel.Browsable(true)]
		public SandwichLayerParamsDlg_Data LayerParams_Dlg_Sandwich
        {
            get { return layerparams_Dlg_sandwich; }
            set { layerparams_Dlg_sandwich = value; }
        }

        [PropertyOrder(4)]
		[PropertySvgAttribute(ActiveSvgFile = "WANDTAFEL_SOCKEL")]
        [GlobalizedProperty(DisplayNameId = "IDS_TREE_SOCKEL_ELEMENT")]
        [System.ComponentModel.Browsable(true)]
        public SockelLayerparamsDlg_Data LayerParams_Dlg_Sockel
        {
            get { return layerparams_Dlg_sockel; }
            set { layerparams_Dlg_sockel = value; }
        }

        [System.ComponentModel.Browsable(true)]
		[PropertyOrder(5)]
		[PropertySvgAttribute(ActiveSvgFile = "WANDTAFEL_VORSATZ")]
        [GlobalizedProperty(DisplayNameId = "IDS_TREE_VORSATZ_ELEMENT")]
        public VorsatzLayerparamsDlg_Data LayerParams_Dlg_Vorsatz
        {
            get { return layerparams_Dlg_vorsatz; }
            set { layerparams_Dlg_vorsatz = value; }
        }
        #endregion

        public WallParamDlg_Data()
        {
            FavoritFileExtension = Dormebex.DordaVik.PG_Data.AllDataBaseClass.WALLPARAMDATA_EXT;

			this.pg_WallDesignAttribData = new PG_WallDesignAttrib_Data();
            // Any SetVisibilityCommand raised by the design data reapplies the property
            // visibility.
            this.pg_WallDesignAttribData.SetVisibilityCommand += new PG_WallDesignAttrib_Data.SetVisibilityCommandDelegate(SetVisibility);

			// The page constructors read the static WallPanelDLGNew.fertigteiltype, so its current
			// value ends up in every layer page.
			this.layerparams_Dlg_massiv = new MassivLayerParamsDlg_Data();
			this.layerparams_Dlg_sandwich = new SandwichLayerParamsDlg_Data();
			this.layerparams_Dlg_sockel = new SockelLayerparamsDlg_Data();
			this.layerparams_Dlg_vorsatz = new VorsatzLayerparamsDlg_Data();
            
            this.m_GlobalEBT_Data = new PG_WandTafelEBT_Data();
			// The shared object is typed WallPanelMassiv. SetTheEBTGlobal then replaces the EBT
			// object each page created with its own element type.
			this.m_GlobalEBT_Data.FtElementType = NmFtElementType.WallPanelMassiv;
			SetTheEBTGlobal(this.m_GlobalEBT_Data);

			// AddPropertyCommands must come first, because SetVisibility looks up the commands by
			// property name.
			AddPropertyCommands();
			SetVisibility();
		}

        /// <summary>
        /// Setzt in alle untergeordneten Klasse die globalen EBT-Einstellungen
        /// </summary>
        public void SetTheEBTGlobal(PG_WandTafelEBT_Data wandtafelEB_data)
        {
            // The same reference goes into all four pages; nothing is copied.
            this.layerparams_Dlg_massiv.WandTafelEBT_Data = wandtafelEB_data;
            this.layerparams_Dlg_sandwich.WandTafelEBT_Data = wandtafelEB_data;
            this.layerparams_Dlg_sockel.WandTafelEBT_Data = wandtafelEB_data;
            this.layerparams_Dlg_vorsatz.WandTafelEBT_Data = wandtafelEB_data;
        }

        public override AllDataBaseClass UpdateAfterDeserialize()
        {
            // Re-links every page to GlobalEBT_Data before the base class runs, because the pages'
            // own EBT properties are marked XmlIgnore.
            SetTheEBTGlobal(this.m_GlobalEBT_Data);
            return base.UpdateAfterDeserialize();
        }

		#region Class editor methods

		private void AddPropertyCommands() {

			// Each property gets a command with the flags true and false. SetVisibility later
			// indexes these by the same names, so renaming a property means changing both places.
			PropertyCommands.Add(new Dormebex.PropertyGrid.Commands.PropertyCommand("GlobalEBT_Data", true, false)); 
			PropertyCommands.Add(new Dormebex.PropertyGrid.Commands.PropertyCommand("WallDesign", true, false));

			PropertyCommands.Add(new Dormebex.PropertyGrid.Commands.PropertyCommand("LayerParams_Dlg_Massiv", true, false));
			PropertyCommands.Add(new Dormebex.PropertyGrid.Commands.PropertyCommand("LayerParams_Dlg_Sandwich", true, false));
            PropertyCommands.Add(new Dormebex.PropertyGrid.Commands.PropertyCommand("LayerParams_Dlg_Sockel", true, false));
            PropertyCommands.Add(new Dormebex.PropertyGrid.Commands.PropertyCommand("LayerParams_Dlg_Vorsatz", true, false));
		}

		private void SetVisibility() {
			// Fixed values that do not depend on the wall design content. GlobalEBT_Data and
			// WallDesign stay hidden, and the four pages stay shown.
			PropertyCommands["GlobalEBT_Data"].Visible = false;
			PropertyCommands["WallDesign"].Visible = false;
			PropertyCommands["LayerParams_Dlg_Sandwich"].Visible = true;
			PropertyCommands["LayerParams_Dlg_Massiv"].Visible = true;
            PropertyCommands["LayerParams_Dlg_Sockel"].Visible = true;
            PropertyCommands["LayerParams_Dlg_Vorsatz"].Visible = true;
        }

		#endregion
	}
}
