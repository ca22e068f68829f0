/*
 * Holds the Massiv wall panel settings as a tab page with one layer-attribute page and one EBT
 * page, plus a wrapper used for saving. GetSerializedClass packs this object and its EBT data into
 * a Temp_MassiwLayerParamsDlg_Data. SetSerializedClass unpacks such a wrapper: it takes the layer
 * data by reference and passes the saved EBT data to the existing EBT object instead of replacing
 * it. WandTafelEBT_Data is marked XmlIgnore, so the wrapper carries it in a field of its own.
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
	public class Temp_MassiwLayerParamsDlg_Data : PropertyTabPagesBaseClass
    {
		public MassivLayerParamsDlg_Data orig_data;
		/// <summary>
		/// Separate slot for the EBT data, because WandTafelEBT_Data on the wrapped object is
		/// excluded from XML serialization.
		/// </summary>
		public PG_WandTafelEBT_Data global_WandTafelEBT_Data;

		/// <summary>
		/// Konstrutor
		/// </summary>
		public Temp_MassiwLayerParamsDlg_Data() {
			this.FavoritFileExtension = Dormebex.DordaVik.PG_Data.AllDataBaseClass.WALLMASSIVDATA_EXT;
			this.orig_data = new MassivLayerParamsDlg_Data();
			this.global_WandTafelEBT_Data = new PG_WandTafelEBT_Data();
		}
	}

    [GlobalizedType(BaseName = "WallPanelGUIStringTable")]
    public class MassivLayerParamsDlg_Data : PropertyTabPagesBaseClass
    {
        private PG_LayerAttrib_Data pg_LayerAttrib_Data_massiv;

        [PropertyOrder(0)]
        [System.ComponentModel.Browsable(true)]
        [GlobalizedProperty(DisplayNameId = "IDS_ELEMENT")]
        [PropertySvgAttribute(ActiveSvgFile = "WANDTAFEL_MASSIV")]
        public PG_LayerAttrib_Data LayerAttrib_Data_massiv
        {
            get { return pg_LayerAttrib_Data_massiv; }
            set { pg_LayerAttrib_Data_massiv = value; }
        }

        private PG_WandTafelEBT_Data pg_WandTafelEBT_Data;

        [PropertyOrder(1)]
        [System.ComponentModel.Browsable(true)]
        [System.Xml.Serialization.XmlIgnore()] 
        [GlobalizedProperty(DisplayNameId = "IDS_TREE_EINBAUTEILE")]
        [PropertySvgAttribute(ActiveSvgFile = "WANDTAFEL_EBT")]
        public PG_WandTafelEBT_Data WandTafelEBT_Data
        {
            get { return pg_WandTafelEBT_Data; }
            set { pg_WandTafelEBT_Data = value; }
        }

        private Temp_MassiwLayerParamsDlg_Data temp_class;

        public MassivLayerParamsDlg_Data()
        {
			this.FavoritFileExtension = Dormebex.DordaVik.PG_Data.AllDataBaseClass.WALLMASSIVDATA_EXT;

            this.pg_LayerAttrib_Data_massiv = new PG_LayerAttrib_Data(NmFtElementType.WallPanelMassiv);
            // Read from the static field when this object is built, so the value set beforehand is
            // what counts. WallChangeParamDlg sets WallPanelCP before it creates its data.
            this.pg_LayerAttrib_Data_massiv.Fertigteiltype = WallPanelDLGNew.fertigteiltype;
            
            this.pg_WandTafelEBT_Data = new PG_WandTafelEBT_Data();
            this.pg_WandTafelEBT_Data.FtElementType = NmFtElementType.WallPanelMassiv;
        }

        public void RemoveWandTafelEBT_Data()
        {
            this.PropertyCommands.Add(new Dormebex.PropertyGrid.Commands.PropertyCommand("WandTafelEBT_Data", false, false));
        }

        public override PropertyTabPagesBaseClass GetSerializedClass()
        {
            temp_class = new Temp_MassiwLayerParamsDlg_Data();
            // The wrapper references this live instance, not a copy, and replaces the fresh
            // instance its own constructor built.
            temp_class.orig_data = this;
            temp_class.global_WandTafelEBT_Data = this.WandTafelEBT_Data;
            return temp_class;
        }

        public override PropertyTabPagesBaseClass SetSerializedClass(PropertyTabPagesBaseClass class_obj)
        {
            this.pg_LayerAttrib_Data_massiv = ((Temp_MassiwLayerParamsDlg_Data)class_obj).orig_data.pg_LayerAttrib_Data_massiv;

            // The field is not reassigned. The saved data goes to the existing object, which
            // WallParamDlg_Data shares among all four layer pages.
            this.WandTafelEBT_Data.SetTheEBT_Data_StdElem(((Temp_MassiwLayerParamsDlg_Data)class_obj).global_WandTafelEBT_Data);

            this.FillPrivateArray();
            return this;
        }
    }
}
