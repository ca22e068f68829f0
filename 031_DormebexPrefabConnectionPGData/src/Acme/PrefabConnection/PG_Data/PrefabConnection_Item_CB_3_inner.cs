/*
 * Holds the input values for connection node 3 (inner variant) and shows them in a property grid
 * with localized texts, pictures, three decimal places and a dimension converter. Column and beam
 * sizes are hidden from the grid and set by code, while the visible geometry values are coupled:
 * setters write the partner fields directly, so setting one value recomputes the others without
 * calling their setters again. BeamSideDistance is split into side gap plus side column width.
 * ColumnLength is split into left support, binder gap and right support, and the two horizontal
 * fixture distances add up to ColumnLength. The constructor fills matching defaults, then
 * registers the grid commands, then the validation commands, and only then applies visibility,
 * which looks up a registered command.
 */
using System.Windows.Forms;

using Dormebex.PropertyGrid;
using Dormebex.PropertyGrid.Commands;
using Dormebex.Palette_Core;
using Dormebex.DordaVik.PG_Data;
using Dormebex.GlobalData;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.TypeConverters;
using Dormebex.UITypeEditors;
using Dormebex.FertigteileGUI.Input_Einbauteil;
using System.ComponentModel;

namespace Dormebex.PrefabConnection.PG_Data
{
    /// <summary>
    /// Eingabemaske des Verbindungsknoten 3
    /// </summary>
    [GlobalizedType(BaseName = "NP_PrefabConnection_StringTable")]
    public class PrefabConnection_Item_CB_3_inner : PG_BaseClass
    {
        #region Members

        /// <summary>
        /// Column and beam sizes are only plain storage for the geometry below; ColumnLength is the
        /// base length that the support and fixture distances are split from.
        /// </summary>
        private double m_ColumnWidth;
        private double m_ColumnLength;

        private double m_BeamHeight1;
        private double m_BeamWidth1;
        private double m_BeamHeight2;
        private double m_BeamWidth2;

        /// <summary>
        /// The setters of BeamSideDistance, VertikalSideGapColumn_Binder and SideColumnWidth keep
        /// BeamSideDistance = side gap + SideColumnWidth, for example 200 = 25 + 175 with the
        /// defaults.
        /// </summary>
        private double m_BeamSideDistance;
        private double m_HorizontalGapColumn_Beam;
        private double m_VertikalSideGapColumn_Binder;
        private double m_SideColumnWidth;

        private double m_BeamOverlapHeight;

        /// <summary>
        /// The support and gap setters keep SupportLengthL + VertikalGapBinder_Binder +
        /// SupportLengthR = ColumnLength. The support and fixture setters keep
        /// HorizontalFixtureDistanceL + HorizontalFixtureDistanceR = ColumnLength.
        /// </summary>
        private double m_VertikalGapBinder_Binder;
        private double m_SupportLengthL;
        private double m_SupportLengthR;
        /// <summary>
        /// Decides through Set_Visibility whether MinimalDifference is shown in the grid.
        /// </summary>
        private eSupportGradient m_SupportGradient;
        private double m_MinimalDifference;
        private double m_HorizontalFixtureDistanceL;
        private double m_HorizontalFixtureDistanceR;

        private double m_VertikalBottomFixtureDistance;
        private double m_VertikalAxisFixtureDistance;

        /// <summary>
        /// Created in the constructor; the grid marks them read-only, so only code replaces them
        /// through the setters.
        /// </summary>
        private Input_Fixture m_FixtureBottom;
        private Input_Fixture m_FixtureTop;
        private Input_Fixture m_FixturePlate;
        #endregion

        #region Properties

        /// <summary>
        /// Browsable(false) keeps this value and the beam sizes out of the grid; they have no
        /// partners and are only stored.
        /// </summary>
        [Browsable(false)]
        /// <summary>
        /// Breite des Stützenelements
        /// </summary>
        public double ColumnWidth
        {
            get => m_ColumnWidth;
            set => m_ColumnWidth = value;
        }

        [Browsable(false)]
        /// <summary>
        /// Länge des Stützenelements
        /// </summary>
        public double ColumnLength
        {
            get => m_ColumnLength;
            set
            {
                m_ColumnLength = value;
                // Splits the new length evenly around the current binder gap, for example length
                // 500 and gap 50 give L = 250 - 25 = 225 and R = 500 - 225 - 50 = 225. The
                // horizontal fixture distances are not recomputed here.
                double length_halve = m_ColumnLength / 2;
                m_SupportLengthL = length_halve - m_VertikalGapBinder_Binder / 2;
                m_SupportLengthR = m_ColumnLength - m_SupportLengthL - m_VertikalGapBinder_Binder;
            }
        }

