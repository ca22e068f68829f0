/*
 * Holds the settings edited for dimension line types A and B: four check-box flags and one integer
 * with its own dialog editor, each kept in a plain field with no validation. Masslinie_Pages
 * creates this class for the item names "Masslinientyp_A" and "Masslinientyp_B" and for any
 * unknown name, so both types share it. For type B only, the user control also adds property
 * commands named Stuckzahl and StuckzahlAbstand. All five properties sit in category
 * IDS_EIGENSCHAFTEN, and their PropertyOrderAttribute values run from 0 to 4 in declaration order.
 */
using System.ComponentModel;
using Dormebex.Masslinie.StringTables;
using Dormebex.PropertyGrid.Types;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Commands;
using System.Xml.Serialization;
using Dormebex.TypeConverters;
using Dormebex.UITypeEditors;
using Dormebex.Masslinie.Editors;
using Dormebex.Interfaces;

namespace Dormebex.Masslinie.PG_Data
{
   /// <summary>
   /// Eigenschaften-Funktionalität für das Favoriten-Objekt "Masslinien Typ A und B".
   /// </summary>
   [GlobalizedTypeAttribute(BaseName = "NPMasslinieStringTable", Properties_Sort=false)]
   public class MasslinieAB: MasslinieBase
   {
      #region Member

      /// <summary>
      /// Backing fields for the properties below. Each property is a plain get/set pair, so any
      /// assigned value is kept exactly as given.
      /// </summary>
      private bool      m_bBemassung;

      private bool      m_bMarkierung;

      private bool      m_bStuckzahl;
      private bool      m_bStuckzahlAbstand;

      /// <summary>
      /// This integer is edited through Editor_MasslinieDlg, not a check box. It starts at 0, and
      /// no range is enforced here.
      /// </summary>
      private int       m_nMasslinieDlg;
      #endregion
      // Konstruktoren
      #region Constructors

      public MasslinieAB ()
      {
         // A new instance starts with every flag cleared and the dialog value at 0. These values
         // stay in place until they are set or read back from a saved state.
         m_bBemassung         = false;
         m_bMarkierung        = false;
         m_bStuckzahl         = false;
         m_bStuckzahlAbstand  = false;
         m_nMasslinieDlg      = 0;
      }
      #endregion
    #region Properties

    [GlobalizedPropertyAttribute
            ( 
                  CategoryId = "IDS_EIGENSCHAFTEN"
                  ,  DisplayNameId = "IDS_BEMASSUNG"
               ,  DescriptionId = "IDS_BEMASSUNG_DESC"
               ,  CategoryOrder=1
            )]
    [TypeConverter(typeof(Converter_CheckBox))]
    [Editor(typeof(Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor))]
    [PropertyOrderAttribute(0)]
    [System.ComponentModel.BrowsableAttribute(true)]
    public bool Bemassung
    {
       get { return m_bBemassung;	}
       set { m_bBemassung = value;	}
    }

    [GlobalizedPropertyAttribute
          ( 
                CategoryId = "IDS_EIGENSCHAFTEN"
                ,  DisplayNameId = "IDS_MARKIERUNG"
             ,  DescriptionId = "IDS_MARKIERUNG_DESC"
             ,  CategoryOrder=1
          )]
    [TypeConverter(typeof(Converter_CheckBox))]
    [Editor(typeof(Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor))]
    [PropertyOrderAttribute(1)]
    [System.ComponentModel.BrowsableAttribute(true)]
    public bool Markierung
    {
       get { return m_bMarkierung; }
       set { m_bMarkierung = value; }
    }
     
    /// <summary>
    /// Stuckzahl and StuckzahlAbstand are the two properties the user control registers
    /// PropertyCommands for when the selected item is type B. For type A, no such commands are
    /// added.
    /// </summary>
    [GlobalizedPropertyAttribute
          ( 
                CategoryId = "IDS_EIGENSCHAFTEN"
                ,  DisplayNameId = "IDS_STUCKZAHL"
             ,  DescriptionId = "IDS_STUCKZAHL_DESC"
             ,  CategoryOrder=1
          )]
    [TypeConverter(typeof(Converter_CheckBox))]
    [Editor(typeof(Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor))]
    [PropertyOrderAttribute(2)]
    [System.ComponentModel.BrowsableAttribute(true)]
    public bool Stuckzahl
    {
       get { return m_bStuckzahl; }
       set { m_bStuckzahl = value; }
    }

    [GlobalizedPropertyAttribute
          ( 
                CategoryId = "IDS_EIGENSCHAFTEN"
                ,  DisplayNameId = "IDS_STUCKZAHLABSTAND"
             ,  DescriptionId = "IDS_STUCKZAHLABSTAND_DESC"
             ,  CategoryOrder=1
          )]
    [TypeConverter(typeof(Converter_CheckBox))]
    [Editor(typeof(Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor))]
    [PropertyOrderAttribute(3)]
    [System.ComponentModel.BrowsableAttribute(true)]
    public bool StuckzahlAbstand
    {
       get { return m_bStuckzahlAbstand; }
       set { m_bStuckzahlAbstand = value; }
    }

    /// <summary>
    /// Unlike the four flags, this int carries PropertyGrResourcesType CustomGraphic and
    /// Converter_StringEmpty alongside its own editor.
    /// </summary>
    [GlobalizedPropertyAttribute
          ( 
                CategoryId = "IDS_EIGENSCHAFTEN"
                ,  DisplayNameId = "IDS_MASSLINIEDLG"
             ,  DescriptionId = "IDS_MASSLINIEDLG_DESC"
             ,  CategoryOrder=1
          )]
    [PropertyGrResourcesType(GrResourcesType.CustomGraphic)]
    [TypeConverter(typeof(Converter_StringEmpty))]
    [Editor(typeof(Editor_MasslinieDlg), typeof(System.Drawing.Design.UITypeEditor))]
    [PropertyOrderAttribute(4)]
    [System.ComponentModel.BrowsableAttribute(true)]
    public int MasslinieDlg
    {
       get { return m_nMasslinieDlg; }
       set { m_nMasslinieDlg = value; }
    }
    #endregion
   }
}
