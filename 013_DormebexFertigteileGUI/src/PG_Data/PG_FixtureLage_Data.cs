/*
 * Holds the placement of a built-in part as a property-grid object: three offsets X, Y, Z and
 * three rotations about the part's own axes, plus a whole-number reference point kept hidden from
 * the grid. Rotations sort into the first category and offsets into the second. A static
 * constructor builds one shared format string from localized labels, which ToString fills with the
 * six values. The copy constructor and SetTheLageData both copy all seven values field by field,
 * so a copy shares no state with its source.
 */
using System;
using System.Text;
using System.ComponentModel;
using Dormebex.DordaVik.PG_Data;
using Dormebex.FertigteileGUI.StringTables;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.Interfaces;
using Dormebex.TypeConverters;
using Dormebex.UITypeEditors;
using Dormebex.FertigteileGUI.UITypeEditors;
using Dormebex.NemValidationRules;
using System.Drawing.Design;           // für die Toolboxanbindung der EditorStyle


namespace Dormebex.FertigteileGUI.PG_Data
{
    [GlobalizedType(BaseName = "IxsaVexStringTable")]
   public class PG_FixtureLage_Data : PG_BaseClass
    {
        #region Member_Variables
        /// <summary>
        /// Public field, read and written both directly and through EinbauteilLage; the default
        /// constructor sets it to 1.
        /// </summary>
        public int m_iLagePoint;  // 1...13

        // x,y,z Position
        private double m_X;
        private double m_Y;
        private double m_Z;

        // Rotation um die Hauptachsen
        private double m_rotX;
        private double m_rotY;
        private double m_rotZ;

        // ToString-Formatstring
        static string m_Format;
        #endregion

        // bestimmt ob die Positin und die Einbaurichtung der Einbauteilen mit
        // der Stirnplatte mitverändert wird (Schalldämmung) oder die globale 
        // Position verändert wird (Fixture)
        [Browsable(false)]
        public int EinbauteilLage
        {
            // Hidden from the grid, so it is only changed in code; getter and setter pass the
            // field through without a range check.
            get { return m_iLagePoint;  }
            set { m_iLagePoint = value;}
        }

        #region Location Functions
        // X-Position des Einbauteils bezogen zu dem Fertigteil
        [PropertyDecPlaces(DecimalPlaces = 3),
        PropertyGrResourcesType(NemGrRetFunc.IMG_MOVE_IN_X),
        TypeConverter(typeof(Converter_Dimension)),
        Editor(typeof(Dormebex.UITypeEditors.Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor)),
        PropertyOrder(3), // dritte Eigenschaft
        GlobalizedProperty(CategoryId     = "IDS_LAGEPOINT_MOVE",
                               DisplayNameId  = "IDS_LAGEPOINT_X",
                               DescriptionId  = "IDS_LAGEPOINT_X_DESC",
                               CategoryOrder = 2)]
        public double X
        {
            // Offsets are plain doubles with no validation; the attributes ask the grid for three
            // decimal places through Converter_Dimension.
            get { return m_X; }
            set { m_X = value; }
        }// end public double X


        // Y-Position des Einbauteils bezogen zu dem Fertigteil
        [PropertyDecPlaces(DecimalPlaces = 3),
        PropertyGrResourcesType(NemGrRetFunc.IMG_MOVE_IN_Y),
        TypeConverter(typeof(Converter_Dimension)),
        Editor(typeof(Dormebex.UITypeEditors.Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor)),
        PropertyOrder(4), // vierte Eigenschaft
        GlobalizedProperty(CategoryId = "IDS_LAGEPOINT_MOVE",
                                 DisplayNameId = "IDS_LAGEPOINT_Y",
                                 DescriptionId = "IDS_LAGEPOINT_Y_DESC",
                                 CategoryOrder = 2)]
        public double Y
        {
            get { return m_Y; }
            set { m_Y = value; }
        }// end public double Y


        // Z-Position des Einbauteils bezogen zu dem Fertigteil
        [PropertyDecPlaces(DecimalPlaces = 3),
        PropertyGrResourcesType(NemGrRetFunc.IMG_MOVE_IN_Z),
        TypeConverter(typeof(Converter_Dimension)),
        Editor(typeof(Dormebex.UITypeEditors.Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor)),
        PropertyOrder(5), // fünfte Eigenschaft
        GlobalizedProperty(CategoryId      = "IDS_LAGEPOINT_MOVE",
                                 DisplayNameId   = "IDS_LAGEPOINT_Z",
                                 DescriptionId   = "IDS_LAGEPOINT_Z_DESC",
                                 CategoryOrder = 2)]
        public double Z
        {
            get { return m_Z; }
            set { m_Z = value; }
        }// end public double Z
        #endregion


        #region Rotation Functions
        // bestimm die Rotation des Einbauteils um seine eigene X-Achse
        [PropertyDecPlaces(DecimalPlaces = 3),
        PropertyGrResourcesType(NemGrRetFunc.IMG_ROT_AROUND_X),
        TypeConverter(typeof(Converter_Angle)),
        Editor(typeof(Dormebex.UITypeEditors.Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor)),
        PropertyOrder(0), // erste Eigenschaft
        GlobalizedProperty(CategoryId    = "IDS_LAGEPOINT_ROTATION",
                                DisplayNameId = "IDS_LAGEPOINT_ROT_X",
                                DescriptionId = "IDS_LAGEPOINT_ROT_X_DESC",
                                CategoryOrder = 1)]
        public double RotationX
        {
            // Rotations use Converter_Angle and, like the offsets, accept any double.
            get { return m_rotX; }
            set { m_rotX = value; }
        }// end public double RotationX