        [Browsable(false)]
        /// <summary>
        /// Höhe des Kopfplattenelements an der linken Stelle
        /// </summary>
        public double BeamHeight1
        {
            get => m_BeamHeight1;
            set => m_BeamHeight1 = value;
        }

        [Browsable(false)]
        /// <summary>
        /// Breite des Kopfplattenelements an der linken Stelle
        /// </summary>
        public double BeamWidth1
        {
            get => m_BeamWidth1;
            set => m_BeamWidth1 = value;
        }

        [Browsable(false)]
        /// <summary>
        /// Höhe des Kopfplattenelements an der rechten Stelle
        /// </summary>
        public double BeamHeight2
        {
            get => m_BeamHeight2;
            set => m_BeamHeight2 = value;
        }

        [Browsable(false)]
        /// <summary>
        /// Breite des Kopfplattenelements an der rechten Stelle
        /// </summary>
        public double BeamWidth2
        {
            get => m_BeamWidth2;
            set => m_BeamWidth2 = value;
        }

        [Browsable(false)]
        /// <summary>
        /// Seitlicher Abstand vom Stützenelement zum Kopfplattenelement
        /// </summary>
        public double BeamSideDistance
        {
            get => m_BeamSideDistance;
            set
            {
                m_BeamSideDistance = value;
                // Keeps the current side gap and gives the rest to the side column width, for
                // example 200 - 25 = 175.
                m_SideColumnWidth = m_BeamSideDistance - m_VertikalSideGapColumn_Binder;
            }
        }

        [PropertyOrder(0)]
        [PropertySvg(SvgId = "CB_3_I1")]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [GlobalizedProperty(CategoryId = "Item_CB_3_inner.GeneralGeometry", DisplayNameId = "Item_CB_3_inner.HorizontalGapColumn_Beam", DescriptionId = "Item_CB_3_inner.HorizontalGapColumn_Beam.Help", CategoryOrder = 1)]
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        [TypeConverter(typeof(Converter_Dimension))]
        public double HorizontalGapColumn_Beam
        {
            get => m_HorizontalGapColumn_Beam;
            set
            {
                // Stored as is; no other field depends on this gap, and its validation command was
                // given the starting value 25.
                m_HorizontalGapColumn_Beam = value;
            }
        }

        [PropertySvg(SvgId = "CB_3_I2")]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [PropertyOrder(1)]
        [GlobalizedProperty(CategoryId = "Item_CB_3_inner.GeneralGeometry", DisplayNameId = "Item_CB_3_inner.VertikalSideGapColumn_Binder", DescriptionId = "Item_CB_3_inner.VertikalSideGapColumn_Binder.Help", CategoryOrder = 1)]
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        [TypeConverter(typeof(Converter_Dimension))]
        public double VertikalSideGapColumn_Binder
        {
            get => m_VertikalSideGapColumn_Binder;
            set
            {
                // The side column width is only recomputed while the new gap stays below
                // BeamSideDistance, with a 1e-06 tolerance. For example, with a distance of 200, a
                // gap of 40 gives a width of 160, but a gap of 200 or more leaves the previous
                // width unchanged while the gap is still stored.
                if (value < (m_BeamSideDistance - 1e-06))
                {
                    m_SideColumnWidth = m_BeamSideDistance - value;
                }

                m_VertikalSideGapColumn_Binder = value;
            }
        }

        [PropertySvg(SvgId = "CB_3_I3")]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [PropertyOrder(2)]
        [GlobalizedProperty(CategoryId = "Item_CB_3_inner.GeneralGeometry", DisplayNameId = "Item_CB_3_inner.SideColumnWidth", DescriptionId = "Item_CB_3_inner.SideColumnWidth.Help", CategoryOrder = 1)]
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        [TypeConverter(typeof(Converter_Dimension))]
        public double SideColumnWidth
        {
            get => m_SideColumnWidth;
            set
            {
                // Gives the rest of BeamSideDistance to the gap without a range check, for example
                // a width of 150 with a distance of 200 gives a gap of 50.
                m_VertikalSideGapColumn_Binder = m_BeamSideDistance - value;
                m_SideColumnWidth = value;
            }
        }

