/*
 * Holds three distance limits (top, bottom and side) for display in a property grid as an
 * expandable object whose collapsed row shows empty text. Each constructor fills the values and
 * then registers one property command per limit in the inherited PropertyCommands collection. It
 * then marks all three commands visible. Registration has to run before visibility, because the
 * visibility step looks the commands up by name. The copy constructor copies only the three
 * numbers and builds its commands anew rather than taking them from the original.
 */
using System;
using System.ComponentModel;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Commands;
using Dormebex.TypeConverters;
using Dormebex.UITypeEditors;

namespace Dormebex.FertigteileGUI.PG_Data
{
    /// <summary>
    /// Inherits the expandable behaviour of ExpandableObjectConverter, so the grid can still open
    /// the object into its three child values. Only the summary text is replaced.
    /// </summary>
    internal class Expandable_BewRandAbstd_Converter : System.ComponentModel.ExpandableObjectConverter
    {

        public override object ConvertTo(System.ComponentModel.ITypeDescriptorContext context, System.Globalization.CultureInfo culture, object value, Type destinationType)
        {
            // For a string request on this type the result is always the empty string, so the
            // collapsed row shows no summary. Every other value or target type goes to the base
            // converter.
            if (destinationType == typeof(string) && value is PG_BewRandAbstd_Data)
            {
                PG_BewRandAbstd_Data objBew = (PG_BewRandAbstd_Data)value;
                return "";
            }

            //Always call base, in case of another data-type is used.
            return base.ConvertTo(context, culture, value, destinationType);
        }
    }


    [TypeConverter(typeof(Expandable_BewRandAbstd_Converter))]
    [GlobalizedTypeAttribute(BaseName = "IxsaVexStringTable")]
    public class PG_BewRandAbstd_Data : Dormebex.DordaVik.PG_Data.PG_BaseClass
    {
        /// <summary>
        /// The attributes set display to three decimal places. The setter stores whatever it is
        /// given, with no range check, so negative values pass through unchanged.
        /// </summary>
        double m_fNearFarLimitTOP;
        [TypeConverter(typeof(Converter_Dimension))]
        [PropertyOrderAttribute(0)]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [GlobalizedProperty(CategoryId = "IDS_BEWEHRUNG", DisplayNameId = "IDS_GRENZ_ABSTD_TOP", DescriptionId = "IDS_GRENZ_ABSTD_TOP_DESC", CategoryOrder = 1)]
        [System.ComponentModel.Editor(typeof(Dormebex.UITypeEditors.Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        public double NearFarLimitTOP
        {
            get { return m_fNearFarLimitTOP; }
            set { m_fNearFarLimitTOP = value; }
        }
        double m_fNearFarLimitBOTTOM;
        [TypeConverter(typeof(Converter_Dimension))]
        [PropertyOrderAttribute(1)]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [GlobalizedProperty(CategoryId = "IDS_BEWEHRUNG", DisplayNameId = "IDS_GRENZ_ABSTD_BOTTOM", DescriptionId = "IDS_GRENZ_ABSTD_BOTTOM_DESC", CategoryOrder = 1)]
        [System.ComponentModel.Editor(typeof(Dormebex.UITypeEditors.Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        public double NearFarLimitBOTTOM
        {
            get { return m_fNearFarLimitBOTTOM; }
            set { m_fNearFarLimitBOTTOM = value; }
        }

        double m_fNearFarLimitSIDE;
        [TypeConverter(typeof(Converter_Dimension))]
        [PropertyOrderAttribute(2)]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [GlobalizedProperty(CategoryId = "IDS_BEWEHRUNG", DisplayNameId = "IDS_GRENZ_ABSTD_SIDE", DescriptionId = "IDS_GRENZ_ABSTD_SIDE_DESC", CategoryOrder = 1)]
        [System.ComponentModel.Editor(typeof(Dormebex.UITypeEditors.Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        public double NearFarLimitSIDE
        {
            get { return m_fNearFarLimitSIDE; }
            set { m_fNearFarLimitSIDE = value; }
        }
        /// <summary>
        /// All three limits start at 0.0. AddPropertyCommands must run before SetVisibility, since
        /// SetVisibility indexes PropertyCommands by name.
        /// </summary>
        public PG_BewRandAbstd_Data()
        {
            m_fNearFarLimitTOP = 0.0;
            m_fNearFarLimitBOTTOM = 0.0;
            m_fNearFarLimitSIDE = 0.0;

            this.AddPropertyCommands();
            this.SetVisibility();
        }

        /// <summary>
        /// orig is read directly, so a null orig fails at once. Visibility is not copied:
        /// SetVisibility sets every limit visible again.
        /// </summary>
        public PG_BewRandAbstd_Data(PG_BewRandAbstd_Data orig)
        {
            m_fNearFarLimitTOP = orig.NearFarLimitTOP;
            m_fNearFarLimitBOTTOM = orig.NearFarLimitBOTTOM;
            m_fNearFarLimitSIDE = orig.NearFarLimitSIDE;

            this.AddPropertyCommands();
            this.SetVisibility();
        }

        /// <summary>
        /// Each name string must match its property name exactly, because SetVisibility finds the
        /// commands by these strings.
        /// </summary>
        private void AddPropertyCommands()
        {
            this.PropertyCommands.Add(new PropertyCommand("NearFarLimitTOP", true, false));
            this.PropertyCommands.Add(new PropertyCommand("NearFarLimitBOTTOM", true, false));
            this.PropertyCommands.Add(new PropertyCommand("NearFarLimitSIDE", true, false));
        }

        /// <summary>
        /// Switch the Browsable state of the view_only properties
        /// </summary> 
        private void SetVisibility()
        {
            // Visibility is set unconditionally, so every limit is shown whatever the values are.
            this.PropertyCommands["NearFarLimitTOP"].Visible = true;
            this.PropertyCommands["NearFarLimitBOTTOM"].Visible = true;
            this.PropertyCommands["NearFarLimitSIDE"].Visible = true;
        }
    }
}
