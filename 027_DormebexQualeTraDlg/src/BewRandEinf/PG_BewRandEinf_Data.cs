/*
 * Holds the property-grid data for an edge reinforcement made of three bar groups: B1 with form,
 * diameter, count and four leg lengths; B2 stirrups that can be switched off; and B3 with its own
 * form, diameter, count and four leg lengths. It also holds two concrete cover arrays. While the
 * inherited m_bUpdate flag is set, the grade and diameter setters push their value into the
 * PG_VerAnkLanR_Data leg objects, and the form and stirrup setters rerun SetVisibility and
 * AktGrafikAktualisieren. Both constructors must run AddPropertyCommands before SetVisibility,
 * because SetVisibility looks up PropertyCommands by property name. AktGrafikAktualisieren mirrors
 * the grid visibility for the drawing by sorting SVG element ids into two lists for
 * InitEvent_GO_Selected. SetDataByGlobalData and ReplaceDataByGlobalData apply bulk values from
 * PG_GlobalSetzen_Data and PG_GlobalErsetzen_Data field by field, skipping any field the global
 * data marks read-only.
 */
using System;
using System.ComponentModel;
using System.Collections;
using System.Drawing.Design;
using System.Windows.Forms;
using Dormebex.SyvoLix;
using Dormebex.SyvoLix.Descriptor;
using Dormebex.SyvoLix.Editors;
using Dormebex.SyvoLix.Converters;
using Dormebex.SyvoLix.PG_Data;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.TypeConverters;
using Dormebex.UITypeEditors;
using Dormebex.QualeTraDlg;
using PG_Data = Dormebex.SyvoLix.PG_Data;
using PropertyCommand = Dormebex.PropertyGrid.Commands.PropertyCommand;
using PropertyValidationCommand = Dormebex.PropertyGrid.Commands.PropertyValidationCommand;
using PropertyValidationResultNeg = Dormebex.PropertyGrid.Commands.PropertyValidationResultNeg;
using PropertyValidationResultPos = Dormebex.PropertyGrid.Commands.PropertyValidationResultPos;
using Dormebex.Interfaces;

namespace Dormebex.QualeTraDlg.BewRandEinf
{
    #region Property-Grid
    /// <summary>
    /// PropertyCommands, PropertyValidationCommands, m_bUpdate, m_KannSetzenErsetzen and
    /// InitEvent_GO_Selected are not declared in this class, so they come from
    /// BewBauteilDynamicTypeDescriptor; every method below works through them.
    /// </summary>
    [PropertyGrid.Attribut.GlobalizedTypeAttribute(BaseName = "NP_FFBauteile_StringTable")]
    public class PG_BewRandEinf_Data : BewBauteilDynamicTypeDescriptor
    {
        #region Member
        /// <summary>
        /// Catalog addresses of the concrete and steel grade. Both are Browsable(false) and have no
        /// entry in AddPropertyCommands, so the grid never lists them; their setters copy them into
        /// the leg objects.
        /// </summary>
        uint m_ConcreteGradeCatAddress;
        uint m_SteelGradeCatAddress;
        /// <summary>
        /// The B1 form decides which of the four leg lengths L1, L2, H1 and H2 are editable, and
        /// the B1 diameter is mirrored into all four of those leg objects.
        /// </summary>
        EraUntereBewForms m_B1_form;
        double m_B1_durchmesser;
        uint m_B1_anzahl;
        PG_Data.PG_VerAnkLanR_Data m_B1_schenkellaenge_L1;
        PG_Data.PG_VerAnkLanR_Data m_B1_schenkellaenge_L2;
        PG_Data.PG_VerAnkLanR_Data m_B1_schenkellaenge_H1;
        PG_Data.PG_VerAnkLanR_Data m_B1_schenkellaenge_H2;
        /// <summary>
        /// The stirrup switch turns the whole B2 group on or off in the grid, and the stirrup type
        /// decides whether its single leg length H is editable.
        /// </summary>
        bool m_B2_herstellen;
        BuegelTyp m_B2_typ;
        double m_B2_durchmesser;
        double m_B2_abstand;
        PG_Data.PG_VerAnkLanR_Data m_B2_schenkellaenge_H;
        /// <summary>
        /// The B3 group follows the same layout as B1 with legs L3, L4, H3 and H4, but its form is
        /// marked read-only for the grid.
        /// </summary>
        EraObereBewForms m_B3_form;
        double m_B3_durchmesser;
        uint m_B3_anzahl;
        PG_Data.PG_VerAnkLanR_Data m_B3_schenkellaenge_L3;
        PG_Data.PG_VerAnkLanR_Data m_B3_schenkellaenge_L4;
        PG_Data.PG_VerAnkLanR_Data m_B3_schenkellaenge_H3;
        PG_Data.PG_VerAnkLanR_Data m_B3_schenkellaenge_H4;
        /// <summary>
        /// Cover arrays for stirrups and bars; the default constructor builds them with 3 and 5
        /// entries.
        /// </summary>
        BetondeckungArray m_tb_buegel;
        BetondeckungArray m_tb_eisen;

        #endregion Member

        #region Properties

