/*
 * Holds the settings for dimension line type E: distance, length and angle, each a double behind a
 * plain get/set property with no range checks. Masslinie_Pages creates this class only for
 * "Masslinientyp_E" and pairs it with VerlegetextE. All three properties share the same shape:
 * DecimalPlaces = 3, Editor_PaintBitmap, and PropertyOrderAttribute values 0 to 2 in category
 * IDS_EIGENSCHAFTEN.
 */
using System.ComponentModel;
using Dormebex.Masslinie.StringTables;
using Dormebex.PropertyGrid.Types;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Commands;
using System.Xml.Serialization;
using Dormebex.TypeConverters;
using Dormebex.UITypeEditors;

namespace Dormebex.Masslinie.PG_Data
{
   /// <summary>
   /// Eigenschaften-Funktionalität für das Favoriten-Objekt "Masslinien Typ E".
   /// </summary>
   [GlobalizedTypeAttribute(BaseName = "NPMasslinieStringTable", Properties_Sort=false)]
   public class MasslinieE: MasslinieBase
   {
        #region Member

        /// <summary>
        /// The class only stores what is assigned, so zero and negative values pass through
        /// unchanged.
        /// </summary>
        private double m_dAbstand;
        private double m_dLaenge;
        private double m_dWinkel;
        #endregion
        #region Constructors

        public MasslinieE()
        {
           // All three values start at 0.0, so a new type E entry has no distance, length or angle
           // until they are set or read back.
           m_dAbstand	   = 0.0;
           m_dLaenge	   = 0.0;
           m_dWinkel	   = 0.0;
        }
        #endregion
        #region Properties

        [GlobalizedPropertyAttribute
              ( 
                    CategoryId = "IDS_EIGENSCHAFTEN"
                    ,  DisplayNameId = "IDS_ABSTAND"
                 ,  DescriptionId = "IDS_ABSTAND_DESC"
                 ,  CategoryOrder=1
              )]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        [PropertyOrderAttribute(0)]
        [System.ComponentModel.BrowsableAttribute(true)]
        public double Abstand
        {
           get { return m_dAbstand; }
           set { m_dAbstand = value; }
        }

        [GlobalizedPropertyAttribute
              ( 
                    CategoryId = "IDS_EIGENSCHAFTEN"
                    ,  DisplayNameId = "IDS_LAENGE"
                 ,  DescriptionId = "IDS_LAENGE_DESC"
                 ,  CategoryOrder=1
              )]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        [PropertyOrderAttribute(1)]
        [System.ComponentModel.BrowsableAttribute(true)]
        public double Laenge
        {
           get { return m_dLaenge; }
           set { m_dLaenge = value; }
        }

        /// <summary>
        /// The angle is stored as given, with no normalization to any range; a value of 370 stays
        /// 370.
        /// </summary>
        [GlobalizedPropertyAttribute
              ( 
                    CategoryId = "IDS_EIGENSCHAFTEN"
                    ,  DisplayNameId = "IDS_WINKEL"
                 ,  DescriptionId = "IDS_WINKEL_DESC"
                 ,  CategoryOrder=1
              )]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        [PropertyOrderAttribute(2)]
        [System.ComponentModel.BrowsableAttribute(true)]
        public double Winkel
        {
           get { return m_dWinkel; }
           set { m_dWinkel = value; }
        }
        #endregion
   }
}
