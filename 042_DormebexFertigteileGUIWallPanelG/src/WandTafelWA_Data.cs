/*
 * Holds the dialog data for a wall panel's base (Sockel) layer, made of layer attributes and
 * fixture data, plus a wrapper class used when saving and loading it. WandTafelEBT_Data is marked
 * XmlIgnore, so GetSerializedClass wraps this object in a Temp_SockelLayerParamsDlg_Data whose
 * public fields carry both this object and the fixture data. SetSerializedClass reverses this. It
 * takes the layer attributes from the wrapped object and merges the fixture data into the existing
 * instance through SetTheEBT_Data_BaseElem before calling FillPrivateArray.
 */
using Dormebex.FertigteileGUI.IxsaVex;
using Dormebex.DordaVik.PG_Data;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.Interfaces;
using System.Xml.Serialization;
using System.ComponentModel;

namespace Dormebex.FertigteileGUI.WallPanelGUI
{
   /// <summary>
   /// Serialization carrier: orig_data is the dialog object itself, and global_WandTafelEBT_Data
   /// carries the fixture data that the dialog excludes from XML.
   /// </summary>
   public class Temp_SockelLayerParamsDlg_Data : PropertyTabPagesBaseClass
   {
      #region Member Klassen

      // Original Klasse
      public SockelLayerparamsDlg_Data orig_data = null;

      /// <summary>
      /// A public field, so XmlSerializer writes it even though the matching property on
      /// SockelLayerparamsDlg_Data is XmlIgnore.
      /// </summary>
      public PG_WandTafelEBT_Data global_WandTafelEBT_Data = null;

      #endregion

      #region Construktor

      public Temp_SockelLayerParamsDlg_Data()
      {
         FavoritFileExtension = AllDataBaseClass.WALLSOKELDATA_EXT;
         // These defaults are overwritten in GetSerializedClass right after construction.
         orig_data = new SockelLayerparamsDlg_Data();
         global_WandTafelEBT_Data = new PG_WandTafelEBT_Data();
      }

      #endregion


   }


   // autoamtische Locolization der PropertyGrid Einträge
   [Dormebex.PropertyGrid.Attribut.GlobalizedType(BaseName = "WallPanelGUIStringTable")]
   public class SockelLayerparamsDlg_Data : PropertyTabPagesBaseClass
   {
      #region Member Klassen

      private Dormebex.FertigteileGUI.IxsaVex.PG_LayerAttrib_Data pg_LayerAttrib_Data_sockel = null;
      private PG_WandTafelEBT_Data pg_WandTafelEBT_Data = null;

      private Temp_SockelLayerParamsDlg_Data temp_class = null;

      #endregion

      #region Properties

      [PropertySvg(ActiveSvgFile = "WANDTAFEL_SOCKEL")]
      [GlobalizedProperty(DisplayNameId = "IDS_ELEMENT")]
      [Browsable(true)]
      [PropertyOrder(0)]
      public Dormebex.FertigteileGUI.IxsaVex.PG_LayerAttrib_Data LayerAttrib_Data_sockel
      {
         get { return pg_LayerAttrib_Data_sockel; }
         set { pg_LayerAttrib_Data_sockel = value; }
      }

      /// <summary>
      /// Excluded from this class's XML. The value is saved and restored through the
      /// Temp_SockelLayerParamsDlg_Data wrapper instead.
      /// </summary>
      [XmlIgnore]
      [PropertySvg(ActiveSvgFile = "WANDTAFEL_EBT")]
      [GlobalizedProperty(DisplayNameId = "IDS_TREE_EINBAUTEILE")]
      [Browsable(true)]
      [PropertyOrder(1)]
      public PG_WandTafelEBT_Data WandTafelEBT_Data
      {
         get { return pg_WandTafelEBT_Data; }
         set { pg_WandTafelEBT_Data = value; }
      }

     
      

      #endregion

      #region Construktor

      public SockelLayerparamsDlg_Data()
      {
         FavoritFileExtension = AllDataBaseClass.WALLSOKELDATA_EXT;

         pg_LayerAttrib_Data_sockel = new Dormebex.FertigteileGUI.IxsaVex.PG_LayerAttrib_Data(NmFtElementType.SOCKEL);
         // Read from the static WallPanelDLGNew.fertigteiltype when the object is built, not each
         // time it is used.
         pg_LayerAttrib_Data_sockel.Fertigteiltype = WallPanelGUI.WallPanelDLGNew.fertigteiltype;

         pg_WandTafelEBT_Data = new PG_WandTafelEBT_Data();
         pg_WandTafelEBT_Data.FtElementType = NmFtElementType.SOCKEL;
      }

      #endregion

      #region Methoden

      public void RemoveWandTafelEBT_Data()
      {
         PropertyCommands.Add(new Dormebex.PropertyGrid.Commands.PropertyCommand("WandTafelEBT_Data", false, false));
      }


      public override DordaVik.PG_Data.PropertyTabPagesBaseClass GetSerializedClass()
      {
         // A new wrapper is made on each call. orig_data refers to this live object, not a
         // snapshot, so later edits show up in the wrapper.
         temp_class = new Temp_SockelLayerParamsDlg_Data();
         temp_class.orig_data = this;
         temp_class.global_WandTafelEBT_Data = this.WandTafelEBT_Data;

         return temp_class;
      }

      public override DordaVik.PG_Data.PropertyTabPagesBaseClass SetSerializedClass(DordaVik.PG_Data.PropertyTabPagesBaseClass class_obj)
      {
         // The cast expects a Temp_SockelLayerParamsDlg_Data, and any other type throws
         // InvalidCastException. The layer attributes replace the current reference, while the
         // fixture data is merged into the existing WandTafelEBT_Data object.
         this.pg_LayerAttrib_Data_sockel = ((Temp_SockelLayerParamsDlg_Data)class_obj).orig_data.pg_LayerAttrib_Data_sockel;
         this.WandTafelEBT_Data.SetTheEBT_Data_BaseElem(((Temp_SockelLayerParamsDlg_Data)class_obj).global_WandTafelEBT_Data);
         FillPrivateArray();

         return this;
      }
      #endregion
   }

}
