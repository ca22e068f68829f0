/*
 * Holds the settings for dimension line type D: a transport point position, two distances and a
 * fix flag. Each value sits in a plain field behind a get/set property, with no validation.
 * Masslinie_Pages creates this class only for the item name "Masslinientyp_D" and pairs it with
 * VerlegetextABD, the same text settings class that types A and B use. The properties appear in
 * category IDS_EIGENSCHAFTEN with order values 0 to 3.
 */
using System.ComponentModel;
using Dormebex.Masslinie.StringTables;
using Dormebex.PropertyGrid.Types;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Commands;
using System.Xml.Serialization;
using Dormebex.Masslinie.Editors;
using Dormebex.TypeConverters;
using Dormebex.UITypeEditors;
using Dormebex.Masslinie.TypeConverters;

namespace Dormebex.Masslinie.PG_Data
{
   /// <summary>
   /// Eigenschaften-Funktionalität für das Favoriten-Objekt "Masslinien Typ D".
   /// </summary>
   [GlobalizedTypeAttribute(BaseName = "NPMasslinieStringTable", Properties_Sort=false)]
   public class MasslinieD: MasslinieBase
   {
      #region Member

      private Positions	m_Transportpunkt;
      private bool		   m_bFixieren;
      /// <summary>
      /// The offsets are held as doubles. Both properties below are marked with DecimalPlaces = 3
      /// and use Editor_PaintBitmap, and their setters accept any value, including negative ones.
      /// </summary>
      private double 		m_dAbstandDy;
      private double 		m_dAbstandDx;
      #endregion
      // Konstruktoren
      #region Constructors

      public MasslinieD ()
      {
         // A new instance starts at the middle position with zero offsets and fixing off. These
         // values are used until the settings are assigned or read back.
         m_Transportpunkt   = Positions.Middle;                                   
         m_dAbstandDx		= 0.0;
         m_dAbstandDy		= 0.0;
         m_bFixieren			= false;
      }
      #endregion
    #region Properties

    [GlobalizedPropertyAttribute
            ( 
                  CategoryId = "IDS_EIGENSCHAFTEN"
                  ,  DisplayNameId = "IDS_TRANSPORTPUNKT"
               ,  DescriptionId = "IDS_TRANSPORTPUNKT_DESC"
               ,  CategoryOrder=1
            )]
    [Editor(typeof(Editor_Position), typeof(System.Drawing.Design.UITypeEditor))]
    [PropertyOrderAttribute(0)]
    [System.ComponentModel.BrowsableAttribute(true)]
    public Positions Transportpunkt
    {
       get { return m_Transportpunkt; }
       set { m_Transportpunkt = value; }
    }
    
    [GlobalizedPropertyAttribute
          ( 
                CategoryId = "IDS_EIGENSCHAFTEN"
                ,  DisplayNameId = "IDS_ABSTANDDX"
             ,  DescriptionId = "IDS_ABSTANDDX_DESC"
             ,  CategoryOrder=1
          )]
    [PropertyDecPlaces(DecimalPlaces = 3)]
    [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
    [PropertyOrderAttribute(1)]
    [System.ComponentModel.BrowsableAttribute(true)]
    public double		AbstandDx
    {
       get	{	return m_dAbstandDx;	}
       set	{	m_dAbstandDx = value;	}
    }

    [GlobalizedPropertyAttribute
          ( 
                CategoryId = "IDS_EIGENSCHAFTEN"
                ,  DisplayNameId = "IDS_ABSTANDDY"
             ,  DescriptionId = "IDS_ABSTANDDY_DESC"
             ,  CategoryOrder=1
          )]
    [PropertyDecPlaces(DecimalPlaces = 3)]
    [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
    [PropertyOrderAttribute(2)]
    [System.ComponentModel.BrowsableAttribute(true)]
    public double		AbstandDy
    {
       get	{	return m_dAbstandDy;	}
       set	{	m_dAbstandDy = value;	}
    }

    /// <summary>
    /// Fixieren is a check-box flag like those in MasslinieAB, using the same converter and editor.
    /// </summary>
    [GlobalizedPropertyAttribute
          ( 
                CategoryId = "IDS_EIGENSCHAFTEN"
                ,  DisplayNameId = "IDS_FIXIEREN"
             ,  DescriptionId = "IDS_FIXIEREN_DESC"
             ,  CategoryOrder=1
          )]
    [TypeConverter(typeof(Converter_CheckBox))]
    [Editor(typeof(Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor))]
    [PropertyOrderAttribute(3)]
    [System.ComponentModel.BrowsableAttribute(true)]
    public bool Fixieren
    {
       get { return m_bFixieren; }
       set { m_bFixieren = value; }
    }
    #endregion
   }
}