        // bestimm die Rotation des Einbauteils um seine eigene Y-Achse
        [PropertyDecPlaces(DecimalPlaces = 3),
        PropertyGrResourcesType(NemGrRetFunc.IMG_ROT_AROUND_X),
        TypeConverter(typeof(Converter_Angle)),
        Editor(typeof(Dormebex.UITypeEditors.Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor)),
        PropertyOrder(1), // zweite Eigenschaft
        GlobalizedProperty(CategoryId      = "IDS_LAGEPOINT_ROTATION",
                                DisplayNameId   = "IDS_LAGEPOINT_ROT_Y",
                                DescriptionId   = "IDS_LAGEPOINT_ROT_Y_DESC",
                                CategoryOrder = 1)]
        public double RotationY
        {
            get { return m_rotY; }
            set { m_rotY = value; }
        }// end public double RotationY


        // bestimm die Rotation des Einbauteils um seine eigene Z-Achse
        [PropertyDecPlaces(DecimalPlaces = 3),
        PropertyGrResourcesType(NemGrRetFunc.IMG_ROT_AROUND_X),
        TypeConverter(typeof(Converter_Angle)),
        Editor(typeof(Dormebex.UITypeEditors.Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor)),
        PropertyOrder(2), // dritte Eigenschaft
        GlobalizedProperty(CategoryId     = "IDS_LAGEPOINT_ROTATION",
                                DisplayNameId  = "IDS_LAGEPOINT_ROT_Z",
                                DescriptionId  = "IDS_LAGEPOINT_ROT_Z_DESC",
                                CategoryOrder = 1)]
        public double RotationZ
        {
            get { return m_rotZ; }
            set { m_rotZ = value; }
        }// end public double RotationZ
        #endregion
        #region Constructors
        /// <summary>
        /// Runs once before the first use of the class, so the labels are read from the string
        /// table at that moment and the shared string is not rebuilt afterwards.
        /// </summary>
        static PG_FixtureLage_Data()
        {
            m_Format = HelpStringTbl.IxsaVex_StrTable.GetString("IDS_LAGEPOINT_ROT_X");
            // Each label is followed by a numbered placeholder; the order here, three rotations
            // then three offsets, must match the argument order in ToString.
            m_Format += "={0} ";

            m_Format += HelpStringTbl.IxsaVex_StrTable.GetString("IDS_LAGEPOINT_ROT_Y");
            m_Format += "={1} ";

            m_Format += HelpStringTbl.IxsaVex_StrTable.GetString("IDS_LAGEPOINT_ROT_Z");
            m_Format += "={2} ";

            m_Format += HelpStringTbl.IxsaVex_StrTable.GetString("IDS_LAGEPOINT_X");
            m_Format += "={3} ";

            m_Format += HelpStringTbl.IxsaVex_StrTable.GetString("IDS_LAGEPOINT_Y");
            m_Format += "={4} ";

            m_Format += HelpStringTbl.IxsaVex_StrTable.GetString("IDS_LAGEPOINT_Z");
            // The last placeholder has no trailing space, so the formatted text ends with the Z
            // value.
            m_Format += "={5}";
        }

        public PG_FixtureLage_Data()
        {
            m_iLagePoint = 1;    // Drehpunkt steht in x,y,z

            m_X = 0.0;
            m_Y = 0.0;
            m_Z = 0.0;

            m_rotX = 0.0;
            m_rotY = 0.0;
            m_rotZ = 0.0;

            this.AddPropertyCommands();
            this.AddValidationCommands();
            this.SetVisibility();
        }// end public PG_FixtureLage_Data()


        /// <summary>
        /// Reads the source's fields directly, so the source must not be null; it makes the same
        /// assignments as SetTheLageData, but on a new object.
        /// </summary>
        public PG_FixtureLage_Data(PG_FixtureLage_Data orig_data)
        {
            m_iLagePoint = orig_data.m_iLagePoint;   // Drehpunkt steht in x,y,z

            m_X = orig_data.m_X;
            m_Y = orig_data.m_Y;
            m_Z = orig_data.m_Z;

            m_rotX = orig_data.m_rotX;
            m_rotY = orig_data.m_rotY;
            m_rotZ = orig_data.m_rotZ;

            this.AddPropertyCommands();
            this.AddValidationCommands();
            this.SetVisibility();
        }// end public PG_FixtureLage_Data(PG_FixtureLage_Data orig_data)
        #endregion


        public override string ToString()
        {
            // Example: rotations 0, 0, 90 and offsets 1.5, 0, 2 give the six labels followed by
            // =0, =0, =90, =1.5, =0 and =2; without a format provider the numbers use the current
            // culture.
            return String.Format(m_Format, m_rotX, m_rotY, m_rotZ, m_X, m_Y, m_Z);
        }


        #region CopyFunctions
        // zum Kopieren der Lagedaten
        public void SetTheLageData(PG_FixtureLage_Data orig_data)
        {
            // Overwrites every value of this object in place, so holders of a reference to it see
            // the new position; the source is only read.
            m_iLagePoint = orig_data.m_iLagePoint;   // Drehpunkt steht in x,y,z

            m_X = orig_data.m_X;
            m_Y = orig_data.m_Y;
            m_Z = orig_data.m_Z;

            m_rotX = orig_data.m_rotX;
            m_rotY = orig_data.m_rotY;
            m_rotZ = orig_data.m_rotZ;
        }// end public void SetTheLageData(PG_FixtureLage_Data orig_data)
        #endregion


        #region Initialization functions
        private void AddPropertyCommands()
        {
        }

        private void SetVisibility()
        {
        }

        private void AddValidationCommands()
        {
        }
        #endregion

    };// end public class PG_FixtureLage_Data : PG_BaseClass
}
