/*
 * Holds the editable dimensions of a prefab connection between a column, a beam and up to two
 * canals, for display in a property grid. Four sizes are hidden from the grid and set by other
 * code: column width, column length, beam height and beam width. The setters for three of them
 * clamp or recompute dependent values. The visible properties carry attributes for localized
 * captions, ordering, pictures and dimension formatting. The constructor writes defaults straight
 * into the fields, registers grid commands and then validation entries, and finally runs
 * Set_Visibility. Changing SupportGradient or CountOfCanals reruns Set_Visibility so the grid
 * shows only the fields that apply.
 */
namespace Dormebex.PrefabConnection.PG_Data
{
    using System;
    using System.ComponentModel;
    using System.Drawing.Design;
    using Dormebex.FertigteileGUI.Input_Einbauteil;
    using Dormebex.DordaVik.Command;
    using Dormebex.DordaVik.PG_Data;
    using Dormebex.PropertyGrid.Attribut;
    using Dormebex.PropertyGrid.Commands;
    using Dormebex.TypeConverters;
    using Dormebex.UITypeEditors;

    /// <summary>
    /// PropertyCommands and PropertyValidationCommands are not declared here, so they come from
    /// PG_BaseClass or its bases. The attribute gives the string-table base name that the
    /// Globalized ids below refer to.
    /// </summary>
    [GlobalizedType(BaseName = "NP_PrefabConnection_StringTable")]
    public class PrefabConnection_Item_CB_2 : PG_BaseClass
    {
        #region private variables
        /// <summary>
        /// These four sizes are hidden from the grid. Setters read them to clamp the support length
        /// and overlap height and to lay out the canal distances.
        /// </summary>
        private double m_ColumnWidth;
        private double m_ColumnLength;
        private double m_BeamHeight;
        private double m_BeamWidth;

        /// <summary>
        /// Support and overlap geometry in the general category; the length properties format
        /// through Converter_Dimension with three decimal places.
        /// </summary>
        private double m_HorizontalGapColumn_Beam;
        private double m_VertikalGapColumn_Binder;
        private double m_SupportLength;
        private double m_VertikalSideGapColumn_Binder1;
        private double m_VertikalSideGapColumn_Binder2;
        private double m_ColumnOverlapHeight;
        private double m_SideDistanceBeamColumn1;
        private double m_SideDistanceBeamColumn2;
        private eSupportGradient m_SupportGradient;
        /// <summary>
        /// Shown only while SupportGradient is horizontal_custom; see Set_Visibility.
        /// </summary>
        private double m_MinimalDifference;

        /// <summary>
        /// Canal layout. The setters keep Edge1 + Edge2 equal to m_BeamWidth for one canal, and
        /// Edge3 + axis distance + Edge4 equal to m_BeamWidth for two canals.
        /// </summary>
        private eCountOfCanals m_CountOfCanals;
        /// <summary>
        /// Fixture objects created in the constructor; their grid entries are read-only but stay
        /// replaceable from code.
        /// </summary>
        private Input_Fixture m_Tube;
        private Input_Fixture m_TubeReinf;
        private double m_HorizontalCanalDistanceToBeamEnd;
        private double m_CanalDistanceToBeamEdge1;
        private double m_CanalDistanceToBeamEdge2;
        private double m_CanalDistanceToBeamEdge3;
        private double m_CanalAxisDistance;
        private double m_CanalDistanceToBeamEdge4;
        #endregion

        #region properties
        /// <summary>
        /// Hidden from the grid; unlike the other hidden sizes, its setter changes nothing else.
        /// </summary>
        [System.ComponentModel.Browsable(false)]
        public double ColumnWidth
        {
            get { return m_ColumnWidth; }
            set
            {
                m_ColumnWidth = value;
            }
        }

