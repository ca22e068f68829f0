/*
 * Defines the parameter object behind a property grid: twenty public properties, each backed by
 * one private field, plus two nested enums and their display-text converters. The constructor sets
 * every field to a default first. It then calls SetDataStringTable, and only after that adds the
 * property and editor-button commands, whose tooltips are read from base.DataStringTable. The
 * attributes on each property set the string IDs for category, name and description, plus the
 * PropertyOrder, converter, UI editor and SVG picture; the setters themselves only store values.
 * Apart from m_Ueberdeckung, which is built once from the starting diameter, no property reads or
 * updates another.
 */
namespace Dormebex.QualeTraDlg.RVerlegung_Modif
{
    using Dormebex.CADInterfaces;
    using Dormebex.Delegates;
    using Dormebex.GraphicSystem;
    using Dormebex.Interfaces;
    using Dormebex.NemLib2DGraphics;
    using Dormebex.QualeTraDlg.StringTables;
    using Dormebex.DordaVik.Dialogs.SvgViewerDialog;
    using Dormebex.DordaVik.PG_Data;
    using Dormebex.DordaVik.Resources;
    using Dormebex.DordaVik.WlzConverter;
    using Dormebex.SyvoLix;
    using Dormebex.SyvoLix.Controls;
    using Dormebex.SyvoLix.Converters;
    using Dormebex.SyvoLix.Editors;
    using Dormebex.SyvoLix.EisenBiege;
    using Dormebex.SyvoLix.PG_Data;
    using Dormebex.SyvoLix.ReinfObjects;
    using Dormebex.SyvoLix.ReinfService;
    using Dormebex.PropertyGrid.Attribut;
    using Dormebex.PropertyGrid.Commands;
    using Dormebex.PropertyGrid.Descriptor;
    using Dormebex.TypeConverters;
    using Dormebex.UITypeEditors;
    using Dormebex.XMLSettings;
    using System;
    using System.ComponentModel;
    using System.Drawing.Design;
    using System.Reflection;
    using System.Windows.Forms;

    /// <summary>
    /// Display names, descriptions and categories are not literal text but string IDs in the
    /// GlobalizedType/GlobalizedProperty attributes. Every category ID begins with IDS_VERL_MODI_,
    /// and the tooltip and converter keys share that prefix.
    /// </summary>
    [GlobalizedType(BaseName="NP_RVerlegung_StringTable")]
    public class RVerlModif_Parameter : PG_BaseClass
    {
        // Fields
        private string m_sDurchmUebernehmen;
        private double m_dDurchmesser;
        private double m_dStablaenge;
        private double m_dStabAbst;
        private double m_dStabWinkel;
        private double m_dBewGehalt;
        private PG_UeberGreifLanR_Data m_Ueberdeckung;
        private double m_dverlLaenge;
        private int m_nRandAbstTyp;
        /// <summary>
        /// Despite the m_n prefix, m_nRandAbstAnf and m_nRandAbstEnde are double, matching the
        /// double type of RandAbstAnfang and RandAbstEnde.
        /// </summary>
        private double m_nRandAbstAnf;
        private double m_nRandAbstEnde;
        private e_Abtreppung m_Abtreppung;
        private string m_VerlPunkt;
        private PG_Bending_Data m_sBiegFormAnf;
        private PG_Bending_Data m_sBiegFormEnde;
        private string m_sBiegFormProSeite;
        /// <summary>
        /// m_nLage and m_nStabAnz are uint, so neither can hold a negative value, but zero is
        /// accepted by their setters.
        /// </summary>
        private uint m_nLage;
        private uint m_nStabAnz;
        private string m_sVerlegeParam;
        private e_PV_lfm_Verl m_nVerlTyp;