        [PropertySvg(SvgId = "CB_3_I4")]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [PropertyOrder(3)]
        [GlobalizedProperty(CategoryId = "Item_CB_3_inner.GeneralGeometry", DisplayNameId = "Item_CB_3_inner.BeamOverlapHeight", DescriptionId = "Item_CB_3_inner.BeamOverlapHeight.Help", CategoryOrder = 1)]
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        [TypeConverter(typeof(Converter_Dimension))]
        public double BeamOverlapHeight
        {
            get => m_BeamOverlapHeight;
            // Stored as is; no other value in this class is derived from it.
            set => m_BeamOverlapHeight = value;
        }

        [PropertySvg(SvgId = "CB_3_I5")]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [PropertyOrder(4)]
        [GlobalizedProperty(CategoryId = "Item_CB_3_inner.GeneralGeometry", DisplayNameId = "Item_CB_3_inner.VertikalGapBinder_Binder", DescriptionId = "Item_CB_3_inner.VertikalGapBinder_Binder.Help", CategoryOrder = 1)]
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        [TypeConverter(typeof(Converter_Dimension))]
        public double VertikalGapBinder_Binder
        {
            get => m_VertikalGapBinder_Binder;
            set
            {
                // Difference between the new and the old gap; it has to be taken before the field
                // is overwritten below.
                double test = value - m_VertikalGapBinder_Binder;

                // Half of the change is taken from the left support and the right support takes
                // the remainder. For example, a gap changing from 50 to 70 with length 500 and L =
                // 225 gives L = 215 and R = 500 - 215 - 70 = 215. The fixture distances keep their
                // values.
                m_SupportLengthL -= test / 2;
                m_SupportLengthR = m_ColumnLength - m_SupportLengthL - value;

                m_VertikalGapBinder_Binder = value;
            }
        }

        [PropertySvg(SvgId = "CB_3_I6")]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [PropertyOrder(5)]
        [GlobalizedProperty(CategoryId = "Item_CB_3_inner.GeneralGeometry", DisplayNameId = "Item_CB_3_inner.SupportLengthL", DescriptionId = "Item_CB_3_inner.SupportLengthL.Help", CategoryOrder = 1)]
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        [TypeConverter(typeof(Converter_Dimension))]
        public double SupportLengthL
        {
            get => m_SupportLengthL;
            set
            {
                // The right support takes what is left, and the left fixture distance works out to
                // the new value + gap / 2. For example, length 500, gap 50 and value 200 give R =
                // 250, HorizontalFixtureDistanceL = 500 - 250 - 25 = 225 and
                // HorizontalFixtureDistanceR = 275. The new value is used directly, because the
                // field is only assigned at the end.
                m_SupportLengthR = m_ColumnLength - m_VertikalGapBinder_Binder - value;
                m_HorizontalFixtureDistanceL = m_ColumnLength - m_SupportLengthR - m_VertikalGapBinder_Binder / 2;
                m_HorizontalFixtureDistanceR = m_ColumnLength - m_HorizontalFixtureDistanceL;

                m_SupportLengthL = value;
            }
        }

        [PropertySvg(SvgId = "CB_3_I7")]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [PropertyOrder(6)]
        [GlobalizedProperty(CategoryId = "Item_CB_3_inner.GeneralGeometry", DisplayNameId = "Item_CB_3_inner.SupportLengthR", DescriptionId = "Item_CB_3_inner.SupportLengthR.Help", CategoryOrder = 1)]
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        [TypeConverter(typeof(Converter_Dimension))]
        public double SupportLengthR
        {
            get => m_SupportLengthR;
            set
            {
                // Mirrors SupportLengthL with the sides swapped. For example, value 200 gives L =
                // 250, HorizontalFixtureDistanceR = 225 and HorizontalFixtureDistanceL = 275.
                m_SupportLengthL = m_ColumnLength - m_VertikalGapBinder_Binder - value;
                m_HorizontalFixtureDistanceR = m_ColumnLength - m_SupportLengthL - m_VertikalGapBinder_Binder / 2;
                m_HorizontalFixtureDistanceL = m_ColumnLength - m_HorizontalFixtureDistanceR;

                m_SupportLengthR = value;
            }
        }