        [System.ComponentModel.Browsable(false)]
        public double ColumnLength
        {
            get { return m_ColumnLength; }
            set
            {
                m_ColumnLength = value;

                // The support way is support length plus vertical gap. If it no longer fits in the
                // new column length (1e-6 tolerance), the way is cut to half the column length and
                // the support keeps what is left after the gap. Example: gap 10, support 50, new
                // length 40 gives way 60 > 40, so way becomes 20 and support length 10.
                double supportWay = m_SupportLength + m_VertikalGapColumn_Binder;
                if (supportWay > m_ColumnLength + 1e-06)
                {
                    supportWay = (m_ColumnLength / 2.0);
                    m_SupportLength = (supportWay - m_VertikalGapColumn_Binder);
                }
            }
        }

        [System.ComponentModel.Browsable(false)]
        public double BeamHeight
        {
            get { return m_BeamHeight; }
            set
            {
                m_BeamHeight = value;

                // Only a negative overlap is limited, and its magnitude may not exceed the beam
                // height. Example: beam height 200 turns overlap -250 into -200, while -150 or any
                // positive overlap stays unchanged.
                if (m_ColumnOverlapHeight < (-1e-06))
                {
                    if (Math.Abs(m_ColumnOverlapHeight) > (m_BeamHeight + 1e-06))
                    {
                        m_ColumnOverlapHeight = -m_BeamHeight;
                    }
                }
            }
        }

        [System.ComponentModel.Browsable(false)]
        public double BeamWidth
        {
            get { return m_BeamWidth; }
            set
            {
                m_BeamWidth = value;
                // Every width change resets all canal distances and drops earlier entries: one
                // canal is centred, and two canals split the width in thirds. Example width 300:
                // Edge1 150, Edge2 150, Edge3 100, Edge4 100, axis 100. Edge2 and the axis are
                // taken as remainders, so any rounding of the division lands in them.
                m_CanalDistanceToBeamEdge1 = m_BeamWidth / 2;
                m_CanalDistanceToBeamEdge2 = m_BeamWidth - m_CanalDistanceToBeamEdge1;
                m_CanalDistanceToBeamEdge3 = m_BeamWidth / 3;
                m_CanalDistanceToBeamEdge4 = m_CanalDistanceToBeamEdge3;
                m_CanalAxisDistance = m_BeamWidth - m_CanalDistanceToBeamEdge3 - m_CanalDistanceToBeamEdge4;
            }
        }