        /// <summary>
        /// The value is stored first. Only while m_bUpdate is true is it then copied into the
        /// Betonguete of all nine leg objects, so every leg carries the same concrete grade as this
        /// record.
        /// </summary>
        [Browsable(false)]
        public uint ConcreteGradeCatAddress
        {
            get { return m_ConcreteGradeCatAddress; }
            set
            {
                // Because the field is written before the push, the leg objects read the new
                // value. With m_bUpdate false, only this field changes and the legs keep their
                // previous grade.
                m_ConcreteGradeCatAddress = value;
                // Speicher die Aenderung in die Daten der Bemassung weiter
                if (m_bUpdate)
                {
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

        /// <summary>
        /// Follows the same pattern as ConcreteGradeCatAddress, but writes the steel grade into
        /// Stahlguete of the same nine leg objects, again only while m_bUpdate is true.
        /// </summary>
        [Browsable(false)]
        public uint SteelGradeCatAddress
        {
            get { return m_SteelGradeCatAddress; }
            set
            {
                m_SteelGradeCatAddress = value;
                // Speicher die Aenderung in die Daten der Bemassung weiter
                if (m_bUpdate)
                {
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

        /// <summary>
        /// Changing the lower form rebuilds grid visibility and then the drawing straight away.
        /// Unlike the B2 and B3 setters, this setter does not check m_bUpdate before refreshing.
        /// </summary>
        [PropertyOrder(4)]
        [Editor(typeof(Editor_EraUntereBewForms), typeof(UITypeEditor))]
        [Browsable(true)]
        [PropertyGrid.Attribut.GlobalizedPropertyAttribute(CategoryId = "IDS_ERA_BEW_B1", DisplayNameId = "IDS_ERA_FORM", DescriptionId = "IDS_ERA_BEW_B1_FORM_DESC", CategoryOrder = 2)]
        [PropertyWinAPICtrlID(302)]
        public EraUntereBewForms B1_form
        {
            get { return m_B1_form; }
            set
            {
                m_B1_form = value;
                SetVisibility();
                AktGrafikAktualisieren();
            }
        }

        /// <summary>
        /// The B1 diameter is shown by SetVisibility for every lower form, together with the B1
        /// form and B1 count.
        /// </summary>
        [Browsable(true)]
        [PropertyWinAPICtrlID(220)]
        [PropertyOrder(5)]
        [PropertySvg(SvgId = "d_B1", SvgEditable = true)]
        [Editor(typeof(Dormebex.UITypeEditors.Editor_PaintBitmap), typeof(UITypeEditor))]
        [PropertyGrResourcesType(GrResourcesType.RB_CNEM_ReinforcingSteel)]
        [TypeConverter(typeof(Converter_Diameter))]
        [PropertyGrid.Attribut.GlobalizedPropertyAttribute(CategoryId = "IDS_ERA_BEW_B1", DisplayNameId = "IDS_ERA_DURCHMESSER", DescriptionId = "IDS_ERA_BEW_B1_DURCHMESSER_DESC", CategoryOrder = 2)]
        public double B1_durchmesser
        {
            get { return m_B1_durchmesser; }
            set
            {
                // Only the four B1 leg objects receive this diameter. B2_durchmesser and
                // B3_durchmesser keep their own values, so a later B1 change leaves the stirrups
                // and upper bars untouched.
                m_B1_durchmesser = value;
                // Speicher die Aenderung in die Daten der Bemassung weiter
                if (m_bUpdate)
                {
                    B1_schenkellaenge_L1.Durchmesser = m_B1_durchmesser;
                    B1_schenkellaenge_L2.Durchmesser = m_B1_durchmesser;
                    B1_schenkellaenge_H1.Durchmesser = m_B1_durchmesser;
                    B1_schenkellaenge_H2.Durchmesser = m_B1_durchmesser;
                }
            }
        }

        /// <summary>
        /// Plain storage for the B1 bar count. It is range-checked from 0 to 100000 by
        /// AddValidationCommands, and SetDataByGlobalData and ReplaceDataByGlobalData may overwrite
        /// it in bulk.
        /// </summary>
        [PropertyOrder(6)]
        [PropertyWinAPICtrlID(221)]
        [PropertySvg(SvgId = "Anz_B1", SvgEditable = true)]
        [Browsable(true)]
        [TypeConverter(typeof(EisenanzahlConverter))]
        [PropertyGrResourcesType(GrResourcesType.RB_CNEM_ReinforcingSteel_Amount)]
        [PropertyDecPlaces(DecimalPlaces = 0)]
        [Editor(typeof(Dormebex.UITypeEditors.Editor_PaintBitmap), typeof(UITypeEditor))]
        [PropertyGrid.Attribut.GlobalizedPropertyAttribute(CategoryId = "IDS_ERA_BEW_B1", DisplayNameId = "IDS_ERA_EISENANZAHL", DescriptionId = "IDS_ERA_BEW_B1_ANZAHL_DESC", CategoryOrder = 2)]
        public uint B1_anzahl
        {
            get { return m_B1_anzahl; }
            set { m_B1_anzahl = value; }
        }

        /// <summary>
        /// SetVisibility shows leg L1 only for the forms Übliche_Bew and
        /// mit_erhöhtem_Gebrauchslastniveau.
        /// </summary>
        [PropertyOrder(7)]
        [PropertyWinAPICtrlID(222)]
        [PropertySvg(SvgId = "L1", SvgEditable = true)]
        [Browsable(true)]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [PropertyGrResourcesType(GrResourcesType.RB_CNEM_ReinforcingSteel_Length_straightBar)]
        [TypeConverter(typeof(Converter_AnchoringLength))]
        [Editor(typeof(Editor_AnchoringLength), typeof(UITypeEditor))]
        [PropertyGrid.Attribut.GlobalizedPropertyAttribute(CategoryId = "IDS_ERA_BEW_B1", DisplayNameId = "IDS_ERA_VAL_LINKS", DescriptionId = "IDS_ERA_VAL_LINKS_DESC", CategoryOrder = 2)]
        public PG_Data.PG_VerAnkLanR_Data B1_schenkellaenge_L1
        {
            get { return m_B1_schenkellaenge_L1; }
            // Assigning a new object here copies neither grade nor diameter into it; only the
            // grade and diameter setters push those values into the leg objects.
            set { m_B1_schenkellaenge_L1 = value; }
        }

        /// <summary>
        /// Leg L2 is shown for Übliche_Bew, Ohne_Haken_links,
        /// Zur_Aufnahme_von_Biegung_und_Querkraft and mit_ohne_Unterkante_gerade, and hidden for
        /// the other forms.
        /// </summary>
        [PropertyOrder(8)]
        [PropertyWinAPICtrlID(223)]
        [PropertySvg(SvgId = "L2", SvgEditable = true)]
        [Browsable(true)]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [PropertyGrResourcesType(GrResourcesType.RB_CNEM_ReinforcingSteel_Length_straightBar)]
        [TypeConverter(typeof(Converter_AnchoringLength))]
        [Editor(typeof(Editor_AnchoringLength), typeof(UITypeEditor))]
        [PropertyGrid.Attribut.GlobalizedPropertyAttribute(CategoryId = "IDS_ERA_BEW_B1", DisplayNameId = "IDS_ERA_VAL_RECHTS", DescriptionId = "IDS_ERA_VAL_RECHTS_DESC", CategoryOrder = 2)]
        public PG_Data.PG_VerAnkLanR_Data B1_schenkellaenge_L2
        {
            get { return m_B1_schenkellaenge_L2; }
            set { m_B1_schenkellaenge_L2 = value; }
        }

        /// <summary>
        /// Hook length H1 is shown for Zur_Aufnahme_von_Biegung_und_Querkraft,
        /// mit_ohne_Unterkante_gerade and the three forms sharing the last case of the switch.
        /// </summary>
        [PropertyOrder(9)]
        [PropertyWinAPICtrlID(230)]
        [PropertySvg(SvgId = "H1", SvgEditable = true)]
        [Browsable(true)]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [PropertyGrResourcesType(GrResourcesType.RB_CNEM_ReinforcingSteel_Length_straightBar)]
        [TypeConverter(typeof(Converter_AnchoringLength))]
        [Editor(typeof(Editor_AnchoringLength), typeof(UITypeEditor))]
        [PropertyGrid.Attribut.GlobalizedPropertyAttribute(CategoryId = "IDS_ERA_BEW_B1", DisplayNameId = "IDS_ERA_HAKENLANGE_LINKS", DescriptionId = "IDS_ERA_HAKENLANGE_LINKS_DESC", CategoryOrder = 2)]
        public PG_Data.PG_VerAnkLanR_Data B1_schenkellaenge_H1
        {
            get { return m_B1_schenkellaenge_H1; }
            set { m_B1_schenkellaenge_H1 = value; }
        }

        /// <summary>
        /// Hook length H2 is shown for both mit_erhöhtem_Gebrauchslastniveau forms and the three
        /// forms sharing the last case of the switch, and hidden otherwise.
        /// </summary>
        [PropertyOrder(10)]
        [PropertyWinAPICtrlID(231)]
        [PropertySvg(SvgId = "H2", SvgEditable = true)]
        [Browsable(true)]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [PropertyGrResourcesType(GrResourcesType.RB_CNEM_ReinforcingSteel_Length_straightBar)]
        [TypeConverter(typeof(Converter_AnchoringLength))]
        [Editor(typeof(Editor_AnchoringLength), typeof(UITypeEditor))]
        [PropertyGrid.Attribut.GlobalizedPropertyAttribute(CategoryId = "IDS_ERA_BEW_B1", DisplayNameId = "IDS_ERA_HAKENLANGE_RECHTS", DescriptionId = "IDS_ERA_HAKENLANGE_RECHTS_DESC", CategoryOrder = 2)]
        public PG_Data.PG_VerAnkLanR_Data B1_schenkellaenge_H2
        {
            get { return m_B1_schenkellaenge_H2; }
            set { m_B1_schenkellaenge_H2 = value; }
        }

        /// <summary>
        /// With m_bUpdate set, toggling this switch shows or hides B2_typ, B2_durchmesser,
        /// B2_abstand and B2_schenkellaenge_H, then redraws. The switch itself stays visible in
        /// every state.
        /// </summary>
        [PropertyOrder(11)]
        [PropertyWinAPICtrlID(301)]
        [PropertySvg(SvgId = "-1")]
        [Browsable(true)]
        [TypeConverter(typeof(Converter_CheckBox))]
        [Editor(typeof(Editor_CheckBox), typeof(UITypeEditor))]
        [PropertyGrid.Attribut.GlobalizedPropertyAttribute(CategoryId = "IDS_ERA_BEW_B2", DisplayNameId = "IDS_ERA_BEW_B2_HERSTELLEN", DescriptionId = "IDS_ERA_BEW_B2_HERSTELLEN_DESC", CategoryOrder = 3)]
        public bool B2_herstellen
        {
            get { return m_B2_herstellen; }
            set
            {
                m_B2_herstellen = value;
                if (m_bUpdate)
                {
                    SetVisibility();
                    AktGrafikAktualisieren();
                }
            }
        }

        /// <summary>
        /// The stirrup type affects only the H leg in the grid, so the setter reruns just
        /// SetVisibility_Schenkellange_H instead of the full SetVisibility, then redraws.
        /// </summary>
        [PropertyOrder(12)]
        [PropertyWinAPICtrlID(213)]
        [Browsable(true)]
        [Editor(typeof(Editor_BuegelTyp), typeof(UITypeEditor))]
        [TypeConverter(typeof(Convertor_BuegelTyp))]
        [PropertyGrid.Attribut.GlobalizedPropertyAttribute(CategoryId = "IDS_ERA_BEW_B2", DisplayNameId = "IDS_ERA_BEW_B2_TYP", DescriptionId = "IDS_ERA_BEW_B2_TYP_DESC", CategoryOrder = 3)]
        public BuegelTyp B2_typ
        {
            get { return m_B2_typ; }
            set
            {
                m_B2_typ = value;
                if (m_bUpdate)
                {
                    SetVisibility_Schenkellange_H();
                    AktGrafikAktualisieren();
                }
            }
        }

        /// <summary>
        /// The single stirrup leg length is editable only when the type is beliebig and the stirrup
        /// group is switched on.
        /// </summary>
        [PropertyOrder(13)]
        [PropertyWinAPICtrlID(251)]
        [PropertySvg(SvgId = "B2_H", SvgEditable = true)]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [PropertyGrResourcesType(GrResourcesType.RB_CNEM_ReinforcingSteel_Length_straightBar)]
        [TypeConverter(typeof(Converter_AnchoringLength))]
        [Editor(typeof(Editor_AnchoringLength), typeof(UITypeEditor))]
        [PropertyGrid.Attribut.GlobalizedPropertyAttribute(CategoryId = "IDS_ERA_BEW_B2", DisplayNameId = "IDS_ERA_VAL", DescriptionId = "IDS_ERA_B2_VAL_DESC", CategoryOrder = 3)]
        public PG_Data.PG_VerAnkLanR_Data B2_schenkellaenge_H
        {
            get { return m_B2_schenkellaenge_H; }
            set { m_B2_schenkellaenge_H = value; }
        }

        /// <summary>
        /// The stirrup diameter is copied into B2_schenkellaenge_H alone, and only while m_bUpdate
        /// is set.
        /// </summary>
        [PropertyOrder(14)]
        [PropertyWinAPICtrlID(210)]
        [Browsable(true)]
        [PropertySvg(SvgId = "d_B2", SvgEditable = true)]
        [PropertyGrResourcesType(GrResourcesType.RB_CNEM_ReinforcingSteel)]
        [TypeConverter(typeof(Converter_Diameter))]
        [Editor(typeof(Dormebex.UITypeEditors.Editor_PaintBitmap), typeof(UITypeEditor))]
        [PropertyGrid.Attribut.GlobalizedPropertyAttribute(CategoryId = "IDS_ERA_BEW_B2", DisplayNameId = "IDS_ERA_DURCHMESSER", DescriptionId = "IDS_ERA_BEW_B2_DURCHMESSER_DESC", CategoryOrder = 3)]
        public double B2_durchmesser
        {
            get { return m_B2_durchmesser; }
            set
            {
                m_B2_durchmesser = value;
                if (m_bUpdate)
                {
                    B2_schenkellaenge_H.Durchmesser = m_B2_durchmesser;
                }
            }
        }

        /// <summary>
        /// Plain storage for the stirrup spacing. The default constructor sets it to 100, and
        /// validation limits it to 0 to 100000.
        /// </summary>
        [PropertyOrder(15)]
        [PropertyWinAPICtrlID(211)]
        [Browsable(true)]
        [PropertySvg(SvgId = "Abs_B2", SvgEditable = true)]
        [PropertyDecPlaces(DecimalPlaces = 0)]
        [PropertyGrResourcesType(GrResourcesType.RB_CNEM_ReinforcingSteel_Spacing)]
        [Editor(typeof(Dormebex.UITypeEditors.Editor_PaintBitmap), typeof(UITypeEditor))]
        [TypeConverter(typeof(EisenabstandConverter))]
        [PropertyGrid.Attribut.GlobalizedPropertyAttribute(CategoryId = "IDS_ERA_BEW_B2", DisplayNameId = "IDS_ERA_BEW_B2_ABSTAND", DescriptionId = "IDS_ERA_BEW_B2_ABSTAND_DESC", CategoryOrder = 3)]
        public double B2_abstand
        {
            get { return m_B2_abstand; }
            set { m_B2_abstand = value; }
        }

        /// <summary>
        /// The upper form is marked ReadOnly for the grid. Code can still assign it, which reruns
        /// visibility and drawing when m_bUpdate is set.
        /// </summary>
        [PropertyOrder(16)]
        [PropertyWinAPICtrlID(321)]
        [Browsable(true)]
        [Editor(typeof(Editor_EraObereBewForms), typeof(UITypeEditor))]
        [PropertyGrid.Attribut.GlobalizedPropertyAttribute(CategoryId = "IDS_ERA_BEW_B3", DisplayNameId = "IDS_ERA_FORM", DescriptionId = "IDS_ERA_BEW_B3_FORM_DESC", CategoryOrder = 4)]
        [ReadOnly (true)]
        public EraObereBewForms B3_form
        {
            get { return m_B3_form; }
            set
            {
                m_B3_form = value;
                if (m_bUpdate)
                {
                    SetVisibility();
                    AktGrafikAktualisieren();
                }
            }
        }

        /// <summary>
        /// The B3 diameter is hidden for keine_Bewehrung. Its setter feeds the four B3 leg objects
        /// while m_bUpdate is set.
        /// </summary>
        [PropertyOrder(17)]
        [PropertyWinAPICtrlID(240)]
        [PropertySvg(SvgId = "d_B3", SvgEditable = true)]
        [Browsable(true)]
        [PropertyGrResourcesType(GrResourcesType.RB_CNEM_ReinforcingSteel)]
        [TypeConverter(typeof(Converter_Diameter))]
        [Editor(typeof(Dormebex.UITypeEditors.Editor_PaintBitmap), typeof(UITypeEditor))]
        [PropertyGrid.Attribut.GlobalizedPropertyAttribute(CategoryId = "IDS_ERA_BEW_B3", DisplayNameId = "IDS_ERA_DURCHMESSER", DescriptionId = "IDS_ERA_BEW_B3_DURCHMESSER_DESC", CategoryOrder = 4)]
        public double B3_durchmesser
        {
            get { return m_B3_durchmesser; }
            set
            {
                m_B3_durchmesser = value;

                if (m_bUpdate)
                {
                    B3_schenkellaenge_L3.Durchmesser = m_B3_durchmesser;
                    B3_schenkellaenge_L4.Durchmesser = m_B3_durchmesser;
                    B3_schenkellaenge_H3.Durchmesser = m_B3_durchmesser;
                    B3_schenkellaenge_H4.Durchmesser = m_B3_durchmesser;
                }
            }
        }

        /// <summary>
        /// Plain storage for the B3 bar count. Like the B3 diameter, it is hidden when the upper
        /// form is keine_Bewehrung.
        /// </summary>
        [PropertyOrder(18)]
        [PropertyWinAPICtrlID(241)]
        [PropertySvg(SvgId = "Anz_B3", SvgEditable = true)]
        [Browsable(true)]
        [TypeConverter(typeof(EisenanzahlConverter))]
        [PropertyGrResourcesType(GrResourcesType.RB_CNEM_ReinforcingSteel_Amount)]
        [PropertyDecPlaces(DecimalPlaces = 0)]
        [Editor(typeof(Dormebex.UITypeEditors.Editor_PaintBitmap), typeof(UITypeEditor))]
        [PropertyGrid.Attribut.GlobalizedPropertyAttribute(CategoryId = "IDS_ERA_BEW_B3", DisplayNameId = "IDS_ERA_EISENANZAHL", DescriptionId = "IDS_ERA_BEW_B3_ANZAHL_DESC", CategoryOrder = 4)]
        public uint B3_anzahl
        {
            get { return m_B3_anzahl; }
            set { m_B3_anzahl = value; }
        }


        /// <summary>
        /// Leg L3 carries Browsable(false) and no control id, but it is registered in
        /// PropertyCommands anyway; SetVisibility marks it visible only for Übliche_Bew.
        /// </summary>
        [PropertyOrder(19)]
        [PropertySvg(SvgId = "L3", SvgEditable = true)]
        [Browsable(false)]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [PropertyGrResourcesType(GrResourcesType.RB_CNEM_ReinforcingSteel_Length_straightBar)]
        [TypeConverter(typeof(Converter_AnchoringLength))]
        [Editor(typeof(Editor_AnchoringLength), typeof(UITypeEditor))]
        [PropertyGrid.Attribut.GlobalizedPropertyAttribute(CategoryId = "IDS_ERA_BEW_B3", DisplayNameId = "IDS_ERA_VAL_LINKS", DescriptionId = "IDS_ERA_VAL_LINKS_DESC", CategoryOrder = 4)]
        public PG_Data.PG_VerAnkLanR_Data B3_schenkellaenge_L3
        {
            get { return m_B3_schenkellaenge_L3; }
            set { m_B3_schenkellaenge_L3 = value; }
        }

        /// <summary>
        /// Leg L4 mirrors L3: it is Browsable(false) and marked visible by SetVisibility only for
        /// Übliche_Bew.
        /// </summary>
        [PropertyOrder(20)]
        [PropertySvg(SvgId = "L4", SvgEditable = true)]
        [Browsable(false)]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [PropertyGrResourcesType(GrResourcesType.RB_CNEM_ReinforcingSteel_Length_straightBar)]
        [TypeConverter(typeof(Converter_AnchoringLength))]
        [Editor(typeof(Editor_AnchoringLength), typeof(UITypeEditor))]
        [PropertyGrid.Attribut.GlobalizedPropertyAttribute(CategoryId = "IDS_ERA_BEW_B3", DisplayNameId = "IDS_ERA_VAL_RECHTS", DescriptionId = "IDS_ERA_VAL_RECHTS_DESC", CategoryOrder = 4)]
        public PG_Data.PG_VerAnkLanR_Data B3_schenkellaenge_L4
        {
            get { return m_B3_schenkellaenge_L4; }
            set { m_B3_schenkellaenge_L4 = value; }
        }

        /// <summary>
        /// Hook length H3 is shown only for Zur_Aufnahme_von_Biegung_und_Querkraft and hidden for
        /// the other three upper forms.
        /// </summary>
        [PropertyOrder(21)]
        [PropertyWinAPICtrlID(250)]
        [PropertySvg(SvgId = "H3", SvgEditable = true)]
        [Browsable(true)]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [PropertyGrResourcesType(GrResourcesType.RB_CNEM_ReinforcingSteel_Length_straightBar)]
        [TypeConverter(typeof(Converter_AnchoringLength))]
        [Editor(typeof(Editor_AnchoringLength), typeof(UITypeEditor))]
        [PropertyGrid.Attribut.GlobalizedPropertyAttribute(CategoryId = "IDS_ERA_BEW_B3", DisplayNameId = "IDS_ERA_HAKENLANGE_LINKS", DescriptionId = "IDS_ERA_HAKENLANGE_LINKS_DESC", CategoryOrder = 4)]
        public PG_Data.PG_VerAnkLanR_Data B3_schenkellaenge_H3
        {
            get { return m_B3_schenkellaenge_H3; }
            set { m_B3_schenkellaenge_H3 = value; }
        }

        /// <summary>
        /// Hook length H4 is shown only for Zur_Aufnahme_von_Biegung_und_Querkraft, matching H3.
        /// </summary>
        [PropertyOrder(22)]
        [PropertyWinAPICtrlID(251)]
        [PropertySvg(SvgId = "H4", SvgEditable = true)]
        [Browsable(true)]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [PropertyGrResourcesType(GrResourcesType.RB_CNEM_ReinforcingSteel_Length_straightBar)]
        [TypeConverter(typeof(Converter_AnchoringLength))]
        [Editor(typeof(Editor_AnchoringLength), typeof(UITypeEditor))]
        [PropertyGrid.Attribut.GlobalizedPropertyAttribute(CategoryId = "IDS_ERA_BEW_B3", DisplayNameId = "IDS_ERA_HAKENLANGE_RECHTS", DescriptionId = "IDS_ERA_HAKENLANGE_RECHTS_DESC", CategoryOrder = 4)]
        public PG_Data.PG_VerAnkLanR_Data B3_schenkellaenge_H4
        {
            get { return m_B3_schenkellaenge_H4; }
            set { m_B3_schenkellaenge_H4 = value; }
        }

        /// <summary>
        /// The stirrup cover array is built with 3 entries and paired with
        /// Converter_Betondeckung_3; SetVisibility shows it in every state.
        /// </summary>
        [PropertyOrder(23)]
        [PropertyWinAPICtrlID(405)]
        [PropertyGrResourcesType(GrResourcesType.RB_CNEM_ReinforcingSteelReinforcingBars_Nets_Coverage)]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [TypeConverter(typeof(Converter_Betondeckung_3))]
        [Editor(typeof(Editor_BetdeckBuegel), typeof(UITypeEditor))]
        [Browsable(true)]
        [PropertyGrid.Attribut.GlobalizedPropertyAttribute(CategoryId = "IDS_ERA_BETONDECKUNG", DisplayNameId = "IDS_ERA_BETONDECKUNG_TB1", DescriptionId = "IDS_ERA_BETONDECKUNG_DESC", CategoryOrder = 5)]
        public BetondeckungArray tb_buegel
        {
            get { return m_tb_buegel; }
            set { m_tb_buegel = value; }
        }

        /// <summary>
        /// The bar cover array is built with 5 entries and paired with Converter_Betondeckung_5; it
        /// is likewise visible in every state.
        /// </summary>
        [PropertyOrder(24)]
        [PropertyWinAPICtrlID(401)]
        [PropertyGrResourcesType(GrResourcesType.RB_CNEM_ReinforcingSteelReinforcingBars_Nets_Coverage)]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [TypeConverter(typeof(Converter_Betondeckung_5))]
        [Editor(typeof(Editor_BetdeckEraEisen), typeof(UITypeEditor))]
        [Browsable(true)]
        [PropertyGrid.Attribut.GlobalizedPropertyAttribute(CategoryId = "IDS_ERA_BETONDECKUNG", DisplayNameId = "IDS_ERA_BETONDECKUNG_TB2", DescriptionId = "IDS_ERA_BETONDECKUNG_DESC", CategoryOrder = 5)]
        public BetondeckungArray tb_eisen
        {
            get { return m_tb_eisen; }
            set { m_tb_eisen = value; }
        }

        #endregion Properties

        #region Constructor

        /// <summary>
        /// Builds a record from defaults. Every field is assigned directly rather than through its
        /// setter, so none of the push-to-leg or refresh logic runs until the four calls at the
        /// end.
        /// </summary>
        public PG_BewRandEinf_Data()
            : base()
        {
            m_bUpdate = true;
            m_KannSetzenErsetzen = (EB.BuegelSetzen | EB.EisenSetzen | EB.BewehSetzen);

            // Both grade addresses start at 1. Since the setters are bypassed, the leg objects
            // created below do not receive these addresses here.
            m_ConcreteGradeCatAddress = 1;
            m_SteelGradeCatAddress = 1;

            m_B1_form = EraUntereBewForms.Übliche_Bew;
            // The entry at index 0 of the cross-section catalog's diameter table becomes the B1
            // default. B2 and B3 reuse it, so all three groups start with the same diameter.
            m_B1_durchmesser = NemAll_DataResource.CNEM_CrossSectionCatalogWrapper_GetTabDu(0);
            // Each leg object receives the diameter through its constructor, which is how the legs
            // match the group diameter without the setters running.
            m_B1_schenkellaenge_L1 = new PG_Data.PG_VerAnkLanR_Data(m_B1_durchmesser);
            m_B1_schenkellaenge_L2 = new PG_Data.PG_VerAnkLanR_Data(m_B1_durchmesser);
            m_B1_schenkellaenge_H1 = new PG_Data.PG_VerAnkLanR_Data(m_B1_durchmesser);
            m_B1_schenkellaenge_H2 = new PG_Data.PG_VerAnkLanR_Data(m_B1_durchmesser);
            m_B1_anzahl = 1;


            // Stirrups start switched on with type rechts_links_oben_unten. SetVisibility
            // therefore shows B2_typ, B2_durchmesser and B2_abstand but hides B2_schenkellaenge_H,
            // which needs beliebig.
            m_B2_herstellen = true;
            m_B2_typ = BuegelTyp.rechts_links_oben_unten;
            m_B2_durchmesser = m_B1_durchmesser;
            m_B2_abstand = 100;
            m_B2_schenkellaenge_H = new PG_Data.PG_VerAnkLanR_Data(m_B2_durchmesser);


            // With keine_Bewehrung as the default, SetVisibility hides every B3 property except
            // the form, and AktGrafikAktualisieren lists all six B3 ids in sichtbareElemente.
            m_B3_form = EraObereBewForms.keine_Bewehrung;
            m_B3_durchmesser = m_B1_durchmesser;
            m_B3_schenkellaenge_L3 = new PG_Data.PG_VerAnkLanR_Data(m_B3_durchmesser);
            m_B3_schenkellaenge_L4 = new PG_Data.PG_VerAnkLanR_Data(m_B3_durchmesser);
            m_B3_schenkellaenge_H3 = new PG_Data.PG_VerAnkLanR_Data(m_B3_durchmesser);
            m_B3_schenkellaenge_H4 = new PG_Data.PG_VerAnkLanR_Data(m_B3_durchmesser);
            m_B3_anzahl = 1;

            // Sizes of the two cover arrays. The global set and replace methods loop over whatever
            // count BetDeckungen reports, not over these literals.
            m_tb_buegel = new BetondeckungArray(3);
            m_tb_eisen = new BetondeckungArray(5);

            // Order matters here. The commands must exist before SetVisibility indexes them by
            // name, and both visibility and drawing are derived from the field values assigned
            // above.
            AddPropertyCommands();

            SetVisibility();

            AddValidationCommands();

            AktGrafikAktualisieren();
        }

        /// <summary>
        /// Copy constructor. The leg objects are new instances built from orig's legs through the
        /// PG_VerAnkLanR_Data copy constructor, so the copy does not share leg objects with orig;
        /// the cover arrays come from Clone.
        /// </summary>
        public PG_BewRandEinf_Data(PG_BewRandEinf_Data orig)
            : base(orig)
        {
            // Values are read through orig's getters and written straight to fields, so no setter
            // side effects, such as the grade push or a visibility refresh, run while copying.
            m_ConcreteGradeCatAddress = orig.ConcreteGradeCatAddress;
            m_SteelGradeCatAddress = orig.SteelGradeCatAddress;
            m_B1_form = orig.B1_form;
            m_B1_durchmesser = orig.B1_durchmesser;
            m_B1_schenkellaenge_L1 = new PG_Data.PG_VerAnkLanR_Data(orig.B1_schenkellaenge_L1);
            m_B1_schenkellaenge_L2 = new PG_Data.PG_VerAnkLanR_Data(orig.B1_schenkellaenge_L2);
            m_B1_schenkellaenge_H1 = new PG_Data.PG_VerAnkLanR_Data(orig.B1_schenkellaenge_H1);
            m_B1_schenkellaenge_H2 = new PG_Data.PG_VerAnkLanR_Data(orig.B1_schenkellaenge_H2);
            m_B1_anzahl = orig.B1_anzahl;
            m_B2_herstellen = orig.B2_herstellen;
            m_B2_typ = orig.B2_typ;
            m_B2_durchmesser = orig.B2_durchmesser;
            m_B2_abstand = orig.B2_abstand;
            m_B2_schenkellaenge_H = new PG_Data.PG_VerAnkLanR_Data(orig.B2_schenkellaenge_H);
            m_B3_form = orig.B3_form;
            m_B3_durchmesser = orig.B3_durchmesser;
            m_B3_schenkellaenge_L3 = new PG_Data.PG_VerAnkLanR_Data(orig.B3_schenkellaenge_L3);
            m_B3_schenkellaenge_L4 = new PG_Data.PG_VerAnkLanR_Data(orig.B3_schenkellaenge_L4);
            m_B3_schenkellaenge_H3 = new PG_Data.PG_VerAnkLanR_Data(orig.B3_schenkellaenge_H3);
            m_B3_schenkellaenge_H4 = new PG_Data.PG_VerAnkLanR_Data(orig.B3_schenkellaenge_H4);
            m_B3_anzahl = orig.B3_anzahl;
            m_tb_buegel = orig.tb_buegel.Clone();
            m_tb_eisen = orig.tb_eisen.Clone();


            // Runs the same four steps as the default constructor, so the copy's grid visibility
            // and drawing follow its copied forms and stirrup settings.
            AddPropertyCommands();

            SetVisibility();

            AddValidationCommands();

            AktGrafikAktualisieren();
        }

        #endregion Constructor
        #region Operations

        /// <summary>
        /// Returns an empty string instead of the type name that object.ToString would give.
        /// </summary>
        public override string ToString()
        {
            return "";
        }

        /// <summary>
        /// Sorts SVG ids, the SvgId values of the properties, into two lists from the current forms
        /// and stirrup settings and passes both lists to InitEvent_GO_Selected. The list named
        /// sichtbareElemente receives exactly the ids whose grid properties SetVisibility hides,
        /// and unsichtbareElemente receives those it shows, so the two methods must be changed
        /// together. The ids d_B1 and Anz_B1 go into neither list.
        /// </summary>
        public void AktGrafikAktualisieren()
        {
            ArrayList unsichtbareElemente = new ArrayList();
            ArrayList sichtbareElemente = new ArrayList();

            switch (m_B1_form)
            {
                // For example, with Übliche_Bew, H1 and H2 go into sichtbareElemente while the
                // grid hides those two hook lengths, and L1 and L2 go into unsichtbareElemente
                // while the grid shows them.
                case EraUntereBewForms.Übliche_Bew:// Übliche_Bew =0,
                    sichtbareElemente.Add("H1");
                    sichtbareElemente.Add("H2");
                    unsichtbareElemente.Add("L1");
                    unsichtbareElemente.Add("L2");
                    break;
                case EraUntereBewForms.Ohne_Haken_links:// Ohne_Haken_links =1,
                    sichtbareElemente.Add("L1");
                    sichtbareElemente.Add("H1");
                    sichtbareElemente.Add("H2");
                    unsichtbareElemente.Add("L2");
                    break;
                case EraUntereBewForms.Zur_Aufnahme_von_Biegung_und_Querkraft:// Zur_Aufnahme_von_Biegung_und_Querkraft =2,
                case EraUntereBewForms.mit_ohne_Unterkante_gerade:// mit_ohne_Unterkante_gerade =3,
                    sichtbareElemente.Add("L1");
                    sichtbareElemente.Add("H2");
                    unsichtbareElemente.Add("H1");
                    unsichtbareElemente.Add("L2");
                    break;
                case EraUntereBewForms.mit_erhöhtem_Gebrauchslastniveau:// mit_erhöhtem_Gebrauchslastniveau =4,
                    sichtbareElemente.Add("H1");
                    sichtbareElemente.Add("L2");
                    unsichtbareElemente.Add("L1");
                    unsichtbareElemente.Add("H2");
                    break;
                case EraUntereBewForms.Ohne_Haken_links_mit_erhöhtem_Gebrauchslastniveau:// ohne_Haken_links_mit_erhöhtem_Gebrauchslastniveau =5,
                    sichtbareElemente.Add("L1");
                    sichtbareElemente.Add("H1");
                    sichtbareElemente.Add("L2");
                    unsichtbareElemente.Add("H2");
                    break;
                case EraUntereBewForms.für_höhere_Sicherheit_gg_Durchlochung:// für_höhere_Sicherheit_gg_Durchlochung =6,
                case EraUntereBewForms.Zur_Aufnahme_von_Biegung_und_Querkraft2:// Zur_Aufnahme_von_Biegung_und_Querkraft2 =7,
                case EraUntereBewForms.mit_ohne_Unterkante_gerade_2:// mit_ohne_Unterkante_gerade_2 =8,
                    sichtbareElemente.Add("L1");
                    sichtbareElemente.Add("L2");
                    unsichtbareElemente.Add("H1");
                    unsichtbareElemente.Add("H2");
                    break;
            }

            // With stirrups on, the diameter and spacing ids are listed as unsichtbar. B2_H joins
            // them only for beliebig, the same case in which SetVisibility_Schenkellange_H shows
            // the leg length.
            if (m_B2_herstellen)
            {
                unsichtbareElemente.Add("d_B2");
                unsichtbareElemente.Add("Abs_B2");
                if (m_B2_typ.Equals(BuegelTyp.beliebig))
                {
                    unsichtbareElemente.Add("B2_H");
                }
                else
                    sichtbareElemente.Add("B2_H");

            }
            else
            {
                // With stirrups off, all three stirrup ids move to sichtbareElemente, matching the
                // grid hiding all three stirrup properties.
                sichtbareElemente.Add("d_B2");
                sichtbareElemente.Add("Abs_B2");
                sichtbareElemente.Add("B2_H");
            }


            // An upper form value outside these four cases adds no B3 id to either list.
            switch (m_B3_form)
            {
                case EraObereBewForms.Übliche_Bew:// Übliche_Bew =0,
                    sichtbareElemente.Add("H3");
                    sichtbareElemente.Add("H4");
                    unsichtbareElemente.Add("L3");
                    unsichtbareElemente.Add("L4");
                    unsichtbareElemente.Add("d_B3");
                    unsichtbareElemente.Add("Anz_B3");
                    break;
                case EraObereBewForms.Ohne_Haken_links:// Ohne_Haken_links =1,
                    sichtbareElemente.Add("H3");
                    sichtbareElemente.Add("H4");
                    sichtbareElemente.Add("L3");
                    sichtbareElemente.Add("L4");
                    unsichtbareElemente.Add("d_B3");
                    unsichtbareElemente.Add("Anz_B3");
                    break;
                case EraObereBewForms.Zur_Aufnahme_von_Biegung_und_Querkraft:// Zur_Aufnahme_von_Biegung_und_Querkraft =2,
                    sichtbareElemente.Add("L3");
                    sichtbareElemente.Add("L4");
                    unsichtbareElemente.Add("H3");
                    unsichtbareElemente.Add("H4");
                    unsichtbareElemente.Add("d_B3");
                    unsichtbareElemente.Add("Anz_B3");
                    break;
                case EraObereBewForms.keine_Bewehrung:// keine_Bewehrung =3
                    sichtbareElemente.Add("d_B3");
                    sichtbareElemente.Add("Anz_B3");
                    sichtbareElemente.Add("L3");
                    sichtbareElemente.Add("L4");
                    sichtbareElemente.Add("H3");
                    sichtbareElemente.Add("H4");
                    break;
            }

            // Each list is sent only if it has entries. The last argument of the first call is
            // true only when no second call will follow. For the defaults both lists are filled,
            // so the unsichtbar call passes false there and the sichtbar call passes true.
            if (unsichtbareElemente.Count > 0)
            {
                this.InitEvent_GO_Selected(unsichtbareElemente, (int)Buehnenelemente_oB.neutral, false, String.Empty, sichtbareElemente.Count > 0 ? false : true);
            }

            if (sichtbareElemente.Count > 0)
                this.InitEvent_GO_Selected(sichtbareElemente, (int)Buehnenelemente_oB.neutral, true, String.Empty, true);
        }

        /// <summary>
        /// Registers one command per grid property, 21 in all, keyed by the exact property name.
        /// SetVisibility and SetVisibility_Schenkellange_H look them up by these strings, so
        /// renaming a property means changing its string here too.
        /// </summary>
        void AddPropertyCommands()
        {
            PropertyCommands.Add(new PropertyCommand("B1_form", true, false));
            PropertyCommands.Add(new PropertyCommand("B1_durchmesser", true, false));
            PropertyCommands.Add(new PropertyCommand("B1_schenkellaenge_L1", true, false));
            PropertyCommands.Add(new PropertyCommand("B1_schenkellaenge_L2", true, false));
            PropertyCommands.Add(new PropertyCommand("B1_schenkellaenge_H1", true, false));
            PropertyCommands.Add(new PropertyCommand("B1_schenkellaenge_H2", true, false));
            PropertyCommands.Add(new PropertyCommand("B1_anzahl", true, false));

            PropertyCommands.Add(new PropertyCommand("B2_herstellen", true, false));
            PropertyCommands.Add(new PropertyCommand("B2_typ", true, false));
            PropertyCommands.Add(new PropertyCommand("B2_durchmesser", true, false));
            PropertyCommands.Add(new PropertyCommand("B2_abstand", true, false));
            PropertyCommands.Add(new PropertyCommand("B2_schenkellaenge_H", true, false));

            PropertyCommands.Add(new PropertyCommand("B3_form", true, false));
            PropertyCommands.Add(new PropertyCommand("B3_durchmesser", true, false));
            PropertyCommands.Add(new PropertyCommand("B3_schenkellaenge_L3", true, false));
            PropertyCommands.Add(new PropertyCommand("B3_schenkellaenge_L4", true, false));
            PropertyCommands.Add(new PropertyCommand("B3_schenkellaenge_H3", true, false));
            PropertyCommands.Add(new PropertyCommand("B3_schenkellaenge_H4", true, false));
            PropertyCommands.Add(new PropertyCommand("B3_anzahl", true, false));

            PropertyCommands.Add(new PropertyCommand("tb_buegel", true, false));
            PropertyCommands.Add(new PropertyCommand("tb_eisen", true, false));
        }

        /// <summary>
        /// Sets Visible on every registered command from m_B1_form, m_B2_herstellen, m_B2_typ and
        /// m_B3_form. The B1 form, diameter and count, the stirrup switch, the B3 form and both
        /// cover arrays are visible in every state; the rest depends on the switches below.
        /// </summary>
        void SetVisibility()
        {
            PropertyCommands["B1_form"].Visible = true;
            PropertyCommands["B1_durchmesser"].Visible = true;
            PropertyCommands["B1_anzahl"].Visible = true;
            // Every case sets all four B1 legs. For example, Ohne_Haken_links hides L1, H1 and H2
            // and leaves only L2 editable.
            switch (m_B1_form)
            {
                case EraUntereBewForms.Übliche_Bew:// Übliche_Bew =0,
                    PropertyCommands["B1_schenkellaenge_H1"].Visible = false;
                    PropertyCommands["B1_schenkellaenge_H2"].Visible = false;
                    PropertyCommands["B1_schenkellaenge_L1"].Visible = true;
                    PropertyCommands["B1_schenkellaenge_L2"].Visible = true;
                    break;
                case EraUntereBewForms.Ohne_Haken_links:// Ohne_Haken_links =1,
                    PropertyCommands["B1_schenkellaenge_L1"].Visible = false;
                    PropertyCommands["B1_schenkellaenge_H1"].Visible = false;
                    PropertyCommands["B1_schenkellaenge_H2"].Visible = false;
                    PropertyCommands["B1_schenkellaenge_L2"].Visible = true;
                    break;
                case EraUntereBewForms.Zur_Aufnahme_von_Biegung_und_Querkraft:// Zur_Aufnahme_von_Biegung_und_Querkraft =2,
                case EraUntereBewForms.mit_ohne_Unterkante_gerade:// mit_ohne_Unterkante_gerade =3,
                    PropertyCommands["B1_schenkellaenge_L1"].Visible = false;
                    PropertyCommands["B1_schenkellaenge_H2"].Visible = false;
                    PropertyCommands["B1_schenkellaenge_H1"].Visible = true;
                    PropertyCommands["B1_schenkellaenge_L2"].Visible = true;
                    break;
                case EraUntereBewForms.mit_erhöhtem_Gebrauchslastniveau:// mit_erhöhtem_Gebrauchslastniveau =4,
                    PropertyCommands["B1_schenkellaenge_H1"].Visible = false;
                    PropertyCommands["B1_schenkellaenge_L2"].Visible = false;
                    PropertyCommands["B1_schenkellaenge_L1"].Visible = true;
                    PropertyCommands["B1_schenkellaenge_H2"].Visible = true;
                    break;
                case EraUntereBewForms.Ohne_Haken_links_mit_erhöhtem_Gebrauchslastniveau:// ohne_Haken_links_mit_erhöhtem_Gebrauchslastniveau =5,
                    PropertyCommands["B1_schenkellaenge_L1"].Visible = false;
                    PropertyCommands["B1_schenkellaenge_L2"].Visible = false;
                    PropertyCommands["B1_schenkellaenge_H1"].Visible = false;
                    PropertyCommands["B1_schenkellaenge_H2"].Visible = true;
                    break;
                case EraUntereBewForms.für_höhere_Sicherheit_gg_Durchlochung:// für_höhere_Sicherheit_gg_Durchlochung =6,
                case EraUntereBewForms.Zur_Aufnahme_von_Biegung_und_Querkraft2:// Zur_Aufnahme_von_Biegung_und_Querkraft2 =7,
                case EraUntereBewForms.mit_ohne_Unterkante_gerade_2:// mit_ohne_Unterkante_gerade_2 =8,
                    PropertyCommands["B1_schenkellaenge_L1"].Visible = false;
                    PropertyCommands["B1_schenkellaenge_L2"].Visible = false;
                    PropertyCommands["B1_schenkellaenge_H1"].Visible = true;
                    PropertyCommands["B1_schenkellaenge_H2"].Visible = true;
                    break;
            }

            PropertyCommands["B2_herstellen"].Visible = true;
            // B2_typ, B2_durchmesser and B2_abstand follow the switch directly. The leg length
            // also depends on the type, so it goes through SetVisibility_Schenkellange_H.
            PropertyCommands["B2_typ"].Visible = m_B2_herstellen;
            SetVisibility_Schenkellange_H();
            PropertyCommands["B2_durchmesser"].Visible = m_B2_herstellen;
            PropertyCommands["B2_abstand"].Visible = m_B2_herstellen;

            PropertyCommands["B3_form"].Visible = true;
            // Ohne_Haken_links hides all four B3 legs but keeps the diameter and count visible,
            // while keine_Bewehrung hides the diameter and count as well.
            switch (m_B3_form)
            {
                case EraObereBewForms.Übliche_Bew:// Übliche_Bew =0,
                    PropertyCommands["B3_schenkellaenge_H3"].Visible = false;
                    PropertyCommands["B3_schenkellaenge_H4"].Visible = false;
                    PropertyCommands["B3_durchmesser"].Visible = true;
                    PropertyCommands["B3_anzahl"].Visible = true;
                    PropertyCommands["B3_schenkellaenge_L3"].Visible = true;
                    PropertyCommands["B3_schenkellaenge_L4"].Visible = true;
                    break;
                case EraObereBewForms.Ohne_Haken_links:// Ohne_Haken_links =1,
                    PropertyCommands["B3_schenkellaenge_L3"].Visible = false;
                    PropertyCommands["B3_schenkellaenge_L4"].Visible = false;
                    PropertyCommands["B3_schenkellaenge_H3"].Visible = false;
                    PropertyCommands["B3_schenkellaenge_H4"].Visible = false;
                    PropertyCommands["B3_durchmesser"].Visible = true;
                    PropertyCommands["B3_anzahl"].Visible = true;
                    break;
                case EraObereBewForms.Zur_Aufnahme_von_Biegung_und_Querkraft:// Zur_Aufnahme_von_Biegung_und_Querkraft =2,
                    PropertyCommands["B3_schenkellaenge_L3"].Visible = false;
                    PropertyCommands["B3_schenkellaenge_L4"].Visible = false;
                    PropertyCommands["B3_durchmesser"].Visible = true;
                    PropertyCommands["B3_anzahl"].Visible = true;
                    PropertyCommands["B3_schenkellaenge_H3"].Visible = true;
                    PropertyCommands["B3_schenkellaenge_H4"].Visible = true;
                    break;
                case EraObereBewForms.keine_Bewehrung:// keine_Bewehrung =3
                    PropertyCommands["B3_durchmesser"].Visible = false;
                    PropertyCommands["B3_anzahl"].Visible = false;
                    PropertyCommands["B3_schenkellaenge_L3"].Visible = false;
                    PropertyCommands["B3_schenkellaenge_L4"].Visible = false;
                    PropertyCommands["B3_schenkellaenge_H3"].Visible = false;
                    PropertyCommands["B3_schenkellaenge_H4"].Visible = false;
                    break;
            }

            PropertyCommands["tb_buegel"].Visible = true;

            PropertyCommands["tb_eisen"].Visible = true;
        }

        /// <summary>
        /// Shows the stirrup leg length only when both conditions hold. For example, beliebig with
        /// stirrups off stays hidden, and rechts_links_oben_unten with stirrups on also stays
        /// hidden.
        /// </summary>
        void SetVisibility_Schenkellange_H()
        {
            if (m_B2_typ.Equals(BuegelTyp.beliebig) &&
                m_B2_herstellen)
                PropertyCommands["B2_schenkellaenge_H"].Visible = true;
            else
                PropertyCommands["B2_schenkellaenge_H"].Visible = false;
        }

        /// <summary>
        /// Adds ranges from 0 to 100000 for the leg lengths, both bar counts and the stirrup
        /// spacing. Diameters, forms, the stirrup switch and the cover arrays get no range command
        /// here.
        /// </summary>
        void AddValidationCommands()
        {
            // Validierungscommands hinzufuegen
            PropertyValidationCommands.Add(new PropertyValidationCommand("B1_schenkellaenge_L1", 0, 100000));
            PropertyValidationCommands.Add(new PropertyValidationCommand("B1_schenkellaenge_L2", 0, 100000));
            PropertyValidationCommands.Add(new PropertyValidationCommand("B1_schenkellaenge_H1", 0, 100000));
            PropertyValidationCommands.Add(new PropertyValidationCommand("B1_schenkellaenge_H2", 0, 100000));
            PropertyValidationCommands.Add(new PropertyValidationCommand("B1_anzahl", 0, 100000));

            PropertyValidationCommands.Add(new PropertyValidationCommand("B2_abstand", 0, 100000));
            PropertyValidationCommands.Add(new PropertyValidationCommand("B2_schenkellaenge_H", 0, 100000));

            PropertyValidationCommands.Add(new PropertyValidationCommand("B3_schenkellaenge_L3", 0, 100000));
            PropertyValidationCommands.Add(new PropertyValidationCommand("B3_schenkellaenge_L4", 0, 100000));
            PropertyValidationCommands.Add(new PropertyValidationCommand("B3_schenkellaenge_H3", 0, 100000));
            PropertyValidationCommands.Add(new PropertyValidationCommand("B3_schenkellaenge_H4", 0, 100000));
            PropertyValidationCommands.Add(new PropertyValidationCommand("B3_anzahl", 0, 100000));
        }

        // Setzen
        public override void SetDataByGlobalData(PG_GlobalSetzen_Data data)
        {
            // Each block applies only if the matching property of data is not read-only. Diameters
            // go through their setters, so with m_bUpdate true each group's leg objects also
            // receive the new diameter.
            if (!data.PropertyCommands["Durchmesser"].ReadOnly)
            {
                B1_durchmesser = data.Durchmesser;
                B2_durchmesser = data.Durchmesser;
                B3_durchmesser = data.Durchmesser;
            }
            // B2 has no bar count, so only the B1 and B3 counts take the global value.
            if (!data.PropertyCommands["Eisenanzahl"].ReadOnly)
            {
                B1_anzahl = data.Eisenanzahl;
                B3_anzahl = data.Eisenanzahl;
            }
            // Lengths are written straight into lb_value of all nine leg objects, hidden ones
            // included, without any visibility or drawing refresh.
            if (!data.PropertyCommands["Schenkellange"].ReadOnly)
            {
                B1_schenkellaenge_L1.lb_value = data.Schenkellange;
                B1_schenkellaenge_L2.lb_value = data.Schenkellange;
                B1_schenkellaenge_H1.lb_value = data.Schenkellange;
                B1_schenkellaenge_H2.lb_value = data.Schenkellange;

                B3_schenkellaenge_L3.lb_value = data.Schenkellange;
                B3_schenkellaenge_L4.lb_value = data.Schenkellange;
                B3_schenkellaenge_H3.lb_value = data.Schenkellange;
                B3_schenkellaenge_H4.lb_value = data.Schenkellange;
                B2_schenkellaenge_H.lb_value = data.Schenkellange;
            }

            // Every entry of both cover arrays gets the same value; for example, a Betondeckung of
            // 30 makes all stirrup covers and all bar covers 30.
            if (!data.PropertyCommands["Betondeckung"].ReadOnly)
            {
                for (int i = 0; i < m_tb_buegel.BetDeckungen.Count; i++)
                {
                    m_tb_buegel.BetDeckungen[i] = data.Betondeckung;
                }
                for (int i = 0; i < m_tb_eisen.BetDeckungen.Count; i++)
                {
                    m_tb_eisen.BetDeckungen[i] = data.Betondeckung;
                }
            }
        }

        // Ersetzen
        public override void ReplaceDataByGlobalData(PG_GlobalErsetzen_Data data)
        {
            // A value is replaced only where it equals the old value from data, checked field by
            // field. For example, with B1 at 16, B2 at 10, B3 at 16, DurchmesserAlt 16 and
            // DurchmesserNeu 20, B1 and B3 become 20 and B2 stays 10.
            if (!data.PropertyCommands["DurchmesserAlt"].ReadOnly)
            {
                // Double.Equals compares exactly, so a diameter that differs only in a late
                // decimal is not replaced. Replacements go through the setters, which pass the new
                // diameter on to the leg objects.
                double dz_B1_durchmesser = B1_durchmesser;
                if (dz_B1_durchmesser.Equals(data.DurchmesserAlt))
                    B1_durchmesser = data.DurchmesserNeu;
                double dz_B2_durchmesser = B2_durchmesser;
                if (dz_B2_durchmesser.Equals(data.DurchmesserAlt))
                    B2_durchmesser = data.DurchmesserNeu;
                double dz_B3_durchmesser = B3_durchmesser;
                if (dz_B3_durchmesser.Equals(data.DurchmesserAlt))
                    B3_durchmesser = data.DurchmesserNeu;
            }

            if (!data.PropertyCommands["EisenanzahlAlt"].ReadOnly)
            {
                // Counts are compared as uint, and only B1 and B3 are checked because the stirrup
                // group has no count.
                uint dz_B1_anzahl = B1_anzahl;
                if (dz_B1_anzahl.Equals(data.EisenanzahlAlt))
                    B1_anzahl = data.EisenanzahlNeu;
                uint dz_B3_anzahl = B3_anzahl;
                if (dz_B3_anzahl.Equals(data.EisenanzahlAlt))
                    B3_anzahl = data.EisenanzahlNeu;

            }

            // Each of the nine leg lengths is compared and replaced on its own. B2's leg is
            // compared directly without a local copy, which gives the same result.
            if (!data.PropertyCommands["SchenkellangeAlt"].ReadOnly)
            {
                double dz_B1_schenkellaenge_L1 = B1_schenkellaenge_L1.lb_value;
                if (dz_B1_schenkellaenge_L1.Equals(data.SchenkellangeAlt))
                    B1_schenkellaenge_L1.lb_value = data.SchenkellangeNeu;
                double dz_B1_schenkellaenge_L2 = B1_schenkellaenge_L2.lb_value;
                if (dz_B1_schenkellaenge_L2.Equals(data.SchenkellangeAlt))
                    B1_schenkellaenge_L2.lb_value = data.SchenkellangeNeu;
                double dz_B1_schenkellaenge_H1 = B1_schenkellaenge_H1.lb_value;
                if (dz_B1_schenkellaenge_H1.Equals(data.SchenkellangeAlt))
                    B1_schenkellaenge_H1.lb_value = data.SchenkellangeNeu;
                double dz_B1_schenkellaenge_H2 = B1_schenkellaenge_H2.lb_value;
                if (dz_B1_schenkellaenge_H2.Equals(data.SchenkellangeAlt))
                    B1_schenkellaenge_H2.lb_value = data.SchenkellangeNeu;

                double dz_B3_schenkellaenge_L3 = B3_schenkellaenge_L3.lb_value;
                if (dz_B3_schenkellaenge_L3.Equals(data.SchenkellangeAlt))
                    B3_schenkellaenge_L3.lb_value = data.SchenkellangeNeu;
                double dz_B3_schenkellaenge_L4 = B3_schenkellaenge_L4.lb_value;
                if (dz_B3_schenkellaenge_L4.Equals(data.SchenkellangeAlt))
                    B3_schenkellaenge_L4.lb_value = data.SchenkellangeNeu;
                double dz_B3_schenkellaenge_H3 = B3_schenkellaenge_H3.lb_value;
                if (dz_B3_schenkellaenge_H3.Equals(data.SchenkellangeAlt))
                    B3_schenkellaenge_H3.lb_value = data.SchenkellangeNeu;
                double dz_B3_schenkellaenge_H4 = B3_schenkellaenge_H4.lb_value;
                if (dz_B3_schenkellaenge_H4.Equals(data.SchenkellangeAlt))
                    B3_schenkellaenge_H4.lb_value = data.SchenkellangeNeu;

                if (B2_schenkellaenge_H.lb_value.Equals(data.SchenkellangeAlt))
                    B2_schenkellaenge_H.lb_value = data.SchenkellangeNeu;
            }

            // Each entry is compared as an object, so the stored entry's own Equals decides a
            // match. Matching entries are overwritten in place, and the others are left unchanged.
            if (!data.PropertyCommands["BetondeckungAlt"].ReadOnly)
            {
                for (int i = 0; i < m_tb_buegel.BetDeckungen.Count; i++)
                {
                    object betDeck = m_tb_buegel.BetDeckungen[i];
                    if (betDeck.Equals(data.BetondeckungAlt))
                        m_tb_buegel.BetDeckungen[i] = data.BetondeckungNeu;
                }
                for (int i = 0; i < m_tb_eisen.BetDeckungen.Count; i++)
                {
                    object betDeck = m_tb_eisen.BetDeckungen[i];
                    if (betDeck.Equals(data.BetondeckungAlt))
                        m_tb_eisen.BetDeckungen[i] = data.BetondeckungNeu;
                }
            }
        }
        #endregion Operations

    }

    #endregion Property-Grid

}