        [PropertySvg(SvgId = "CB_3_I8")]
        [PropertyOrder(7)]
        [GlobalizedProperty(CategoryId = "Item_CB_3_inner.GeneralGeometry", DisplayNameId = "Item_CB_3_inner.SupportGradient", DescriptionId = "Item_CB_3_inner.SupportGradient.Help", CategoryOrder = 1)]
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        public eSupportGradient SupportGradient
        {
            get => m_SupportGradient;
            set
            {
                // Visibility is only refreshed on a real change, so setting the same value again
                // does nothing.
                if (m_SupportGradient != value)
                {
                    m_SupportGradient = value;
                    Set_Visibility();
                }
            }
        }

        /// <summary>
        /// Uses the same picture as SupportGradient and is only visible while SupportGradient is
        /// horizontal_custom; its value is stored without any recomputation.
        /// </summary>
        [PropertySvg(SvgId = "CB_3_I8")]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [PropertyOrder(8)]
        [GlobalizedProperty(CategoryId = "Item_CB_3_inner.GeneralGeometry", DisplayNameId = "Item_CB_3_inner.MinimalDifference", DescriptionId = "Item_CB_3_inner.MinimalDifference.Help", CategoryOrder = 1)]
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        [TypeConverter(typeof(Converter_Dimension))]
        public double MinimalDifference
        {
            get => m_MinimalDifference;
            set
            {
                m_MinimalDifference = value;
            }
        }

        [PropertySvg(SvgId = "CB_3_I9")]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [PropertyOrder(9)]
        [GlobalizedProperty(CategoryId = "Item_CB_3_inner.Fixtures", DisplayNameId = "Item_CB_3_inner.HorizontalFixtureDistanceL", DescriptionId = "Item_CB_3_inner.HorizontalFixtureDistanceL.Help", CategoryOrder = 2)]
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        [TypeConverter(typeof(Converter_Dimension))]
        public double HorizontalFixtureDistanceL
        {
            get => m_HorizontalFixtureDistanceL;
            set
            {
                // The right distance takes the rest of ColumnLength, and the supports are derived
                // from the fixture position minus half the gap. For example, length 500, gap 50
                // and value 300 give HorizontalFixtureDistanceR = 200, L = 275 and R = 500 - 275 -
                // 50 = 175.
                m_HorizontalFixtureDistanceR = m_ColumnLength - value;
                m_SupportLengthL = value - m_VertikalGapBinder_Binder / 2;
                m_SupportLengthR = m_ColumnLength - m_SupportLengthL - m_VertikalGapBinder_Binder;

                m_HorizontalFixtureDistanceL = value;
            }
        }

        [PropertySvg(SvgId = "CB_3_I10")]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [PropertyOrder(10)]
        [GlobalizedProperty(CategoryId = "Item_CB_3_inner.Fixtures", DisplayNameId = "Item_CB_3_inner.HorizontalFixtureDistanceR", DescriptionId = "Item_CB_3_inner.HorizontalFixtureDistanceR.Help", CategoryOrder = 2)]
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        [TypeConverter(typeof(Converter_Dimension))]
        public double HorizontalFixtureDistanceR
        {
            get => m_HorizontalFixtureDistanceR;
            set
            {
                // Mirrors HorizontalFixtureDistanceL with the sides swapped. For example, value
                // 300 gives HorizontalFixtureDistanceL = 200, R = 275 and L = 175.
                m_HorizontalFixtureDistanceL = m_ColumnLength - value;
                m_SupportLengthR = value - m_VertikalGapBinder_Binder / 2;
                m_SupportLengthL = m_ColumnLength - m_SupportLengthR - m_VertikalGapBinder_Binder;

                m_HorizontalFixtureDistanceR = value;
            }
        }

        [PropertySvg(SvgId = "CB_3_I11")]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [PropertyOrder(11)]
        [GlobalizedProperty(CategoryId = "Item_CB_3.Fixtures", DisplayNameId = "Item_CB_3.VertikalBottomFixtureDistance", DescriptionId = "Item_CB_3.VertikalBottomFixtureDistance.Help", CategoryOrder = 2)]
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        [TypeConverter(typeof(Converter_Dimension))]
        public double VertikalBottomFixtureDistance
        {
            get => m_VertikalBottomFixtureDistance;
            set
            {
                // Stored as is; the vertical fixture distances are not tied to any other value in
                // this class.
                m_VertikalBottomFixtureDistance = value;
            }
        }

