/*
 * Holds one component's parameters for a property grid and keeps its groups of values in step. The
 * G group drives the others. While the inherited m_bUpdate flag is on, its setters write their
 * value into the B1, B2 and B3 members and into every entry of the two cover tables. The B1, B2
 * and B3 diameter setters then pass the diameter on to their own length objects. Each constructor
 * first assigns fields directly, then registers commands, sets visibility, adds validation ranges
 * and swaps resource ids by Typ. The later steps look commands up by name, so that order matters.
 */
using System;
using System.ComponentModel;
using System.Drawing.Design;

using Dormebex.PropertyGrid;
using Dormebex.PropertyGrid.Commands;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.UITypeEditors;
using Dormebex.Interfaces;

using Dormebex.SyvoLix;
using Dormebex.SyvoLix.Converters;
using Dormebex.SyvoLix.Descriptor;
using Dormebex.SyvoLix.Editors;
using Dormebex.SyvoLix.PG_Data;


namespace Dormebex.FertigteileGUI.IxsaVex
{
    /// <summary>
    /// PropertyCommands, PropertyValidationCommands and m_bUpdate are not declared in this class
    /// and are used as inherited from BewBauteilDynamicTypeDescriptor. PropertyOrder runs 0 to 3
    /// for G, 4 to 9 for B1, 16 to 19 for B2, 20 to 25 for B3 and 26 to 27 for the tables.
    /// CategoryOrder 1 to 5 follows the same sequence of groups.
    /// </summary>
    [GlobalizedType(BaseName = "NemNet_Fertigteile_EraStringTable")]
    public class PG_BewRandEinf_Data : BewBauteilDynamicTypeDescriptor
    {
        #region Members
        /// <summary>
        /// Read by Set_Attributes. ERA_TYP_HORIZONTAL selects one set of resource ids, and any
        /// other value selects the alternative set.
        /// </summary>
        private EraTyp m_typ;

        /// <summary>
        /// Both grade addresses start at 1. Setting them through their properties with m_bUpdate on
        /// copies them into Betonguete and Stahlguete of the ten length objects.
        /// </summary>
        private uint m_ConcreteGradeCatAddress;
        private uint m_SteelGradeCatAddress;

        private double m_G_durchmesser;
        private uint m_G_anzahl;
        /// <summary>
        /// PG_VerAnkLanR_Data is a reference type, since its members are assigned through property
        /// getters. The constructors other than the copying one give every length field its own
        /// object. Assigning G_schenkellaenge makes all ten fields refer to one shared object.
        /// </summary>
        private PG_VerAnkLanR_Data m_G_schenkellaenge;
        private double m_G_betondeckung;

        private double m_B1_durchmesser;
        private uint m_B1_anzahl;
        private PG_VerAnkLanR_Data m_B1_schenkellaenge_L1;
        private PG_VerAnkLanR_Data m_B1_schenkellaenge_L2;
        private PG_VerAnkLanR_Data m_B1_schenkellaenge_H1;
        private PG_VerAnkLanR_Data m_B1_schenkellaenge_H2;

        /// <summary>
        /// Only BUEGELTYP_UEBERSTEIGEND makes B2_schenkellaenge_H visible. The constructors start
        /// with BUEGELTYP_RECHTERECK, so the field starts hidden.
        /// </summary>
        private BuegelTyp m_B2_typ;
        private double m_B2_durchmesser;
        private double m_B2_abstand;
        private PG_VerAnkLanR_Data m_B2_schenkellaenge_H;

        private double m_B3_durchmesser;
        private uint m_B3_anzahl;
        private PG_VerAnkLanR_Data m_B3_schenkellaenge_L3;
        private PG_VerAnkLanR_Data m_B3_schenkellaenge_L4;
        private PG_VerAnkLanR_Data m_B3_schenkellaenge_H3;
        private PG_VerAnkLanR_Data m_B3_schenkellaenge_H4;

        /// <summary>
        /// The constructors build these tables with 3 and 5 entries. G_betondeckung overwrites
        /// every entry they hold.
        /// </summary>
        private BetondeckungArray m_tb_buegel;
        private BetondeckungArray m_tb_eisen;



        #endregion

        /// PROPERTIES


        #region Allgemeines
        #region Parameter
        [Browsable(false)]
        public EraTyp Typ
        {
            get
            {
                return m_typ;
            }
            // The setter only stores the value. Set_Attributes is not called again, so the
            // resource ids chosen at construction stay in place after Typ changes.
            set
            {
                m_typ = value;
            }
        }
        [Browsable(false)]
        public uint ConcreteGradeCatAddress
        {
            get
            {
                return m_ConcreteGradeCatAddress;
            }
            set
            {
                m_ConcreteGradeCatAddress = value;
                // With m_bUpdate off, only the field changes and the length objects keep their own
                // grade. With it on, the grade goes to all ten length objects. If G_schenkellaenge
                // was assigned earlier, they are one object that receives the same value ten
                // times.
                if (m_bUpdate)
                {
                    // All ten length objects must be non-null at this point. The constructors
                    // create them, but a null assigned through one of the length setters would
                    // throw here on the next cascade.
                    G_schenkellaenge.Betonguete = m_ConcreteGradeCatAddress;
                    
                    B1_schenkellaenge_L1.Betonguete = m_ConcreteGradeCatAddress;
                    B1_schenkellaenge_L2.Betonguete = m_ConcreteGradeCatAddress;
                    B1_schenkellaenge_H1.Betonguete = m_ConcreteGradeCatAddress;
                    B1_schenkellaenge_H2.Betonguete = m_ConcreteGradeCatAddress;

                    B3_schenkellaenge_L3.Betonguete = m_ConcreteGradeCatAddress;
                    B3_schenkellaenge_L4.Betonguete = m_ConcreteGradeCatAddress;
                    B3_schenkellaenge_H3.Betonguete = m_ConcreteGradeCatAddress;
                    B3_schenkellaenge_H4.Betonguete = m_ConcreteGradeCatAddress;

                    B2_schenkellaenge_H.Betonguete = m_ConcreteGradeCatAddress;
                }
            }
        }
        [Browsable(false)]
        public uint SteelGradeCatAddress
        {
            get
            {
                return m_SteelGradeCatAddress;
            }
            set
            {
                m_SteelGradeCatAddress = value;
                // Follows the same rule as ConcreteGradeCatAddress, writing Stahlguete into the
                // same ten length objects.
                if (m_bUpdate)
                {
                    G_schenkellaenge.Stahlguete = m_SteelGradeCatAddress;
                    
                    B1_schenkellaenge_L1.Stahlguete = m_SteelGradeCatAddress;
                    B1_schenkellaenge_L2.Stahlguete = m_SteelGradeCatAddress;
                    B1_schenkellaenge_H1.Stahlguete = m_SteelGradeCatAddress;
                    B1_schenkellaenge_H2.Stahlguete = m_SteelGradeCatAddress;

                    B3_schenkellaenge_L3.Stahlguete = m_SteelGradeCatAddress;
                    B3_schenkellaenge_L4.Stahlguete = m_SteelGradeCatAddress;
                    B3_schenkellaenge_H3.Stahlguete = m_SteelGradeCatAddress;
                    B3_schenkellaenge_H4.Stahlguete = m_SteelGradeCatAddress;

                    B2_schenkellaenge_H.Stahlguete = m_SteelGradeCatAddress;
                }
            }
        }
        #endregion Parameter

