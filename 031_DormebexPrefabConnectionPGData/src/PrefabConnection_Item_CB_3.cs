/*
 * Holds the editable input data for one prefab beam-to-column connection and checks each entered
 * value against the current state of that same object. PrefabConnection_Item_CB_3 keeps geometry
 * and transport-anchor values in fields, exposes most of them to a property grid through
 * attributes, and keeps some of them in step inside its setters. Its constructor sets defaults,
 * then registers property commands, then validators, then the visibility rule, in that order. Each
 * ValueValidation_CB_3 holds a reference back to the data object, so its limits are read from the
 * current values at check time rather than fixed when it is created.
 */
using System;
using System.ComponentModel;
using System.Text;
using Dormebex.Fertigteile;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.TypeConverters;
using Dormebex.PropertyGrid.Commands;
using Dormebex.UITypeEditors;
using Dormebex.FertigteileGUI;
using Dormebex.FertigteileGUI.Input_Einbauteil;

namespace Dormebex.PrefabConnection.PG_Data
{
    /// <summary>
    /// Data object for the CB_3 connection. Its setters keep SideColumnWidth +
    /// VertikalSideGapColumn_Binder equal to BeamSideDistance, and shorten SupportLength when
    /// ColumnLength is reduced. Display names, categories and help texts are looked up by id in the
    /// NP_PrefabConnection_StringTable.
    /// </summary>
    [GlobalizedTypeAttribute(BaseName = "NP_PrefabConnection_StringTable")]
    public class PrefabConnection_Item_CB_3
        : Dormebex.DordaVik.PG_Data.PG_BaseClass
    {
        //Allgemeine Geometrie
        private double m_ColumnWidth;
        /// <summary>
        /// Column length and beam dimensions have no grid entry of their own, but the validators
        /// use them as upper limits for the visible values.
        /// </summary>
        private double m_ColumnLength;
        private double m_BeamHeight;
        private double m_BeamWidth;
        private double m_BeamSideDistance;
        private double m_HorizontalGapColumn_Beam;
        /// <summary>
        /// This gap and m_SideColumnWidth are two parts of m_BeamSideDistance. Each setter of the
        /// three recomputes one of the others, so the sum stays equal (defaults: 25 + 175 = 200).
        /// </summary>
        private double m_VertikalSideGapColumn_Binder;
        private double m_SideColumnWidth;
        private double m_BeamOverlapHeight;
        private double m_VertikalGapColumn_Binder;
        private double m_SupportLength;
        /// <summary>
        /// The selected gradient decides whether MinimalDifference is shown in the grid (see
        /// Set_Visibility).
        /// </summary>
        private eSupportGradient m_SupportGradient;
        private double m_MinimalDifference;

        //Transportanker
        private double m_HorizontalFixtureDistance;
        private double m_VertikalBottomFixtureDistance;
        private double m_VertikalAxisFixtureDistance;
        /// <summary>
        /// The five fixture objects are created in the constructor. The grid marks them read-only,
        /// so only code assigns new instances.
        /// </summary>
        private Input_Fixture m_FixtureBottom;
        private Input_Fixture m_FixtureBottomRohre;
        private Input_Fixture m_FixtureTop;
        private Input_Fixture m_FixtureTopRohre;
        private Input_Fixture m_FixturePlate;

        //*************************************************************************
        // öffentliche Eigenschaften
        //*************************************************************************

        /// <summary>
        /// Gibt die Stützenbreite zurück bzw. setzt sie.
        /// </summary>
        /// <value>Die Stützenbreite.</value>
        [Browsable(false)]
        public double ColumnWidth
        {
            // Only stores the value. It is not registered as a property command, and it is read by
            // the SideColumnWidth validation as an upper limit.
            get { return m_ColumnWidth; }
            set { m_ColumnWidth = value; }
        }

        /// <summary>
        /// Gibt die Stützenlänge zurück bzw. setzt sie.
        /// </summary>
        /// <value>Die Stützenlänge.</value>
        [Browsable(false)]
        public double ColumnLength
        {
            get { return m_ColumnLength; }
            // After storing the new length, the setter checks that support length plus vertical
            // gap still fit into the column. If they do not, the support is shortened.
            set
            {
                m_ColumnLength = value;
                // l_SatzHoehe is the total height taken up by the support and the vertical gap
                // above it.
                double l_SatzHoehe = m_SupportLength + m_VertikalGapColumn_Binder;
                // The 1E-06 margin keeps rounding noise from triggering a reset when the sum
                // equals the length exactly.
                if (l_SatzHoehe > m_ColumnLength + 1E-06)
                {
                    // The sum is reset to half the column length, not to the full length. Example:
                    // gap 25, support 300, new length 250: 325 > 250, so l_SatzHoehe = 125 and
                    // SupportLength = 100.
                    l_SatzHoehe = m_ColumnLength / 2;
                    m_SupportLength = l_SatzHoehe - m_VertikalGapColumn_Binder;
                }
            }
        }

        /// <summary>
        /// Gibt die Trägerhöhe zurück bzw. setzt sie.
        /// </summary>
        /// <value>Die Trägerhöhe.</value>
        [Browsable(false)]
        public double BeamHeight
        {
            get { return m_BeamHeight; }
            set { m_BeamHeight = value; }
        }

        /// <summary>
        /// Gibt die Trägerbreite zurück bzw. setzt sie.
        /// </summary>
        /// <value>Die Trägerbreite.</value>
        [Browsable(false)]
        public double BeamWidth
        {
            get { return m_BeamWidth; }
            set { m_BeamWidth = value; }
        }

        /// <summary>
        /// Gibt den Seitenabstand der Boxen 
        /// von Stützen- und Trägerkante an.
        /// </summary>
        /// <value>Der Seitenabstand der Boxen 
        /// von Stützen- und Trägerkante.</value>
        [Browsable(false)]
        public double BeamSideDistance
        {
            get { return m_BeamSideDistance; }
            // Changing the total side distance keeps the gap and gives the remainder to the side
            // column width.
            set
            {
                m_BeamSideDistance = value;
                // Example with the defaults: BeamSideDistance set to 220 with gap 25 gives
                // SideColumnWidth = 195.
                m_SideColumnWidth = m_BeamSideDistance - m_VertikalSideGapColumn_Binder;
            }
        }

        /// <summary>
        /// Gibt die horizontale Lücke zwischen 
        /// der Stütze und dem Träger zurück bzw. setzt sie.
        /// </summary>
        /// <value>Die horizontale Lücke zwischen 
        /// der Stütze und dem Träger.</value>
        [GlobalizedProperty(CategoryId = "Item_CB_3.GeneralGeometry",
            DisplayNameId = "Item_CB_3.HorizontalGapColumn_Beam",
            DescriptionId = "Item_CB_3.HorizontalGapColumn_Beam.Help",
            CategoryOrder = 1)]
        [PropertySvg(SvgId = "CB_3_O1")]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [TypeConverter(typeof(Converter_Dimension))]
        [PropertyOrder(0)]
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        public double HorizontalGapColumn_Beam
        {
            get { return m_HorizontalGapColumn_Beam; }
            set { m_HorizontalGapColumn_Beam = value; }
        }

        /// <summary>
        /// Gibt die vertikale Seitenlücke
        /// zwischen Stütze und Träger zurück bzw. setzt sie.
        /// </summary>
        /// <value>Die vertikale Seitenlücke
        /// zwischen Stütze und Träger.</value>
        [GlobalizedProperty(CategoryId = "Item_CB_3.GeneralGeometry",
            DisplayNameId = "Item_CB_3.VertikalSideGapColumn_Binder",
            DescriptionId = "Item_CB_3.VertikalSideGapColumn_Binder.Help",
            CategoryOrder = 1)]
        [PropertySvg(SvgId = "CB_3_O2")]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [TypeConverter(typeof(Converter_Dimension))]
        [PropertyOrder(1)]
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        public double VertikalSideGapColumn_Binder
        {
            get { return m_VertikalSideGapColumn_Binder; }
            // Setting the gap recomputes the side column width from the current BeamSideDistance,
            // so the three values stay consistent. The validator caps the gap at BeamSideDistance,
            // which keeps the width from going below zero in the grid.
            set
            {
                // The width is derived from the incoming value, so it does not matter that the
                // field is assigned only on the next line.
                m_SideColumnWidth = m_BeamSideDistance - value;
                m_VertikalSideGapColumn_Binder = value;
            }
        }

        /// <summary>
        /// Gibt die Breite des Stützenansatzes an der Trägeraufhängung zurück
        /// bzw. setzt sie.
        /// </summary>
        /// <value>Die Breite des Stützenansatzes an der Trägeraufhängung.</value>
        [GlobalizedProperty(CategoryId = "Item_CB_3.GeneralGeometry",
            DisplayNameId = "Item_CB_3.SideColumnWidth",
            DescriptionId = "Item_CB_3.SideColumnWidth.Help",
            CategoryOrder = 1)]
        [PropertySvg(SvgId = "CB_3_O3")]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [TypeConverter(typeof(Converter_Dimension))]
        [PropertyOrder(2)]
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        public double SideColumnWidth
        {
            get { return m_SideColumnWidth; }
            // Mirror of the gap setter: setting the width recomputes the gap. Example:
            // BeamSideDistance 200 and width 180 gives gap 20.
            set
            {
                m_VertikalSideGapColumn_Binder = m_BeamSideDistance - value;
                m_SideColumnWidth = value;
            }
        }

        /// <summary>
        /// Gibt die Überlappungshöhe des Trägers
        /// zwischen den Stützen zurück bzw. setzt sie.
        /// </summary>
        /// <value>Die Überlappungshöhe des Trägers
        /// zwischen den Stützen.</value>
        [GlobalizedProperty(CategoryId = "Item_CB_3.GeneralGeometry",
            DisplayNameId = "Item_CB_3.BeamOverlapHeight",
            DescriptionId = "Item_CB_3.BeamOverlapHeight.Help",
            CategoryOrder = 1)]
        [PropertySvg(SvgId = "CB_3_O4")]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [TypeConverter(typeof(Converter_Dimension))]
        [PropertyOrder(3)]
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        public double BeamOverlapHeight
        {
            get { return m_BeamOverlapHeight; }
            set { m_BeamOverlapHeight = value; }
        }

        /// <summary>
        /// Gibt den vertikalen Abstand bzw. Lücke zwischen Stützenkopf und Träger zurück
        /// bzw. setzt ihn.
        /// </summary>
        /// <value>Der vertikale Abstand bzw. Lücke zwischen Stützenkopf und Träger.</value>
        [GlobalizedProperty(CategoryId = "Item_CB_3.GeneralGeometry",
            DisplayNameId = "Item_CB_3.VertikalGapColumn_Binder",
            DescriptionId = "Item_CB_3.VertikalGapColumn_Binder.Help",
            CategoryOrder = 1)]
        [PropertySvg(SvgId = "CB_3_O5")]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [TypeConverter(typeof(Converter_Dimension))]
        [PropertyOrder(4)]
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        public double VertikalGapColumn_Binder
        {
            get { return m_VertikalGapColumn_Binder; }
            set { m_VertikalGapColumn_Binder = value; }
        }

        /// <summary>
        /// Gibt die Auflagerlänge des Trägers in Y-Richtung zurück bzw. setzt sie.
        /// </summary>
        /// <value>Die Auflagerlänge des Trägers in Y-Richtung.</value>
        [GlobalizedProperty(CategoryId = "Item_CB_3.GeneralGeometry",
            DisplayNameId = "Item_CB_3.SupportLength",
            DescriptionId = "Item_CB_3.SupportLength.Help",
            CategoryOrder = 1)]
        [PropertySvg(SvgId = "CB_3_O6")]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [TypeConverter(typeof(Converter_Dimension))]
        [PropertyOrder(5)]
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        public double SupportLength
        {
            get { return m_SupportLength; }
            set { m_SupportLength = value; }
        }

        /// <summary>
        /// Gibt das Gefälle des horizontalen Schnitts an bzw. setzt es.
        /// </summary>
        /// <value>Das Gefälle des horizontalen Schnitts.</value>
        [GlobalizedProperty(CategoryId = "Item_CB_3.GeneralGeometry",
            DisplayNameId = "Item_CB_3.SupportGradient",
            DescriptionId = "Item_CB_3.SupportGradient.Help",
            CategoryOrder = 1)]
        [PropertySvg(SvgId = "CB_3_O7")]
        [PropertyOrder(6)]
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        public eSupportGradient SupportGradient
        {
            get { return m_SupportGradient; }
            // Assigning the value it already holds is ignored, so the visibility update runs only
            // on a real change.
            set
            {
                if (m_SupportGradient != value)
                {
                    m_SupportGradient = value;
                    // Called after the field is updated, because Set_Visibility reads
                    // m_SupportGradient.
                    Set_Visibility();
                }
            }
        }

        /// <summary>
        /// Gets or sets the minimal difference.
        /// </summary>
        /// <value>The minimal difference.</value>
        [GlobalizedProperty(CategoryId = "Item_CB_3.GeneralGeometry",
            DisplayNameId = "Item_CB_3.MinimalDifference",
            DescriptionId = "Item_CB_3.MinimalDifference.Help",
            CategoryOrder = 1)]
        [PropertySvg(SvgId = "CB_3_O7")]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [TypeConverter(typeof(Converter_Dimension))]
        [PropertyOrder(7)]
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        public double MinimalDifference
        {
            // Shown in the grid only while SupportGradient is horizontal_custom. It has no
            // validator, so any double is accepted.
            get { return m_MinimalDifference; }
            set { m_MinimalDifference = value; }
        }

        /// <summary>
        /// Gibt den horizontalen Abstand der Schlaufe von der Stütze der Schlaufe
        /// an der Oberseite des Trägers zurück bzw. setzt sie.
        /// </summary>
        /// <value>Der horizontale Abstand der Schlaufe von der Stütze
        /// der Schlaufe an der Oberseite des Trägers.</value>
        [GlobalizedProperty(CategoryId = "Item_CB_3.Fixtures",
            DisplayNameId = "Item_CB_3.HorizontalFixtureDistance",
            DescriptionId = "Item_CB_3.HorizontalFixtureDistance.Help",
            CategoryOrder = 2)]
        [PropertySvg(SvgId = "CB_3_O8")]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [TypeConverter(typeof(Converter_Dimension))]
        [PropertyOrder(8)]
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        public double HorizontalFixtureDistance
        {
            get { return m_HorizontalFixtureDistance; }
            set { m_HorizontalFixtureDistance = value; }
        }

        // Trägerunterseite
        /// <summary>
        /// Gibt den vertikalen Abstand der Schlaufe (- oder + -> nach oben) von der
        /// Unterkante (z.B. der Stütze) des Trägers an bzw. setzt sie.
        /// </summary>
        /// <value>Der vertikale Abstand der Schlaufe
        /// von der Unterkante des Trägers</value>
        [GlobalizedProperty(CategoryId = "Item_CB_3.Fixtures",
            DisplayNameId = "Item_CB_3.VertikalBottomFixtureDistance",
            DescriptionId = "Item_CB_3.VertikalBottomFixtureDistance.Help",
            CategoryOrder = 2)]
        [PropertySvg(SvgId = "CB_3_O12")]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [TypeConverter(typeof(Converter_Dimension))]
        [PropertyOrder(9)]
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        public double VertikalBottomFixtureDistance
        {
            get { return m_VertikalBottomFixtureDistance; }
            set { m_VertikalBottomFixtureDistance = value; }
        }

        /// <summary>
        /// Gibt den vertikalen Abstand (Ellipse) der Schlaufe angefangen von der
        /// Trägerunterseite an bzw. setzt sie.
        /// </summary>
        /// <value>Der vertikale Abstand (Ellipse) der Schlaufe
        /// angefangen von der Trägerunterseite.</value>
        [GlobalizedProperty(CategoryId = "Item_CB_3.Fixtures",
            DisplayNameId = "Item_CB_3.VertikalAxisFixtureDistance",
            DescriptionId = "Item_CB_3.VertikalAxisFixtureDistance.Help",
            CategoryOrder = 2)]
        [PropertySvg(SvgId = "CB_3_O13")]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [TypeConverter(typeof(Converter_Dimension))]
        [PropertyOrder(10)]
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        public double VertikalAxisFixtureDistance
        {
            get { return m_VertikalAxisFixtureDistance; }
            set { m_VertikalAxisFixtureDistance = value; }
        }

        /// <summary>
        /// Gibt die Schlaufe an der Stütze an bzw. setzt sie.
        /// </summary>
        /// <value>Die Schlaufe angefangen von der Unterkante der Stütze.</value>
        [GlobalizedProperty(CategoryId = "Item_CB_3.Fixtures",
            DisplayNameId = "Item_CB_3.FixtureBottom",
            DescriptionId = "Item_CB_3.FixtureBottom.Help",
            CategoryOrder = 2)]
        [PropertySvg(SvgId = "CB_3_O9")]
        [PropertyOrder(11)]
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        [ReadOnly(true)]
        public Input_Fixture FixtureBottom
        {
            // Read-only in the grid. The setter stays public so that code can still replace the
            // fixture object.
            get { return m_FixtureBottom; }
            set { m_FixtureBottom = value; }
        }

        /// <summary>
        /// Gibt die Schlaufe an der Stütze an bzw. setzt sie.
        /// </summary>
        /// <value>Die Schlaufe angefangen von der Unterkante der Stütze.</value>
        [PropertySvg(SvgId = "CB_3_O9")]
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        [PropertyOrder(12)]
        [GlobalizedProperty(CategoryId = "Item_CB_3.Fixtures",
            DisplayNameId = "Item_CB_3.FixtureBottomRohre",
            DescriptionId = "Item_CB_3.FixtureBottomRohre.Help",
            CategoryOrder = 2)]
        [ReadOnly(true)]
        public Input_Fixture FixtureBottomRohre
        {
            get { return m_FixtureBottomRohre; }
            set { m_FixtureBottomRohre = value; }
        }

        /// <summary>
        /// Gibt die Schlaufe für den Überstand des Trägers
        /// zur Stütze hin bzw. setzt sie.
        /// </summary>
        /// <value>Die Schlaufe für den Überstand.</value>
        [GlobalizedProperty(CategoryId = "Item_CB_3.Fixtures",
            DisplayNameId = "Item_CB_3.FixtureTop",
            DescriptionId = "Item_CB_3.FixtureTop.Help",
            CategoryOrder = 2)]
        [PropertyOrder(13)]
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        [PropertySvg(SvgId = "CB_3_O10")]
        [ReadOnly(true)]
        public Input_Fixture FixtureTop
        {
            get { return m_FixtureTop; }
            set { m_FixtureTop = value; }
        }

        /// <summary>
        /// Gibt die Schlaufe für den Überstand des Trägers
        /// zur Stütze hin bzw. setzt sie.
        /// </summary>
        /// <value>Die Schlaufe für den Überstand.</value>
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        [PropertySvg(SvgId = "CB_3_O10")]
        [PropertyOrder(14)]
        [GlobalizedProperty(CategoryId = "Item_CB_3.Fixtures",
            DisplayNameId = "Item_CB_3.FixtureTopRohre",
            DescriptionId = "Item_CB_3.FixtureTopRohre.Help",
            CategoryOrder = 2)]
        [ReadOnly(true)]
        public Input_Fixture FixtureTopRohre
        {
            get { return m_FixtureTopRohre; }
            set { m_FixtureTopRohre = value; }
        }

        /// <summary>
        /// Gibt die Schlaufe an der Stütze von außen nach 
        /// innen bzw. setzt sie.
        /// </summary>
        /// <value>Die Schlaufe an der Stütze von außen nach innen.</value>
        [GlobalizedProperty(CategoryId = "Item_CB_3.Fixtures",
            DisplayNameId = "Item_CB_3.FixturePlate",
            DescriptionId = "Item_CB_3.FixturePlate.Help",
            CategoryOrder = 2)]
        [PropertySvg(SvgId = "CB_3_O11")]
        [PropertyOrder(15)]
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        [ReadOnly(true)]
        public Input_Fixture FixturePlate
        {
            get { return m_FixturePlate; }
            set { m_FixturePlate = value; }
        }

        //*************************************************************************
        // öffentlicher Konstruktor
        //*************************************************************************

        /// <summary>
        /// Erzeugt eine neue Instanz der PrefabConnection_Item_CB_3 Klasse.
        /// </summary>
        public PrefabConnection_Item_CB_3()
        {
            // Allgemeine Geometrie
            m_ColumnWidth = 500;
            // ColumnLength is set directly on the field, so the SupportLength adjustment in the
            // property setter does not run here. Defaults of 500 with support 300 and gap 25
            // already fit.
            m_ColumnLength = 500;
            m_BeamHeight = 300;
            m_BeamWidth = 300;
            m_BeamSideDistance = 200;
            m_HorizontalGapColumn_Beam = 25;
            m_VertikalSideGapColumn_Binder = 25;
            // Set explicitly to BeamSideDistance minus the vertical side gap (200 - 25), since
            // field assignments bypass the setters that would derive it.
            m_SideColumnWidth = 175;
            m_BeamOverlapHeight = 100;
            m_VertikalGapColumn_Binder = 25;
            m_SupportLength = 300;
            m_SupportGradient = eSupportGradient.gradient;
            // Only shown under horizontal_custom, so with the default gradient it starts hidden.
            m_MinimalDifference = 0;

            //Transportanker
            m_HorizontalFixtureDistance = 150.0;
            m_VertikalBottomFixtureDistance = 100.0;
            m_VertikalAxisFixtureDistance = 100.0;
            // Each fixture gets its own Input_Fixture instance, so changing one does not change
            // the others.
            m_FixtureBottom = new Input_Fixture(1, 1);
            m_FixtureBottomRohre = new Input_Fixture(1, 1);
            m_FixtureTop = new Input_Fixture(1, 1);
            m_FixtureTopRohre = new Input_Fixture(1, 1);
            m_FixturePlate = new Input_Fixture(1, 1);

            // Commands fuer PG hinzufuegen
            AddPropertyCommands();
            // The validators capture the current field values as their defaults, so they must be
            // created after all fields above are set.
            AddValidationCommands();

            // Must come after AddPropertyCommands, because it looks up the MinimalDifference entry
            // in PropertyCommands by name.
            Set_Visibility();
        }

        // ******************************
        //  private Methoden
        // ******************************

        // Property Commands hinzufuegen 
        // (spezifizieren welche Eigenschaften im PG sichtbar sind) 
        private void AddPropertyCommands()
        {
            // Allgemeine Geometrie
            PropertyCommands.Add(new PropertyCommand("HorizontalGapColumn_Beam",
                true, false));
            // Sixteen properties are registered, all with the same flags. The Browsable(false)
            // values ColumnWidth, ColumnLength, BeamHeight, BeamWidth and BeamSideDistance are not
            // registered. Each name string must match a property name, since Set_Visibility later
            // looks entries up by that string.
            PropertyCommands.Add(new PropertyCommand("VertikalSideGapColumn_Binder",
                true, false));
            PropertyCommands.Add(new PropertyCommand("SideColumnWidth",
                true, false));
            PropertyCommands.Add(new PropertyCommand("BeamOverlapHeight",
                true, false));
            PropertyCommands.Add(new PropertyCommand("VertikalGapColumn_Binder",
                true, false));
            PropertyCommands.Add(new PropertyCommand("SupportLength",
                true, false));
            PropertyCommands.Add(new PropertyCommand("SupportGradient",
                true, false));
            PropertyCommands.Add(new PropertyCommand("MinimalDifference",
                true, false));

            //Transportanker
            PropertyCommands.Add(new PropertyCommand("HorizontalFixtureDistance",
                true, false));
            PropertyCommands.Add(new PropertyCommand("VertikalBottomFixtureDistance",
                true, false));
            PropertyCommands.Add(new PropertyCommand("VertikalAxisFixtureDistance",
                true, false));
            PropertyCommands.Add(new PropertyCommand("FixtureBottom",
                true, false));
            PropertyCommands.Add(new PropertyCommand("FixtureBottomRohre",
                true, false));
            PropertyCommands.Add(new PropertyCommand("FixtureTop",
                true, false));
            PropertyCommands.Add(new PropertyCommand("FixtureTopRohre",
                true, false));
            PropertyCommands.Add(new PropertyCommand("FixturePlate",
                true, false));
        }

        // Validation Commands zur Ueberpruefung der Eingabewerte hinzufuegen
        private void AddValidationCommands()
        {
            // Allgemeine Geometrie
            PropertyValidationCommands.Add(new ValueValidation_CB_3("HorizontalGapColumn_Beam",
                m_HorizontalGapColumn_Beam, this));
            // Nine validators are added, one per numeric grid value except MinimalDifference.
            // SupportGradient and the fixture objects get none. The second argument is the value
            // at construction time and becomes that validator's DefaultValue, even if the property
            // changes later.
            PropertyValidationCommands.Add(new ValueValidation_CB_3("VertikalSideGapColumn_Binder",
                m_VertikalSideGapColumn_Binder, this));
            PropertyValidationCommands.Add(new ValueValidation_CB_3("SideColumnWidth",
                m_SideColumnWidth, this));
            PropertyValidationCommands.Add(new ValueValidation_CB_3("BeamOverlapHeight",
                m_BeamOverlapHeight, this));
            PropertyValidationCommands.Add(new ValueValidation_CB_3("VertikalGapColumn_Binder",
                m_VertikalGapColumn_Binder, this));
            PropertyValidationCommands.Add(new ValueValidation_CB_3("SupportLength",
                m_SupportLength, this));
            PropertyValidationCommands.Add(new ValueValidation_CB_3("HorizontalFixtureDistance",
                m_HorizontalFixtureDistance, this));
            PropertyValidationCommands.Add(new ValueValidation_CB_3("VertikalBottomFixtureDistance",
                m_VertikalBottomFixtureDistance, this));
            PropertyValidationCommands.Add(new ValueValidation_CB_3("VertikalAxisFixtureDistance",
                m_VertikalAxisFixtureDistance, this));
        }

        // Sichtbarkeit der einzelnen Eigenschaften im PG je nach Auflagergefälle 
        // umschalten
        private void Set_Visibility()
        {
            // Allgemeine Geometrie
            if (this.m_SupportGradient == eSupportGradient.horizontal_custom)
            {
                // Only the horizontal_custom gradient shows the minimal difference. Every other
                // enum value hides it.
                PropertyCommands["MinimalDifference"].Visible = true;
            }
            else
            {
                PropertyCommands["MinimalDifference"].Visible = false;
            }
        }
    }

