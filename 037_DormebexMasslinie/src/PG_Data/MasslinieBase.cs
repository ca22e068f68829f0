/*
 * Abstract common type for every dimension-line settings class, so Masslinie_Pages can hold any
 * variant in one MasslinieBase field. The XmlInclude attributes let an XmlSerializer that meets a
 * MasslinieBase-typed member write and read the four listed subclasses.
 */
using Dormebex.Masslinie.PG_Data;
using Dormebex.Masslinie.StringTables;
using Dormebex.PropertyGrid.Commands;
using System.Xml.Serialization;
using Dormebex.DordaVik.PG_Data;
using Dormebex.PropertyGrid.Attribut;

namespace Dormebex.Masslinie.PG_Data
{
   /// <summary>
   /// Abstract base class for PG-Interface of dimension line class in palette
   /// </summary>
   [GlobalizedTypeAttribute(BaseName = "NPMasslinieStringTable", Properties_Sort=false)]
   [XmlInclude(typeof(MasslinieAB))]
   [XmlInclude(typeof(MasslinieC))]
   [XmlInclude(typeof(MasslinieD))]
   [XmlInclude(typeof(MasslinieE))]
   public abstract class MasslinieBase : PG_BaseClass
   {
      #region Constructors

      public MasslinieBase() : base()
      {
      }
      #endregion
   }  
}