        #region G-Eisen
        /// <summary>
        /// The four G properties share CategoryId IDS_ERA_GLOBAL_PARAM with CategoryOrder 1 and
        /// take PropertyOrder 0 to 3, ahead of every B group.
        /// </summary>
        [PropertyGrResourcesTypeAttribute(GrResourcesType.ERA_STRING_DIAMETER)]
        [PropertyOrderAttribute(0)]
        [TypeConverter(typeof(Dormebex.SyvoLix.Converters.Converter_Diameter))]
        [Browsable(true)]
        [PropertyWinAPICtrlID(11001)]
        [GlobalizedProperty(CategoryId = "IDS_ERA_GLOBAL_PARAM", DisplayNameId = "IDS_ERA_DURCHMESSER", DescriptionId = "IDS_ERA_GLOBAL_DURCHMESSER_DESC", CategoryOrder=1)]
        [Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
        public double G_durchmesser
        {
            get { return m_G_durchmesser; }
            set {
                m_G_durchmesser = value;
                // This goes through the B1, B2 and B3 property setters rather than their fields.
                // Each of them, seeing m_bUpdate still on, pushes the diameter into its own length
                // objects. Example: setting 12 leaves the three group diameters at 12 and
                // Durchmesser 12 on all ten length objects.
                if (m_bUpdate)
                {
                    B1_durchmesser = m_G_durchmesser;
                    B2_durchmesser = m_G_durchmesser;
                    B3_durchmesser = m_G_durchmesser;
                    // None of the B setters touches G_schenkellaenge, so its diameter is written
                    // here directly.
                    G_schenkellaenge.Durchmesser = m_G_durchmesser;                                                      
                }
            }
        }

        [PropertyGrResourcesTypeAttribute(GrResourcesType.ERA_STRING_COUNT)]
        [PropertyOrderAttribute(1)]
        [PropertyDecPlaces(DecimalPlaces = 0)]
        [TypeConverter(typeof(Dormebex.SyvoLix.Converters.EisenanzahlConverter))]
        [Browsable(true)]
        [PropertyWinAPICtrlID(11002)]
        [GlobalizedProperty(CategoryId = "IDS_ERA_GLOBAL_PARAM", DisplayNameId = "IDS_ERA_EISENANZAHL", DescriptionId = "IDS_ERA_GLOBAL_ANZAHL_DESC", CategoryOrder = 1)]
        [Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
        public uint G_anzahl
        {
            get { return m_G_anzahl; }
            set
            {
                m_G_anzahl = value;
                // The count goes to B1 and B3 only; the B2 group has no count in this class.
                // Example: G_anzahl 4 sets B1_anzahl and B3_anzahl to 4 and leaves B2 unchanged.
                if (m_bUpdate)
                {
                    B1_anzahl = m_G_anzahl;
                    B3_anzahl = m_G_anzahl;                    
                }
            }
        }

        [PropertyGrResourcesTypeAttribute(GrResourcesType.ERA_STRING_LEN)]
        [PropertyOrderAttribute(2)]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [TypeConverter(typeof(Dormebex.SyvoLix.Converters.Converter_AnchoringLength))]
        [Editor(typeof(Editor_AnchoringLength), typeof(UITypeEditor))]
        [Browsable(true)]
        [PropertyWinAPICtrlID(11003)]
        [GlobalizedProperty(CategoryId = "IDS_ERA_GLOBAL_PARAM", DisplayNameId = "IDS_ERA_VAL", DescriptionId = "IDS_ERA_GLOBAL_VAL_DESC", CategoryOrder = 1)]
        public PG_VerAnkLanR_Data G_schenkellaenge
        {
            get { return m_G_schenkellaenge; }
            set
            {
                m_G_schenkellaenge = value;
                // Assigns the same object to all nine B fields, so afterwards Durchmesser,
                // Betonguete or Stahlguete set on any of them shows on all ten. Example: setting
                // B1_durchmesser to 10 and then B3_durchmesser to 16 leaves the shared object at
                // 16, the last value written.
                if (m_bUpdate)
                {
                    B1_schenkellaenge_L1 = m_G_schenkellaenge;
                    B1_schenkellaenge_L2 = m_G_schenkellaenge;
                    B1_schenkellaenge_H1 = m_G_schenkellaenge;
                    B1_schenkellaenge_H2 = m_G_schenkellaenge;

                    B3_schenkellaenge_L3 = m_G_schenkellaenge;
                    B3_schenkellaenge_L4 = m_G_schenkellaenge;
                    B3_schenkellaenge_H3 = m_G_schenkellaenge;
                    B3_schenkellaenge_H4 = m_G_schenkellaenge;

                    B2_schenkellaenge_H = m_G_schenkellaenge;                   
                }
            }
        }

        [PropertyGrResourcesType(GrResourcesType.ERA_STRING_COVERTHICKNESS)]
        [PropertyOrder(3)]
        [PropertyWinAPICtrlID(11004)]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [TypeConverter(typeof(BetondeckungConverter))]
        [Browsable(true)]
        [Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
        [GlobalizedProperty(CategoryId = "IDS_ERA_GLOBAL_PARAM", 
                            DisplayNameId = "IDS_ERA_GLOBAL_BETONDECKUNG", 
                            DescriptionId = "IDS_ERA_GLOBAL_BETONDECKUNG_DESC", CategoryOrder=1)]
        public double G_betondeckung
        {
            get { return m_G_betondeckung; }
            set
            {
                m_G_betondeckung = value;
                // Writes the single G value into each entry of both tables and replaces any
                // per-entry values set before. Example: 35.0 gives 35.0 in all entries of both
                // tables. With m_bUpdate off, the tables are left as they were.
                if (m_bUpdate)
                {
                    for (int i = 0; i < m_tb_buegel.BetDeckungen.Count; i++)
                    {
                        m_tb_buegel.BetDeckungen[i] = m_G_betondeckung;
                    }
                    for (int i = 0; i < m_tb_eisen.BetDeckungen.Count; i++)
                    {
                        m_tb_eisen.BetDeckungen[i] = m_G_betondeckung;
                    }
                }
            }
        }
        #endregion G-Eisen

        #region B1-Eisen
        [PropertyWinAPICtrlID(220)]
        [PropertySvg(SvgId = "d_B1", SvgEditable = true)]
        [GlobalizedProperty(CategoryId = "IDS_ERA_BEW_B1", DisplayNameId = "IDS_ERA_DURCHMESSER", DescriptionId = "IDS_ERA_BEW_B1_DURCHMESSER_DESC", CategoryOrder=2)]
        [Browsable(true)]
        [PropertyOrder(4)]
        [TypeConverter(typeof(Dormebex.SyvoLix.Converters.Converter_Diameter))]
        [PropertyGrResourcesTypeAttribute(GrResourcesType.ERA_STRING_DIAMETER)]
        [Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
        public double B1_durchmesser
        {
            get { return m_B1_durchmesser; }
            set
            {
                m_B1_durchmesser = value;
                // The B1 diameter reaches only the four B1 length objects. G_schenkellaenge and
                // the B3 objects keep their diameter unless all of them share one object after a
                // G_schenkellaenge assignment.
                if (m_bUpdate)
                {
                    B1_schenkellaenge_L1.Durchmesser = m_B1_durchmesser;
                    B1_schenkellaenge_L2.Durchmesser = m_B1_durchmesser;
                    B1_schenkellaenge_H1.Durchmesser = m_B1_durchmesser;
                    B1_schenkellaenge_H2.Durchmesser = m_B1_durchmesser;                    
                }
            }
        }
        
        [PropertyWinAPICtrlID(221)]
        [PropertySvg(SvgId = "Anz_B1", SvgEditable = true)]
        [GlobalizedProperty(CategoryId = "IDS_ERA_BEW_B1", DisplayNameId = "IDS_ERA_EISENANZAHL", DescriptionId = "IDS_ERA_BEW_B1_ANZAHL_DESC", CategoryOrder=2)]
        [PropertyOrder(5)]
        [TypeConverter(typeof(Dormebex.SyvoLix.Converters.EisenanzahlConverter))]
        [PropertyGrResourcesTypeAttribute(GrResourcesType.ERA_STRING_COUNT)]
        [PropertyDecPlaces(DecimalPlaces = 0)]
        [Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
        [Browsable(true)]
        public uint B1_anzahl
        {
            get { return m_B1_anzahl; }
            set
            {
                // A plain store that nothing else in this class reads. G_anzahl overwrites it
                // whenever G_anzahl is set with m_bUpdate on.
                m_B1_anzahl = value;
            }
        }

        [PropertyWinAPICtrlID(222)]
        [PropertySvg(SvgId = "L1", SvgEditable = true)]
        [GlobalizedProperty(CategoryId = "IDS_ERA_BEW_B1", DisplayNameId = "IDS_ERA_VAL_LINKS", DescriptionId = "IDS_ERA_VAL_LINKS_DESC", CategoryOrder=2)]
        [Browsable(true)]
        [PropertyOrder(6)]
        [TypeConverter(typeof(Dormebex.SyvoLix.Converters.Converter_AnchoringLength))]
        [PropertyGrResourcesTypeAttribute(GrResourcesType.ERA_STRING_LEN)]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [Editor(typeof(Editor_AnchoringLength), typeof(UITypeEditor))]
        public PG_VerAnkLanR_Data B1_schenkellaenge_L1
        {
            get { return m_B1_schenkellaenge_L1; }
            // The length setters only store the reference and copy no grade or diameter into the
            // new object. A replacement object keeps whatever values it carries until the next
            // cascade from G or B1.
            set
            {
                m_B1_schenkellaenge_L1 = value;
            }
        }

        [PropertyWinAPICtrlID(223)]
        [PropertySvg(SvgId = "L2", SvgEditable = true)]
        [GlobalizedProperty(CategoryId = "IDS_ERA_BEW_B1", DisplayNameId = "IDS_ERA_VAL_RECHTS", DescriptionId = "IDS_ERA_VAL_RECHTS_DESC", CategoryOrder=2)]
        [Browsable(true)]
        [PropertyOrder(7)]
        [TypeConverter(typeof(Dormebex.SyvoLix.Converters.Converter_AnchoringLength))]
        [PropertyGrResourcesTypeAttribute(GrResourcesType.ERA_STRING_LEN)]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [Editor(typeof(Editor_AnchoringLength), typeof(UITypeEditor))]
        public PG_VerAnkLanR_Data B1_schenkellaenge_L2
        {
            get { return m_B1_schenkellaenge_L2; }
            set
            {
                m_B1_schenkellaenge_L2 = value;
            }
        }

        [PropertyWinAPICtrlID(230)]
        [PropertySvg(SvgId = "H1", SvgEditable = true)]
        [GlobalizedProperty(CategoryId = "IDS_ERA_BEW_B1", DisplayNameId = "IDS_ERA_HAKENLANGE_LINKS", DescriptionId = "IDS_ERA_HAKENLANGE_LINKS_DESC", CategoryOrder=2)]
        [Browsable(true)]
        [PropertyOrder(8)]
        [TypeConverter(typeof(Dormebex.SyvoLix.Converters.Converter_AnchoringLength))]
        [PropertyGrResourcesTypeAttribute(GrResourcesType.ERA_STRING_LEN)]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [Editor(typeof(Editor_AnchoringLength), typeof(UITypeEditor))]
        public PG_VerAnkLanR_Data B1_schenkellaenge_H1
        {
            get { return m_B1_schenkellaenge_H1; }
            set
            {
                m_B1_schenkellaenge_H1 = value;
            }
        }

        [PropertyWinAPICtrlID(231)]
        [PropertySvg(SvgId = "H2", SvgEditable = true)]
        [GlobalizedProperty(CategoryId = "IDS_ERA_BEW_B1", DisplayNameId = "IDS_ERA_HAKENLANGE_RECHTS", DescriptionId = "IDS_ERA_HAKENLANGE_RECHTS_DESC", CategoryOrder=2)]
        [Browsable(true)]
        [PropertyOrder(9)]
        [TypeConverter(typeof(Dormebex.SyvoLix.Converters.Converter_AnchoringLength))]
        [PropertyGrResourcesTypeAttribute(GrResourcesType.ERA_STRING_LEN)]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [Editor(typeof(Editor_AnchoringLength), typeof(UITypeEditor))]
        public PG_VerAnkLanR_Data B1_schenkellaenge_H2
        {
            get { return m_B1_schenkellaenge_H2; }
            set
            {
                m_B1_schenkellaenge_H2 = value;
            }            
        }
        #endregion B1

        #region B2-Eisen
        [PropertyWinAPICtrlID(213)]
        [PropertySvg(SvgId = "-1")]
        [GlobalizedProperty(CategoryId = "IDS_ERA_BEW_B2", DisplayNameId = "IDS_ERA_BEW_B2_TYP", DescriptionId = "IDS_ERA_BEW_B2_TYP_DESC", CategoryOrder=3)]
        [Browsable(true)]
        [PropertyOrder(16)]
        [TypeConverter(typeof(Dormebex.SyvoLix.Converters.Convertor_BuegelTyp))]
        [Editor(typeof(Editor_BuegelTyp), typeof(UITypeEditor))]
        public BuegelTyp B2_typ
        {
            get { return m_B2_typ; }
            set 
            { 
                m_B2_typ = value;
                // Recomputes whether B2_schenkellaenge_H is shown each time the type changes with
                // m_bUpdate on. With the flag off, the visibility stays as last computed until
                // SetVisibility_Schenkellange_H runs again.
                if (m_bUpdate)
                {
                    SetVisibility_Schenkellange_H();
                }
            }
        }

        [PropertyWinAPICtrlID(251)]
        [PropertySvg(SvgId = "B2_H", SvgEditable = true)]
        [GlobalizedProperty(CategoryId = "IDS_ERA_BEW_B2", DisplayNameId = "IDS_ERA_VAL", DescriptionId = "IDS_ERA_B2_VAL_DESC", CategoryOrder=3)]
        [PropertyOrder(17)]
        [TypeConverter(typeof(Dormebex.SyvoLix.Converters.Converter_AnchoringLength))]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [PropertyGrResourcesTypeAttribute(GrResourcesType.ERA_STRING_LEN)]
        [Editor(typeof(Editor_AnchoringLength), typeof(UITypeEditor))]
        public PG_VerAnkLanR_Data B2_schenkellaenge_H
        {
            get { return m_B2_schenkellaenge_H; }
            set
            {
                m_B2_schenkellaenge_H = value;
            }           
        }

        [PropertyWinAPICtrlID(210)]
        [PropertySvg(SvgId = "d_B2", SvgEditable = true)]
        [GlobalizedProperty(CategoryId = "IDS_ERA_BEW_B2", DisplayNameId = "IDS_ERA_DURCHMESSER", DescriptionId = "IDS_ERA_BEW_B2_DURCHMESSER_DESC", CategoryOrder=3)]
        [Browsable(true)]
        [PropertyOrder(18)]
        [PropertyGrResourcesTypeAttribute(GrResourcesType.ERA_STRING_DIAMETER)]
        [TypeConverter(typeof(Dormebex.SyvoLix.Converters.Converter_Diameter))]
        [Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
        public double B2_durchmesser
        {
            get { return m_B2_durchmesser; }
            set 
            {
                m_B2_durchmesser = value;
                if (m_bUpdate)
                {
                    // Only the single B2 length object follows this diameter.
                    B2_schenkellaenge_H.Durchmesser = m_B2_durchmesser;
                }
            }
        }

        [PropertyWinAPICtrlID(211)]
        [PropertySvg(SvgId = "Abs_B2", SvgEditable = true)]
        [GlobalizedProperty(CategoryId = "IDS_ERA_BEW_B2", DisplayNameId = "IDS_ERA_BEW_B2_ABSTAND", DescriptionId = "IDS_ERA_BEW_B2_ABSTAND_DESC", CategoryOrder=3)]
        [Browsable(true)]
        [PropertyOrder(19)]
        [PropertyGrResourcesTypeAttribute(GrResourcesType.ERA_STRING_DIST_TIGHT)]
        [PropertyDecPlaces(DecimalPlaces = 0)]
        [TypeConverter(typeof(Dormebex.SyvoLix.Converters.EisenabstandConverter))]
        [Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
        public double B2_abstand
        {
            get { return m_B2_abstand; }
            // A plain store with no cascade. AddValidationCommands registers a 0 to 100000 range
            // for it.
            set { m_B2_abstand = value; }
        }
        #endregion B2

        #region B3-Eisen
        [PropertyWinAPICtrlID(240)]
        [PropertySvg(SvgId = "d_B3", SvgEditable = true)]
        [GlobalizedProperty(CategoryId = "IDS_ERA_BEW_B3", DisplayNameId = "IDS_ERA_DURCHMESSER", DescriptionId = "IDS_ERA_BEW_B3_DURCHMESSER_DESC", CategoryOrder=4)]
        [Browsable(true)]
        [PropertyOrder(20)]
        [PropertyGrResourcesTypeAttribute(GrResourcesType.ERA_STRING_DIAMETER)]
        [TypeConverter(typeof(Dormebex.SyvoLix.Converters.Converter_Diameter))]
        [Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
        public double B3_durchmesser
        {
            get { return m_B3_durchmesser; }
            set
            {
                m_B3_durchmesser = value;
                // Same rule as B1_durchmesser, applied to the four B3 length objects.
                if (m_bUpdate)
                {
                    B3_schenkellaenge_L3.Durchmesser = m_B3_durchmesser;
                    B3_schenkellaenge_L4.Durchmesser = m_B3_durchmesser;
                    B3_schenkellaenge_H3.Durchmesser = m_B3_durchmesser;
                    B3_schenkellaenge_H4.Durchmesser = m_B3_durchmesser;
                }
            }
        }

        [PropertyWinAPICtrlID(241)]
        [PropertySvg(SvgId = "Anz_B3", SvgEditable = true)]
        [GlobalizedProperty(CategoryId = "IDS_ERA_BEW_B3", DisplayNameId = "IDS_ERA_EISENANZAHL", DescriptionId = "IDS_ERA_BEW_B3_ANZAHL_DESC", CategoryOrder=4)]
        [PropertyOrder(21)]
        [TypeConverter(typeof(Dormebex.SyvoLix.Converters.EisenanzahlConverter))]
        [PropertyGrResourcesTypeAttribute(GrResourcesType.ERA_STRING_COUNT)]
        [PropertyDecPlaces(DecimalPlaces = 0)]
        [Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
        [Browsable(true)]
        public uint B3_anzahl
        {
            get { return m_B3_anzahl; }
            set
            {
                // A plain store; G_anzahl overwrites it when set with m_bUpdate on.
                m_B3_anzahl = value;
            }
        }

        [PropertySvg(SvgId = "L3", SvgEditable = true)]
        [GlobalizedProperty(CategoryId = "IDS_ERA_BEW_B3", DisplayNameId = "IDS_ERA_VAL_LINKS", DescriptionId = "IDS_ERA_VAL_LINKS_DESC", CategoryOrder=4)]
        [Browsable(false)]
        [PropertyOrder(22)]
        [TypeConverter(typeof(Dormebex.SyvoLix.Converters.Converter_AnchoringLength))]
        [PropertyGrResourcesTypeAttribute(GrResourcesType.ERA_STRING_LEN)]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [Editor(typeof(Editor_AnchoringLength), typeof(UITypeEditor))]
        public PG_VerAnkLanR_Data B3_schenkellaenge_L3
        {
            get { return m_B3_schenkellaenge_L3; }
            set
            {
                m_B3_schenkellaenge_L3 = value;
            }
        }

        [PropertySvg(SvgId = "L4", SvgEditable = true)]
        [GlobalizedProperty(CategoryId = "IDS_ERA_BEW_B3", DisplayNameId = "IDS_ERA_VAL_RECHTS", DescriptionId = "IDS_ERA_VAL_RECHTS_DESC", CategoryOrder=4)]
        [Browsable(false)]
        [PropertyOrder(23)]
        [TypeConverter(typeof(Dormebex.SyvoLix.Converters.Converter_AnchoringLength))]
        [PropertyGrResourcesTypeAttribute(GrResourcesType.ERA_STRING_LEN)]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [Editor(typeof(Editor_AnchoringLength), typeof(UITypeEditor))]
        public PG_VerAnkLanR_Data B3_schenkellaenge_L4
        {
            get { return m_B3_schenkellaenge_L4; }
            set
            {
                m_B3_schenkellaenge_L4 = value;
            }
        }

        [PropertyWinAPICtrlID(250)]
        [PropertySvg(SvgId = "H3", SvgEditable = true)]
        [GlobalizedProperty(CategoryId = "IDS_ERA_BEW_B3", DisplayNameId = "IDS_ERA_HAKENLANGE_LINKS", DescriptionId = "IDS_ERA_HAKENLANGE_LINKS_DESC", CategoryOrder=4)]
        [Browsable(true)]
        [PropertyOrder(24)]
        [TypeConverter(typeof(Dormebex.SyvoLix.Converters.Converter_AnchoringLength))]
        [PropertyGrResourcesTypeAttribute(GrResourcesType.ERA_STRING_LEN)]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [Editor(typeof(Editor_AnchoringLength), typeof(UITypeEditor))]
        public PG_VerAnkLanR_Data B3_schenkellaenge_H3
        {
            get { return m_B3_schenkellaenge_H3; }
            set
            {
                m_B3_schenkellaenge_H3 = value;
            }
        }

        [PropertyWinAPICtrlID(251)]
        [PropertySvg(SvgId = "H4", SvgEditable = true)]
        [GlobalizedProperty(CategoryId = "IDS_ERA_BEW_B3", DisplayNameId = "IDS_ERA_HAKENLANGE_RECHTS", DescriptionId = "IDS_ERA_HAKENLANGE_RECHTS_DESC", CategoryOrder=4)]
        [Browsable(true)]
        [PropertyOrder(25)]
        [TypeConverter(typeof(Dormebex.SyvoLix.Converters.Converter_AnchoringLength))]
        [PropertyGrResourcesTypeAttribute(GrResourcesType.ERA_STRING_LEN)]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [Editor(typeof(Editor_AnchoringLength), typeof(UITypeEditor))]
        public PG_VerAnkLanR_Data B3_schenkellaenge_H4
        {
            get { return m_B3_schenkellaenge_H4; }
            set
            {
                m_B3_schenkellaenge_H4 = value;
            }
        }
        #endregion B3


        #region Tabellen - Eisenbetondeckunng
        [PropertyGrResourcesType(GrResourcesType.ERA_STRING_COVERTHICKNESS)]
        [PropertyOrder(26)]
        [PropertyWinAPICtrlID(405)]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [TypeConverter(typeof(Dormebex.SyvoLix.Converters.Converter_Betondeckung_3))]
        [Browsable(true)]
        [Editor(typeof(Editor_BetdeckBuegel), typeof(UITypeEditor))]
        [GlobalizedProperty(CategoryId = "IDS_ERA_BETONDECKUNG", DisplayNameId = "IDS_ERA_BETONDECKUNG_TB1", DescriptionId = "IDS_ERA_BETONDECKUNG_DESC", CategoryOrder=5)]
        public BetondeckungArray tb_buegel
        {
            get { return m_tb_buegel; }
            // Replaces the table as a whole. Later G_betondeckung writes go into whatever table is
            // held here at that time.
            set { m_tb_buegel = value; }
        }

        [PropertyGrResourcesType(GrResourcesType.ERA_STRING_COVERTHICKNESS)]
        [PropertyOrder(27)]
        [PropertyWinAPICtrlID(401)]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [TypeConverter(typeof(Dormebex.SyvoLix.Converters.Converter_Betondeckung_5))]
        [Browsable(true)]
        [Editor(typeof(Editor_BetdeckEraEisen), typeof(UITypeEditor))]
        [GlobalizedProperty(CategoryId = "IDS_ERA_BETONDECKUNG", DisplayNameId = "IDS_ERA_BETONDECKUNG_TB2", DescriptionId = "IDS_ERA_BETONDECKUNG_DESC", CategoryOrder=5)]
        public BetondeckungArray tb_eisen
        {
            get { return m_tb_eisen; }
            set { m_tb_eisen = value; }
        }
        #endregion Tabellen - Eisenbetondeckunng
        #endregion Allgemeines


        #region Constructors

        public PG_BewRandEinf_Data()
        {
            // Fields are assigned directly, bypassing the setters, so nothing cascades here. The
            // groups start consistent only because every diameter and length object is seeded from
            // the same catalog value.
            m_typ = EraTyp.ERA_TYP_HORIZONTAL;

            m_ConcreteGradeCatAddress = 1;
            m_SteelGradeCatAddress = 1;

            // The first catalog entry becomes the starting diameter for G, B1, B2, B3 and all ten
            // length objects.
            m_G_durchmesser =  NemAll_DataResource.CNEM_CrossSectionCatalogWrapper_GetTabDu(0);
            m_G_betondeckung = 30.0;
            // Each length object is created separately. Until G_schenkellaenge is assigned, the
            // ten are independent and can take different values.
            m_G_schenkellaenge = new PG_VerAnkLanR_Data(m_G_durchmesser);
            m_G_anzahl = 1;

            m_B1_durchmesser = m_G_durchmesser;
            m_B1_schenkellaenge_L1 = new PG_VerAnkLanR_Data(m_G_durchmesser);
            m_B1_schenkellaenge_L2 = new PG_VerAnkLanR_Data(m_G_durchmesser);
            m_B1_schenkellaenge_H1 = new PG_VerAnkLanR_Data(m_G_durchmesser);
            m_B1_schenkellaenge_H2 = new PG_VerAnkLanR_Data(m_G_durchmesser);
            m_B1_anzahl = m_G_anzahl;

            m_B2_typ = BuegelTyp.BUEGELTYP_RECHTERECK;
            m_B2_durchmesser = m_G_durchmesser;
            m_B2_abstand = 100.0;
            m_B2_schenkellaenge_H = new PG_VerAnkLanR_Data(m_G_durchmesser);
            
            m_B3_durchmesser = m_G_durchmesser;
            m_B3_schenkellaenge_L3 = new PG_VerAnkLanR_Data(m_G_durchmesser);
            m_B3_schenkellaenge_L4 = new PG_VerAnkLanR_Data(m_G_durchmesser);
            m_B3_schenkellaenge_H3 = new PG_VerAnkLanR_Data(m_G_durchmesser);
            m_B3_schenkellaenge_H4 = new PG_VerAnkLanR_Data(m_G_durchmesser);
            m_B3_anzahl = m_G_anzahl;

            // The tables are created with 3 and 5 entries respectively. G_betondeckung fills them
            // later only when set with m_bUpdate on, not here.
            m_tb_buegel = new BetondeckungArray(3);
            m_tb_eisen = new BetondeckungArray(5);

            // SetVisibility looks commands up by name, so it must follow AddPropertyCommands.
            // Set_Attributes reads Typ, which is assigned at the start of the constructor.
            AddPropertyCommands();
            SetVisibility();
            AddValidationCommands();
            Set_Attributes();
        }

        /// <summary>
        /// Uses the same defaults as the parameterless constructor except Typ, which decides the
        /// ids Set_Attributes installs. Example: any value other than ERA_TYP_HORIZONTAL gives
        /// B1_schenkellaenge_L1 the display id IDS_ERA_VAL_UNTEN instead of IDS_ERA_VAL_LINKS.
        /// </summary>
        public PG_BewRandEinf_Data(EraTyp typ)
        {
            m_typ = typ;

            m_ConcreteGradeCatAddress = 1;
            m_SteelGradeCatAddress = 1;

            m_G_durchmesser =  NemAll_DataResource.CNEM_CrossSectionCatalogWrapper_GetTabDu(0);
            m_G_betondeckung = 30.0;
            m_G_schenkellaenge = new PG_VerAnkLanR_Data(m_G_durchmesser);
            m_G_anzahl = 1;

            m_B1_durchmesser = m_G_durchmesser;
            m_B1_schenkellaenge_L1 = new PG_VerAnkLanR_Data(m_G_durchmesser);
            m_B1_schenkellaenge_L2 = new PG_VerAnkLanR_Data(m_G_durchmesser);
            m_B1_schenkellaenge_H1 = new PG_VerAnkLanR_Data(m_G_durchmesser);
            m_B1_schenkellaenge_H2 = new PG_VerAnkLanR_Data(m_G_durchmesser);
            m_B1_anzahl = m_G_anzahl;

            m_B2_typ = BuegelTyp.BUEGELTYP_RECHTERECK;
            m_B2_durchmesser = m_G_durchmesser;
            m_B2_abstand = 100.0;
            m_B2_schenkellaenge_H = new PG_VerAnkLanR_Data(m_G_durchmesser);
            
            m_B3_durchmesser = m_G_durchmesser;
            m_B3_schenkellaenge_L3 = new PG_VerAnkLanR_Data(m_G_durchmesser);
            m_B3_schenkellaenge_L4 = new PG_VerAnkLanR_Data(m_G_durchmesser);
            m_B3_schenkellaenge_H3 = new PG_VerAnkLanR_Data(m_G_durchmesser);
            m_B3_schenkellaenge_H4 = new PG_VerAnkLanR_Data(m_G_durchmesser);
            m_B3_anzahl = m_G_anzahl;

            m_tb_buegel = new BetondeckungArray(3);
            m_tb_eisen = new BetondeckungArray(5);

            AddPropertyCommands();
            SetVisibility();
            AddValidationCommands();
            Set_Attributes();
        }

        /// <summary>
        /// Values are read through orig's getters after base(orig) has run. The length objects are
        /// taken by reference, so this instance and orig edit the same PG_VerAnkLanR_Data objects.
        /// The two tables are assigned from orig's properties in the same way. Commands,
        /// visibility, validation and attributes are then set up for this instance in the usual
        /// order.
        /// </summary>
        public PG_BewRandEinf_Data(PG_BewRandEinf_Data orig)
            : base(orig)
        {
            m_typ = orig.Typ;

            m_ConcreteGradeCatAddress = orig.ConcreteGradeCatAddress;
            m_SteelGradeCatAddress = orig.SteelGradeCatAddress;

            m_G_durchmesser = orig.G_durchmesser;
            m_G_schenkellaenge = orig.G_schenkellaenge;
            m_G_betondeckung = orig.G_betondeckung;
            m_G_anzahl = orig.G_anzahl;

            m_B1_durchmesser = orig.B1_durchmesser;
            m_B1_schenkellaenge_L1 = orig.B1_schenkellaenge_L1;
            m_B1_schenkellaenge_L2 = orig.B1_schenkellaenge_L2;
            m_B1_schenkellaenge_H1 = orig.B1_schenkellaenge_H1;
            m_B1_schenkellaenge_H2 = orig.B1_schenkellaenge_H2;
            m_B1_anzahl = orig.B1_anzahl;

            m_B2_typ = orig.B2_typ;
            m_B2_durchmesser = orig.B2_durchmesser;
            m_B2_abstand = orig.B2_abstand;
            m_B2_schenkellaenge_H = orig.B2_schenkellaenge_H;

            m_B3_durchmesser = orig.B3_durchmesser;
            m_B3_schenkellaenge_L3 = orig.B3_schenkellaenge_L3;
            m_B3_schenkellaenge_L4 = orig.B3_schenkellaenge_L4;
            m_B3_schenkellaenge_H3 = orig.B3_schenkellaenge_H3;
            m_B3_schenkellaenge_H4 = orig.B3_schenkellaenge_H4;
            m_B3_anzahl = orig.B3_anzahl;

            m_tb_buegel = orig.tb_buegel;
            m_tb_eisen = orig.tb_eisen;

            AddPropertyCommands();
            SetVisibility();
            AddValidationCommands();
            Set_Attributes();
        }
        #endregion Constructors

        #region Overridden


        /// <summary>
        /// Returns an empty string for every instance, so any display that falls back on ToString
        /// shows no text for this object.
        /// </summary>
        public override string ToString()
        {
            return "";
        }

        #endregion

        #region Private

        /// <summary>
        /// Registers one command per editable property, 22 in all, keyed by the property name as a
        /// string. Typ and the two grade addresses get none. Renaming a property means changing its
        /// string here, in SetVisibility and, where listed, in AddValidationCommands.
        /// </summary>
        private void AddPropertyCommands()
        {
            // Allgemeines

            PropertyCommands.Add(new PropertyCommand("G_durchmesser", true, false));
            PropertyCommands.Add(new PropertyCommand("G_schenkellaenge", true, false));
            PropertyCommands.Add(new PropertyCommand("G_betondeckung", true, false));
            PropertyCommands.Add(new PropertyCommand("G_anzahl", true, false));

            PropertyCommands.Add(new PropertyCommand("B1_durchmesser", true, false));
            PropertyCommands.Add(new PropertyCommand("B1_schenkellaenge_L1", true, false));
            PropertyCommands.Add(new PropertyCommand("B1_schenkellaenge_L2", true, false));
            PropertyCommands.Add(new PropertyCommand("B1_schenkellaenge_H1", true, false));
            PropertyCommands.Add(new PropertyCommand("B1_schenkellaenge_H2", true, false));
            PropertyCommands.Add(new PropertyCommand("B1_anzahl", true, false));

            PropertyCommands.Add(new PropertyCommand("B2_typ", true, false));
            PropertyCommands.Add(new PropertyCommand("B2_durchmesser", true, false));
            PropertyCommands.Add(new PropertyCommand("B2_abstand", true, false));
            PropertyCommands.Add(new PropertyCommand("B2_schenkellaenge_H", true, false));

            PropertyCommands.Add(new PropertyCommand("B3_durchmesser", true, false));
            PropertyCommands.Add(new PropertyCommand("B3_schenkellaenge_L3", true, false));
            PropertyCommands.Add(new PropertyCommand("B3_schenkellaenge_L4", true, false));
            PropertyCommands.Add(new PropertyCommand("B3_schenkellaenge_H3", true, false));
            PropertyCommands.Add(new PropertyCommand("B3_schenkellaenge_H4", true, false));
            PropertyCommands.Add(new PropertyCommand("B3_anzahl", true, false));

            PropertyCommands.Add(new PropertyCommand("tb_buegel", true, false));
            PropertyCommands.Add(new PropertyCommand("tb_eisen", true, false));

        }

        private void Set_Attributes()
        {
            // Passing false for noCustomTypeDesc lets this instance's own type description supply
            // the descriptors whose attribute collections are edited below.
            PropertyDescriptorCollection pdc = TypeDescriptor.GetProperties(this, false);
            // Twelve names are matched, six each for B1 and B3; any other descriptor is skipped.
            // For diameters and counts the id in the third argument, ending in _DESC, changes. For
            // the eight lengths the id in the second argument changes. Example: with a
            // non-horizontal Typ, B3_schenkellaenge_H4 gets IDS_ERA_HAKENLANGE_OBEN.
            foreach (PropertyDescriptor pd in pdc)
            {
                // Bemassungstexte für die Einfassung
                if      (pd.Name == "B1_durchmesser")
                    GlobalizedPropertyAttribute.SetAttributes(pd.Attributes, null,
                                ((Typ.Equals(EraTyp.ERA_TYP_HORIZONTAL))?
                                        "IDS_ERA_BEW_B1_DURCHMESSER_DESC":"IDS_ERA_BEW_B3_DURCHMESSER_VERT_DESC"), null);

                else if      (pd.Name == "B1_schenkellaenge_L1")
                    GlobalizedPropertyAttribute.SetAttributes(pd.Attributes, 
                                ((Typ.Equals(EraTyp.ERA_TYP_HORIZONTAL))?
                                        "IDS_ERA_VAL_LINKS":"IDS_ERA_VAL_UNTEN"), null, null); 
                else if (pd.Name == "B1_schenkellaenge_L2")
                    GlobalizedPropertyAttribute.SetAttributes(pd.Attributes, 
                                ((Typ.Equals(EraTyp.ERA_TYP_HORIZONTAL))?
                                        "IDS_ERA_VAL_RECHTS":"IDS_ERA_VAL_OBEN"), null, null);
                else if (pd.Name == "B1_schenkellaenge_H1")
                    GlobalizedPropertyAttribute.SetAttributes(pd.Attributes,
                                ((Typ.Equals(EraTyp.ERA_TYP_HORIZONTAL))?
                                        "IDS_ERA_HAKENLANGE_LINKS":"IDS_ERA_HAKENLANGE_UNTEN"), null, null);                    
                else if (pd.Name == "B1_schenkellaenge_H2")
                    GlobalizedPropertyAttribute.SetAttributes(pd.Attributes,
                                ((Typ.Equals(EraTyp.ERA_TYP_HORIZONTAL))?
                                        "IDS_ERA_HAKENLANGE_RECHTS":"IDS_ERA_HAKENLANGE_OBEN"), null, null); 

                else if (pd.Name == "B1_anzahl")
                    GlobalizedPropertyAttribute.SetAttributes(pd.Attributes, null,
                                ((Typ.Equals(EraTyp.ERA_TYP_HORIZONTAL)) ?
                                        "IDS_ERA_BEW_B1_ANZAHL_DESC" : "IDS_ERA_BEW_B1_ANZAHL_VERT_DESC"), null);

                else if (pd.Name == "B3_durchmesser")
                    GlobalizedPropertyAttribute.SetAttributes(pd.Attributes, null,
                                ((Typ.Equals(EraTyp.ERA_TYP_HORIZONTAL)) ?
                                        "IDS_ERA_BEW_B3_DURCHMESSER_DESC" : "IDS_ERA_BEW_B3_DURCHMESSER_VERT_DESC"), null);

                else if (pd.Name == "B3_schenkellaenge_L3")
                    GlobalizedPropertyAttribute.SetAttributes(pd.Attributes,
                                ((Typ.Equals(EraTyp.ERA_TYP_HORIZONTAL)) ?
                                        "IDS_ERA_VAL_LINKS" : "IDS_ERA_VAL_UNTEN"), null, null);
                else if (pd.Name == "B3_schenkellaenge_L4")
                    GlobalizedPropertyAttribute.SetAttributes(pd.Attributes,
                                ((Typ.Equals(EraTyp.ERA_TYP_HORIZONTAL)) ?
                                        "IDS_ERA_VAL_RECHTS" : "IDS_ERA_VAL_OBEN"), null, null);
                else if (pd.Name == "B3_schenkellaenge_H3")
                    GlobalizedPropertyAttribute.SetAttributes(pd.Attributes,
                                ((Typ.Equals(EraTyp.ERA_TYP_HORIZONTAL)) ?
                                        "IDS_ERA_HAKENLANGE_LINKS" : "IDS_ERA_HAKENLANGE_UNTEN"), null, null);
                else if (pd.Name == "B3_schenkellaenge_H4")
                    GlobalizedPropertyAttribute.SetAttributes(pd.Attributes,
                                ((Typ.Equals(EraTyp.ERA_TYP_HORIZONTAL)) ?
                                        "IDS_ERA_HAKENLANGE_RECHTS" : "IDS_ERA_HAKENLANGE_OBEN"), null, null);

                else if (pd.Name == "B3_anzahl")
                    GlobalizedPropertyAttribute.SetAttributes(pd.Attributes, null,
                                ((Typ.Equals(EraTyp.ERA_TYP_HORIZONTAL)) ?
                                        "IDS_ERA_BEW_B3_ANZAHL_DESC" : "IDS_ERA_BEW_B3_ANZAHL_VERT_DESC"), null); 
                
            }            

        }

        /// <summary>
        /// Every name used here must already have been registered by AddPropertyCommands. All
        /// properties are shown except B2_schenkellaenge_H, whose state comes from
        /// SetVisibility_Schenkellange_H.
        /// </summary>
        private void SetVisibility()
        {
            // Allgemeines
            PropertyCommands["G_durchmesser"].Visible = true;
            PropertyCommands["G_schenkellaenge"].Visible = true;
            PropertyCommands["G_betondeckung"].Visible = true;
            PropertyCommands["G_anzahl"].Visible = true;

            PropertyCommands["B1_durchmesser"].Visible = true;
            PropertyCommands["B1_schenkellaenge_L1"].Visible = true;
            PropertyCommands["B1_schenkellaenge_L2"].Visible = true;
            PropertyCommands["B1_schenkellaenge_H1"].Visible = true;
            PropertyCommands["B1_schenkellaenge_H2"].Visible = true;
            PropertyCommands["B1_anzahl"].Visible = true;

            PropertyCommands["B2_typ"].Visible = true;
            // The rule lives in its own method so the B2_typ setter can reuse it. With the
            // constructor default BUEGELTYP_RECHTERECK, it hides the field.
            SetVisibility_Schenkellange_H();
            PropertyCommands["B2_durchmesser"].Visible = true;
            PropertyCommands["B2_abstand"].Visible = true;
            PropertyCommands["B3_durchmesser"].Visible = true;
            PropertyCommands["B3_schenkellaenge_L3"].Visible = true;
            PropertyCommands["B3_schenkellaenge_L4"].Visible = true;
            PropertyCommands["B3_schenkellaenge_H3"].Visible = true;
            PropertyCommands["B3_schenkellaenge_H4"].Visible = true;
            PropertyCommands["B3_anzahl"].Visible = true;
            PropertyCommands["tb_buegel"].Visible = true;
            PropertyCommands["tb_eisen"].Visible = true;

        }

        private void SetVisibility_Schenkellange_H()
        {
            // Any type other than BUEGELTYP_UEBERSTEIGEND hides the length. Only the visibility
            // flag changes; the stored length object is kept.
            if (B2_typ.Equals(BuegelTyp.BUEGELTYP_UEBERSTEIGEND))
                PropertyCommands["B2_schenkellaenge_H"].Visible = true;
            else
                PropertyCommands["B2_schenkellaenge_H"].Visible = false;
        }

        /// <summary>
        /// Adds a 0 to 100000 range for 15 properties: the ten lengths, the three counts,
        /// G_betondeckung and B2_abstand. The diameters, B2_typ and the two tables get no range
        /// here. The counts are uint, so the lower bound is always met. Example: a G_anzahl of
        /// 200000 lies outside the range, while 12 lies inside.
        /// </summary>
        private void AddValidationCommands()
        {
            // Allgemeines
            this.PropertyValidationCommands.Add(new PropertyValidationCommand("G_schenkellaenge", 0.0, 100000.0));
            this.PropertyValidationCommands.Add(new PropertyValidationCommand("G_betondeckung", 0.0, 100000.0));
            this.PropertyValidationCommands.Add(new PropertyValidationCommand("G_anzahl", 0.0, 100000.0));

            this.PropertyValidationCommands.Add(new PropertyValidationCommand("B1_schenkellaenge_L1", 0.0, 100000.0));
            this.PropertyValidationCommands.Add(new PropertyValidationCommand("B1_schenkellaenge_L2", 0.0, 100000.0));
            this.PropertyValidationCommands.Add(new PropertyValidationCommand("B1_schenkellaenge_H1", 0.0, 100000.0));
            this.PropertyValidationCommands.Add(new PropertyValidationCommand("B1_schenkellaenge_H2", 0.0, 100000.0));
            this.PropertyValidationCommands.Add(new PropertyValidationCommand("B1_anzahl", 0.0, 100000.0));

            this.PropertyValidationCommands.Add(new PropertyValidationCommand("B2_abstand", 0.0, 100000.0));
            this.PropertyValidationCommands.Add(new PropertyValidationCommand("B2_schenkellaenge_H", 0.0, 100000.0));

            this.PropertyValidationCommands.Add(new PropertyValidationCommand("B3_schenkellaenge_L3", 0.0, 100000.0));
            this.PropertyValidationCommands.Add(new PropertyValidationCommand("B3_schenkellaenge_L4", 0.0, 100000.0));
            this.PropertyValidationCommands.Add(new PropertyValidationCommand("B3_schenkellaenge_H3", 0.0, 100000.0));
            this.PropertyValidationCommands.Add(new PropertyValidationCommand("B3_schenkellaenge_H4", 0.0, 100000.0));
            this.PropertyValidationCommands.Add(new PropertyValidationCommand("B3_anzahl", 0.0, 100000.0));
        }

        #endregion

    }
}
