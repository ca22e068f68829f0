/*
 * Declares the Representation choice (wire, hidden, exact) for located cells. Its nested converter
 * gives each member a display name, taken from the catalog under one shared catalog number.
 */
using System.ComponentModel;
using Dormebex.TypeConverters;
using Dormebex.NBase.NKonverter;
using Dormebex.BeltaNo.KonverterBase;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Descriptor;
using Dormebex.PropertyGrid.PGContainer;

namespace Dormebex.PrecastUnits.Catalog.Layout
{
    #region LocatedCell_custom_properties

    public class LocatedCell : LayoutCategory
    {
        public LocatedCell() : base() { }
        
        #region Class Representation
        
        [TypeConverter(typeof(Converter_Representation))]
        public enum Representation
        {
            wire,
            hidden,
            exact
        }

        /// <summary>
        /// Pairs are added in enum order with indexes 1 to 3. Each index is passed to
        /// Resources.getStringCatalog together with its string literal.
        /// </summary>
        class Converter_Representation : Converter_EnumString
        {
            public Converter_Representation()
                : base(typeof(LocatedCell.Representation))
            {
                int nCatalogNr = 9701457;
                addPair(LocatedCell.Representation.wire, Resources.getStringCatalog(nCatalogNr, "Draht", 1));
                addPair(LocatedCell.Representation.hidden, Resources.getStringCatalog(nCatalogNr, "Hidden", 2));
                addPair(LocatedCell.Representation.exact, Resources.getStringCatalog(nCatalogNr, "exakt", 3));
            }
        }
        #endregion
    }

    #endregion

}