        // Methods
        public RVerlModif_Parameter()
        {
            // Reference-type fields start as string.Empty or a new object rather than null, so the
            // grid's converters receive a usable value before anything is assigned.
            this.m_sDurchmUebernehmen = string.Empty;
            this.m_dDurchmesser = 12.0;
            this.m_dStablaenge = 1000.0;
            this.m_dStabAbst = 100.0;
            this.m_dStabWinkel = 90.0;
            this.m_dBewGehalt = 0.0;
            // This line must stay after the m_dDurchmesser assignment, so the constructor receives
            // 12.0 rather than 0.0. The VerlDurchmesser setter later changes only m_dDurchmesser
            // and never rebuilds m_Ueberdeckung.
            this.m_Ueberdeckung = new PG_UeberGreifLanR_Data(this.m_dDurchmesser);
            this.m_dverlLaenge = 1000.0;
            this.m_nRandAbstTyp = 0;
            this.m_nRandAbstAnf = 0.0;
            this.m_nRandAbstEnde = 0.0;
            // Both enum defaults, keine and PV, are the first members, value 0, so they equal
            // default(e_Abtreppung) and default(e_PV_lfm_Verl).
            this.m_Abtreppung = e_Abtreppung.keine;
            this.m_VerlPunkt = string.Empty;
            this.m_sBiegFormAnf = new PG_Bending_Data();
            this.m_sBiegFormEnde = new PG_Bending_Data();
            this.m_sBiegFormProSeite = string.Empty;
            // Lage starts at 1, the lower bound of its PropertyMinMaxInteger range 1 to 20, and
            // StabAnzahl also starts at 1.
            this.m_nLage = 1;
            this.m_nStabAnz = 1;
            this.m_sVerlegeParam = string.Empty;
            this.m_nVerlTyp = e_PV_lfm_Verl.PV;
            // The table is registered before AddPropertyCommands because that method immediately
            // calls base.DataStringTable.GetString for five tooltip texts.
            base.SetDataStringTable(this, Assembly.GetExecutingAssembly());
            this.AddPropertyCommands();
            this.SetVisibility();
        }

        /// <summary>
        /// Builds two lists on the base class. PropertyCommands gets one entry per public property,
        /// twenty in all. UITypeEditorExCommands gets five entries, each adding a button that calls
        /// a handler of this class and shows a tooltip from the data string table.
        /// </summary>
        private void AddPropertyCommands()
        {
            // Properties are named here only by string, so renaming a property is not caught by
            // the compiler; the string must be changed with it. Every entry passes the same true,
            // false arguments.
            base.PropertyCommands.Add(new PropertyCommand("DurchmUebernehmen", true, false));
            base.PropertyCommands.Add(new PropertyCommand("VerlDurchmesser", true, false));
            base.PropertyCommands.Add(new PropertyCommand("StabLaenge", true, false));
            base.PropertyCommands.Add(new PropertyCommand("StabAbstand", true, false));
            base.PropertyCommands.Add(new PropertyCommand("StabWinkel", true, false));
            base.PropertyCommands.Add(new PropertyCommand("BewGehalt", true, false));
            base.PropertyCommands.Add(new PropertyCommand("Ueberdeckung", true, false));
            base.PropertyCommands.Add(new PropertyCommand("VerlLaenge", true, false));
            base.PropertyCommands.Add(new PropertyCommand("RandAbstTyp", true, false));
            base.PropertyCommands.Add(new PropertyCommand("RandAbstAnfang", true, false));
            base.PropertyCommands.Add(new PropertyCommand("RandAbstEnde", true, false));
            base.PropertyCommands.Add(new PropertyCommand("Abtreppung", true, false));
            base.PropertyCommands.Add(new PropertyCommand("VerlPunkt", true, false));
            base.PropertyCommands.Add(new PropertyCommand("BiegFormAnf", true, false));
            base.PropertyCommands.Add(new PropertyCommand("BiegFormEnde", true, false));
            base.PropertyCommands.Add(new PropertyCommand("BiegFormProSeite", true, false));
            base.PropertyCommands.Add(new PropertyCommand("Lage", true, false));
            base.PropertyCommands.Add(new PropertyCommand("StabAnzahl", true, false));
            base.PropertyCommands.Add(new PropertyCommand("VerlegeParam", true, false));
            base.PropertyCommands.Add(new PropertyCommand("VerlTyp", true, false));
            // Each extra editor command is keyed by a property name that also appears in the
            // PropertyCommands list above. The pattern is to create the command, look up its
            // tooltip, add one button and register the command.
            UITypeEditorExCommand command = new UITypeEditorExCommand("DurchmUebernehmen");
            // The @string local is reused for all five tooltip lookups; each lookup overwrites it
            // before the next AddButton call.
            string @string = base.DataStringTable.GetString("IDS_VERL_MODI_TOOLT_010");
            // DurchmUebernehmen is the only command whose button is added with first argument 4;
            // the other four pass 3.
            command.AddButton(4, new Property_Edit(this.EventsButton_DurchmUebernehmen), @string);
            base.UITypeEditorExCommands.Add(command);
            // The tooltip keys in this method run 010, 011, 012, 015 and 016, one per command, in
            // the order the commands are built.
            UITypeEditorExCommand command2 = new UITypeEditorExCommand("Ueberdeckung");
            @string = base.DataStringTable.GetString("IDS_VERL_MODI_TOOLT_011");
            command2.AddButton(3, new Property_Edit(this.EventsButton_Ueberdeckung), @string);
            base.UITypeEditorExCommands.Add(command2);
            UITypeEditorExCommand command3 = new UITypeEditorExCommand("Abtreppung");
            @string = base.DataStringTable.GetString("IDS_VERL_MODI_TOOLT_012");
            command3.AddButton(3, new Property_Edit(this.EventsButton_Abtreppung), @string);
            base.UITypeEditorExCommands.Add(command3);
            UITypeEditorExCommand command4 = new UITypeEditorExCommand("BiegFormProSeite");
            @string = base.DataStringTable.GetString("IDS_VERL_MODI_TOOLT_015");
            command4.AddButton(3, new Property_Edit(this.EventsButton_BiegFormProSeite), @string);
            base.UITypeEditorExCommands.Add(command4);
            UITypeEditorExCommand command5 = new UITypeEditorExCommand("VerlegeParam");
            @string = base.DataStringTable.GetString("IDS_VERL_MODI_TOOLT_016");
            command5.AddButton(3, new Property_Edit(this.EventsButton_VerlegeParam), @string);
            base.UITypeEditorExCommands.Add(command5);
        }

