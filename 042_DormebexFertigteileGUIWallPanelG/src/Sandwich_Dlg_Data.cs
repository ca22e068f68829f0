/*
 * Holds the Sandwich wall panel settings as a tab page: general attributes, three layer pages
 * (sicht, daemm and unsicht) and an EBT page. Saving goes through
 * Temp_SandwichLayerParamsDlg_Data, which GetSerializedClass fills with this instance and its EBT
 * object. SetSerializedClass takes all four attribute objects from the wrapper by reference. It
 * then passes the saved EBT data to the existing object through SetTheEBT_Data_StdElem, calls
 * FillPrivateArray and returns this instance.
 */
using Dormebex.DordaVik.PG_Data;
using Dormebex.FertigteileGUI.IxsaVex;
using Dormebex.FertigteileGUI.Converters;
using Dormebex.Interfaces;
using Dormebex.PropertyGrid.Attribut;

namespace Dormebex.FertigteileGUI.WallPanelGUI
{
    /// <summary>
	/// Hilfsklasse um die Tabbesclass im Profil darstellen zu können
	/// </summary>
	public class Temp_SandwichLayerParamsDlg_Data : PropertyTabPagesBaseClass
    {
		public SandwichLayerParamsDlg_Data orig_data;
		/// <summary>
		/// Carries the EBT data separately, because the WandTafelEBT_Data property of the wrapped
		/// object is marked XmlIgnore.
		/// </summary>
		public PG_WandTafelEBT_Data global_WandTafelEBT_Data;
		/// <summary>
		/// Konstrutor
		/// </summary>
		public Temp_SandwichLayerParamsDlg_Data() {
			this.FavoritFileExtension = Dormebex.DordaVik.PG_Data.AllDataBaseClass.WALLSABDWITSCHDATA_EXT;
			this.orig_data = new SandwichLayerParamsDlg_Data();
			this.global_WandTafelEBT_Data = new PG_WandTafelEBT_Data();
		}
	}

	[GlobalizedType(BaseName = "WallPanelGUIStringTable")]
    public class SandwichLayerParamsDlg_Data : PropertyTabPagesBaseClass
    {
        private PG_GeneralAttrib_Data pg_generalAttrib_Data;

        [PropertyOrder(0)]
        [System.ComponentModel.Browsable(true)]
        [GlobalizedProperty(DisplayNameId = "IDS_ELEMENT")]
        [PropertySvgAttribute(ActiveSvgFile = "WANDTAFEL_SANDWICH")]
        public PG_GeneralAttrib_Data GeneralAttrib_Data
        {
            get { return pg_generalAttrib_Data; }
            set { pg_generalAttrib_Data = value; }
        }

        private PG_LayerAttrib_Data pg_LayerAttrib_Data_sandwich_sicht;

        [PropertyOrder(1)]
        [System.ComponentModel.Browsable(true)]
        [GlobalizedProperty(DisplayNameId = "IDS_TREE_SCHALE_SICHTBAR")]
        [PropertySvgAttribute(ActiveSvgFile = "WANDTAFEL_SANDWICH_SICHT")]
        public PG_LayerAttrib_Data LayerAttrib_Data_sandwich_sicht
        {
            get { return pg_LayerAttrib_Data_sandwich_sicht; }
            set { pg_LayerAttrib_Data_sandwich_sicht = value; }
        }

        private PG_LayerAttrib_Data pg_LayerAttrib_Data_sandwich_daemm;

        [PropertyOrder(2)]
        [System.ComponentModel.Browsable(true)]
        [GlobalizedProperty(DisplayNameId = "IDS_TREE_SCHALE_DAEMM")]
        [PropertySvgAttribute(ActiveSvgFile = "WANDTAFEL_SANDWICH_DAEMM")]
        public PG_LayerAttrib_Data LayerAttrib_Data_sandwich_daemm
        {
            get { return pg_LayerAttrib_Data_sandwich_daemm; }
            set { pg_LayerAttrib_Data_sandwich_daemm = value; }
        }

        private PG_LayerAttrib_Data pg_LayerAttrib_Data_sandwich_unsicht;

        [PropertyOrder(3)]
        [System.ComponentModel.Browsable(true)]
        [GlobalizedProperty(DisplayNameId = "IDS_TREE_SCHALE_UNSICHTBAR")]
        [PropertySvgAttribute(ActiveSvgFile = "WANDTAFEL_SANDWICH_UNSICHT")]
        public PG_LayerAttrib_Data LayerAttrib_Data_sandwich_unsicht
        {
            get { return pg_LayerAttrib_Data_sandwich_unsicht; }
            set { pg_LayerAttrib_Data_sandwich_unsicht = value; }
        }

        private PG_WandTafelEBT_Data pg_WandTafelEBT_Data;

