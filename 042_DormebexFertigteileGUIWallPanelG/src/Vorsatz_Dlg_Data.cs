/*
 * Holds the Vorsatz wall panel settings as a tab page with one layer-attribute page and one EBT
 * page, plus the Temp_VorsatzLayerParamsDlg_Data wrapper used for saving. GetSerializedClass wraps
 * this instance and its EBT object. SetSerializedClass takes the layer data back by reference and
 * passes the saved EBT data through SetTheEBT_Data_CurtainElem. The Massiv and Sandwich pages use
 * SetTheEBT_Data_StdElem instead.
 */
using Dormebex.DordaVik.PG_Data;
using Dormebex.FertigteileGUI.IxsaVex;
using Dormebex.FertigteileGUI.Converters;
using Dormebex.Interfaces;
using Dormebex.PropertyGrid.Attribut;

namespace Dormebex.FertigteileGUI.WallPanelGUI
{
    public class Temp_VorsatzLayerParamsDlg_Data : PropertyTabPagesBaseClass
    {
        public VorsatzLayerparamsDlg_Data orig_data;
        /// <summary>
        /// Carries the EBT data, which the XmlIgnore on WandTafelEBT_Data keeps out of the wrapped
        /// object's XML.
        /// </summary>
        public PG_WandTafelEBT_Data global_WandTafelEBT_Data;
        public Temp_VorsatzLayerParamsDlg_Data()
        {
            this.FavoritFileExtension = Dormebex.DordaVik.PG_Data.AllDataBaseClass.WALLVORSATZDATA_EXT;
            orig_data = new VorsatzLayerparamsDlg_Data();
            global_WandTafelEBT_Data = new PG_WandTafelEBT_Data();
        }
    }

    [GlobalizedType(BaseName = "WallPanelGUIStringTable")]
    public class VorsatzLayerparamsDlg_Data : PropertyTabPagesBaseClass
    {
        private PG_LayerAttrib_Data pg_LayerAttrib_Data_vorsatz;

        [PropertyOrder(0)]
        [System.ComponentModel.Browsable(true)]
        [GlobalizedProperty(DisplayNameId = "IDS_ELEMENT")]
        [PropertySvgAttribute(ActiveSvgFile = "WANDTAFEL_VORSATZ")]
        public PG_LayerAttrib_Data LayerAttrib_Data_vorsatz
        {
            get { return pg_LayerAttrib_Data_vorsatz; }
            set { pg_LayerAttrib_Data_vorsatz = value; }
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

        private Temp_VorsatzLayerParamsDlg_Data temp_class;
        
        public VorsatzLayerparamsDlg_Data()
        {
            this.FavoritFileExtension = Dormebex.DordaVik.PG_Data.AllDataBaseClass.WALLVORSATZDATA_EXT;

            this.pg_LayerAttrib_Data_vorsatz = new PG_LayerAttrib_Data(NmFtElementType.WallPanelVorsatz);
            // Taken from the static WallPanelDLGNew.fertigteiltype when this object is built, so
            // that value must be set beforehand.
            this.pg_LayerAttrib_Data_vorsatz.Fertigteiltype = WallPanelDLGNew.fertigteiltype;
            
            this.pg_WandTafelEBT_Data = new PG_WandTafelEBT_Data();
			// Replaced by the shared object once WallParamDlg_Data calls SetTheEBTGlobal.
			this.pg_WandTafelEBT_Data.FtElementType = NmFtElementType.WallPanelVorsatz;
		}

        public void RemoveWandTafelEBT_Data()
        {
            this.PropertyCommands.Add(new Dormebex.PropertyGrid.Commands.PropertyCommand("WandTafelEBT_Data", false, false));
        }

        public override PropertyTabPagesBaseClass GetSerializedClass()
        {
            temp_class = new Temp_VorsatzLayerParamsDlg_Data();
            // The wrapper holds this live instance by reference.
            temp_class.orig_data = this;
            temp_class.global_WandTafelEBT_Data = this.WandTafelEBT_Data;
            return temp_class;
        }

        public override PropertyTabPagesBaseClass SetSerializedClass(PropertyTabPagesBaseClass class_obj)
        {
            // Throws InvalidCastException if the argument is any other wrapper type.
            this.pg_LayerAttrib_Data_vorsatz = ((Temp_VorsatzLayerParamsDlg_Data)class_obj).orig_data.pg_LayerAttrib_Data_vorsatz;

            // Called on the existing object rather than reassigning the field, so the reference
            // shared with the other pages is kept.
            this.WandTafelEBT_Data.SetTheEBT_Data_CurtainElem(((Temp_VorsatzLayerParamsDlg_Data)class_obj).global_WandTafelEBT_Data);

            this.FillPrivateArray();
            return this;
        }
    }
}