        [PropertySvg(SvgId = "CB_3_I12")]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [PropertyOrder(12)]
        [GlobalizedProperty(CategoryId = "Item_CB_3.Fixtures", DisplayNameId = "Item_CB_3.VertikalAxisFixtureDistance", DescriptionId = "Item_CB_3.VertikalAxisFixtureDistance.Help", CategoryOrder = 2)]
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        [TypeConverter(typeof(Converter_Dimension))]
        public double VertikalAxisFixtureDistance
        {
            get => m_VertikalAxisFixtureDistance;
            set
            {
                m_VertikalAxisFixtureDistance = value;
            }
        }

        [PropertySvg(SvgId = "CB_3_I13")]
        [PropertyOrder(13)]
        [GlobalizedProperty(CategoryId = "Item_CB_3_inner.Fixtures", DisplayNameId = "Item_CB_3_inner.FixtureBottom", DescriptionId = "Item_CB_3_inner.FixtureBottom.Help", CategoryOrder = 2)]
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        [ReadOnly(true)]
        public Input_Fixture FixtureBottom
        {
            // ReadOnly(true) stops the grid from replacing the object; the fixture entries use the
            // orders 13, 15 and 17.
            get => m_FixtureBottom;
            set => m_FixtureBottom = value;
        }

        [PropertySvg(SvgId = "CB_3_I14")]
        [PropertyOrder(15)]
        [GlobalizedProperty(CategoryId = "Item_CB_3_inner.Fixtures", DisplayNameId = "Item_CB_3_inner.FixtureTop", DescriptionId = "Item_CB_3_inner.FixtureTop.Help", CategoryOrder = 2)]
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        [ReadOnly(true)]
        public Input_Fixture FixtureTop
        {
            get => m_FixtureTop;
            set => m_FixtureTop = value;
        }

        [PropertySvg(SvgId = "CB_3_I15")]
        [PropertyOrder(17)]
        [GlobalizedProperty(CategoryId = "Item_CB_3_inner.Fixtures", DisplayNameId = "Item_CB_3_inner.FixturePlate", DescriptionId = "Item_CB_3_inner.FixturePlate.Help", CategoryOrder = 2)]
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        [ReadOnly(true)]
        public Input_Fixture FixturePlate
        {
            get => m_FixturePlate;
            set => m_FixturePlate = value;
        }

        #endregion

        #region Contructor

        /// <summary>
        /// The defaults are chosen to satisfy the coupled rules: 175 = 200 - 25, 225 + 50 + 225 =
        /// 500, and each fixture distance of 250 = 225 + 50 / 2, with 250 + 250 = 500.
        /// </summary>
        public PrefabConnection_Item_CB_3_inner()
        {
            m_ColumnWidth = 500;
            m_ColumnLength = 500;

            m_BeamHeight1 = 300;
            m_BeamWidth1 = 300;
            m_BeamHeight2 = 300;
            m_BeamWidth2 = 300;

            m_BeamSideDistance = 200;
            m_HorizontalGapColumn_Beam = 25;
            m_VertikalSideGapColumn_Binder = 25;
            m_SideColumnWidth = 175;

            m_BeamOverlapHeight = 100;

            m_VertikalGapBinder_Binder = 50;
            m_SupportLengthL = 225;
            m_SupportLengthR = 225;
            // Assigned to the field rather than the property, because the property setter would
            // call Set_Visibility before any PropertyCommands exist.
            m_SupportGradient = eSupportGradient.gradient;
            m_MinimalDifference = 0;
            m_HorizontalFixtureDistanceL = 250;
            m_HorizontalFixtureDistanceR = 250;

            m_VertikalBottomFixtureDistance = 100;
            m_VertikalAxisFixtureDistance = 100;

            m_FixtureBottom = new Input_Fixture(1u, 1u);
            m_FixtureTop = new Input_Fixture(1u, 1u);
            m_FixturePlate = new Input_Fixture(1u, 1u);
            // The order matters. Set_Visibility looks up the "MinimalDifference" entry, so the
            // property commands have to be added before it runs, and the validation commands read
            // the default field values, so those have to be set first.
            AddPropertyCommands();
            AddValidationCommands();
            Set_Visibility();
        }

        #endregion

        #region Methodes

