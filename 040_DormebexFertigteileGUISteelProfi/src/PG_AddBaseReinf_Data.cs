/*
 * Holds the bar diameters and lengths for three reinforcement groups of a circular beam steel
 * profile (end, edge and inside) and presents them as property grid rows through the
 * DynamicTypeDescriptor base. Each group has a diameter plus one or two lengths. A length row is
 * shown only while its group's diameter is nonzero. The constructor registers a command per
 * property, applies the initial visibility and then adds range checks for the lengths. Each
 * diameter setter reruns Set_Visibility so the grid follows edits.
 */
using System.ComponentModel;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Commands;
using Dormebex.PropertyGrid.Descriptor;
using Dormebex.TypeConverters;
using Dormebex.TypeConverters.FertCatalog;

namespace Dormebex.FertigteileGUI.SteelProfileGUI
{
    /// <summary>
    /// Fills the base class's PropertyCommands and PropertyValidationCommands collections, keyed by
    /// the exact public property names.
    /// </summary>
    [GlobalizedType(BaseName = "SteelProfileGUIStringTable")]
    public class PG_AddBaseReinf_Data : DynamicTypeDescriptor
    {           
        //H-Querschnitt
        private uint m_CircularBeamSteelprofileEndEdgeDiameter;
        /// <summary>
        /// These lengths belong to the end diameter above, and they keep their values while hidden
        /// because nothing here resets them.
        /// </summary>
        private double m_CircularBeamSteelprofileEndEdgeMinLength;
        private double m_CircularBeamSteelprofileEndEdgeBendingLength;

        /// <summary>
        /// The edge group follows the same pattern as the end group: a diameter of 0 hides both
        /// lengths below it.
        /// </summary>
        private uint m_CircularBeamSteelprofileEdgeDiameter;
        private double m_CircularBeamSteelprofileEdgeMinLength;
        private double m_CircularBeamSteelprofileEdgeBendingLength;

        /// <summary>
        /// The inside group has a single length instead of a minimum length and a bending length.
        /// </summary>
        private uint m_CircularBeamSteelprofileInsideDiameter;
        private double m_CircularBeamSteelprofileInsideLength;
        
        // IDS_RANDEINF_ENDPROFIL - Randeinfassung - Endprofil
	    // IDS_RANDEINF_RANDPROFIL - Randeinfassung - Randprofil

        #region H-Querschnitt

        [PropertySvg(SvgId = "FA01"),
        PropertyOrderAttribute(0),
        GlobalizedProperty(CategoryId = "IDS_RANDEINF_ENDPROFIL",
            DisplayNameId = "IDS_RANDEINF_DURCHM",
            DescriptionId = "IDS_RANDEINF_DURCHM_END_DESC",
            CategoryOrder=1),
        TypeConverter(typeof(Converter_Durchmesser))]        
        public uint CircularBeamSteelprofileEndEdgeDiameter
        {
            get { return m_CircularBeamSteelprofileEndEdgeDiameter; }
            set
            {
                // The field must be written before Set_Visibility runs, because that method reads
                // it; setting 12 shows the two end lengths, and setting 0 hides them again without
                // clearing their values.
                m_CircularBeamSteelprofileEndEdgeDiameter = value;
                Set_Visibility();
            }
        }

        /// <summary>
        /// PropertyOrderAttribute numbers run 0 to 7 over all eight properties, and CategoryOrder
        /// 1, 2 and 3 groups them as end, edge and inside; lengths use Converter_Dimension with
        /// DecimalPlaces = 3, while diameters use Converter_Durchmesser.
        /// </summary>
        [PropertyOrderAttribute(1),
        TypeConverter(typeof(Converter_Dimension)),
        GlobalizedProperty(CategoryId = "IDS_RANDEINF_ENDPROFIL",
            DisplayNameId = "IDS_RANDEINF_MIN_LAENGE",
            DescriptionId = "IDS_RANDEINF_MIN_LAENGE_END_DESC",
            CategoryOrder = 1),
        PropertySvg(SvgId = "FA01"),
        PropertyDecPlaces(DecimalPlaces = 3)]
        public double CircularBeamSteelprofileEndEdgeMinLength
        {
            get { return m_CircularBeamSteelprofileEndEdgeMinLength; }
            // The setter does no check; the only limit on this value is the 0 to 100000 entry
            // added in AddValidationCommands.
            set { m_CircularBeamSteelprofileEndEdgeMinLength = value; }
        }