        [PropertyOrder(4)]
        [System.ComponentModel.Browsable(true)]
        [System.Xml.Serialization.XmlIgnore()] 
        [GlobalizedProperty(DisplayNameId = "IDS_TREE_EINBAUTEILE")]
        [PropertySvgAttribute(ActiveSvgFile = "WANDTAFEL_EBT")]
        public PG_WandTafelEBT_Data WandTafelEBT_Data
        {
            get { return pg_WandTafelEBT_Data; }
            set { pg_WandTafelEBT_Data = value; }
        }

        private Temp_SandwichLayerParamsDlg_Data temp_class;

        public SandwichLayerParamsDlg_Data()
        {
            this.FavoritFileExtension = Dormebex.DordaVik.PG_Data.AllDataBaseClass.WALLSABDWITSCHDATA_EXT;

			// Created with WallPanelSandwich, which Converter_WallPanelElementTypeCat_General_Data
			// passes to Refresh whenever ElemTypeCat is converted.
			this.pg_generalAttrib_Data = new PG_GeneralAttrib_Data(NmFtElementType.WallPanelSandwich);

            // The three layer pages share the element type and the static fertigteiltype read at
            // construction. They differ only in Layer: nmWaSchale01 for sicht, nmWaDaemmung for
            // daemm and nmWaSchale02 for unsicht.
            this.pg_LayerAttrib_Data_sandwich_sicht = new PG_LayerAttrib_Data(NmFtElementType.WallPanelSandwich);
            this.pg_LayerAttrib_Data_sandwich_sicht.Fertigteiltype = WallPanelDLGNew.fertigteiltype;
            this.pg_LayerAttrib_Data_sandwich_sicht.Layer = NmWaLayer.nmWaSchale01;

            this.pg_LayerAttrib_Data_sandwich_daemm = new PG_LayerAttrib_Data(NmFtElementType.WallPanelSandwich);
            this.pg_LayerAttrib_Data_sandwich_daemm.Fertigteiltype = WallPanelDLGNew.fertigteiltype;
            this.pg_LayerAttrib_Data_sandwich_daemm.Layer = NmWaLayer.nmWaDaemmung;

            this.pg_LayerAttrib_Data_sandwich_unsicht = new PG_LayerAttrib_Data(NmFtElementType.WallPanelSandwich);
            this.pg_LayerAttrib_Data_sandwich_unsicht.Fertigteiltype = WallPanelDLGNew.fertigteiltype;
            this.pg_LayerAttrib_Data_sandwich_unsicht.Layer = NmWaLayer.nmWaSchale02;

            // Inside WallParamDlg_Data, SetTheEBTGlobal replaces this object with the shared one,
            // whose FtElementType is WallPanelMassiv. WallPanelSandwich therefore applies only
            // while this page stands alone.
            this.pg_WandTafelEBT_Data = new PG_WandTafelEBT_Data();
            this.pg_WandTafelEBT_Data.FtElementType = NmFtElementType.WallPanelSandwich;
        }

        public void RemoveWandTafelEBT_Data()
        {
            // Registers a command for WandTafelEBT_Data with both flags false. WallChangeParamDlg
            // calls this for each layer page when it loads.
            this.PropertyCommands.Add(new Dormebex.PropertyGrid.Commands.PropertyCommand("WandTafelEBT_Data", false, false));
        }

        public override PropertyTabPagesBaseClass GetSerializedClass()
        {
            temp_class = new Temp_SandwichLayerParamsDlg_Data();
            // Stores a reference to this live instance rather than a copy, so the wrapper reflects
            // any later edits.
            temp_class.orig_data = this;
            temp_class.global_WandTafelEBT_Data = this.WandTafelEBT_Data;
            return temp_class;
        }

        public override PropertyTabPagesBaseClass SetSerializedClass(PropertyTabPagesBaseClass class_obj)
        {
            // Each cast throws InvalidCastException if the argument is not a
            // Temp_SandwichLayerParamsDlg_Data. After the assignments, the four objects are shared
            // with the wrapper's orig_data.
            this.pg_generalAttrib_Data = ((Temp_SandwichLayerParamsDlg_Data)class_obj).orig_data.pg_generalAttrib_Data;
            this.pg_LayerAttrib_Data_sandwich_sicht = ((Temp_SandwichLayerParamsDlg_Data)class_obj).orig_data.pg_LayerAttrib_Data_sandwich_sicht;
            this.pg_LayerAttrib_Data_sandwich_daemm = ((Temp_SandwichLayerParamsDlg_Data)class_obj).orig_data.pg_LayerAttrib_Data_sandwich_daemm;
            this.pg_LayerAttrib_Data_sandwich_unsicht = ((Temp_SandwichLayerParamsDlg_Data)class_obj).orig_data.pg_LayerAttrib_Data_sandwich_unsicht;

            // Called on the existing EBT object instead of replacing it, which keeps the reference
            // that SetTheEBTGlobal shares among the pages.
            this.WandTafelEBT_Data.SetTheEBT_Data_StdElem(((Temp_SandwichLayerParamsDlg_Data)class_obj).global_WandTafelEBT_Data);

            // Runs after every field is updated. The method returns this instance, not the
            // wrapper.
            this.FillPrivateArray();
            return this;
        }
    }
}
