/*
 * Top-level dialog data for the fall-protection sleeve settings, whose grid image follows the
 * chosen side. It subscribes to the inner object's SetPropertyAttributes event. When Side changes,
 * Set_Attributes finds the WandAbsturzHuelsen property descriptor and rewrites its PropertySvg
 * attribute to the matching drawing. The subscription is made again after deserialization, because
 * the inner object may be a new instance by then.
 */
using Dormebex.FertigteileGUI.IxsaVex;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.FertigteileGUI.WallPanelGUI;
using Dormebex.DordaVik.PG_Data;
using System.ComponentModel;
using System.Xml.Serialization;

namespace Dormebex.FertigteileGUI.WallPanelGUI
{
   // autoamtische Locolization der PropertyGrid Einträge
   [Dormebex.PropertyGrid.Attribut.GlobalizedType(BaseName = "WallPanelGUIStringTable")]
   public class WandAbsturzHuelsen_Data : AllDataBaseClass
   {
      #region Member Klassen

      private PG_WandAbsturzHuelsen_Data pg_WandAbsturzHuelsen_Data = null;

      #endregion

      #region Properties

      [PropertySvg(ActiveSvgFile = "WANDABSTHUE_B")]
      [GlobalizedProperty(DisplayNameId = "IDS_ABSTURZ_HUELSEN")]
      [Browsable(true)]
      [PropertyOrder(0)]
      [XmlElement("WandAbsturzHuelsen")]
      public PG_WandAbsturzHuelsen_Data WandAbsturzHuelsen
      {
         get { return pg_WandAbsturzHuelsen_Data; }
         set { pg_WandAbsturzHuelsen_Data = value; }
      }

      #endregion

      #region Constructors

      public WandAbsturzHuelsen_Data()
      {
         FavoritFileExtension = WANDABSTURZHUELSENDATA_EXT;
         pg_WandAbsturzHuelsen_Data = new PG_WandAbsturzHuelsen_Data();

         // Links Side changes on the inner object to the image swap in Set_Attributes.
         pg_WandAbsturzHuelsen_Data.SetPropertyAttributes += new PG_WandAbsturzHuelsen_Data.SetPropertyAttributesDelegate(Set_Attributes);
      }

      #endregion

      public override AllDataBaseClass UpdateAfterDeserialize()
      {
         // After XML loading the setter may hold a newly deserialized inner object with no handler
         // from this instance. Subscribing again and calling Set_Attributes at once makes the
         // image match the loaded Side.
         pg_WandAbsturzHuelsen_Data.SetPropertyAttributes += new PG_WandAbsturzHuelsen_Data.SetPropertyAttributesDelegate(Set_Attributes);
         Set_Attributes();

         return this;
      }

      
      
      private void Set_Attributes()
      {
         // Alle Properties holen
         // möglicherweise ist es jedoch reichend nur die obersten Properties zu holen.
         // dann wird allerdings immer eine neue Zeichnung erstellt (da im Pgrid die Einstellung bleibt) auch bei Wechsel gleicher Style
         var PropertiesEntry = TypeDescriptor.GetProperties(this, true);

         foreach (PropertyDescriptor p in PropertiesEntry)
         {
            if (p.DisplayName == "WandAbsturzHuelsen")
            {
               string s = string.Empty;
               // Example: Side 1 gives "WANDABSTHUE_S". A code outside 0 to 2 leaves s as
               // string.Empty.
               switch (WandAbsturzHuelsen.Side)
               {
                  case 0: s = "WANDABSTHUE_B"; break;
                  case 1: s = "WANDABSTHUE_S"; break;
                  case 2: s = "WANDABSTHUE_U"; break;
               }

               PropertySvgAttribute.SetAttributes(p.Attributes, s, string.Empty, false);

               // Only the first descriptor whose display name matches is updated.
               break;
            }
         }

         FillPrivateArray();
      }
   }
}