        [PropertyOrderAttribute(2),
        TypeConverter(typeof(Converter_Dimension)),
        GlobalizedProperty(CategoryId = "IDS_RANDEINF_ENDPROFIL",
        DisplayNameId = "IDS_RANDEINF_ABBBIEG_LAENGE",
        DescriptionId = "IDS_RANDEINF_ABBBIEG_LAENGE_END_DESC",
        CategoryOrder = 1),
        PropertySvg(SvgId = "FA01"),
        PropertyDecPlaces(DecimalPlaces = 3)]
        public double CircularBeamSteelprofileEndEdgeBendingLength
        {
            get { return m_CircularBeamSteelprofileEndEdgeBendingLength; }
            set { m_CircularBeamSteelprofileEndEdgeBendingLength = value; }
        }

        [PropertyOrderAttribute(3),
        TypeConverter(typeof(Converter_Durchmesser)),
        GlobalizedProperty(CategoryId = "IDS_RANDEINF_RANDPROFIL",
        DisplayNameId = "IDS_RANDEINF_DURCHM",
        DescriptionId = "IDS_RANDEINF_DURCHM_RAND_DESC",
        CategoryOrder = 2),
        PropertySvg(SvgId = "FA02")]
        public uint CircularBeamSteelprofileEdgeDiameter
        {
            get { return m_CircularBeamSteelprofileEdgeDiameter; }
            set
            {
                // Same ordering rule as the end diameter: store the value first, then recompute
                // which edge length rows are visible.
                m_CircularBeamSteelprofileEdgeDiameter = value;
                Set_Visibility();
            }
        }

        [PropertyOrderAttribute(4),
        TypeConverter(typeof(Converter_Dimension)),
        GlobalizedProperty(CategoryId = "IDS_RANDEINF_RANDPROFIL",
            DisplayNameId = "IDS_RANDEINF_MIN_LAENGE",
            DescriptionId = "IDS_RANDEINF_MIN_LAENGE_RAND_DESC",
            CategoryOrder = 2),
        PropertySvg(SvgId = "FA02"),
        PropertyDecPlaces(DecimalPlaces = 3)]
        public double CircularBeamSteelprofileEdgeMinLength
        {
            get { return m_CircularBeamSteelprofileEdgeMinLength; }
            set { m_CircularBeamSteelprofileEdgeMinLength = value; }
        }

        [PropertyOrderAttribute(5),
        TypeConverter(typeof(Converter_Dimension)),
        GlobalizedProperty(CategoryId = "IDS_RANDEINF_RANDPROFIL",
        DisplayNameId = "IDS_RANDEINF_ABBBIEG_LAENGE",
        DescriptionId = "IDS_RANDEINF_ABBBIEG_LAENGE_RAND_DESC",
        CategoryOrder = 2),
        PropertySvg(SvgId = "FA02"),
        PropertyDecPlaces(DecimalPlaces = 3)]
        public double CircularBeamSteelprofileEdgeBendingLength
        {
            get { return m_CircularBeamSteelprofileEdgeBendingLength; }
            set { m_CircularBeamSteelprofileEdgeBendingLength = value; }
        }

        [PropertyOrderAttribute(6),
        TypeConverter(typeof(Converter_Durchmesser)),
        GlobalizedProperty(CategoryId = "IDS_RANDEINF_INNENPROFIL",
        DisplayNameId = "IDS_RANDEINF_DURCHM",
        DescriptionId = "IDS_RANDEINF_DURCHM_INNEN_DESC",
        CategoryOrder = 3),
        PropertySvg(SvgId = "FA03")]
        public uint CircularBeamSteelprofileInsideDiameter
        {
            get { return m_CircularBeamSteelprofileInsideDiameter; }
            set
            {
                // Storing and then recomputing visibility toggles the single inside length row
                // when the value changes between zero and nonzero.
                m_CircularBeamSteelprofileInsideDiameter = value;
                Set_Visibility();
            }
        }

        [PropertyOrderAttribute(7),
        TypeConverter(typeof(Converter_Dimension)),
        GlobalizedProperty(CategoryId = "IDS_RANDEINF_INNENPROFIL",
        DisplayNameId = "IDS_RANDEINF_LAENGE",
        DescriptionId = "IDS_RANDEINF_LAENGE_INNEN_DESC",
        CategoryOrder = 3),
        PropertySvg(SvgId = "FA03"),
        PropertyDecPlaces(DecimalPlaces = 3)]
        public double CircularBeamSteelprofileInsideLength
        {
            // Shown only while the inside diameter is nonzero; its range of 0 to 100000 comes from
            // AddValidationCommands.
            get { return m_CircularBeamSteelprofileInsideLength; }
            set { m_CircularBeamSteelprofileInsideLength = value; }
        }        
        #endregion

        #region Constructor