        /// <summary>
        /// Führt das hinzufügen der Properties aus
        /// </summary>
        private void AddPropertyCommands()
        {
            // Registers the grid-visible properties by name, so each string has to match a
            // property name exactly. The Browsable(false) column and beam sizes are not
            // registered.
            this.PropertyCommands.Add(new PropertyCommand("HorizontalGapColumn_Beam", true, false));
            this.PropertyCommands.Add(new PropertyCommand("VertikalSideGapColumn_Binder", true, false));
            this.PropertyCommands.Add(new PropertyCommand("SideColumnWidth", true, false));
            this.PropertyCommands.Add(new PropertyCommand("BeamOverlapHeight", true, false));
            this.PropertyCommands.Add(new PropertyCommand("VertikalGapBinder_Binder", true, false));
            this.PropertyCommands.Add(new PropertyCommand("SupportLengthL", true, false));
            this.PropertyCommands.Add(new PropertyCommand("SupportLengthR", true, false));
            this.PropertyCommands.Add(new PropertyCommand("SupportGradient", true, false));
            this.PropertyCommands.Add(new PropertyCommand("MinimalDifference", true, false));
            this.PropertyCommands.Add(new PropertyCommand("HorizontalFixtureDistanceL", true, false));
            this.PropertyCommands.Add(new PropertyCommand("HorizontalFixtureDistanceR", true, false));
            this.PropertyCommands.Add(new PropertyCommand("VertikalBottomFixtureDistance", true, false));
            this.PropertyCommands.Add(new PropertyCommand("VertikalAxisFixtureDistance", true, false));
            this.PropertyCommands.Add(new PropertyCommand("FixtureBottom", true, false));
            this.PropertyCommands.Add(new PropertyCommand("FixtureTop", true, false));
            this.PropertyCommands.Add(new PropertyCommand("FixturePlate", true, false));
        }

        /// <summary>
        /// Führt das hinzufügen der Validation-Commands aus
        /// </summary>
        private void AddValidationCommands()
        {
            // Each validator gets the field value at construction time, a copy because double is a
            // value type, together with this instance. SupportGradient, MinimalDifference and the
            // three fixtures get no validator here.
            this.PropertyValidationCommands.Add(new ValueValidation_CB_3_inner("HorizontalGapColumn_Beam", m_HorizontalGapColumn_Beam, this));
            this.PropertyValidationCommands.Add(new ValueValidation_CB_3_inner("VertikalSideGapColumn_Binder", m_VertikalSideGapColumn_Binder, this));
            this.PropertyValidationCommands.Add(new ValueValidation_CB_3_inner("SideColumnWidth", m_SideColumnWidth, this));
            this.PropertyValidationCommands.Add(new ValueValidation_CB_3_inner("BeamOverlapHeight", m_BeamOverlapHeight, this));
            this.PropertyValidationCommands.Add(new ValueValidation_CB_3_inner("VertikalGapBinder_Binder", m_VertikalGapBinder_Binder, this));
            this.PropertyValidationCommands.Add(new ValueValidation_CB_3_inner("SupportLengthL", m_SupportLengthL, this));
            this.PropertyValidationCommands.Add(new ValueValidation_CB_3_inner("SupportLengthR", m_SupportLengthR, this));
            this.PropertyValidationCommands.Add(new ValueValidation_CB_3_inner("HorizontalFixtureDistanceL", m_HorizontalFixtureDistanceL, this));
            this.PropertyValidationCommands.Add(new ValueValidation_CB_3_inner("HorizontalFixtureDistanceR", m_HorizontalFixtureDistanceR, this));
            this.PropertyValidationCommands.Add(new ValueValidation_CB_3_inner("VertikalBottomFixtureDistance", m_VertikalBottomFixtureDistance, this));
            this.PropertyValidationCommands.Add(new ValueValidation_CB_3_inner("VertikalAxisFixtureDistance", m_VertikalAxisFixtureDistance, this));
        }

        /// <summary>
        /// Aktualisiert die Sichtbarkeit von Properties in Abhängigkeit bestimmter Eingaben
        /// </summary>
        private void Set_Visibility()
        {
            // MinimalDifference is shown only for horizontal_custom and hidden for every other
            // gradient, including the default gradient set in the constructor.
            if (m_SupportGradient == eSupportGradient.horizontal_custom)
                this.PropertyCommands["MinimalDifference"].Visible = true;
            else
                this.PropertyCommands["MinimalDifference"].Visible = false;
        }

        #endregion
    }
}
