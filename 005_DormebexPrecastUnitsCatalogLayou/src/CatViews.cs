/*
 * Holds view layout settings for a property grid: a scale mode choosing between an automatic and a
 * fixed scale, plus four independent flags. The nested converter maps the two Scale_Type values to
 * localized strings, and the constructor registers one property command per scale property.
 * Setting ScaleType flips which of those two commands is read-only, so only the one matching the
 * chosen mode stays editable.
 */
using System;
using Dormebex.PropertyGrid.Attribut;
using System.ComponentModel;
using Dormebex.TypeConverters;
using Dormebex.PropertyGrid.Commands;
using Dormebex.UITypeEditors;

namespace Dormebex.PrecastUnits.Catalog.Layout
{
    public class CatViews : LayoutCategory
    {
        /// <summary>
        /// The enum carries its own converter, so any property of this type is shown through
        /// Converter_ScaleType's string pairs rather than the raw member names.
        /// </summary>
        [TypeConverter(typeof(Converter_ScaleType))]
        public enum Scale_Type
        {
            Automatic,
            Fixed
        }

        class Converter_ScaleType : Converter_EnumString
        {
            public Converter_ScaleType()
                : base(typeof(Scale_Type))
            {
                // Each enum member gets one pair, with its text taken from getStringCatalog for
                // the given id.
                addPair(Scale_Type.Automatic, Catalog.Layout.Resources.getStringCatalog(9700434, "automatische Auswahl", 1));
                addPair(Scale_Type.Fixed, Catalog.Layout.Resources.getStringCatalog(9700435, "fixiert", 1));
            }
        }

        public CatViews()
        {
            // These names must match the keys the ScaleType setter indexes, since it finds both
            // commands by name.
            this.PropertyCommands.Add(new PropertyCommand("ScaleAutomatic", true, false));
            this.PropertyCommands.Add(new PropertyCommand("ScaleFixed", true, false));

            this.ResourceManager = Catalog.Layout.Resources.ResourceManager;
        }

        #region Help functions

        /// <summary>
        /// For a defined Scale_Type exactly one of these two helpers is true, because the enum has
        /// only two members.
        /// </summary>
        private bool isAutomatic() { return m_ScaleType.Equals(Scale_Type.Automatic); }
        private bool isFixed() { return m_ScaleType.Equals(Scale_Type.Fixed); }

        #endregion

        #region default Layoutparameter

        /// <summary>
        /// The initializer sets the field directly and skips the setter, so the commands' ReadOnly
        /// flags change only once ScaleType is assigned.
        /// </summary>
        private Scale_Type m_ScaleType = Scale_Type.Automatic;
        [PropertyOrderAttribute(0), GlobalizedProperty(CategoryId = "9701458", DisplayNameId = "9700433_1", DescriptionId = "9700433_2")]
        public Scale_Type ScaleType
        {
            get { return m_ScaleType; }
            set
            {
                m_ScaleType = value;
                // Choosing Fixed gives the ScaleAutomatic command ReadOnly = true and ScaleFixed
                // ReadOnly = false, and Automatic the reverse; an integer cast outside the two
                // members would leave both read-only.
                this.PropertyCommands["ScaleAutomatic"].ReadOnly = !isAutomatic();
                this.PropertyCommands["ScaleFixed"].ReadOnly = !isFixed();
            }
        }

        private string m_strScaleAutomatic;
        [PropertyOrderAttribute(1), GlobalizedProperty(CategoryId = "9701458", DisplayNameId = "9700434_1", DescriptionId = "9700434_2")]
        public string ScaleAutomatic
        {
            get { return m_strScaleAutomatic; }
            set
            {
                m_strScaleAutomatic = value;
            }
        }

        /// <summary>
        /// Plain double with no range check; it stays 0 until assigned.
        /// </summary>
        private double m_dfScaleFixed;
        [PropertyOrderAttribute(2), GlobalizedProperty(CategoryId = "9701458", DisplayNameId = "9700435_1", DescriptionId = "9700435_2")]
        [TypeConverter(typeof(BeltaNo.KonverterBase.Fdouble))]
        public double ScaleFixed
        {
            get { return m_dfScaleFixed; }
            set
            {
                m_dfScaleFixed = value;                
            }
        }

        /// <summary>
        /// The four flags below use a different CategoryId from the scale properties, share the
        /// checkbox converter and editor, and all start false.
        /// </summary>
        private bool m_bThickLine = false;
        [PropertyOrderAttribute(3), GlobalizedProperty(CategoryId = "9700432", DisplayNameId = "9700436_1", DescriptionId = "9700436_2")]
        [TypeConverter(typeof(Converter_CheckBox))]
        [Editor(typeof(Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor))]
        public bool ThickLine
        {
            get { return m_bThickLine; }
            set { m_bThickLine = value; }
        }

        private bool m_bAllElementsColorOne = false;
        [PropertyOrderAttribute(4), GlobalizedProperty(CategoryId = "9700432", DisplayNameId = "9700437_1", DescriptionId = "9700437_2")]
        [TypeConverter(typeof(Converter_CheckBox))]
        [Editor(typeof(Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor))]
        public bool AllElementsColorOne
        {
            get { return m_bAllElementsColorOne; }
            set { m_bAllElementsColorOne = value; }
        }

        private bool m_bAutoDeterminePenFromTextHeight =  false;
        [PropertyOrderAttribute(5), GlobalizedProperty(CategoryId = "9700432", DisplayNameId = "9700438_1", DescriptionId = "9700438_2")]
        [TypeConverter(typeof(Converter_CheckBox))]
        [Editor(typeof(Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor))]
        public bool AutoDeterminePenFromTextHeight
        {
            get { return m_bAutoDeterminePenFromTextHeight; }
            set { m_bAutoDeterminePenFromTextHeight = value; }
        }

        private bool m_bPrintConstructionsLines = false;
        [PropertyOrderAttribute(6), GlobalizedProperty(CategoryId = "9700432", DisplayNameId = "9700439_1", DescriptionId = "9700439_2")]
        [TypeConverter(typeof(Converter_CheckBox))]
        [Editor(typeof(Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor))]
        public bool PrintConstructionsLines
        {
            get { return m_bPrintConstructionsLines; }
            set { m_bPrintConstructionsLines = value; }
        }
        #endregion default Layoutparameter
    }
}
