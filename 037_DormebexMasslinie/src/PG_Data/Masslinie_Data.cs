/*
 * Top-level data object for the dimension-line palette, owning one Masslinie_Pages instance that
 * it exposes as PagesInput. NPMasslinieUC builds this object from the selected item name. Its
 * Write_LastState and Read_LastState methods reach both settings objects through PagesInput.
 */
using System.ComponentModel;
using Dormebex.PropertyGrid.Commands;
using Dormebex.DordaVik.PG_Data;
using Dormebex.Masslinie.StringTables;
using Dormebex.PropertyGrid.Types;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.Masslinie.Editors;
using Dormebex.Masslinie.TypeConverters;

namespace Dormebex.Masslinie.PG_Data
{
   /// <summary>
   /// Eigenschaften-Funktionalität für das Favoriten-Objekt "Masslinie".
   /// </summary>
   [GlobalizedTypeAttribute(BaseName = "NPMasslinieStringTable")]
   public class Masslinie_Data : AllDataBaseClass
   {
      #region Member

      private Masslinie_Pages m_pages;
      #endregion
      #region Constructors

      /// <summary>
      /// Without an item name, the pages fall back to the type A/B settings and VerlegetextABD.
      /// </summary>
      public Masslinie_Data() : base(true)
      {
         m_pages  = new Masslinie_Pages();
      }

      /// <summary>
      /// The item name is passed on unchanged; Masslinie_Pages uses it to pick the concrete
      /// settings classes.
      /// </summary>
      public Masslinie_Data(string selectedItem) : base(true)
      {
         m_pages  = new Masslinie_Pages(selectedItem);
      }
      #endregion
      #region Properties

      [GlobalizedPropertyAttribute
      ( 
            CategoryId = ""
         ,  DisplayNameId = "IDS_MASSLINIEPAGES"
         ,  DescriptionId = "IDS_MASSLINIEPAGES_DESC"
         ,  CategoryOrder=1
      )]
      [System.ComponentModel.BrowsableAttribute(true)]
      public Masslinie_Pages PagesInput
      {
         get {	return	m_pages;	}
         set {	m_pages = value;	}
      }
      #endregion
   }
}