    /*
     * Validierung des Eingabewertes
     * Wertebereich 
     */
    class ValueValidation_CB_3 : CValidationCommand, IValidationCommand
    {
        /// <summary>
        /// Field value passed in at construction, returned unchanged by DefaultValue.
        /// </summary>
        private double _defaultValue;
        private PrefabConnection_Item_CB_3 _dataclass;

        /// <summary>
        /// name selects the branch in isValid and must equal one of the case labels there,
        /// otherwise every value passes. dataclass supplies the current limits at check time.
        /// </summary>
        public ValueValidation_CB_3(string name, double defaultValue, PrefabConnection_Item_CB_3 dataclass)
            : base(name)
        {
            _defaultValue = defaultValue;
            _dataclass = dataclass;
        }

        /// <summary>
        /// Copy constructor used by clone. The copy refers to the same data object as the source,
        /// so both check against the same live values.
        /// </summary>
        public ValueValidation_CB_3(ValueValidation_CB_3 mvv)
            : base(mvv)
        {
            _defaultValue = mvv._defaultValue;
            _dataclass = mvv._dataclass;
        }

        /// <summary>
        /// Returns a new validator with the same name, default and data object.
        /// </summary>
        public virtual IValidationCommand clone()
        {
            return new ValueValidation_CB_3(this);
        }