        //Konstruktor
        public PG_AddBaseReinf_Data()
            : base()
        {
            // All diameters start at 0, so after Set_Visibility only the three diameter rows are
            // visible.
            m_CircularBeamSteelprofileEndEdgeDiameter = 0;
            m_CircularBeamSteelprofileEndEdgeMinLength = 0;
            m_CircularBeamSteelprofileEndEdgeBendingLength = 0;

            m_CircularBeamSteelprofileEdgeDiameter = 0;
            m_CircularBeamSteelprofileEdgeMinLength = 0;
            m_CircularBeamSteelprofileEdgeBendingLength = 0;

            m_CircularBeamSteelprofileInsideDiameter = 0;
            m_CircularBeamSteelprofileInsideLength = 0;

            // AddPropertyCommands must come before Set_Visibility, which looks up every command by
            // name.
            AddPropertyCommands();
            Set_Visibility();
            AddValidationCommands();
        }

        /// <summary>
        /// Adds one entry per property, named by string; renaming a property means updating the
        /// same string here, in Set_Visibility and in AddValidationCommands.
        /// </summary>
        private void AddPropertyCommands()
        {
            PropertyCommands.Add(new PropertyCommand("CircularBeamSteelprofileEndEdgeDiameter", true, false));
            PropertyCommands.Add(new PropertyCommand("CircularBeamSteelprofileEndEdgeMinLength", true, false));
            PropertyCommands.Add(new PropertyCommand("CircularBeamSteelprofileEndEdgeBendingLength", true, false));

            PropertyCommands.Add(new PropertyCommand("CircularBeamSteelprofileEdgeDiameter", true, false));
            PropertyCommands.Add(new PropertyCommand("CircularBeamSteelprofileEdgeMinLength", true, false));
            PropertyCommands.Add(new PropertyCommand("CircularBeamSteelprofileEdgeBendingLength", true, false));
                        
            PropertyCommands.Add(new PropertyCommand("CircularBeamSteelprofileInsideDiameter", true, false));
            PropertyCommands.Add(new PropertyCommand("CircularBeamSteelprofileInsideLength", true, false));
        }

        /// <summary>
        /// Rebuilds all eight visibility flags on every call: diameters are visible, lengths are
        /// hidden, and then lengths are re-shown for each group whose diameter is nonzero.
        /// Resetting first is what hides the lengths again when a diameter goes back to 0.
        /// </summary>
        private void Set_Visibility()
        {
            PropertyCommands["CircularBeamSteelprofileEndEdgeDiameter"].Visible = true;
            PropertyCommands["CircularBeamSteelprofileEndEdgeMinLength"].Visible = false;
            PropertyCommands["CircularBeamSteelprofileEndEdgeBendingLength"].Visible = false;

            PropertyCommands["CircularBeamSteelprofileEdgeDiameter"].Visible = true;
            PropertyCommands["CircularBeamSteelprofileEdgeMinLength"].Visible = false;
            PropertyCommands["CircularBeamSteelprofileEdgeBendingLength"].Visible = false;
        
            PropertyCommands["CircularBeamSteelprofileInsideDiameter"].Visible = true;
            PropertyCommands["CircularBeamSteelprofileInsideLength"].Visible = false;

            // For example, an end diameter of 10 with an edge diameter of 0 shows the end minimum
            // and bending lengths but leaves both edge lengths hidden.
            if (m_CircularBeamSteelprofileEndEdgeDiameter != 0)
            {            
                PropertyCommands["CircularBeamSteelprofileEndEdgeMinLength"].Visible = true;
                PropertyCommands["CircularBeamSteelprofileEndEdgeBendingLength"].Visible = true;
            }

            if (m_CircularBeamSteelprofileEdgeDiameter != 0)
            {
                PropertyCommands["CircularBeamSteelprofileEdgeMinLength"].Visible = true;
                PropertyCommands["CircularBeamSteelprofileEdgeBendingLength"].Visible = true;
            }

            // This check reads through the property getter instead of the field; both give the
            // same stored value.
            if (CircularBeamSteelprofileInsideDiameter != 0)
            {
                PropertyCommands["CircularBeamSteelprofileInsideLength"].Visible = true;
            }            
        }

        /// <summary>
        /// Only the five length properties get a range, each 0 to 100000; the three uint diameters
        /// have no range entry.
        /// </summary>
        private void AddValidationCommands()
        {
            PropertyValidationCommands.Add(new PropertyValidationCommand("CircularBeamSteelprofileEndEdgeMinLength", 0, 100000));
            PropertyValidationCommands.Add(new PropertyValidationCommand("CircularBeamSteelprofileEndEdgeBendingLength", 0, 100000));

            PropertyValidationCommands.Add(new PropertyValidationCommand("CircularBeamSteelprofileEdgeMinLength", 0, 100000));
            PropertyValidationCommands.Add(new PropertyValidationCommand("CircularBeamSteelprofileEdgeBendingLength", 0, 100000));

            PropertyValidationCommands.Add(new PropertyValidationCommand("CircularBeamSteelprofileInsideLength", 0, 100000));
      
        }
        #endregion
    }
}
