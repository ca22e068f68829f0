using Dormebex.Masslinie.StringTables;
using Dormebex.PropertyGrid.Types;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Commands;
using System.Xml.Serialization;
using Dormebex.TypeConverters;
using Dormebex.UITypeEditors;
using Dormebex.Masslinie.Editors;

namespace Dormebex.Masslinie.PG_Data
{
   /// <summary>
   /// Eigenschaften-Funktionalität für das Favoriten-Objekt "Masslinien Typ C"..
   /// </summary>
   [GlobalizedTypeAttribute(BaseName = "NPMasslinieStringTable", Properties_Sort=false)]
   public class MasslinieC: MasslinieBase
   {
      // Konstruktoren

      public MasslinieC ()
      {
      }
   }
}