        public virtual object DefaultValue
        {
            get { return _defaultValue; }
            // Writes are ignored, so the default stays the value captured when the validator was
            // created.
            set { }
        }

        /// <summary>
        /// Returns true when the value lies within the range for this property. Otherwise it sets
        /// args.Failure and a localized message, and returns false. Limits are read from _dataclass
        /// each time, so they follow the current geometry.
        /// </summary>
        public virtual bool isValid(object value, FailureArgs args)
        {
            bool _valid = true;
            // Common tolerance for all comparisons. Lower limits of -Tolerance accept zero, while
            // lower limits of +Tolerance require a strictly positive value.
            double Tolerance = 1E-06;
            string _key = "";

            // Only an exact double is accepted. A boxed int or float fails here with a fixed
            // English message instead of a string-table lookup.
            if (value.GetType() != typeof(double))
            {
                args.Failure = true;
                args.Message = "value is not Double";
                return false;
            }

            // _name is the property name given at construction. Each case stops at the first
            // failed check, so _key holds the key of that first failure.
            switch (_name)
            {
                case "HorizontalGapColumn_Beam":
                    // The horizontal gap only has to be non-negative. It has no upper limit.
                    if ((double)value < -Tolerance)
                    {
                        _key = "ErrorMessage.10000";
                        _valid = false;
                        break;
                    }
                    break;
                case "VertikalSideGapColumn_Binder":
                    // A zero gap is allowed. The next check caps the gap at BeamSideDistance.
                    if ((double)value < -Tolerance)
                    {
                        _key = "ErrorMessage.10000";
                        _valid = false;
                        break;
                    }
                    // Example: BeamSideDistance 200 accepts 200 but rejects 200.01.
                    if ((double)value > (_dataclass.BeamSideDistance + Tolerance))
                    {
                        _key = "ErrorMessage.10003";
                        _valid = false;
                        break;
                    }
                    break;
                case "SideColumnWidth":
                    // The width must be greater than zero, so 0 fails, unlike the gaps above.
                    if ((double)value < Tolerance)
                    {
                        _key = "ErrorMessage.10001";
                        _valid = false;
                        break;
                    }
                    if ((double)value > _dataclass.BeamSideDistance + Tolerance)
                    {
                        _key = "ErrorMessage.10003";
                        _valid = false;
                        break;
                    }
                    // The width must fit both limits, BeamSideDistance and ColumnWidth, and both
                    // failures use the same key. Example with defaults: 180 passes (≤ 200 and ≤
                    // 500), while 210 fails at the BeamSideDistance check first.
                    if ((double)value > _dataclass.ColumnWidth + Tolerance)
                    {
                        _key = "ErrorMessage.10003";
                        _valid = false;
                        break;
                    }
                    break;
                case "BeamOverlapHeight":
                    // Only an upper limit of BeamHeight is checked. Negative overlap values pass.
                    if ((double)value > _dataclass.BeamHeight + Tolerance)
                    {
                        _key = "ErrorMessage.10003";
                        _valid = false;
                        break;
                    }
                    break;
                case "VertikalGapColumn_Binder":
                    if ((double)value < -Tolerance)
                    {
                        _key = "ErrorMessage.10000";
                        _valid = false;
                        break;
                    }
                    // Gap plus support must fit into the column. Example with defaults: 500 - 300
                    // = 200, so a gap of 200 passes and 201 fails.
                    if ((double)value > _dataclass.ColumnLength - _dataclass.SupportLength + Tolerance)
                    {
                        _key = "ErrorMessage.10003";
                        _valid = false;
                        break;
                    }
                    break;
                case "SupportLength":
                    if ((double)value < Tolerance)
                    {
                        _key = "ErrorMessage.10001";
                        _valid = false;
                        break;
                    }
                    // Counterpart of the gap check above, using the current gap. Example with
                    // defaults: 500 - 25 = 475 is the largest accepted support length.
                    if ((double)value > _dataclass.ColumnLength - _dataclass.VertikalGapColumn_Binder + Tolerance)
                    {
                        _key = "ErrorMessage.10003";
                        _valid = false;
                        break;
                    }
                    break;
                case "HorizontalFixtureDistance":
                    if ((double)value < Tolerance)
                    {
                        _key = "ErrorMessage.10001";
                        _valid = false;
                        break;
                    }
                    // The horizontal fixture distance must lie within the current SupportLength.
                    // With the default 300, 300 passes and 301 fails.
                    if ((double)value > _dataclass.SupportLength + Tolerance)
                    {
                        _key = "ErrorMessage.10003";
                        _valid = false;
                        break;
                    }
                    break;
                case "VertikalBottomFixtureDistance":
                    if ((double)value < Tolerance)
                    {
                        _key = "ErrorMessage.10001";
                        _valid = false;
                        break;
                    }
                    // The sum of the two vertical fixture distances, minus
                    // HorizontalGapColumn_Beam, must not exceed BeamHeight. Defaults: 100 + 100 -
                    // 25 = 175 ≤ 300. A bottom distance of 226 gives exactly 301 and fails.
                    if (((double)value + _dataclass.VertikalAxisFixtureDistance - _dataclass.HorizontalGapColumn_Beam) > _dataclass.BeamHeight + Tolerance)
                    {
                        _key = "ErrorMessage.10003";
                        _valid = false;
                        break;
                    }
                    break;
                case "VertikalAxisFixtureDistance":
                    if ((double)value < Tolerance)
                    {
                        _key = "ErrorMessage.10001";
                        _valid = false;
                        break;
                    }
                    // Same combined limit as for VertikalBottomFixtureDistance, with the roles of
                    // the two distances swapped, so changing either one is checked against the
                    // other's current value.
                    if (((double)value + _dataclass.VertikalBottomFixtureDistance - _dataclass.HorizontalGapColumn_Beam) > _dataclass.BeamHeight + Tolerance)
                    {
                        _key = "ErrorMessage.10003";
                        _valid = false;
                        break;
                    }
                    break;
                // Names without a case pass every value.
                default:
                    break;
            }

            // A passing value leaves args untouched.
            if (_valid)
            {
                return true;
            }
            else
            {
                args.Failure = true;
                // The message comes from the prefab connection string table by the key set in the
                // failing case.
                args.Message = TalmeNex.PrefabConnection_StringTable.GetString(_key);
                return false;
            }
        }
    }
}