        /// <summary>
        /// Copies m_dDurchmesser into the caller's variable, giving the same value as the
        /// VerlDurchmesser getter. Its ref parameter lets callers pass an existing variable, whose
        /// prior value is ignored and overwritten.
        /// </summary>
        public void GetDurchmesser(ref double drchm)
        {
            drchm = this.m_dDurchmesser;
        }

        private void EventsButton_Abtreppung(object sender, EventArgs e)
        {
        }

        private void EventsButton_BiegFormAnf(object sender, EventArgs e)
        {
        }

        private void EventsButton_BiegFormEnde(object sender, EventArgs e)
        {
        }

        private void EventsButton_BiegFormProSeite(object sender, EventArgs e)
        {
        }

        private void EventsButton_DurchmUebernehmen(object sender, EventArgs e)
        {
        }

        private void EventsButton_Ueberdeckung(object sender, EventArgs e)
        {
        }

        private void EventsButton_VerlegeParam(object sender, EventArgs e)
        {
        }

        public override void InitPictureInActiveGraphic()
        {
        }

        private void SetVisibility()
        {
        }

        /// <summary>
        /// Declared first but shown last: its PropertyOrder 0x13 (19) is the highest in the class,
        /// in category IDS_VERL_MODI_SONST_ATTRIBUTE, CategoryOrder 4. VerlegeTypConv turns the
        /// enum value into display text.
        /// </summary>
        [GlobalizedProperty(CategoryId="IDS_VERL_MODI_SONST_ATTRIBUTE", CategoryOrder=4, DescriptionId="IDS_VERL_MODI_SONST_PV_LFM_DESC", DisplayNameId="IDS_VERL_MODI_SONST_PV_LFM"), PropertyOrder(0x13), Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor)), TypeConverter(typeof(VerlegeTypConv)), PropertySvg(ActiveSvgFile="VERLEGUNG_MODI_PARAMETER_1")]
        public e_PV_lfm_Verl VerlTyp
        {
            set
            {
                this.m_nVerlTyp = value;
            }
            get
            {
                return this.m_nVerlTyp;
            }
        }

        /// <summary>
        /// PropertyOrder 0 places this first in category IDS_VERL_MODI_STABDEF_ATTRIBUTE
        /// (CategoryOrder 1), which holds orders 0 through 6. The setter stores null as given;
        /// Converter_StringEmpty formats the string for the grid.
        /// </summary>
        [GlobalizedProperty(CategoryId="IDS_VERL_MODI_STABDEF_ATTRIBUTE", CategoryOrder=1, DescriptionId="IDS_VERL_MODI_STABDEF_DUEB_DESC", DisplayNameId="IDS_VERL_MODI_STABDEF_DUEB"), PropertyOrder(0), Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor)), TypeConverter(typeof(Converter_StringEmpty)), PropertySvg(ActiveSvgFile="VERLEGUNG_MODI_PARAMETER_1")]
        public string DurchmUebernehmen
        {
            set
            {
                this.m_sDurchmUebernehmen = value;
            }
            get
            {
                return this.m_sDurchmUebernehmen;
            }
        }

        /// <summary>
        /// Its value is also returned by GetDurchmesser. Assigning it does not update
        /// m_Ueberdeckung, which was built from the initial 12.0.
        /// </summary>
        [PropertySvg(ActiveSvgFile="VERLEGUNG_MODI_PARAMETER_1"), PropertyOrder(1), Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor)), PropertyGrResourcesType(GrResourcesType.Wert_03), TypeConverter(typeof(Converter_Diameter)), GlobalizedProperty(CategoryId="IDS_VERL_MODI_STABDEF_ATTRIBUTE", CategoryOrder=1, DescriptionId="IDS_VERL_MODI_STABDEF_DURCHM_DESC", DisplayNameId="IDS_VERL_MODI_STABDEF_DURCHM")]
        public double VerlDurchmesser
        {
            set
            {
                this.m_dDurchmesser = value;
            }
            get
            {
                return this.m_dDurchmesser;
            }
        }

        /// <summary>
        /// The 1 to 20 range and step 1 are declared only as attributes for Converter_MinMaxInteger
        /// and the grid. The setter does no clamping, so code that assigns 0 or 25 directly stores
        /// that value unchanged.
        /// </summary>
        [Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor)), PropertyOrder(16), PropertyMinMaxInteger(MinIntValueAtt=1, MaxIntValueAtt=20, StepIntValueAtt=1), PropertySvg(ActiveSvgFile="VERLEGUNG_MODI_PARAMETER_1"), GlobalizedProperty(CategoryId="IDS_VERL_MODI_SONST_ATTRIBUTE", CategoryOrder=4, DescriptionId="IDS_VERL_MODI_SONST_LAGE_DESC", DisplayNameId="IDS_VERL_MODI_SONST_LAGE"), TypeConverter(typeof(Converter_MinMaxInteger))]
        public uint Lage
        {
            set
            {
                this.m_nLage = value;
            }
            get
            {
                return this.m_nLage;
            }
        }

        /// <summary>
        /// This is one of five properties marked SvgEditable, each with its own SvgId from VMP1 to
        /// VMP5. Here the ID is VMP2, and the number is shown to 3 decimal places through
        /// EisenabstandConverter.
        /// </summary>
        [Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor)), GlobalizedProperty(CategoryId="IDS_VERL_MODI_STABDEF_ATTRIBUTE", CategoryOrder=1, DescriptionId="IDS_VERL_MODI_STABDEF_ABST_DESC", DisplayNameId="IDS_VERL_MODI_STABDEF_ABST"), PropertyOrder(3), PropertyDecPlaces(DecimalPlaces=3), PropertyGrResourcesType(GrResourcesType.Wert_16), TypeConverter(typeof(EisenabstandConverter)), PropertySvg(ActiveSvgFile="VERLEGUNG_MODI_PARAMETER_1", SvgEditable=true, SvgId="VMP2")]
        public double StabAbstand
        {
            set
            {
                this.m_dStabAbst = value;
            }
            get
            {
                return this.m_dStabAbst;
            }
        }

        /// <summary>
        /// PropertyOrder 2 places it between VerlDurchmesser (1) and StabAbstand (3), although it
        /// is declared after both. Its SvgId is VMP1 and it uses Converter_Dimension, the same
        /// converter as VerlLaenge.
        /// </summary>
        [PropertyDecPlaces(DecimalPlaces=3), Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor)), GlobalizedProperty(CategoryId="IDS_VERL_MODI_STABDEF_ATTRIBUTE", CategoryOrder=1, DescriptionId="IDS_VERL_MODI_STABDEF_LNG_DESC", DisplayNameId="IDS_VERL_MODI_STABDEF_LNG"), PropertyGrResourcesType(GrResourcesType.Wert_27), PropertyOrder(2), PropertySvg(ActiveSvgFile="VERLEGUNG_MODI_PARAMETER_1", SvgEditable=true, SvgId="VMP1"), TypeConverter(typeof(Converter_Dimension))]
        public double StabLaenge
        {
            set
            {
                this.m_dStablaenge = value;
            }
            get
            {
                return this.m_dStablaenge;
            }
        }

        /// <summary>
        /// Defaults to 0.0 in the constructor and is formatted to 3 decimal places by Converter_As.
        /// Unlike the neighbouring stab properties, its PropertySvg sets no SvgId.
        /// </summary>
        [PropertyOrder(5), Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor)), TypeConverter(typeof(Converter_As)), PropertySvg(ActiveSvgFile="VERLEGUNG_MODI_PARAMETER_1"), GlobalizedProperty(CategoryId="IDS_VERL_MODI_STABDEF_ATTRIBUTE", CategoryOrder=1, DescriptionId="IDS_VERL_MODI_STABDEF_BEWGEH_DESC", DisplayNameId="IDS_VERL_MODI_STABDEF_BEWGEH"), PropertyDecPlaces(DecimalPlaces=3), PropertyGrResourcesType(GrResourcesType.Wert_20)]
        public double BewGehalt
        {
            set
            {
                this.m_dBewGehalt = value;
            }
            get
            {
                return this.m_dBewGehalt;
            }
        }

        /// <summary>
        /// The default of 90.0 is stored as a plain double; Converter_Angle handles its display.
        /// The setter stores any value, including one outside 0 to 360. Its SvgId is VMP3.
        /// </summary>
        [Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor)), TypeConverter(typeof(Converter_Angle)), GlobalizedProperty(CategoryId="IDS_VERL_MODI_STABDEF_ATTRIBUTE", CategoryOrder=1, DescriptionId="IDS_VERL_MODI_STABDEF_WINKEL_DESC", DisplayNameId="IDS_VERL_MODI_STABDEF_WINKEL"), PropertyGrResourcesType(GrResourcesType.Wert_21), PropertyOrder(4), PropertySvg(ActiveSvgFile="VERLEGUNG_MODI_PARAMETER_1", SvgEditable=true, SvgId="VMP3"), PropertyDecPlaces(DecimalPlaces=3)]
        public double StabWinkel
        {
            set
            {
                this.m_dStabWinkel = value;
            }
            get
            {
                return this.m_dStabWinkel;
            }
        }

        /// <summary>
        /// The only property using Editor_UeberGreif and Converter_UeberGreif; its SvgId is VMP4.
        /// The setter stores the reference it receives, including null, in place of the object the
        /// constructor built.
        /// </summary>
        [GlobalizedProperty(CategoryId="IDS_VERL_MODI_STABDEF_ATTRIBUTE", CategoryOrder=1, DescriptionId="IDS_VERL_MODI_STABDEF_UEBERDECK_DESC", DisplayNameId="IDS_VERL_MODI_STABDEF_UEBERDECK"), Editor(typeof(Editor_UeberGreif), typeof(UITypeEditor)), PropertyOrder(6), TypeConverter(typeof(Converter_UeberGreif)), PropertySvg(ActiveSvgFile="VERLEGUNG_MODI_PARAMETER_1", SvgEditable=true, SvgId="VMP4"), PropertyGrResourcesType(GrResourcesType.Wert_07)]
        public PG_UeberGreifLanR_Data Ueberdeckung
        {
            set
            {
                this.m_Ueberdeckung = value;
            }
            get
            {
                return this.m_Ueberdeckung;
            }
        }

        /// <summary>
        /// First entry of category IDS_VERL_MODI_VERLDEF_ATTRIBUTE (CategoryOrder 2, orders 7 to
        /// 12). Its SvgId VMP5 is the last SvgEditable ID in the class.
        /// </summary>
        [GlobalizedProperty(CategoryId="IDS_VERL_MODI_VERLDEF_ATTRIBUTE", CategoryOrder=2, DescriptionId="IDS_VERL_MODI_VERLDEF_VERLLNG_DESC", DisplayNameId="IDS_VERL_MODI_VERLDEF_VERLLNG"), Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor)), TypeConverter(typeof(Converter_Dimension)), PropertyOrder(7), PropertyDecPlaces(DecimalPlaces=3), PropertyGrResourcesType(GrResourcesType.Wert_05), PropertySvg(ActiveSvgFile="VERLEGUNG_MODI_PARAMETER_1", SvgEditable=true, SvgId="VMP5")]
        public double VerlLaenge
        {
            set
            {
                this.m_dverlLaenge = value;
            }
            get
            {
                return this.m_dverlLaenge;
            }
        }

        /// <summary>
        /// An int chosen through VerbundbereichConverter, starting at 0. It has no
        /// PropertyDecPlaces attribute and no resource type, and the setter accepts any int.
        /// </summary>
        [PropertyOrder(8), Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor)), GlobalizedProperty(CategoryId="IDS_VERL_MODI_VERLDEF_ATTRIBUTE", CategoryOrder=2, DescriptionId="IDS_VERL_MODI_VERLDEF_RANDTYP_DESC", DisplayNameId="IDS_VERL_MODI_VERLDEF_RANDTYP"), TypeConverter(typeof(VerbundbereichConverter)), PropertySvg(ActiveSvgFile="VERLEGUNG_MODI_PARAMETER_1")]
        public int RandAbstTyp
        {
            set
            {
                this.m_nRandAbstTyp = value;
            }
            get
            {
                return this.m_nRandAbstTyp;
            }
        }

        /// <summary>
        /// RandAbstAnfang and RandAbstEnde carry the same converter, resource type Wert_09 and 3
        /// decimal places. They differ only in PropertyOrder (9 and 10) and in their string IDs.
        /// </summary>
        [PropertySvg(ActiveSvgFile="VERLEGUNG_MODI_PARAMETER_1"), PropertyGrResourcesType(GrResourcesType.Wert_09), GlobalizedProperty(CategoryId="IDS_VERL_MODI_VERLDEF_ATTRIBUTE", CategoryOrder=2, DescriptionId="IDS_VERL_MODI_VERLDEF_RAND_ANF_DESC", DisplayNameId="IDS_VERL_MODI_VERLDEF_RAND_ANF"), PropertyOrder(9), TypeConverter(typeof(BetondeckungConverter)), Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor)), PropertyDecPlaces(DecimalPlaces=3)]
        public double RandAbstAnfang
        {
            set
            {
                this.m_nRandAbstAnf = value;
            }
            get
            {
                return this.m_nRandAbstAnf;
            }
        }

        /// <summary>
        /// Independent of RandAbstAnfang: setting one never changes the other, and both default to
        /// 0.0.
        /// </summary>
        [PropertyGrResourcesType(GrResourcesType.Wert_09), TypeConverter(typeof(BetondeckungConverter)), PropertyOrder(10), GlobalizedProperty(CategoryId="IDS_VERL_MODI_VERLDEF_ATTRIBUTE", CategoryOrder=2, DescriptionId="IDS_VERL_MODI_VERLDEF_RAND_END_DESC", DisplayNameId="IDS_VERL_MODI_VERLDEF_RAND_END"), Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor)), PropertyDecPlaces(DecimalPlaces=3), PropertySvg(ActiveSvgFile="VERLEGUNG_MODI_PARAMETER_1")]
        public double RandAbstEnde
        {
            set
            {
                this.m_nRandAbstEnde = value;
            }
            get
            {
                return this.m_nRandAbstEnde;
            }
        }

        /// <summary>
        /// AbtreppungTypConv, nested below, supplies the display text for each of the three
        /// e_Abtreppung values.
        /// </summary>
        [Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor)), GlobalizedProperty(CategoryId="IDS_VERL_MODI_VERLDEF_ATTRIBUTE", CategoryOrder=2, DescriptionId="IDS_VERL_MODI_VERLDEF_ABTREPP_DESC", DisplayNameId="IDS_VERL_MODI_VERLDEF_ABTREPP"), PropertyGrResourcesType(GrResourcesType.Wert_12), PropertyOrder(11), PropertySvg(ActiveSvgFile="VERLEGUNG_MODI_PARAMETER_1"), TypeConverter(typeof(AbtreppungTypConv))]
        public e_Abtreppung Abtreppung
        {
            set
            {
                this.m_Abtreppung = value;
            }
            get
            {
                return this.m_Abtreppung;
            }
        }

        /// <summary>
        /// PropertyOrder 12 closes the VERLDEF category. Like the other string properties, it
        /// starts as string.Empty.
        /// </summary>
        [TypeConverter(typeof(Converter_StringEmpty)), GlobalizedProperty(CategoryId="IDS_VERL_MODI_VERLDEF_ATTRIBUTE", CategoryOrder=2, DescriptionId="IDS_VERL_MODI_VERLDEF_ABTREP_DESC", DisplayNameId="IDS_VERL_MODI_VERLDEF_STARTP"), PropertyOrder(12), Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor)), PropertySvg(ActiveSvgFile="VERLEGUNG_MODI_PARAMETER_1"), PropertyGrResourcesType(GrResourcesType.Wert_23)]
        public string VerlPunkt
        {
            set
            {
                this.m_VerlPunkt = value;
            }
            get
            {
                return this.m_VerlPunkt;
            }
        }

        /// <summary>
        /// BiegFormAnf and BiegFormEnde are the only properties that use BendingPG_Editor and
        /// NmBwBiegeformTypStr, and the only ones without a PropertySvg attribute. They open
        /// category IDS_VERL_MODI_BIEGF_ATTRIBUTE (CategoryOrder 3, orders 13 to 15).
        /// </summary>
        [Editor(typeof(BendingPG_Editor), typeof(UITypeEditor)), PropertyOrder(13), TypeConverter(typeof(NmBwBiegeformTypStr)), GlobalizedProperty(CategoryId="IDS_VERL_MODI_BIEGF_ATTRIBUTE", CategoryOrder=3, DescriptionId="IDS_VERL_MODI_BIEGF_STABANF_DESC", DisplayNameId="IDS_VERL_MODI_BIEGF_STABANF")]
        public PG_Bending_Data BiegFormAnf
        {
            set
            {
                this.m_sBiegFormAnf = value;
            }
            get
            {
                return this.m_sBiegFormAnf;
            }
        }

        /// <summary>
        /// The constructor gives this a PG_Bending_Data instance separate from BiegFormAnf's, so
        /// the two start as distinct objects until a setter assigns a shared reference.
        /// </summary>
        [PropertyOrder(14), TypeConverter(typeof(NmBwBiegeformTypStr)), Editor(typeof(BendingPG_Editor), typeof(UITypeEditor)), GlobalizedProperty(CategoryId="IDS_VERL_MODI_BIEGF_ATTRIBUTE", CategoryOrder=3, DescriptionId="IDS_VERL_MODI_BIEGF_STABENDE_DESC", DisplayNameId="IDS_VERL_MODI_BIEGF_STABENDE")]
        public PG_Bending_Data BiegFormEnde
        {
            set
            {
                this.m_sBiegFormEnde = value;
            }
            get
            {
                return this.m_sBiegFormEnde;
            }
        }

        /// <summary>
        /// The last property in category 3 and one of the five with an extra editor button, whose
        /// tooltip key is IDS_VERL_MODI_TOOLT_015.
        /// </summary>
        [GlobalizedProperty(CategoryId="IDS_VERL_MODI_BIEGF_ATTRIBUTE", CategoryOrder=3, DescriptionId="IDS_VERL_MODI_BIEGF_PROSEITE_DESC", DisplayNameId="IDS_VERL_MODI_BIEGF_PROSEITE"), PropertyOrder(15), TypeConverter(typeof(Converter_StringEmpty)), PropertySvg(ActiveSvgFile="VERLEGUNG_MODI_PARAMETER_1"), Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor)), PropertyGrResourcesType(GrResourcesType.Wert_25)]
        public string BiegFormProSeite
        {
            set
            {
                this.m_sBiegFormProSeite = value;
            }
            get
            {
                return this.m_sBiegFormProSeite;
            }
        }

        /// <summary>
        /// PropertyOrder 0x11 (17) with DecimalPlaces 0, formatted through EisenanzahlConverter.
        /// Being uint, the setter accepts 0 as well as the default 1.
        /// </summary>
        [PropertyGrResourcesType(GrResourcesType.Wert_19), GlobalizedProperty(CategoryId="IDS_VERL_MODI_SONST_ATTRIBUTE", CategoryOrder=4, DescriptionId="IDS_VERL_MODI_SONST_STUECKZ_DESC", DisplayNameId="IDS_VERL_MODI_SONST_STUECKZ"), Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor)), PropertyOrder(0x11), TypeConverter(typeof(EisenanzahlConverter)), PropertySvg(ActiveSvgFile="VERLEGUNG_MODI_PARAMETER_1"), PropertyDecPlaces(DecimalPlaces=0)]
        public uint StabAnzahl
        {
            set
            {
                this.m_nStabAnz = value;
            }
            get
            {
                return this.m_nStabAnz;
            }
        }

        /// <summary>
        /// PropertyOrder 0x12 (18) places it between StabAnzahl and VerlTyp. Its extra editor
        /// button uses tooltip key IDS_VERL_MODI_TOOLT_016.
        /// </summary>
        [GlobalizedProperty(CategoryId="IDS_VERL_MODI_SONST_ATTRIBUTE", CategoryOrder=4, DescriptionId="IDS_VERL_MODI_SONST_VPARAM_DESC", DisplayNameId="IDS_VERL_MODI_SONST_VPARAM"), TypeConverter(typeof(Converter_StringEmpty)), Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor)), PropertyGrResourcesType(GrResourcesType.Wert_15), PropertySvg(ActiveSvgFile="VERLEGUNG_MODI_PARAMETER_1"), PropertyOrder(0x12)]
        public string VerlegeParam
        {
            set
            {
                this.m_sVerlegeParam = value;
            }
            get
            {
                return this.m_sVerlegeParam;
            }
        }

        // Nested Types
        private class AbtreppungTypConv : Converter_EnumString
        {
            /// <summary>
            /// Passes the enum type to Converter_EnumString and then registers one text per member.
            /// The texts come from RVerlegung_HelpStringTbl.RVerlegung_StrTable, not from the
            /// instance's DataStringTable.
            /// </summary>
            public AbtreppungTypConv() : base(typeof(RVerlModif_Parameter.e_Abtreppung))
            {
                // There is one addPair per member: keine, horizontele and vertikale map to keys
                // ABBTR_1 to ABBTR_3. A member added to e_Abtreppung needs its own line here, or
                // this converter has no text registered for it.
                base.addPair(RVerlModif_Parameter.e_Abtreppung.keine, RVerlegung_HelpStringTbl.RVerlegung_StrTable.GetString("IDS_VERL_MODI_CONV_ABBTR_1"));
                base.addPair(RVerlModif_Parameter.e_Abtreppung.horizontele, RVerlegung_HelpStringTbl.RVerlegung_StrTable.GetString("IDS_VERL_MODI_CONV_ABBTR_2"));
                base.addPair(RVerlModif_Parameter.e_Abtreppung.vertikale, RVerlegung_HelpStringTbl.RVerlegung_StrTable.GetString("IDS_VERL_MODI_CONV_ABBTR_3"));
            }
        }

        /// <summary>
        /// Members have the implicit values 0, 1 and 2, so reordering them changes the numeric
        /// value of any stored e_Abtreppung.
        /// </summary>
        public enum e_Abtreppung
        {
            keine,
            horizontele,
            vertikale
        }

        /// <summary>
        /// PV is 0 and lfm is 1, both implicit; the constructor's default PV is therefore also the
        /// enum's default value.
        /// </summary>
        public enum e_PV_lfm_Verl
        {
            PV,
            lfm
        }

        /// <summary>
        /// Built the same way as AbtreppungTypConv, but for e_PV_lfm_Verl, and attached to the
        /// VerlTyp property through its TypeConverter attribute.
        /// </summary>
        private class VerlegeTypConv : Converter_EnumString
        {
            public VerlegeTypConv() : base(typeof(RVerlModif_Parameter.e_PV_lfm_Verl))
            {
                // Maps both members, PV to VERLTYP_1 and lfm to VERLTYP_2, using the same
                // RVerlegung_StrTable as the other nested converter.
                base.addPair(RVerlModif_Parameter.e_PV_lfm_Verl.PV, RVerlegung_HelpStringTbl.RVerlegung_StrTable.GetString("IDS_VERL_MODI_CONV_VERLTYP_1"));
                base.addPair(RVerlModif_Parameter.e_PV_lfm_Verl.lfm, RVerlegung_HelpStringTbl.RVerlegung_StrTable.GetString("IDS_VERL_MODI_CONV_VERLTYP_2"));
            }
        }
    }
}