        // Allgemeine Geometriedaten
        [PropertySvg(SvgId = "CB_2_O1")]
        [Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
        [GlobalizedProperty(CategoryId = "Item_CB_2.GeneralGeometry", DisplayNameId = "Item_CB_2.HorizontalGapColumn_Beam", DescriptionId = "Item_CB_2.HorizontalGapColumn_Beam.Help", CategoryOrder = 1)]
        [TypeConverter(typeof(Converter_Dimension))]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [PropertyOrder(0)]
        public double HorizontalGapColumn_Beam
        {
            // Plain value. The PropertyOrder attributes number the grid entries 0 to 18 across
            // both categories, with general geometry as category 1 and canals as category 2.
            get { return m_HorizontalGapColumn_Beam; }
            set
            {
                m_HorizontalGapColumn_Beam = value;
            }
        }

        // Allgemeine Geometriedaten
        [PropertySvg(SvgId = "CB_2_O2")]
        [Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
        [GlobalizedProperty(CategoryId = "Item_CB_2.GeneralGeometry", DisplayNameId = "Item_CB_2.VertikalGapColumn_Binder", DescriptionId = "Item_CB_2.VertikalGapColumn_Binder.Help", CategoryOrder = 1)]
        [TypeConverter(typeof(Converter_Dimension))]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [PropertyOrder(1)]
        public double VertikalGapColumn_Binder
        {
            get { return m_VertikalGapColumn_Binder; }
            set
            {
                m_VertikalGapColumn_Binder = value;
            }
        }

        // Allgemeine Geometriedaten
        [PropertySvg(SvgId = "CB_2_O3")]
        [Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
        [GlobalizedProperty(CategoryId = "Item_CB_2.GeneralGeometry", DisplayNameId = "Item_CB_2.SupportLength", DescriptionId = "Item_CB_2.SupportLength.Help", CategoryOrder = 1)]
        [TypeConverter(typeof(Converter_Dimension))]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [PropertyOrder(2)]
        public double SupportLength
        {
            get { return m_SupportLength; }
            set
            {
                // Neither this setter nor VertikalGapColumn_Binder checks the fit against the
                // column. That check runs only when ColumnLength is assigned and uses whatever
                // these two fields hold then.
                m_SupportLength = value;
            }
        }

        // Allgemeine Geometriedaten
        [PropertySvg(SvgId = "CB_2_O4")]
        [Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
        [GlobalizedProperty(CategoryId = "Item_CB_2.GeneralGeometry", DisplayNameId = "Item_CB_2.VertikalSideGapColumn_Binder", DescriptionId = "Item_CB_2.VertikalSideGapColumn_Binder.Help", CategoryOrder = 1)]
        [TypeConverter(typeof(Converter_Dimension))]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [PropertyOrder(3)]
        public double VertikalSideGapColumn_Binder1
        {
            get { return m_VertikalSideGapColumn_Binder1; }
            set
            {
                m_VertikalSideGapColumn_Binder1 = value;
            }
        }

        // Allgemeine Geometriedaten
        [PropertySvg(SvgId = "CB_2_O5")]
        [Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
        [GlobalizedProperty(CategoryId = "Item_CB_2.GeneralGeometry", DisplayNameId = "Item_CB_2.VertikalSideGapColumn_Binder", DescriptionId = "Item_CB_2.VertikalSideGapColumn_Binder.Help", CategoryOrder = 1)]
        [TypeConverter(typeof(Converter_Dimension))]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [PropertyOrder(4)]
        public double VertikalSideGapColumn_Binder2
        {
            get { return m_VertikalSideGapColumn_Binder2; }
            set
            {
                // Uses the same display-name and help ids as VertikalSideGapColumn_Binder1, so
                // both entries show the same caption; they differ in picture id and order.
                m_VertikalSideGapColumn_Binder2 = value;
            }
        }

        // Allgemeine Geometriedaten
        [PropertySvg(SvgId = "CB_2_O6")]
        [Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
        [GlobalizedProperty(CategoryId = "Item_CB_2.GeneralGeometry", DisplayNameId = "Item_CB_2.ColumnOverlapHeight", DescriptionId = "Item_CB_2.ColumnOverlapHeight.Help", CategoryOrder = 1)]
        [TypeConverter(typeof(Converter_Dimension))]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [PropertyOrder(5)]
        public double ColumnOverlapHeight
        {
            get { return m_ColumnOverlapHeight; }
            set
            {
                // Accepts any value; the limit on negative overlaps is applied only when
                // BeamHeight is set.
                m_ColumnOverlapHeight = value;
            }
        }

        // Allgemeine Geometriedaten
        [PropertySvg(SvgId = "CB_2_O7")]
        [Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
        [GlobalizedProperty(CategoryId = "Item_CB_2.GeneralGeometry", DisplayNameId = "Item_CB_2.SideDistanceBeamColumn1", DescriptionId = "Item_CB_2.SideDistanceBeamColumn1.Help", CategoryOrder = 1)]
        [TypeConverter(typeof(Converter_Dimension))]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [PropertyOrder(6)]
        public double SideDistanceBeamColumn1
        {
            get { return m_SideDistanceBeamColumn1; }
            set
            {
                m_SideDistanceBeamColumn1 = value;
            }
        }

        // Allgemeine Geometriedaten
        [PropertySvg(SvgId = "CB_2_O8")]
        [Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
        [GlobalizedProperty(CategoryId = "Item_CB_2.GeneralGeometry", DisplayNameId = "Item_CB_2.SideDistanceBeamColumn2", DescriptionId = "Item_CB_2.SideDistanceBeamColumn2.Help", CategoryOrder = 1)]
        [TypeConverter(typeof(Converter_Dimension))]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [PropertyOrder(7)]
        public double SideDistanceBeamColumn2
        {
            get { return m_SideDistanceBeamColumn2; }
            set
            {
                m_SideDistanceBeamColumn2 = value;
            }
        }

        // Allgemeine Geometriedaten
        [PropertySvg(SvgId = "CB_2_O9")]
        [Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
        [GlobalizedProperty(CategoryId = "Item_CB_2.GeneralGeometry", DisplayNameId = "Item_CB_2.SupportGradient", DescriptionId = "Item_CB_2.SupportGradient.Help", CategoryOrder = 1)]
        [PropertyOrder(8)]
        public eSupportGradient SupportGradient
        {
            get 
            { 
                return m_SupportGradient; 
            }
            set
            {
                // Compares first, so Set_Visibility runs only on a real change; here that decides
                // whether MinimalDifference is shown.
                if (m_SupportGradient != value)
                {
                    m_SupportGradient = value;
                    Set_Visibility();
                }
            }
        }

        // Allgemeine Geometriedaten
        [PropertySvg(SvgId = "CB_2_O9")]
        [Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
        [GlobalizedProperty(CategoryId = "Item_CB_2.GeneralGeometry", DisplayNameId = "Item_CB_2.MinimalDifference", DescriptionId = "Item_CB_2.MinimalDifference.Help", CategoryOrder = 1)]
        [TypeConverter(typeof(Converter_Dimension))]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [PropertyOrder(9)]
        public double MinimalDifference
        {
            get { return m_MinimalDifference; }
            set
            {
                // Shares picture id CB_2_O9 with SupportGradient. No validation entry is
                // registered for it.
                m_MinimalDifference = value;
            }
        }

        // Kanäle
        [PropertySvg(SvgId = "CB_2_O10")]
        [Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
        [GlobalizedProperty(CategoryId = "Item_CB_1.Canals", DisplayNameId = "Item_CB_1.CountOfCanals", DescriptionId = "Item_CB_1.CountOfCanals.Help", CategoryOrder = 2)]
        [PropertyOrder(10)]
        public eCountOfCanals CountOfCanals
        {
            // Canal entries take their category, captions and help from Item_CB_1 resource keys.
            // Set_Visibility never hides CountOfCanals itself.
            get
            {
                return m_CountOfCanals;
            }
            set
            {
                // Only a real change reruns Set_Visibility, which shows the one-canal fields, the
                // two-canal fields, or neither.
                if (m_CountOfCanals != value)
                {
                    m_CountOfCanals = value;
                    Set_Visibility();
                }
            }
        }

        // Kanäle
        [PropertySvg(SvgId = "CB_2_O10")]
        [Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
        [GlobalizedProperty(CategoryId = "Item_CB_1.Canals", DisplayNameId = "Item_CB_1.FixtureForTube", DescriptionId = "Item_CB_1.FixtureForTube.Help", CategoryOrder = 2)]
        [System.ComponentModel.ReadOnly(true)]
        [PropertyOrder(11)]
        public Input_Fixture Tube
        {
            get
            {
                return m_Tube;
            }
            set
            {
                // Replaces the reference held here; the constructor starts with new
                // Input_Fixture(1, 1). Shown for one or two canals.
                m_Tube = value;
            }
        }

        // Kanäle
        [PropertySvg(SvgId = "CB_2_O10")]
        [Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
        [GlobalizedProperty(CategoryId = "Item_CB_1.Canals", DisplayNameId = "Item_CB_1.FixtureForReinfInTube", DescriptionId = "Item_CB_1.FixtureForReinfInTube.Help", CategoryOrder = 2)]
        [System.ComponentModel.ReadOnly(true)]
        [PropertyOrder(12)]
        public Input_Fixture TubeReinf
        {
            get
            {
                return m_TubeReinf;
            }
            set
            {
                // Same as Tube: assignable from code despite the grid's read-only flag, and hidden
                // when neither canal layout applies.
                m_TubeReinf = value;
            }
        }

        // Kanäle
        [PropertySvg(SvgId = "CB_2_O11")]
        [Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
        [GlobalizedProperty(CategoryId = "Item_CB_1.Canals", DisplayNameId = "Item_CB_1.HorizontalCanalDistanceToBeamEnd", DescriptionId = "Item_CB_1.HorizontalCanalDistanceToBeamEnd.Help", CategoryOrder = 2)]
        [TypeConverter(typeof(Converter_Dimension))]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [PropertyOrder(13)]
        public double HorizontalCanalDistanceToBeamEnd
        {
            get { return m_HorizontalCanalDistanceToBeamEnd; }
            set
            {
                // Shared by both canal layouts and not touched by BeamWidth; the default is 350.
                m_HorizontalCanalDistanceToBeamEnd = value;
            }
        }

        // Kanäle
        [PropertySvg(SvgId = "CB_2_O12")]
        [Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
        [GlobalizedProperty(CategoryId = "Item_CB_1.Canals", DisplayNameId = "Item_CB_1.CanalDistanceToBeamEdge1", DescriptionId = "Item_CB_1.CanalDistanceToBeamEdge1.Help", CategoryOrder = 2)]
        [TypeConverter(typeof(Converter_Dimension))]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [PropertyOrder(14)]
        public double CanalDistanceToBeamEdge1
        {
            get { return m_CanalDistanceToBeamEdge1; }
            set
            {
                // Keeps Edge1 + Edge2 equal to m_BeamWidth. Example: width 300 and value 120 give
                // Edge2 180. The partner is computed from value, so the order of these two writes
                // doesn't matter.
                m_CanalDistanceToBeamEdge2 = m_BeamWidth - value;
                m_CanalDistanceToBeamEdge1 = value;
            }
        }

        // Kanäle
        [PropertySvg(SvgId = "CB_2_O13")]
        [PropertyOrder(15)]
        [Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
        [GlobalizedProperty(CategoryId = "Item_CB_1.Canals", DisplayNameId = "Item_CB_1.CanalDistanceToBeamEdge2", DescriptionId = "Item_CB_1.CanalDistanceToBeamEdge2.Help", CategoryOrder = 2)]
        [TypeConverter(typeof(Converter_Dimension))]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        public double CanalDistanceToBeamEdge2
        {
            get { return m_CanalDistanceToBeamEdge2; }
            set
            {
                // Mirror of Edge1: width 300 and value 200 give Edge1 100.
                m_CanalDistanceToBeamEdge1 = m_BeamWidth - value;
                m_CanalDistanceToBeamEdge2 = value;
            }
        }

        // Kanäle
        [PropertySvg(SvgId = "CB_2_O14")]
        [PropertyOrder(16)]
        [Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
        [GlobalizedProperty(CategoryId = "Item_CB_1.Canals", DisplayNameId = "Item_CB_1.CanalDistanceToBeamEdge3", DescriptionId = "Item_CB_1.CanalDistanceToBeamEdge3.Help", CategoryOrder = 2)]
        [TypeConverter(typeof(Converter_Dimension))]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        public double CanalDistanceToBeamEdge3
        {
            get { return m_CanalDistanceToBeamEdge3; }
            set
            {
                // The axis distance stays fixed and Edge4 takes the remainder. Example: width 300,
                // axis 100 and value 80 give Edge4 = 300 - 100 - 80 = 120.
                m_CanalDistanceToBeamEdge4 = m_BeamWidth - CanalAxisDistance - value;
                m_CanalDistanceToBeamEdge3 = value;
            }
        }

        // Kanäle
        [PropertySvg(SvgId = "CB_2_O15")]
        [GlobalizedProperty(CategoryId = "Item_CB_1.Canals", DisplayNameId = "Item_CB_1.CanalAxisDistance", DescriptionId = "Item_CB_1.CanalAxisDistance.Help", CategoryOrder = 2)]
        [TypeConverter(typeof(Converter_Dimension))]
        [PropertyOrder(17)]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        public double CanalAxisDistance
        {
            get { return m_CanalAxisDistance; }
            set
            {
                // Keeps the two channels centred on the same midline: each edge distance moves by
                // half the change in axis distance. Example: width 300, edges 100/100, axis 100 ->
                // 160 gives a difference of -30, so Edge3 becomes 70 and Edge4 becomes 300 - 70
                // - 160 = 70.
                double difference = (m_CanalAxisDistance - value) / 2;
                m_CanalDistanceToBeamEdge3 = m_CanalDistanceToBeamEdge3 + difference;
                m_CanalDistanceToBeamEdge4 = m_BeamWidth - m_CanalDistanceToBeamEdge3 - value;

                // Stored last because the difference above is taken against the old axis.
                // Assigning it earlier would make the difference zero and leave Edge3 unmoved.
                m_CanalAxisDistance = value;
            }
        }

        // Kanäle
        [PropertySvg(SvgId = "CB_2_O16")]
        [GlobalizedProperty(CategoryId = "Item_CB_1.Canals", DisplayNameId = "Item_CB_1.CanalDistanceToBeamEdge4", DescriptionId = "Item_CB_1.CanalDistanceToBeamEdge4.Help", CategoryOrder = 2)]
        [TypeConverter(typeof(Converter_Dimension))]
        [PropertyOrder(18)]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        public double CanalDistanceToBeamEdge4
        {
            get { return m_CanalDistanceToBeamEdge4; }
            set
            {
                // Mirror of Edge3: width 300, axis 100 and value 60 give Edge3 140.
                m_CanalDistanceToBeamEdge3 = m_BeamWidth - CanalAxisDistance - value;
                m_CanalDistanceToBeamEdge4 = value;
            }
        }
        #endregion

        #region constructor
        /// <summary>
        /// Defaults go straight into the fields, so none of the setter couplings run. The values
        /// already satisfy them: 150 + 150 and 100 + 100 + 100 both equal the beam width of 300,
        /// and the support way 25 + 25 fits the column length of 500.
        /// </summary>
        public PrefabConnection_Item_CB_2()
        {
            m_ColumnWidth = 500.0;
            m_ColumnLength = 500.0;
            m_BeamHeight = 300.0;
            m_BeamWidth = 300.0;
            m_HorizontalGapColumn_Beam = 25.0;
            m_VertikalGapColumn_Binder = 25.0;
            m_SupportLength = 25.0;
            m_VertikalSideGapColumn_Binder1 = 25.0;
            m_VertikalSideGapColumn_Binder2 = 25.0;
            m_ColumnOverlapHeight = 100.0;
            m_SideDistanceBeamColumn1 = 100.0;
            m_SideDistanceBeamColumn2 = 100.0;
            m_SupportGradient = eSupportGradient.gradient;
            m_MinimalDifference = 0.0;
            m_CountOfCanals = eCountOfCanals.one;
            m_Tube = new Input_Fixture(1, 1);
            m_TubeReinf = new Input_Fixture(1, 1);
            m_HorizontalCanalDistanceToBeamEnd = 350.0;
            m_CanalDistanceToBeamEdge1 = 150.0;
            m_CanalDistanceToBeamEdge2 = 150.0;
            m_CanalDistanceToBeamEdge3 = 100.0;
            m_CanalAxisDistance = 100.0;
            m_CanalDistanceToBeamEdge4 = 100.0;
            // The order matters. Validation entries capture the defaults written above, and
            // Set_Visibility looks up commands by name, so it must follow AddPropertyCommands.
            AddPropertyCommands();
            AddValidationCommands();
            Set_Visibility();
        }
        #endregion

        #region private functions
        /// <summary>
        /// Registers one command per grid property, keyed by a name string. Set_Visibility indexes
        /// this collection with the same strings, so renaming a property means changing both
        /// places.
        /// </summary>
        private void AddPropertyCommands()
        {
            PropertyCommands.Add(new PropertyCommand("HorizontalGapColumn_Beam", true, false));
            PropertyCommands.Add(new PropertyCommand("VertikalGapColumn_Binder", true, false));
            PropertyCommands.Add(new PropertyCommand("SupportLength", true, false));
            PropertyCommands.Add(new PropertyCommand("VertikalSideGapColumn_Binder1", true, false));
            PropertyCommands.Add(new PropertyCommand("VertikalSideGapColumn_Binder2", true, false));
            PropertyCommands.Add(new PropertyCommand("ColumnOverlapHeight", true, false));
            // The two SideDistance entries are the only ones registered with true as the third
            // argument.
            PropertyCommands.Add(new PropertyCommand("SideDistanceBeamColumn1", true, true));
            PropertyCommands.Add(new PropertyCommand("SideDistanceBeamColumn2", true, true));
            PropertyCommands.Add(new PropertyCommand("SupportGradient", true, false));
            PropertyCommands.Add(new PropertyCommand("MinimalDifference", true, false));

            PropertyCommands.Add(new PropertyCommand("CountOfCanals", true, false));
            PropertyCommands.Add(new PropertyCommand("Tube", true, false));
            PropertyCommands.Add(new PropertyCommand("TubeReinf", true, false));
            PropertyCommands.Add(new PropertyCommand("HorizontalCanalDistanceToBeamEnd", true, false));
            PropertyCommands.Add(new PropertyCommand("CanalDistanceToBeamEdge1", true, false));
            PropertyCommands.Add(new PropertyCommand("CanalDistanceToBeamEdge2", true, false));
            PropertyCommands.Add(new PropertyCommand("CanalDistanceToBeamEdge3", true, false));
            PropertyCommands.Add(new PropertyCommand("CanalAxisDistance", true, false));
            PropertyCommands.Add(new PropertyCommand("CanalDistanceToBeamEdge4", true, false));
        }

        /// <summary>
        /// Adds a ValueValidation_CB_2 for fourteen of the properties; SupportGradient,
        /// MinimalDifference, CountOfCanals, Tube and TubeReinf get none. Each entry receives the
        /// property name, the field's current double (passed by value, so later edits leave that
        /// argument unchanged) and this instance.
        /// </summary>
        private void AddValidationCommands()
        {
            PropertyValidationCommands.Add(new ValueValidation_CB_2("HorizontalGapColumn_Beam", m_HorizontalGapColumn_Beam, this));
            PropertyValidationCommands.Add(new ValueValidation_CB_2("VertikalGapColumn_Binder", m_VertikalGapColumn_Binder, this));
            PropertyValidationCommands.Add(new ValueValidation_CB_2("SupportLength", m_SupportLength, this));
            PropertyValidationCommands.Add(new ValueValidation_CB_2("VertikalSideGapColumn_Binder1", m_VertikalSideGapColumn_Binder1, this));
            PropertyValidationCommands.Add(new ValueValidation_CB_2("VertikalSideGapColumn_Binder2", m_VertikalSideGapColumn_Binder2, this));
            PropertyValidationCommands.Add(new ValueValidation_CB_2("ColumnOverlapHeight", m_ColumnOverlapHeight, this));
            PropertyValidationCommands.Add(new ValueValidation_CB_2("SideDistanceBeamColumn1", m_SideDistanceBeamColumn1, this));
            PropertyValidationCommands.Add(new ValueValidation_CB_2("SideDistanceBeamColumn2", m_SideDistanceBeamColumn2, this));

            // Canal entries are added for both layouts, including the one currently hidden.
            PropertyValidationCommands.Add(new ValueValidation_CB_2("HorizontalCanalDistanceToBeamEnd", m_HorizontalCanalDistanceToBeamEnd, this));
            PropertyValidationCommands.Add(new ValueValidation_CB_2("CanalDistanceToBeamEdge1", m_CanalDistanceToBeamEdge1, this));
            PropertyValidationCommands.Add(new ValueValidation_CB_2("CanalDistanceToBeamEdge2", m_CanalDistanceToBeamEdge2, this));
            PropertyValidationCommands.Add(new ValueValidation_CB_2("CanalDistanceToBeamEdge3", m_CanalDistanceToBeamEdge3, this));
            PropertyValidationCommands.Add(new ValueValidation_CB_2("CanalAxisDistance", m_CanalAxisDistance, this));
            PropertyValidationCommands.Add(new ValueValidation_CB_2("CanalDistanceToBeamEdge4", m_CanalDistanceToBeamEdge4, this));
        }

        /// <summary>
        /// Recomputes visibility from scratch using only the two enum fields, so it gives the same
        /// result no matter how often it runs.
        /// </summary>
        private void Set_Visibility()
        {
            // MinimalDifference shows only for horizontal_custom; the default gradient and any
            // other value hide it.
            if (m_SupportGradient == eSupportGradient.horizontal_custom)
            {
                PropertyCommands["MinimalDifference"].Visible = true;
            }
            else
            {
                PropertyCommands["MinimalDifference"].Visible = false;
            }

            // One canal: the centred Edge1/Edge2 pair is shown and the two-canal fields are
            // hidden.
            if (m_CountOfCanals == eCountOfCanals.one)
            {
                PropertyCommands["Tube"].Visible = true;
                PropertyCommands["TubeReinf"].Visible = true;
                PropertyCommands["HorizontalCanalDistanceToBeamEnd"].Visible = true;
                PropertyCommands["CanalDistanceToBeamEdge1"].Visible = true;
                PropertyCommands["CanalDistanceToBeamEdge2"].Visible = true;
                PropertyCommands["CanalDistanceToBeamEdge3"].Visible = false;
                PropertyCommands["CanalAxisDistance"].Visible = false;
                PropertyCommands["CanalDistanceToBeamEdge4"].Visible = false;
            }
            else if (m_CountOfCanals == eCountOfCanals.two)
            {
                // Two canals: Edge3, axis distance and Edge4 replace the Edge1/Edge2 pair, and the
                // tube fields stay visible.
                PropertyCommands["Tube"].Visible = true;
                PropertyCommands["TubeReinf"].Visible = true;
                PropertyCommands["HorizontalCanalDistanceToBeamEnd"].Visible = true;
                PropertyCommands["CanalDistanceToBeamEdge1"].Visible = false;
                PropertyCommands["CanalDistanceToBeamEdge2"].Visible = false;
                PropertyCommands["CanalDistanceToBeamEdge3"].Visible = true;
                PropertyCommands["CanalAxisDistance"].Visible = true;
                PropertyCommands["CanalDistanceToBeamEdge4"].Visible = true;
            }
            else
            {
                // Any other CountOfCanals value hides every canal field, tubes included; only
                // CountOfCanals itself remains.
                PropertyCommands["Tube"].Visible = false;
                PropertyCommands["TubeReinf"].Visible = false;
                PropertyCommands["HorizontalCanalDistanceToBeamEnd"].Visible = false;
                PropertyCommands["CanalDistanceToBeamEdge1"].Visible = false;
                PropertyCommands["CanalDistanceToBeamEdge2"].Visible = false;
                PropertyCommands["CanalDistanceToBeamEdge3"].Visible = false;
                PropertyCommands["CanalAxisDistance"].Visible = false;
                PropertyCommands["CanalDistanceToBeamEdge4"].Visible = false;
            }
        }
        #endregion
    }
}
