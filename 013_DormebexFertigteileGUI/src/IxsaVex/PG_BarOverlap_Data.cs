/*
 * Holds four double values, one each for bottom, top, left and right, as an object edited in a
 * property grid. Attributes on each property pick localized texts, fix the display order, show
 * three decimal places and convert values through Converter_Dimension. Both constructors set the
 * values and then run the same three registration steps in a fixed order: add one property command
 * per property, mark each one visible, then add one range check per property.
 */
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Commands;
using Dormebex.DordaVik.PG_Data;
using Dormebex.NemNET_Interfaces;
using Dormebex.TypeConverters;

namespace Dormebex.FertigteileGUI.IxsaVex
{
    /// <summary>
    /// The type converter lets the grid show this object as an expandable node holding the four
    /// values.
    /// </summary>
    [GlobalizedType(BaseName = "IxsaVexStringTable")]
    [System.ComponentModel.TypeConverter(typeof(Expandable_BarOverlapConverter))]
    public class PG_BarOverlap_Data : PG_BaseClass
    {



        #region private variables
        /// <summary>
        /// Plain backing fields: the setters store any value, so the limits registered in
        /// AddValidationCommands are not checked here.
        /// </summary>
        private double m_BarOverlapBottom;

        private double m_BarOverlapTop;

        private double m_BarOverlapLeft;

        private double m_BarOverlapRight;


        #endregion

        #region public Properties
        /// <summary>
        /// PropertyOrder 0 to 3 sets the order of the four entries, and the shared CategoryId and
        /// CategoryOrder keep them together in one category.
        /// </summary>
        [PropertyOrder(0)]
        [GlobalizedProperty(
            CategoryId = "IDS_EISENUEBERSTAND"
            , DisplayNameId = "IDS_EISENUEBERSTAND_UNTEN"
            , DescriptionId = "IDS_EISENUEBERSTAND_UNTEN_DESC"
            , CategoryOrder = 1
            )]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [System.ComponentModel.TypeConverter(typeof(Converter_Dimension))]
        public  double  BarOverlapBottom
        {
            get { return m_BarOverlapBottom; }
            set  { m_BarOverlapBottom = value; }
        }

        [PropertyDecPlaces(DecimalPlaces = 3)]
        [GlobalizedProperty(
            CategoryId = "IDS_EISENUEBERSTAND"
            , DisplayNameId = "IDS_EISENUEBERSTAND_OBEN"
            , DescriptionId = "IDS_EISENUEBERSTAND_OBEN_DESC"
            , CategoryOrder = 1
            )]
        [PropertyOrder(1)]
        [System.ComponentModel.TypeConverter(typeof(Converter_Dimension))]
        public double BarOverlapTop
        {
            get { return m_BarOverlapTop; }
            set { m_BarOverlapTop = value; }
        }

        [PropertyOrder(2)]
        [System.ComponentModel.TypeConverter(typeof(Converter_Dimension))]
        [GlobalizedProperty(
            CategoryId = "IDS_EISENUEBERSTAND"
            , DisplayNameId = "IDS_EISENUEBERSTAND_LINKS"
            , DescriptionId = "IDS_EISENUEBERSTAND_LINKS_DESC"
            , CategoryOrder = 1
            )]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        public  double  BarOverlapLeft
        {
            get { return m_BarOverlapLeft; }
            set  { m_BarOverlapLeft = value; }
        }

        [System.ComponentModel.TypeConverter(typeof(Converter_Dimension))]
        [PropertyOrder(3)]
        [GlobalizedProperty(
            CategoryId = "IDS_EISENUEBERSTAND"
            , DisplayNameId = "IDS_EISENUEBERSTAND_RECHTS"
            , DescriptionId = "IDS_EISENUEBERSTAND_RECHTS_DESC"
            , CategoryOrder = 1
            )]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        public double BarOverlapRight
        {
            get { return m_BarOverlapRight; }
            set { m_BarOverlapRight = value; }
        }
        #endregion
        #region constructors

        public PG_BarOverlap_Data()
        {
            m_BarOverlapBottom  = 0.0;
            m_BarOverlapTop     = 0.0;
            m_BarOverlapLeft    = 0.0;
            m_BarOverlapRight   = 0.0;

            // AddPropertyCommands must run first, because Set_Visibility looks up by name the
            // entries it adds.
            AddPropertyCommands();
            Set_Visibility();
            AddValidationCommands();
        }

        /// <summary>
        /// orig_data must not be null. Only the four values are copied. The commands are registered
        /// again on this instance rather than taken from orig_data.
        /// </summary>
        public PG_BarOverlap_Data(PG_BarOverlap_Data orig_data)
        {
            m_BarOverlapBottom  = orig_data.BarOverlapBottom;
            m_BarOverlapTop     = orig_data.BarOverlapTop;
            m_BarOverlapLeft    = orig_data.BarOverlapLeft;
            m_BarOverlapRight   = orig_data.BarOverlapRight;

            AddPropertyCommands();
            Set_Visibility();
            AddValidationCommands();
        }


        #endregion

        #region private methods

        /// <summary>
        /// Each string must match a property name exactly, so renaming a property means changing
        /// its string here, in Set_Visibility and in AddValidationCommands.
        /// </summary>
        void AddPropertyCommands()
        {
            PropertyCommands.Add(new PropertyCommand("BarOverlapBottom", true, false));
            PropertyCommands.Add(new PropertyCommand("BarOverlapTop", true, false));
            PropertyCommands.Add(new PropertyCommand("BarOverlapLeft", true, false));
            PropertyCommands.Add(new PropertyCommand("BarOverlapRight", true, false));
        }

        /// <summary>
        /// All four entries are shown; there is no case in which any of them is hidden.
        /// </summary>
        void Set_Visibility()
        {
            PropertyCommands["BarOverlapBottom"].Visible = true;
            PropertyCommands["BarOverlapTop"].Visible = true;
            PropertyCommands["BarOverlapLeft"].Visible = true;
            PropertyCommands["BarOverlapRight"].Visible = true;

        }

        /// <summary>
        /// Each value is limited to the range -100000 to 100000, so negative overlaps pass too:
        /// -2.5 is inside the range, while 150000 is outside it.
        /// </summary>
        void AddValidationCommands()
        {
            PropertyValidationCommands.Add(  new PropertyValidationCommand("BarOverlapBottom", -100000, 100000));
            PropertyValidationCommands.Add(  new PropertyValidationCommand("BarOverlapTop", -100000, 100000));
            PropertyValidationCommands.Add(  new PropertyValidationCommand("BarOverlapLeft", -100000, 100000));
            PropertyValidationCommands.Add(  new PropertyValidationCommand("BarOverlapRight", -100000, 100000));
        }
        #endregion
    }
}
