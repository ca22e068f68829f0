/*
 * Keeps the editable values of one linear bar placement for a property grid and holds bar count,
 * spacing, both edge distances, total length and area per metre consistent with each other. Most
 * setters store their value and then call VerlegungWerteAktualisieren. That method rederives the
 * dependent values or restores the last accepted snapshot, and raises the grid refresh event. The
 * setter then raises UpdateBarsLinearPlacement_DlgData for the host. Recalculation and host
 * notification stay off until SetIsInitialisiert(true). The placement type field decides which
 * rows SetVisibility shows and which formulas apply, and BuegelDurchm subscribers supply the bar
 * diameter whenever InitBewehrungsGrad runs.
 */
namespace Dormebex.QualeTraDlg.RVerlegung_Modif
{
    using Dormebex.Delegates;
    using Dormebex.Interfaces;
    using Dormebex.DordaVik.PG_Data;
    using Dormebex.SyvoLix.Converters;
    using Dormebex.SyvoLix.PG_Data;
    using Dormebex.PropertyGrid.Attribut;
    using Dormebex.PropertyGrid.Commands;
    using Dormebex.PropertyGrid.Descriptor;
    using Dormebex.TypeConverters;
    using Dormebex.SyvoLix.Editors;
    using Dormebex.UITypeEditors;
    using System;
    using System.ComponentModel;
    using System.Drawing.Design;
    using System.Reflection;
    using System.Runtime.CompilerServices;
    using System.Threading;

    /// <summary>
    /// Property-grid data object whose display texts, categories and combo items come from the
    /// string table named in the attribute. The constructor loads that table from this assembly,
    /// and every mode comparison in the class is made against texts read from it, not against fixed
    /// keys.
    /// </summary>
    [GlobalizedType(BaseName="NP_RVerlegung_StringTable")]
    public class RVerlModif_General : PG_BaseClass
    {
        /// <summary>
        /// Raised only by AktualisierenObjekteInDormerio, with this object as sender and
        /// EventArgs.Empty.
        /// </summary>
        private UpdateBarsLinearPlacement_DlgData_Delegate UpdateBarsLinearPlacement_DlgDataEvent;
        /// <summary>
        /// Raised only by AktualisierenInputNextPlacementInDormerio, which NextPlacementTyp's
        /// setter calls.
        /// </summary>
        private UpdateInputNextLinearPlacement_DlgData_Delegate UpdateInputNextLinearPlacement_DlgDataEvent;
        /// <summary>
        /// The handler receives m_dStabDurchm by ref and may overwrite it. InitBewehrungsGrad
        /// invokes it before every area calculation, and case 3 of VerlegungWerteAktualisieren
        /// reads the diameter without invoking it, so there the last value a handler wrote is used.
        /// </summary>
        private BuegelDurchmesserDelegate BuegelDurchmEvent;
        /// <summary>
        /// Backing list for the overridden OnPropertyGridViewRefresh event; PGViewRefresh,
        /// InitPlacementLength and VerlegungWerteAktualisieren each raise it after a null check.
        /// </summary>
        private OnPropertyGridViewRefreshDelegate PGrefreshEvent;
        /// <summary>
        /// Bar diameter used in pi*d*d/4 for one bar's area. It starts at 12 and changes only when
        /// a BuegelDurchm handler writes to it.
        /// </summary>
        private double m_dStabDurchm;
        /// <summary>
        /// Total length: the bars' span plus both edge distances. InitPlacementLength sets it from
        /// outside, and InitBewehrungsGrad rederives it as spacing*(count-1)+start+end, so those
        /// values must stay in agreement.
        /// </summary>
        private double m_dGesamtLaenge;
        /// <summary>
        /// Total bar area: count*Lage*Schnittig*pi*d*d/4 from InitBewehrungsGrad, or As times
        /// length in case 3 of VerlegungWerteAktualisieren.
        /// </summary>
        private double m_dGesamtBewFlaeche;
        /// <summary>
        /// Gate for all recalculation and host notification; false until SetIsInitialisiert(true).
        /// Before that, setters only store their value.
        /// </summary>
        private bool m_bIsInitialisiert;
        /// <summary>
        /// True only while the switch in VerlegungWerteAktualisieren runs;
        /// AktualisierenObjekteInDormerio stays silent while it is set.
        /// </summary>
        private bool m_bIsAktualisiert;
        /// <summary>
        /// Placement number from SetPlacementNumber. A value above zero lets SetVisibility's
        /// default branch show NextPlacementTyp.
        /// </summary>
        private int m_nVerlegungsNr;
        /// <summary>
        /// Public and written from outside. Assigning it triggers nothing, so the row layout only
        /// follows a new type once SetIsInitialisiert, SetPlacementNumber, SetIsModelBewehrenActiv
        /// or a setter that calls SetVisibility runs.
        /// </summary>
        public PG_PlacementDefinitionTyp m_nPlacementTyp;
        private bool m_bIsModelBewehrenActiv;
        /// <summary>
        /// Last accepted values, written by UpdateOldDataValue. VerlegungWerteAktualisieren writes
        /// them back when it rejects an edit, so they always hold the state before the current
        /// edit.
        /// </summary>
        private uint m_nOld_StabAnz;
        private double m_dOld_StabAbstand;
        private double m_dOld_AsAmMeter;
        private double m_nOld_RandAbstAnf;
        private double m_nOld_RandAbstEnde;
        private uint m_nStabAnz;
        private double m_dStabAbstand;
        private int m_nSchnittig;
        private int m_nLage;
        private double m_dAsAmMeter;
        /// <summary>
        /// Holds the localized display text of the chosen edge-distance mode, not the combo key.
        /// Text comparisons against RANDAB_1 to RANDAB_5 decide the behaviour. The initial empty
        /// string matches no mode, so UpdateActualOffsetToEdge then leaves both distances as they
        /// are.
        /// </summary>
        private string m_sRandAbstTyp;
        private double m_nRandAbstAnf;
        private double m_nRandAbstEnde;
        private int m_nVerlegeTyp;
        private double m_dAbstand_dx;
        private double m_dAbstand_dy;
        private int m_nPositionNr;
        /// <summary>
        /// Holds the localized text of the chosen mode (LAGE_1 to LAGE_3). For FREI and AUTOCREATE
        /// types, SetVisibility overwrites it with a fixed mode.
        /// </summary>
        private string m_sVerlegeLage;
        /// <summary>
        /// True shows the one shared cover value BetonDeckungAlle; false shows the separate start
        /// and end values instead.
        /// </summary>
        private bool m_dBetDeckungActive;
        private double m_dBetDeckungAlle;
        private double m_dBetDeckungAnfang;
        private double m_dBetDeckungEnde;
        private double m_dBetDeckungVerlegung;
        private double m_dVerlegeWinkel;
        private bool m_bNextPlacementTyp;
        private RefPoint_Data m_nTransportPunktLage;
        private bool m_bTranspPunktFix;

        /// <summary>
        /// Subscribing and unsubscribing swap the delegate with Interlocked.CompareExchange and
        /// retry until no other thread has replaced the field between the read and the swap. The
        /// Synchronized attribute also locks this instance for the whole accessor.
        /// </summary>
        public event UpdateBarsLinearPlacement_DlgData_Delegate UpdateBarsLinearPlacement_DlgData
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                UpdateBarsLinearPlacement_DlgData_Delegate delegate2;
                UpdateBarsLinearPlacement_DlgData_Delegate updateBarsLinearPlacement_DlgDataEvent = this.UpdateBarsLinearPlacement_DlgDataEvent;
                do
                {
                    delegate2 = updateBarsLinearPlacement_DlgDataEvent;
                    UpdateBarsLinearPlacement_DlgData_Delegate delegate3 = (UpdateBarsLinearPlacement_DlgData_Delegate) Delegate.Combine(delegate2, value);
                    // CompareExchange returns the value it found. If that is not delegate2,
                    // another change landed first, and the loop combines again with the newer
                    // list.
                    updateBarsLinearPlacement_DlgDataEvent = Interlocked.CompareExchange<UpdateBarsLinearPlacement_DlgData_Delegate>(ref this.UpdateBarsLinearPlacement_DlgDataEvent, delegate3, delegate2);
                }
                while (updateBarsLinearPlacement_DlgDataEvent != delegate2);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                UpdateBarsLinearPlacement_DlgData_Delegate delegate2;
                UpdateBarsLinearPlacement_DlgData_Delegate updateBarsLinearPlacement_DlgDataEvent = this.UpdateBarsLinearPlacement_DlgDataEvent;
                do
                {
                    delegate2 = updateBarsLinearPlacement_DlgDataEvent;
                    UpdateBarsLinearPlacement_DlgData_Delegate delegate3 = (UpdateBarsLinearPlacement_DlgData_Delegate) Delegate.Remove(delegate2, value);
                    updateBarsLinearPlacement_DlgDataEvent = Interlocked.CompareExchange<UpdateBarsLinearPlacement_DlgData_Delegate>(ref this.UpdateBarsLinearPlacement_DlgDataEvent, delegate3, delegate2);
                }
                while (updateBarsLinearPlacement_DlgDataEvent != delegate2);
            }
        }

        /// <summary>
        /// Uses the same compare-and-swap loop as UpdateBarsLinearPlacement_DlgData, on its own
        /// field.
        /// </summary>
        public event UpdateInputNextLinearPlacement_DlgData_Delegate UpdateInputNextLinearPlacement_DlgData
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                UpdateInputNextLinearPlacement_DlgData_Delegate delegate2;
                UpdateInputNextLinearPlacement_DlgData_Delegate updateInputNextLinearPlacement_DlgDataEvent = this.UpdateInputNextLinearPlacement_DlgDataEvent;
                do
                {
                    delegate2 = updateInputNextLinearPlacement_DlgDataEvent;
                    UpdateInputNextLinearPlacement_DlgData_Delegate delegate3 = (UpdateInputNextLinearPlacement_DlgData_Delegate) Delegate.Combine(delegate2, value);
                    updateInputNextLinearPlacement_DlgDataEvent = Interlocked.CompareExchange<UpdateInputNextLinearPlacement_DlgData_Delegate>(ref this.UpdateInputNextLinearPlacement_DlgDataEvent, delegate3, delegate2);
                }
                while (updateInputNextLinearPlacement_DlgDataEvent != delegate2);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                UpdateInputNextLinearPlacement_DlgData_Delegate delegate2;
                UpdateInputNextLinearPlacement_DlgData_Delegate updateInputNextLinearPlacement_DlgDataEvent = this.UpdateInputNextLinearPlacement_DlgDataEvent;
                do
                {
                    delegate2 = updateInputNextLinearPlacement_DlgDataEvent;
                    UpdateInputNextLinearPlacement_DlgData_Delegate delegate3 = (UpdateInputNextLinearPlacement_DlgData_Delegate) Delegate.Remove(delegate2, value);
                    updateInputNextLinearPlacement_DlgDataEvent = Interlocked.CompareExchange<UpdateInputNextLinearPlacement_DlgData_Delegate>(ref this.UpdateInputNextLinearPlacement_DlgDataEvent, delegate3, delegate2);
                }
                while (updateInputNextLinearPlacement_DlgDataEvent != delegate2);
            }
        }

        /// <summary>
        /// Uses the same compare-and-swap loop, on BuegelDurchmEvent; subscribers supply the bar
        /// diameter by ref.
        /// </summary>
        public event BuegelDurchmesserDelegate BuegelDurchm
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                BuegelDurchmesserDelegate delegate2;
                BuegelDurchmesserDelegate buegelDurchmEvent = this.BuegelDurchmEvent;
                do
                {
                    delegate2 = buegelDurchmEvent;
                    BuegelDurchmesserDelegate delegate3 = (BuegelDurchmesserDelegate) Delegate.Combine(delegate2, value);
                    buegelDurchmEvent = Interlocked.CompareExchange<BuegelDurchmesserDelegate>(ref this.BuegelDurchmEvent, delegate3, delegate2);
                }
                while (buegelDurchmEvent != delegate2);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                BuegelDurchmesserDelegate delegate2;
                BuegelDurchmesserDelegate buegelDurchmEvent = this.BuegelDurchmEvent;
                do
                {
                    delegate2 = buegelDurchmEvent;
                    BuegelDurchmesserDelegate delegate3 = (BuegelDurchmesserDelegate) Delegate.Remove(delegate2, value);
                    buegelDurchmEvent = Interlocked.CompareExchange<BuegelDurchmesserDelegate>(ref this.BuegelDurchmEvent, delegate3, delegate2);
                }
                while (buegelDurchmEvent != delegate2);
            }
        }

        /// <summary>
        /// Overrides the base-class event but keeps its subscribers in this class's PGrefreshEvent,
        /// which is the field the refresh calls here raise.
        /// </summary>
        public override event OnPropertyGridViewRefreshDelegate OnPropertyGridViewRefresh
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                OnPropertyGridViewRefreshDelegate delegate2;
                OnPropertyGridViewRefreshDelegate pGrefreshEvent = this.PGrefreshEvent;
                do
                {
                    delegate2 = pGrefreshEvent;
                    OnPropertyGridViewRefreshDelegate delegate3 = (OnPropertyGridViewRefreshDelegate) Delegate.Combine(delegate2, value);
                    pGrefreshEvent = Interlocked.CompareExchange<OnPropertyGridViewRefreshDelegate>(ref this.PGrefreshEvent, delegate3, delegate2);
                }
                while (pGrefreshEvent != delegate2);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                OnPropertyGridViewRefreshDelegate delegate2;
                OnPropertyGridViewRefreshDelegate pGrefreshEvent = this.PGrefreshEvent;
                do
                {
                    delegate2 = pGrefreshEvent;
                    OnPropertyGridViewRefreshDelegate delegate3 = (OnPropertyGridViewRefreshDelegate) Delegate.Remove(delegate2, value);
                    pGrefreshEvent = Interlocked.CompareExchange<OnPropertyGridViewRefreshDelegate>(ref this.PGrefreshEvent, delegate3, delegate2);
                }
                while (pGrefreshEvent != delegate2);
            }
        }

        [TypeConverter(typeof(EisenanzahlConverter)), Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor)), Browsable(true), PropertyDecPlaces(DecimalPlaces=0), PropertyGrResourcesType(GrResourcesType.VERLEGUNGMODI_ANZ_STAB_16), GlobalizedProperty(CategoryId="IDS_VERL_MODI_ANZ_ATTRIBUTE", DisplayNameId="IDS_VERL_MODI_ANZ_STUECK", DescriptionId="IDS_VERL_MODI_ANZ_STUECK_DESC", CategoryOrder=1), PropertySvg(ActiveSvgFile="VERLEGUNG_MODI_GENERAL_1", SvgId="VMG2", SvgEditable=true)]
        public uint StabAnzahl
        {
            get
            {
                return this.m_nStabAnz;
            }
            // The count is stored first, then case 1 checks it and rederives spacing or length,
            // possibly restoring the old count. Only then is the host told, so the host sees the
            // corrected state.
            set
            {
                this.m_nStabAnz = value;
                this.VerlegungWerteAktualisieren(1);
                this.AktualisierenObjekteInDormerio();
            }
        }

        [PropertyDecPlaces(DecimalPlaces=0), Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor)), Browsable(true), PropertyGrResourcesType(GrResourcesType.PALETTE_PG_EISENABSTAND_16), TypeConverter(typeof(EisenabstandConverter)), GlobalizedProperty(CategoryId="IDS_VERL_MODI_ANZ_ATTRIBUTE", DisplayNameId="IDS_VERL_MODI_ANZ_ABSTAND", DescriptionId="IDS_VERL_MODI_ANZ_ABSTAND_DESC", CategoryOrder=1), PropertySvg(SvgId="VMG1", ActiveSvgFile="VERLEGUNG_MODI_GENERAL_1", SvgEditable=true), PropertyTextActive(SvgFileID="VERLEGUNG_MODI_GENERAL_1", ActiveTextID="IDS_VERL_MODI_SVG_GEN1_1"), PropertyOrder(1)]
        public double StabAbstand
        {
            get
            {
                return this.m_dStabAbstand;
            }
            // The spacing is stored, then case 2 derives a new count or length from it, or
            // restores the old spacing if it is below 0.01. The host is notified afterwards.
            set
            {
                this.m_dStabAbstand = value;
                this.VerlegungWerteAktualisieren(2);
                this.AktualisierenObjekteInDormerio();
            }
        }

        [Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor)), TypeConverter(typeof(Int32Converter)), Browsable(true), PropertySvg(ActiveSvgFile="VERLEGUNG_MODI_GENERAL_1"), GlobalizedProperty(CategoryId="IDS_VERL_MODI_FL_ATTRIBUTE", DisplayNameId="IDS_VERL_MODI_FL_SCHNITT", DescriptionId="IDS_VERL_MODI_FL_SCHNITT_DESC", CategoryOrder=2), PropertyOrder(2)]
        public int Schnittig
        {
            get
            {
                return this.m_nSchnittig;
            }
            // The area and As are recomputed immediately, even before initialisation. Case 0 adds
            // only the snapshot and grid refresh, and this setter raises no host notification.
            set
            {
                this.m_nSchnittig = value;
                this.InitBewehrungsGrad();
                this.VerlegungWerteAktualisieren(0);
            }
        }

        [TypeConverter(typeof(Converter_MinMaxInteger)), Browsable(true), PropertyMinMaxInteger(MinIntValueAtt=1, MaxIntValueAtt=20, StepIntValueAtt=1), Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor)), PropertyOrder(3), PropertySvg(SvgId="VMG3", ActiveSvgFile="VERLEGUNG_MODI_GENERAL_1", SvgEditable=true), GlobalizedProperty(CategoryId="IDS_VERL_MODI_FL_ATTRIBUTE", DisplayNameId="IDS_VERL_MODI_FL_LAGE", DescriptionId="IDS_VERL_MODI_FL_LAGE_DESC", CategoryOrder=2)]
        public int Lage
        {
            get
            {
                return this.m_nLage;
            }
            // Same sequence as Schnittig: area first, then the case-0 snapshot and refresh, and no
            // host notification. The attribute's range of 1 to 20 belongs to the grid converter;
            // the setter stores any value.
            set
            {
                this.m_nLage = value;
                this.InitBewehrungsGrad();
                this.VerlegungWerteAktualisieren(0);
            }
        }

        [GlobalizedProperty(CategoryId="IDS_VERL_MODI_FL_ATTRIBUTE", DisplayNameId="IDS_VERL_MODI_FL_BEWGRAD", DescriptionId="IDS_VERL_MODI_FL_BEWGRAD_DESC", CategoryOrder=2), Browsable(true), PropertyDecPlaces(DecimalPlaces=3), PropertySvg(ActiveSvgFile="VERLEGUNG_MODI_GENERAL_1"), TypeConverter(typeof(Converter_As)), PropertyGrResourcesType(GrResourcesType.VERLEGUNGMODI_AS_METER_1), Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor)), PropertyOrder(4)]
        public double AsAmMeter
        {
            get
            {
                return this.m_dAsAmMeter;
            }
            // The As value is stored, then case 3 derives a count or length from it, or restores
            // the snapshot if As is below 1e-6 or there are fewer than two bars.
            set
            {
                this.m_dAsAmMeter = value;
                this.VerlegungWerteAktualisieren(3);
                this.AktualisierenObjekteInDormerio();
            }
        }

        [PropertySvg(ActiveSvgFile="VERLEGUNG_MODI_GENERAL_1"), TypeConverter(typeof(ComboDynamicConverter)), GlobalizedProperty(CategoryId="IDS_VERL_MODI_LAGE_ATTRIBUTE", DisplayNameId="IDS_VERL_MODI_LAGE_SCHNITT", DescriptionId="IDS_VERL_MODI_LAGE_SCHNITT_DESC", CategoryOrder=3), Browsable(true), PropertyOrder(5), Editor(typeof(ComboDynamicEditor), typeof(UITypeEditor)), PropertyGrResourcesType(GrResourcesType.VERLEGUNGMODI_LAGE_RANDABST_ANFANG_16)]
        public string RandAbstTyp
        {
            get
            {
                return this.m_sRandAbstTyp;
            }
            // Case 4 splits the current sum of both distances by the new mode, and SetVisibility
            // runs again because the default and AUTOCREATE branches read this mode.
            set
            {
                this.m_sRandAbstTyp = value;
                this.VerlegungWerteAktualisieren(4);
                this.AktualisierenObjekteInDormerio();
                this.SetVisibility();
            }
        }

        [TypeConverter(typeof(BetondeckungConverter)), Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor)), PropertyDecPlaces(DecimalPlaces=3), Browsable(true), GlobalizedProperty(CategoryId="IDS_VERL_MODI_LAGE_ATTRIBUTE", DisplayNameId="IDS_VERL_MODI_LAGE_RAND_ANF", DescriptionId="IDS_VERL_MODI_LAGE_RAND_ANF_DESC", CategoryOrder=3), PropertyGrResourcesType(GrResourcesType.VERLEGUNGMODI_LAGE_RANDABST_VORNENORMAL_16), PropertyOrder(6), PropertySvg(ActiveSvgFile="VERLEGUNG_MODI_GENERAL_1")]
        public double RandAbstAnfang
        {
            get
            {
                return this.m_nRandAbstAnf;
            }
            // Case 5 validates the new start distance against the length and the mode, then shifts
            // the change into the spacing.
            set
            {
                this.m_nRandAbstAnf = value;
                this.VerlegungWerteAktualisieren(5);
                this.AktualisierenObjekteInDormerio();
            }
        }

        [GlobalizedProperty(CategoryId="IDS_VERL_MODI_LAGE_ATTRIBUTE", DisplayNameId="IDS_VERL_MODI_LAGE_RAND_END", DescriptionId="IDS_VERL_MODI_LAGE_RAND_END_DESC", CategoryOrder=3), Browsable(true), Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor)), TypeConverter(typeof(BetondeckungConverter)), PropertyDecPlaces(DecimalPlaces=3), PropertyGrResourcesType(GrResourcesType.VERLEGUNGMODI_LAGE_RANDABST_VORNENORMAL_16), PropertySvg(ActiveSvgFile="VERLEGUNG_MODI_GENERAL_1"), PropertyOrder(7)]
        public double RandAbstEnde
        {
            get
            {
                return this.m_nRandAbstEnde;
            }
            // Case 6 mirrors case 5 for the end distance.
            set
            {
                this.m_nRandAbstEnde = value;
                this.VerlegungWerteAktualisieren(6);
                this.AktualisierenObjekteInDormerio();
            }
        }

        [TypeConverter(typeof(ComboDynamicConverter)), GlobalizedProperty(CategoryId="IDS_VERL_MODI_LAGE_ATTRIBUTE", DisplayNameId="IDS_VERL_MODI_LAGE_VERLTYP", DescriptionId="IDS_VERL_MODI_LAGE_VERLTYP_DESC", CategoryOrder=3), Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor)), PropertyOrder(8), Browsable(true), PropertySvg(ActiveSvgFile="VERLEGUNG_MODI_GENERAL_1")]
        public int VerlegeTyp
        {
            get
            {
                return this.m_nVerlegeTyp;
            }
            // This setter only notifies the host and plays no part in any recalculation here. The
            // same holds for Abstand_dx, Abstand_dy, the four cover values, VerlegeWinkel and both
            // transport-point properties.
            set
            {
                this.m_nVerlegeTyp = value;
                this.AktualisierenObjekteInDormerio();
            }
        }

        [GlobalizedProperty(CategoryId="IDS_VERL_MODI_LAGE_ATTRIBUTE", DisplayNameId="IDS_VERL_MODI_LAGE_ABSTAND_X", DescriptionId="IDS_VERL_MODI_LAGE_ABSTAND_X_DESC", CategoryOrder=3), PropertyOrder(9), TypeConverter(typeof(BetondeckungConverterPlusMinus)), Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor)), PropertyDecPlaces(DecimalPlaces=4), Browsable(true)]
        public double Abstand_dx
        {
            get
            {
                return this.m_dAbstand_dx;
            }
            set
            {
                this.m_dAbstand_dx = value;
                this.AktualisierenObjekteInDormerio();
            }
        }

        [Browsable(true), GlobalizedProperty(CategoryId="IDS_VERL_MODI_LAGE_ATTRIBUTE", DisplayNameId="IDS_VERL_MODI_LAGE_ABSTAND_Y", DescriptionId="IDS_VERL_MODI_LAGE_ABSTAND_Y_DESC", CategoryOrder=3), Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor)), PropertyOrder(10), PropertyDecPlaces(DecimalPlaces=4), TypeConverter(typeof(BetondeckungConverterPlusMinus))]
        public double Abstand_dy
        {
            get
            {
                return this.m_dAbstand_dy;
            }
            set
            {
                this.m_dAbstand_dy = value;
                this.AktualisierenObjekteInDormerio();
            }
        }

        [GlobalizedProperty(CategoryId="IDS_VERL_DEFIN_LAGE_ATTRIBUTE", DisplayNameId="IDS_VERL_DEFIN_LAGE_POSITION", DescriptionId="IDS_VERL_DEFIN_LAGE_POSITION_DESC", CategoryOrder=4), PropertyOrder(11), Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor)), TypeConverter(typeof(Int32Converter)), Browsable(true), PropertySvg(ActiveSvgFile="VERLEGUNG_MODI_GENERAL_1")]
        public int PositionNr
        {
            get
            {
                return this.m_nPositionNr;
            }
            // Only refreshes the grid; the host is not notified of a position change.
            set
            {
                this.m_nPositionNr = value;
                this.PGViewRefresh();
            }
        }

        [TypeConverter(typeof(ComboDynamicConverter)), Browsable(true), GlobalizedProperty(CategoryId="IDS_VERL_DEFIN_LAGE_ATTRIBUTE", DisplayNameId="IDS_VERL_DEFIN_LAGE_LAGE", DescriptionId="IDS_VERL_DEFIN_LAGE_LAGE_DESC", CategoryOrder=4), PropertyOrder(12), PropertySvg(ActiveSvgFile="VERLEGUNG_MODI_GENERAL_1")]
        public string VerlegeLage
        {
            get
            {
                return this.m_sVerlegeLage;
            }
            // The host is notified, then SetVisibility runs because the cover and angle rows
            // depend on the mode. For FREI and AUTOCREATE types, SetVisibility then replaces the
            // text just stored with its fixed mode.
            set
            {
                this.m_sVerlegeLage = value;
                this.AktualisierenObjekteInDormerio();
                this.SetVisibility();
            }
        }

        [PropertyOrder(30), GlobalizedProperty(CategoryId="IDS_VERL_DEFIN_LAGE_ATTRIBUTE", DisplayNameId="IDS_VERL_DEFIN_LAGE_BDECKUNG_ACTIVE", DescriptionId="IDS_VERL_DEFIN_LAGE_BDECKUNG_ACTIVE_DESC", CategoryOrder=4), Browsable(true), Editor(typeof(Editor_CheckBox), typeof(UITypeEditor)), TypeConverter(typeof(Converter_CheckBox))]
        public bool BetDeckungActive
        {
            get
            {
                return this.m_dBetDeckungActive;
            }
            // Only changes which cover rows are visible; no cover value is modified, so switching
            // back and forth keeps what was entered.
            set
            {
                this.m_dBetDeckungActive = value;
                this.SetVisibility();
            }
        }

        [PropertyOrder(13), Browsable(true), PropertySvg(ActiveSvgFile="VERLEGUNG_MODI_GENERAL_1"), PropertyDecPlaces(DecimalPlaces=4), GlobalizedProperty(CategoryId="IDS_VERL_DEFIN_LAGE_ATTRIBUTE", DisplayNameId="IDS_VERL_DEFIN_LAGE_BDECKUNG_ALLE", DescriptionId="IDS_VERL_DEFIN_LAGE_BDECKUNG_ALLE_DESC", CategoryOrder=4), TypeConverter(typeof(BetondeckungConverterPlusMinus)), Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
        public double BetonDeckungAlle
        {
            get
            {
                return this.m_dBetDeckungAlle;
            }
            // Copies the shared value into start and end as well. For example, 35 here makes all
            // three 35, so turning BetDeckungActive off shows separate rows that start from the
            // shared value.
            set
            {
                this.m_dBetDeckungAlle = value;
                this.m_dBetDeckungAnfang = value;
                this.m_dBetDeckungEnde = value;
                this.AktualisierenObjekteInDormerio();
            }
        }

        [Browsable(true), PropertySvg(ActiveSvgFile="VERLEGUNG_MODI_GENERAL_1"), PropertyDecPlaces(DecimalPlaces=4), TypeConverter(typeof(BetondeckungConverterPlusMinus)), PropertyOrder(14), Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor)), GlobalizedProperty(CategoryId="IDS_VERL_DEFIN_LAGE_ATTRIBUTE", DisplayNameId="IDS_VERL_DEFIN_LAGE_BDECKUNG_ANFANG", DescriptionId="IDS_VERL_DEFIN_LAGE_BDECKUNG_ANFANG_DESC", CategoryOrder=4)]
        public double BetonDeckungAnfang
        {
            get
            {
                return this.m_dBetDeckungAnfang;
            }
            set
            {
                this.m_dBetDeckungAnfang = value;
                this.AktualisierenObjekteInDormerio();
            }
        }

        [TypeConverter(typeof(BetondeckungConverterPlusMinus)), Browsable(true), PropertyOrder(15), Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor)), PropertySvg(ActiveSvgFile="VERLEGUNG_MODI_GENERAL_1"), PropertyDecPlaces(DecimalPlaces=4), GlobalizedProperty(CategoryId="IDS_VERL_DEFIN_LAGE_ATTRIBUTE", DisplayNameId="IDS_VERL_DEFIN_LAGE_BDECKUNG_ENDE", DescriptionId="IDS_VERL_DEFIN_LAGE_BDECKUNG_ENDE_DESC", CategoryOrder=4)]
        public double BetonDeckungEnde
        {
            get
            {
                return this.m_dBetDeckungEnde;
            }
            set
            {
                this.m_dBetDeckungEnde = value;
                this.AktualisierenObjekteInDormerio();
            }
        }

        [PropertySvg(ActiveSvgFile="VERLEGUNG_MODI_GENERAL_1"), Browsable(true), GlobalizedProperty(CategoryId="IDS_VERL_DEFIN_LAGE_ATTRIBUTE", DisplayNameId="IDS_VERL_DEFIN_LAGE_BDECKUNG_VERL", DescriptionId="IDS_VERL_DEFIN_LAGE_BDECKUNG_VERL_DESC", CategoryOrder=4), PropertyDecPlaces(DecimalPlaces=4), TypeConverter(typeof(BetondeckungConverterPlusMinus)), PropertyOrder(0x10), Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
        public double BetonDeckungVerlegung
        {
            get
            {
                return this.m_dBetDeckungVerlegung;
            }
            set
            {
                this.m_dBetDeckungVerlegung = value;
                this.AktualisierenObjekteInDormerio();
            }
        }

        [GlobalizedProperty(CategoryId="IDS_VERL_DEFIN_LAGE_ATTRIBUTE", DisplayNameId="IDS_VERL_DEFIN_LAGE_BDECKUNG_WINKEL", DescriptionId="IDS_VERL_DEFIN_LAGE_BDECKUNG_WINKEL_DESC", CategoryOrder=4), PropertyOrder(0x11), Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor)), PropertySvg(ActiveSvgFile="VERLEGUNG_MODI_GENERAL_1"), PropertyDecPlaces(DecimalPlaces=3), TypeConverter(typeof(Converter_Angle))]
        public double VerlegeWinkel
        {
            get
            {
                return this.m_dVerlegeWinkel;
            }
            set
            {
                this.m_dVerlegeWinkel = value;
                this.AktualisierenObjekteInDormerio();
            }
        }

        [PropertyOrder(0x12), Editor(typeof(Editor_CheckBox), typeof(UITypeEditor)), Browsable(true), PropertySvg(ActiveSvgFile="VERLEGUNG_MODI_GENERAL_1"), TypeConverter(typeof(Converter_CheckBox)), GlobalizedProperty(CategoryId="IDS_VERL_DEFIN_LAGE_ATTRIBUTE", DisplayNameId="IDS_VERL_DEFIN_LAGE_PLACEMENTTYP", DescriptionId="IDS_VERL_DEFIN_LAGE_PLACEMENTTYP_DESC", CategoryOrder=4)]
        public bool NextPlacementTyp
        {
            get
            {
                return this.m_bNextPlacementTyp;
            }
            // Raises the separate next-placement event instead of the bar update, and runs no
            // recalculation.
            set
            {
                this.m_bNextPlacementTyp = value;
                this.AktualisierenInputNextPlacementInDormerio();
            }
        }

        [TypeConverter(typeof(RefPoint_Converter)), PropertyDecPlaces(DecimalPlaces=3), PropertyOrder(0x13), GlobalizedProperty(CategoryId="IDS_VERL_DEFIN_LAGE_ATTRIBUTE", DisplayNameId="IDS_VERL_DEFIN_LAGE_TRANSPORTP_LAGE", DescriptionId="IDS_VERL_DEFIN_LAGE_TRANSPORTP_LAGE_DESC", CategoryOrder=4), Editor(typeof(Editor_RefPoint), typeof(UITypeEditor))]
        public RefPoint_Data TransportPunktLage
        {
            get
            {
                return this.m_nTransportPunktLage;
            }
            set
            {
                this.m_nTransportPunktLage = value;
                this.AktualisierenObjekteInDormerio();
            }
        }

        [Editor(typeof(Editor_CheckBox), typeof(UITypeEditor)), PropertyOrder(20), GlobalizedProperty(CategoryId="IDS_VERL_DEFIN_LAGE_ATTRIBUTE", DisplayNameId="IDS_VERL_DEFIN_LAGE_TRANSPORTP_FIX", DescriptionId="IDS_VERL_DEFIN_LAGE_TRANSPORTP_FIX_DESC", CategoryOrder=4), Browsable(true), TypeConverter(typeof(Converter_CheckBox))]
        public bool TransportPunktFix
        {
            get
            {
                return this.m_bTranspPunktFix;
            }
            set
            {
                this.m_bTranspPunktFix = value;
                this.AktualisierenObjekteInDormerio();
            }
        }

        /// <summary>
        /// The count is clamped for the placement type even when initialisation is switched off.
        /// FREI always gets one bar; any other type gets at least two, so 0 becomes 2. The clamped
        /// state becomes the snapshot for rejected edits only when bw is true. SetVisibility then
        /// applies the type's row layout.
        /// </summary>
        public void SetIsInitialisiert(bool bw)
        {
            this.m_bIsInitialisiert = bw;
            if (this.m_nPlacementTyp == PG_PlacementDefinitionTyp.PG_PLACEMENT_FREI)
            {
                this.m_nStabAnz = 1;
            }
            else
            {
                this.m_nStabAnz = Math.Max(2, this.m_nStabAnz);
            }
            if (bw)
            {
                this.UpdateOldDataValue();
            }
            this.SetVisibility();
        }

        /// <summary>
        /// Defaults go straight into fields, so no setter logic runs. The order of the last four
        /// calls matters. The string table must be loaded before AddPropertyCommands and the combo
        /// setup read tooltips and texts from it. The commands must exist before SetVisibility
        /// looks them up by name. With the type still UNDEFINED, SetVisibility takes its default
        /// branch.
        /// </summary>
        public RVerlModif_General()
        {
            this.m_dGesamtLaenge = 0;
            this.m_dStabDurchm = 12;
            this.m_dGesamtBewFlaeche = 0;
            this.m_bIsInitialisiert = false;
            this.m_bIsAktualisiert = false;
            this.m_nVerlegungsNr = 0;
            this.m_nPlacementTyp = PG_PlacementDefinitionTyp.PG_PLACEMENT_UNDEFINED;
            this.m_nStabAnz = 0;
            this.m_dStabAbstand = 0;
            this.m_nSchnittig = 1;
            this.m_nLage = 1;
            this.m_dAsAmMeter = 0;
            this.m_sRandAbstTyp = string.Empty;
            this.m_nRandAbstAnf = 0;
            this.m_nRandAbstEnde = 0;
            this.m_nVerlegeTyp = 0;
            this.m_dAbstand_dx = 0;
            this.m_dAbstand_dy = 0;
            this.m_nPositionNr = 1;
            this.m_sVerlegeLage = string.Empty;
            this.m_dBetDeckungActive = true;
            this.m_dBetDeckungAlle = 0;
            this.m_dBetDeckungAnfang = 0;
            this.m_dBetDeckungEnde = 0;
            this.m_dBetDeckungVerlegung = 0;
            this.m_dVerlegeWinkel = 0;
            this.m_bNextPlacementTyp = false;
            // The transport point starts as a top-left reference point and is not fixed.
            this.m_nTransportPunktLage = new RefPoint_Data(RefPointType.TOP_LINKS);
            this.m_bTranspPunktFix = false;
            base.SetDataStringTable(this, Assembly.GetExecutingAssembly());
            this.AddPropertyCommands();
            this.InitialiseValueForDynamicComboBox();
            this.SetVisibility();
        }

        /// <summary>
        /// Reruns SetVisibility because the placement number decides whether NextPlacementTyp is
        /// shown.
        /// </summary>
        public void SetPlacementNumber(int plcmlnr)
        {
            this.m_nVerlegungsNr = plcmlnr;
            this.SetVisibility();
        }

        public int GetPlacementNumber()
        {
            return this.m_nVerlegungsNr;
        }

        /// <summary>
        /// The stored flag is not read by any shown member; only the SetVisibility call that
        /// follows changes anything.
        /// </summary>
        public void SetIsModelBewehrenActiv(bool bv)
        {
            this.m_bIsModelBewehrenActiv = bv;
            this.SetVisibility();
        }

        /// <summary>
        /// Registers one command per grid property under its exact property name, since
        /// SetVisibility indexes PropertyCommands by these strings and an unknown name would fail
        /// there. It then adds plus and minus buttons, with ids 1 and 2, to StabAnzahl, Schnittig
        /// and Lage, and one button with id 7 to VerlegeTyp. Each button gets its tooltip from the
        /// string table.
        /// </summary>
        private void AddPropertyCommands()
        {
            PropertyCommand item = new PropertyCommand("StabAnzahl", true, false);
            base.PropertyCommands.Add(item);
            item = new PropertyCommand("StabAbstand", true, false);
            base.PropertyCommands.Add(item);
            item = new PropertyCommand("Schnittig", true, false);
            base.PropertyCommands.Add(item);
            item = new PropertyCommand("Lage", true, false);
            base.PropertyCommands.Add(item);
            item = new PropertyCommand("AsAmMeter", true, false);
            base.PropertyCommands.Add(item);
            item = new PropertyCommand("RandAbstTyp", true, false);
            base.PropertyCommands.Add(item);
            item = new PropertyCommand("RandAbstAnfang", true, false);
            base.PropertyCommands.Add(item);
            item = new PropertyCommand("RandAbstEnde", true, false);
            base.PropertyCommands.Add(item);
            item = new PropertyCommand("VerlegeTyp", true, false);
            base.PropertyCommands.Add(item);
            item = new PropertyCommand("Abstand_dx", true, false);
            base.PropertyCommands.Add(item);
            item = new PropertyCommand("Abstand_dy", true, false);
            base.PropertyCommands.Add(item);
            item = new PropertyCommand("PositionNr", true, true);
            base.PropertyCommands.Add(item);
            item = new PropertyCommand("VerlegeLage", true, false);
            base.PropertyCommands.Add(item);
            item = new PropertyCommand("BetDeckungActive", true, false);
            base.PropertyCommands.Add(item);
            item = new PropertyCommand("BetonDeckungAlle", true, false);
            base.PropertyCommands.Add(item);
            item = new PropertyCommand("BetonDeckungAnfang", true, false);
            base.PropertyCommands.Add(item);
            item = new PropertyCommand("BetonDeckungEnde", true, false);
            base.PropertyCommands.Add(item);
            item = new PropertyCommand("BetonDeckungVerlegung", true, false);
            base.PropertyCommands.Add(item);
            item = new PropertyCommand("VerlegeWinkel", true, false);
            base.PropertyCommands.Add(item);
            item = new PropertyCommand("NextPlacementTyp", true, false);
            base.PropertyCommands.Add(item);
            item = new PropertyCommand("TransportPunktLage", true, false);
            base.PropertyCommands.Add(item);
            item = new PropertyCommand("TransportPunktFix", true, false);
            base.PropertyCommands.Add(item);
            UITypeEditorExCommand command2 = new UITypeEditorExCommand("StabAnzahl");
            string str = base.DataStringTable.GetString("IDS_VERL_MODI_TOOLT_001");
            command2.AddButton(1, new Property_Edit(this.EventsButton_StabAnzahlPlus), str);
            str = base.DataStringTable.GetString("IDS_VERL_MODI_TOOLT_002");
            command2.AddButton(2, new Property_Edit(this.EventsButton_StabAnzahlMinus), str);
            base.UITypeEditorExCommands.Add(command2);
            UITypeEditorExCommand command3 = new UITypeEditorExCommand("Schnittig");
            str = base.DataStringTable.GetString("IDS_VERL_MODI_TOOLT_003");
            command3.AddButton(1, new Property_Edit(this.EventsButton_SchnittigPlus), str);
            str = base.DataStringTable.GetString("IDS_VERL_MODI_TOOLT_004");
            command3.AddButton(2, new Property_Edit(this.EventsButton_SchnittigMinus), str);
            base.UITypeEditorExCommands.Add(command3);
            UITypeEditorExCommand command4 = new UITypeEditorExCommand("Lage");
            str = base.DataStringTable.GetString("IDS_VERL_MODI_TOOLT_005");
            command4.AddButton(1, new Property_Edit(this.EventsButton_LagePlus), str);
            str = base.DataStringTable.GetString("IDS_VERL_MODI_TOOLT_006");
            command4.AddButton(2, new Property_Edit(this.EventsButton_LageMinus), str);
            base.UITypeEditorExCommands.Add(command4);
            UITypeEditorExCommand command5 = new UITypeEditorExCommand("VerlegeTyp");
            str = base.DataStringTable.GetString("IDS_VERL_MODI_TOOLT_007");
            command5.AddButton(7, new Property_Edit(this.EventsButton_AktualisierungVerlegung), str);
            base.UITypeEditorExCommands.Add(command5);
        }

        /// <summary>
        /// Sets row visibility and read-only state from the placement type. FREI, ANSICHT and
        /// AUTOCREATE each have a branch, and every other value, UNDEFINED included, shares the
        /// last one. A branch touches only the rows it names, so rows it omits keep the state an
        /// earlier call left; for example, FREI never sets Schnittig or Lage. The FREI and
        /// AUTOCREATE branches also write m_sVerlegeLage directly, bypassing its setter and
        /// notifying no one.
        /// </summary>
        private void SetVisibility()
        {
            // One freely placed bar: the count is read-only, the spacing and edge rows are hidden,
            // and the offsets, angle and transport point are offered.
            if (this.m_nPlacementTyp == PG_PlacementDefinitionTyp.PG_PLACEMENT_FREI)
            {
                base.PropertyCommands["StabAnzahl"].ReadOnly = true;
                base.PropertyCommands["StabAbstand"].Visible = false;
                base.PropertyCommands["AsAmMeter"].Visible = false;
                base.PropertyCommands["RandAbstTyp"].Visible = false;
                base.PropertyCommands["RandAbstAnfang"].Visible = false;
                base.PropertyCommands["RandAbstEnde"].Visible = false;
                base.PropertyCommands["VerlegeTyp"].Visible = false;
                base.PropertyCommands["Abstand_dx"].Visible = true;
                base.PropertyCommands["Abstand_dy"].Visible = true;
                base.PropertyCommands["PositionNr"].ReadOnly = true;
                this.m_sVerlegeLage = base.DataStringTable.GetString("IDS_VERL_MODI_COMBO_LAGE_3");
                base.PropertyCommands["VerlegeLage"].Visible = false;
                base.PropertyCommands["BetDeckungActive"].Visible = false;
                base.PropertyCommands["BetonDeckungVerlegung"].Visible = false;
                base.PropertyCommands["NextPlacementTyp"].Visible = false;
                base.PropertyCommands["VerlegeWinkel"].Visible = true;
                base.PropertyCommands["TransportPunktLage"].Visible = true;
                base.PropertyCommands["TransportPunktFix"].Visible = true;
            }
            else if (this.m_nPlacementTyp == PG_PlacementDefinitionTyp.PG_PLACEMENT_ANSICHT)
            {
                base.PropertyCommands["StabAnzahl"].Visible = true;
                base.PropertyCommands["StabAnzahl"].ReadOnly = false;
                base.PropertyCommands["StabAbstand"].Visible = true;
                base.PropertyCommands["StabAbstand"].ReadOnly = false;
                base.PropertyCommands["AsAmMeter"].Visible = true;
                base.PropertyCommands["AsAmMeter"].ReadOnly = false;
                base.PropertyCommands["Schnittig"].Visible = true;
                base.PropertyCommands["Schnittig"].ReadOnly = false;
                base.PropertyCommands["Lage"].Visible = true;
                base.PropertyCommands["Lage"].ReadOnly = false;
                base.PropertyCommands["RandAbstTyp"].Visible = false;
                base.PropertyCommands["RandAbstAnfang"].Visible = false;
                base.PropertyCommands["RandAbstEnde"].Visible = false;
                base.PropertyCommands["VerlegeTyp"].Visible = false;
                base.PropertyCommands["Abstand_dx"].Visible = false;
                base.PropertyCommands["Abstand_dy"].Visible = false;
                base.PropertyCommands["PositionNr"].Visible = true;
                base.PropertyCommands["PositionNr"].ReadOnly = true;
                base.PropertyCommands["VerlegeLage"].Visible = false;
                base.PropertyCommands["BetDeckungActive"].Visible = false;
                base.PropertyCommands["BetonDeckungAlle"].Visible = false;
                base.PropertyCommands["BetonDeckungAnfang"].Visible = false;
                base.PropertyCommands["BetonDeckungEnde"].Visible = false;
                base.PropertyCommands["BetonDeckungVerlegung"].Visible = false;
                base.PropertyCommands["NextPlacementTyp"].Visible = false;
                base.PropertyCommands["VerlegeWinkel"].Visible = false;
                base.PropertyCommands["TransportPunktLage"].Visible = false;
                base.PropertyCommands["TransportPunktFix"].Visible = false;
            }
            else if (this.m_nPlacementTyp == PG_PlacementDefinitionTyp.PG_PLACEMENT_AUTOCREATE)
            {
                base.PropertyCommands["StabAnzahl"].ReadOnly = false;
                base.PropertyCommands["StabAbstand"].Visible = true;
                base.PropertyCommands["AsAmMeter"].Visible = true;
                base.PropertyCommands["RandAbstTyp"].Visible = true;
                base.PropertyCommands["RandAbstAnfang"].Visible = true;
                base.PropertyCommands["RandAbstEnde"].Visible = true;
                base.PropertyCommands["VerlegeTyp"].Visible = true;
                base.PropertyCommands["Abstand_dx"].Visible = false;
                base.PropertyCommands["Abstand_dy"].Visible = false;
                base.PropertyCommands["RandAbstEnde"].ReadOnly = false;
                if (this.m_sRandAbstTyp == base.DataStringTable.GetString("IDS_VERL_MODI_COMBO_RANDAB_1"))
                {
                    base.PropertyCommands["RandAbstAnfang"].ReadOnly = true;
                }
                base.PropertyCommands["RandAbstAnfang"].ReadOnly = false;
                if (this.m_sRandAbstTyp == base.DataStringTable.GetString("IDS_VERL_MODI_COMBO_RANDAB_5"))
                {
                    base.PropertyCommands["RandAbstEnde"].ReadOnly = true;
                }
                base.PropertyCommands["VerlegeLage"].Visible = false;
                this.m_sVerlegeLage = base.DataStringTable.GetString("IDS_VERL_MODI_COMBO_LAGE_1");
                base.PropertyCommands["BetDeckungActive"].Visible = true;
                // Either the one combined cover row or the separate start and end rows are
                // visible, never both.
                if (this.m_dBetDeckungActive)
                {
                    base.PropertyCommands["BetonDeckungAlle"].Visible = true;
                    base.PropertyCommands["BetonDeckungAnfang"].Visible = false;
                    base.PropertyCommands["BetonDeckungEnde"].Visible = false;
                }
                else
                {
                    base.PropertyCommands["BetonDeckungAlle"].Visible = false;
                    base.PropertyCommands["BetonDeckungAnfang"].Visible = true;
                    base.PropertyCommands["BetonDeckungEnde"].Visible = true;
                }
                base.PropertyCommands["TransportPunktLage"].Visible = false;
                base.PropertyCommands["TransportPunktFix"].Visible = false;
                base.PropertyCommands["PositionNr"].ReadOnly = true;
                base.PropertyCommands["BetonDeckungVerlegung"].Visible = false;
                base.PropertyCommands["VerlegeWinkel"].Visible = false;
                base.PropertyCommands["NextPlacementTyp"].Visible = false;
            }
            else
            {
                base.PropertyCommands["StabAnzahl"].ReadOnly = false;
                base.PropertyCommands["StabAbstand"].Visible = true;
                base.PropertyCommands["AsAmMeter"].Visible = true;
                base.PropertyCommands["RandAbstTyp"].Visible = true;
                base.PropertyCommands["RandAbstAnfang"].Visible = true;
                base.PropertyCommands["RandAbstEnde"].Visible = true;
                base.PropertyCommands["VerlegeTyp"].Visible = true;
                base.PropertyCommands["Abstand_dx"].Visible = false;
                base.PropertyCommands["Abstand_dy"].Visible = false;
                base.PropertyCommands["RandAbstEnde"].ReadOnly = false;
                if (this.m_sRandAbstTyp == base.DataStringTable.GetString("IDS_VERL_MODI_COMBO_RANDAB_1"))
                {
                    base.PropertyCommands["RandAbstAnfang"].ReadOnly = true;
                }
                base.PropertyCommands["RandAbstAnfang"].ReadOnly = false;
                if (this.m_sRandAbstTyp == base.DataStringTable.GetString("IDS_VERL_MODI_COMBO_RANDAB_5"))
                {
                    base.PropertyCommands["RandAbstEnde"].ReadOnly = true;
                }
                base.PropertyCommands["VerlegeLage"].Visible = true;
                base.PropertyCommands["BetDeckungActive"].Visible = true;
                if (this.m_dBetDeckungActive)
                {
                    base.PropertyCommands["BetonDeckungAlle"].Visible = true;
                    base.PropertyCommands["BetonDeckungAnfang"].Visible = false;
                    base.PropertyCommands["BetonDeckungEnde"].Visible = false;
                }
                else
                {
                    base.PropertyCommands["BetonDeckungAlle"].Visible = false;
                    base.PropertyCommands["BetonDeckungAnfang"].Visible = true;
                    base.PropertyCommands["BetonDeckungEnde"].Visible = true;
                }
                base.PropertyCommands["TransportPunktLage"].Visible = false;
                base.PropertyCommands["TransportPunktFix"].Visible = false;
                base.PropertyCommands["PositionNr"].ReadOnly = true;
                base.PropertyCommands["BetonDeckungVerlegung"].Visible = false;
                base.PropertyCommands["VerlegeWinkel"].Visible = false;
                base.PropertyCommands["NextPlacementTyp"].Visible = false;
                // NextPlacementTyp appears only for placements numbered above zero by
                // SetPlacementNumber.
                if (this.m_nVerlegungsNr > 0)
                {
                    base.PropertyCommands["NextPlacementTyp"].Visible = true;
                }
                // The second mode shows the placement cover. The third mode shows the cover and
                // the angle; otherwise both stay hidden as set above.
                if (this.m_sVerlegeLage == base.DataStringTable.GetString("IDS_VERL_MODI_COMBO_LAGE_2"))
                {
                    base.PropertyCommands["BetonDeckungVerlegung"].Visible = true;
                }
                if (this.m_sVerlegeLage == base.DataStringTable.GetString("IDS_VERL_MODI_COMBO_LAGE_3"))
                {
                    base.PropertyCommands["BetonDeckungVerlegung"].Visible = true;
                    base.PropertyCommands["VerlegeWinkel"].Visible = true;
                }
            }
        }

        /// <summary>
        /// Builds the two dynamic combo lists. Each item pairs an internal key with its localized
        /// text, and the edge-distance images are keyed by that same text. The text is therefore
        /// what RandAbstTyp and VerlegeLage hold and what every comparison in the class checks.
        /// </summary>
        private void InitialiseValueForDynamicComboBox()
        {
            DataForComboDynamic dC = new DataForComboDynamic();
            dC.AddItemToStringList("anf0", base.DataStringTable.GetString("IDS_VERL_MODI_COMBO_RANDAB_1"));
            dC.AddItemToStringList("anf", base.DataStringTable.GetString("IDS_VERL_MODI_COMBO_RANDAB_2"));
            dC.AddItemToStringList("mitte", base.DataStringTable.GetString("IDS_VERL_MODI_COMBO_RANDAB_3"));
            dC.AddItemToStringList("end", base.DataStringTable.GetString("IDS_VERL_MODI_COMBO_RANDAB_4"));
            dC.AddItemToStringList("end0", base.DataStringTable.GetString("IDS_VERL_MODI_COMBO_RANDAB_5"));
            dC.AddItemToImageList(base.DataStringTable.GetString("IDS_VERL_MODI_COMBO_RANDAB_1"), GrResourcesType.VERLEGUNGMODI_LAGE_RANDABST_MITTEANFANGENDE_16);
            dC.AddItemToImageList(base.DataStringTable.GetString("IDS_VERL_MODI_COMBO_RANDAB_2"), GrResourcesType.VERLEGUNGMODI_LAGE_RANDABST_ANFANG_16);
            dC.AddItemToImageList(base.DataStringTable.GetString("IDS_VERL_MODI_COMBO_RANDAB_3"), GrResourcesType.VERLEGUNGMODI_LAGE_RANDABST_BEIDSEITIG_16);
            dC.AddItemToImageList(base.DataStringTable.GetString("IDS_VERL_MODI_COMBO_RANDAB_4"), GrResourcesType.VERLEGUNGMODI_LAGE_RANDABST_ENDE_16);
            dC.AddItemToImageList(base.DataStringTable.GetString("IDS_VERL_MODI_COMBO_RANDAB_5"), GrResourcesType.VERLEGUNGMODI_LAGE_RANDABST_VORNENORMAL_16);
            base.AddItemToComboDynamicHT("RandAbstTyp", dC);
            DataForComboDynamic data = new DataForComboDynamic();
            data.AddItemToStringList("fluchten", base.DataStringTable.GetString("IDS_VERL_MODI_COMBO_LAGE_1"));
            data.AddItemToStringList("verschieben", base.DataStringTable.GetString("IDS_VERL_MODI_COMBO_LAGE_2"));
            data.AddItemToStringList("gedreht", base.DataStringTable.GetString("IDS_VERL_MODI_COMBO_LAGE_3"));
            base.AddItemToComboDynamicHT("VerlegeLage", data);
        }

        /// <summary>
        /// Maps the chosen mode text to a number: LAGE_2 gives 1, LAGE_3 gives 2, and LAGE_1, an
        /// empty string or any other text gives 0.
        /// </summary>
        public int GetPlacementtyp()
        {
            int num = 0;
            if (this.m_sVerlegeLage == base.DataStringTable.GetString("IDS_VERL_MODI_COMBO_LAGE_2"))
            {
                num = 1;
            }
            if (this.m_sVerlegeLage == base.DataStringTable.GetString("IDS_VERL_MODI_COMBO_LAGE_3"))
            {
                num = 2;
            }
            return num;
        }

        /// <summary>
        /// Picks the mode from the current distances with a 0.01 tolerance. Equality is tested
        /// first, so 0 and 0 gives RANDAB_3. Start 0 with end 40 gives RANDAB_1, and start 40 with
        /// end 0 gives RANDAB_5. Two different non-zero values fall back to RANDAB_2. The
        /// assignment goes through the property, so once initialised case 4 redistributes the sum:
        /// 30 and 70 become 100 and 0 under RANDAB_2.
        /// </summary>
        public void InitRandAbstTyp()
        {
            string str = base.DataStringTable.GetString("IDS_VERL_MODI_COMBO_RANDAB_2");
            if (Math.Abs((double) (this.RandAbstAnfang - this.RandAbstEnde)) < 0.01)
            {
                str = base.DataStringTable.GetString("IDS_VERL_MODI_COMBO_RANDAB_3");
            }
            else if (Math.Abs(this.RandAbstAnfang) < 0.01)
            {
                str = base.DataStringTable.GetString("IDS_VERL_MODI_COMBO_RANDAB_1");
            }
            else if (Math.Abs(this.RandAbstEnde) < 0.01)
            {
                str = base.DataStringTable.GetString("IDS_VERL_MODI_COMBO_RANDAB_5");
            }
            this.RandAbstTyp = str;
        }

        /// <summary>
        /// Rederives the length from spacing, count and both distances, asks BuegelDurchm
        /// subscribers for the diameter, and sets As as total area over length. Example: spacing
        /// 150, 5 bars and distances 50 and 50 give length 700. With Lage 1, Schnittig 1 and
        /// diameter 12, the area is 5*pi*144/4 ≈ 565.5, so As ≈ 0.808. A length of 1e-5 or less
        /// yields As 0 instead of a division.
        /// </summary>
        public void InitBewehrungsGrad()
        {
            this.m_dGesamtLaenge = (this.StabAbstand * (this.StabAnzahl - 1)) + this.RandAbstAnfang + this.RandAbstEnde;
            if (this.BuegelDurchmEvent != null)
            {
                this.BuegelDurchmEvent(ref this.m_dStabDurchm);
            }
            this.m_dGesamtBewFlaeche = ((((this.StabAnzahl * this.Lage) * this.Schnittig) * 3.1415926535897931) * this.m_dStabDurchm) * this.m_dStabDurchm / 4;
            if (this.m_dGesamtLaenge > 1E-05)
            {
                this.m_dAsAmMeter = this.m_dGesamtBewFlaeche / this.m_dGesamtLaenge;
            }
            else
            {
                this.m_dAsAmMeter = 0;
            }
        }

        /// <summary>
        /// Host entry point for a new length. The count is raised to at least two. If the distances
        /// leave less than 0.001 for the bars, both are reset to (length - count*10)/2. Example:
        /// length 1000, 2 bars, distances 600 and 500 leave -100, so both become 490 and spacing is
        /// 20. The 980 is then split by the current mode. Fields are written directly, so only the
        /// snapshot and grid refresh follow, with no host notification.
        /// </summary>
        public void InitPlacementLength(double plcmlength)
        {
            this.m_dGesamtLaenge = plcmlength;
            if (this.m_nStabAnz < 2)
            {
                this.m_nStabAnz = 2;
            }
            if ((this.m_dGesamtLaenge - this.RandAbstAnfang) - this.RandAbstEnde < 0.001)
            {
                this.m_nRandAbstEnde = (this.m_nRandAbstAnf = (this.m_dGesamtLaenge - (this.m_nStabAnz * 10.0)) / 2.0);
            }
            this.m_dStabAbstand = (this.m_dGesamtLaenge - this.RandAbstAnfang) - this.RandAbstEnde;
            this.m_dStabAbstand /= (double) (this.m_nStabAnz - 1);
            this.UpdateActualOffsetToEdge(this.RandAbstAnfang + this.RandAbstEnde);
            this.InitBewehrungsGrad();
            this.UpdateOldDataValue();
            if (this.PGrefreshEvent != null)
            {
                this.PGrefreshEvent();
            }
        }

        /// <summary>
        /// Public, so outside code can push the current values to the host too; it does nothing
        /// before initialisation or while VerlegungWerteAktualisieren is recalculating.
        /// </summary>
        public void AktualisierenObjekteInDormerio()
        {
            if (this.m_bIsInitialisiert && !this.m_bIsAktualisiert)
            {
                if (this.UpdateBarsLinearPlacement_DlgDataEvent != null)
                {
                    this.UpdateBarsLinearPlacement_DlgDataEvent(this, EventArgs.Empty);
                }
            }
        }

        /// <summary>
        /// Unlike AktualisierenObjekteInDormerio, this is not blocked during recalculation.
        /// </summary>
        public void AktualisierenInputNextPlacementInDormerio()
        {
            if (this.m_bIsInitialisiert && (this.UpdateInputNextLinearPlacement_DlgDataEvent != null))
            {
                this.UpdateInputNextLinearPlacement_DlgDataEvent(this, EventArgs.Empty);
            }
        }

        private void EventsButton_AktualisierungVerlegung(object sender, Property_Edit_EventArgs e)
        {
        }

        /// <summary>
        /// Writes Lage minus one through the grid item's property descriptor, never below 1, so at
        /// Lage 1 it writes 1 again. It then recomputes the area and runs case 0 itself.
        /// </summary>
        private void EventsButton_LageMinus(object sender, Property_Edit_EventArgs e)
        {
            e.m_GridItem.PropertyDescriptor.SetValue(e.m_SelectedObject, Math.Max(1, this.m_nLage - 1));
            this.InitBewehrungsGrad();
            this.VerlegungWerteAktualisieren(0);
        }

        /// <summary>
        /// Writes Lage plus one through the descriptor, with no upper limit here, then recomputes
        /// the area and runs case 0.
        /// </summary>
        private void EventsButton_LagePlus(object sender, Property_Edit_EventArgs e)
        {
            e.m_GridItem.PropertyDescriptor.SetValue(e.m_SelectedObject, this.m_nLage + 1);
            this.InitBewehrungsGrad();
            this.VerlegungWerteAktualisieren(0);
        }

        /// <summary>
        /// Same pattern as the Lage buttons, for Schnittig, also clamped at 1.
        /// </summary>
        private void EventsButton_SchnittigMinus(object sender, Property_Edit_EventArgs e)
        {
            e.m_GridItem.PropertyDescriptor.SetValue(e.m_SelectedObject, Math.Max(1, this.m_nSchnittig - 1));
            this.InitBewehrungsGrad();
            this.VerlegungWerteAktualisieren(0);
        }

        private void EventsButton_SchnittigPlus(object sender, Property_Edit_EventArgs e)
        {
            e.m_GridItem.PropertyDescriptor.SetValue(e.m_SelectedObject, this.m_nSchnittig + 1);
            this.InitBewehrungsGrad();
            this.VerlegungWerteAktualisieren(0);
        }

        /// <summary>
        /// Writes count minus one through the descriptor, never below 1, and adds no recalculation
        /// of its own. If the write reaches the StabAnzahl setter after initialisation, going from
        /// 2 to 1 is rejected by case 1, which restores 2.
        /// </summary>
        private void EventsButton_StabAnzahlMinus(object sender, Property_Edit_EventArgs e)
        {
            e.m_GridItem.PropertyDescriptor.SetValue(e.m_SelectedObject, Math.Max(1, this.m_nStabAnz - 1));
        }

        /// <summary>
        /// Writes count plus one through the descriptor; any recalculation comes only from the path
        /// that write takes.
        /// </summary>
        private void EventsButton_StabAnzahlPlus(object sender, Property_Edit_EventArgs e)
        {
            e.m_GridItem.PropertyDescriptor.SetValue(e.m_SelectedObject, this.m_nStabAnz + 1);
        }

        public override void InitPictureInActiveGraphic()
        {
        }

        /// <summary>
        /// Shared by the PositionNr setter; raises the refresh only when someone subscribed.
        /// </summary>
        private void PGViewRefresh()
        {
            if (this.PGrefreshEvent != null)
            {
                this.PGrefreshEvent();
            }
        }

        /// <summary>
        /// Puts the whole amount dif into the distances by the current mode. RANDAB_1 and RANDAB_4
        /// put it all at the end, and RANDAB_2 and RANDAB_5 put it all at the start. RANDAB_3
        /// halves it, so dif 100 gives 50 and 50. A text matching no mode leaves both distances
        /// unchanged.
        /// </summary>
        private void UpdateActualOffsetToEdge(double dif)
        {
            if (this.m_sRandAbstTyp == base.DataStringTable.GetString("IDS_VERL_MODI_COMBO_RANDAB_1"))
            {
                this.m_nRandAbstAnf = 0.0;
                this.m_nRandAbstEnde = dif;
            }
            else if (this.m_sRandAbstTyp == base.DataStringTable.GetString("IDS_VERL_MODI_COMBO_RANDAB_2"))
            {
                this.m_nRandAbstAnf = dif;
                this.m_nRandAbstEnde = 0.0;
            }
            else if (this.m_sRandAbstTyp == base.DataStringTable.GetString("IDS_VERL_MODI_COMBO_RANDAB_3"))
            {
                this.m_nRandAbstAnf = dif / 2.0;
                this.m_nRandAbstEnde = dif / 2.0;
            }
            else if (this.m_sRandAbstTyp == base.DataStringTable.GetString("IDS_VERL_MODI_COMBO_RANDAB_4"))
            {
                this.m_nRandAbstAnf = 0.0;
                this.m_nRandAbstEnde = dif;
            }
            else if (this.m_sRandAbstTyp == base.DataStringTable.GetString("IDS_VERL_MODI_COMBO_RANDAB_5"))
            {
                this.m_nRandAbstAnf = dif;
                this.m_nRandAbstEnde = 0.0;
            }
        }

        /// <summary>
        /// Called by SetIsInitialisiert(true), by InitPlacementLength and at the end of every
        /// VerlegungWerteAktualisieren run. Only count, spacing, As and both distances get an undo
        /// value.
        /// </summary>
        private void UpdateOldDataValue()
        {
            this.m_nOld_StabAnz = this.m_nStabAnz;
            this.m_dOld_StabAbstand = this.m_dStabAbstand;
            this.m_dOld_AsAmMeter = this.m_dAsAmMeter;
            this.m_nOld_RandAbstAnf = this.m_nRandAbstAnf;
            this.m_nOld_RandAbstEnde = this.m_nRandAbstEnde;
        }

        /// <summary>
        /// valuetyp names the input that changed: 1 count, 2 spacing, 3 As, 4 edge mode, 5 start
        /// distance, 6 end distance, and anything else nothing. Each case either accepts the value
        /// and rederives the rest or writes back the snapshot. The resulting state then becomes the
        /// new snapshot and the grid refreshes. Nothing at all happens before initialisation.
        /// </summary>
        private void VerlegungWerteAktualisieren(int valuetyp)
        {
            double num;
            if (this.m_bIsInitialisiert)
            {
                // Set while recalculating so AktualisierenObjekteInDormerio, called by the setter
                // right after, is the only host notification; nested setter calls during the
                // switch raise no UpdateBarsLinearPlacement_DlgData.
                this.m_bIsAktualisiert = true;
                switch (valuetyp)
                {
                    // Fewer than two bars restores the old count. In ANSICHT the spacing is kept
                    // and the length follows: 4 bars at 200 give 600. Otherwise the length is kept
                    // and the spacing follows: 1000 over 5 bars gives 250. Both paths then zero
                    // the distances, so InitBewehrungsGrad recomputes the length as 250*4 = 1000.
                    case 1:
                        if (this.m_nStabAnz < 2)
                        {
                            this.m_nStabAnz = this.m_nOld_StabAnz;
                        }
                        else
                        {
                            if (this.m_nPlacementTyp == PG_PlacementDefinitionTyp.PG_PLACEMENT_ANSICHT)
                            {
                                this.m_dGesamtLaenge = (this.m_nStabAnz - 1) * this.m_dStabAbstand;
                            }
                            else
                            {
                                this.m_dStabAbstand = this.m_dGesamtLaenge / ((double) (this.m_nStabAnz - 1));
                            }
                            this.m_nRandAbstAnf = 0.0;
                            this.m_nRandAbstEnde = 0.0;
                            this.InitBewehrungsGrad();
                        }
                        break;

                    // Spacing below 0.01 restores the old spacing. In ANSICHT the count is kept,
                    // the length becomes (count-1)*spacing, and the distances are zeroed.
                    case 2:
                        if (this.m_dStabAbstand < 0.01)
                        {
                            this.m_dStabAbstand = this.m_dOld_StabAbstand;
                        }
                        else
                        {
                            if (this.m_nPlacementTyp == PG_PlacementDefinitionTyp.PG_PLACEMENT_ANSICHT)
                            {
                                this.m_dGesamtLaenge = (this.m_nStabAnz - 1) * this.m_dStabAbstand;
                                this.m_nRandAbstAnf = 0.0;
                                this.m_nRandAbstEnde = 0.0;
                            }
                            else
                            {
                                // The cast truncates, so this is the number of whole spacings that
                                // fit, plus one bar. Example: 1000 at spacing 150 gives 6 whole
                                // spacings and 7 bars. The remainder of 1000 - 900 = 100 goes to
                                // the distances by mode, so RANDAB_3 gives 50 and 50.
                                this.m_nStabAnz = (uint) (this.m_dGesamtLaenge / this.m_dStabAbstand);
                                this.m_nStabAnz++;
                                num = this.m_dGesamtLaenge - ((this.m_nStabAnz - 1) * this.m_dStabAbstand);
                                this.UpdateActualOffsetToEdge(num);
                            }
                            this.InitBewehrungsGrad();
                        }
                        break;

                    // Rejects As below 1e-6 or a count below two. In ANSICHT the existing area
                    // fixes the length: area 565.5 at As 0.5 gives length 1131, and with 5 bars
                    // the spacing becomes ≈ 282.7.
                    case 3:
                        if ((this.m_dAsAmMeter < 1E-06) || (this.m_nStabAnz < 2))
                        {
                            this.m_dAsAmMeter = this.m_dOld_AsAmMeter;
                        }
                        else
                        {
                            if (this.m_nPlacementTyp == PG_PlacementDefinitionTyp.PG_PLACEMENT_ANSICHT)
                            {
                                this.m_dGesamtLaenge = this.m_dGesamtBewFlaeche / this.m_dAsAmMeter;
                                this.m_dStabAbstand = this.m_dGesamtLaenge / ((double) (this.m_nStabAnz - 1));
                            }
                            else
                            {
                                // Outside ANSICHT the length is kept and the count is rounded from
                                // area over one bar's area. Example: As 0.8 and length 1000 give
                                // 800. With Lage 1, Schnittig 1 and diameter 12, one bar is ≈
                                // 113.1, so 7.07 + 0.5 truncates to 7 bars. InitBewehrungsGrad is
                                // not called, so As keeps the entered 0.8.
                                this.m_dGesamtBewFlaeche = this.m_dAsAmMeter * this.m_dGesamtLaenge;
                                this.m_nStabAnz = (uint) (0.5 + (this.m_dGesamtBewFlaeche / (((this.Lage * this.Schnittig) * 3.1415926535897931) * this.m_dStabDurchm * this.m_dStabDurchm / 4.0)));
                                // A rounded count below two is rejected and the previous count and
                                // As value are restored.
                                if (this.m_nStabAnz < 2)
                                {
                                    this.m_nStabAnz = this.m_nOld_StabAnz;
                                    this.m_dAsAmMeter = this.m_dOld_AsAmMeter;
                                    this.m_dGesamtBewFlaeche = this.m_dAsAmMeter * this.m_dGesamtLaenge;
                                }
                                else
                                {
                                    this.m_dStabAbstand = (this.m_dGesamtLaenge - this.m_nRandAbstAnf) - this.m_nRandAbstEnde;
                                    // The count is at least two here, so the divisor is never zero.
                                    this.m_dStabAbstand /= this.m_nStabAnz - 1;
                                }
                            }
                        }
                        break;

                    // A mode change keeps the sum of both distances and splits it anew. For
                    // example, 30 and 70 become 50 and 50 under RANDAB_3, or 0 and 100 under
                    // RANDAB_1.
                    case 4:
                        num = this.m_nRandAbstAnf + this.m_nRandAbstEnde;
                        this.UpdateActualOffsetToEdge(num);
                        this.InitBewehrungsGrad();
                        break;

                    // The start distance is restored when there are fewer than two bars, when
                    // start plus end exceeds the length, or, in RANDAB_3 mode, when twice the
                    // start exceeds it. Example: length 1000 with 5 bars in RANDAB_3. Start 100
                    // mirrors to end 100 and gives spacing 800/4 = 200. Start 600 fails the 2*600
                    // > 1000 test and is restored.
                    case 5:
                        if (this.m_nStabAnz < 2)
                        {
                            this.m_nRandAbstAnf = this.m_nOld_RandAbstAnf;
                        }
                        else if ((this.m_nRandAbstAnf + this.m_nRandAbstEnde) > this.m_dGesamtLaenge)
                        {
                            this.m_nRandAbstAnf = this.m_nOld_RandAbstAnf;
                        }
                        else if ((this.m_sRandAbstTyp == base.DataStringTable.GetString("IDS_VERL_MODI_COMBO_RANDAB_3")) && ((2.0 * this.m_nRandAbstAnf) > this.m_dGesamtLaenge))
                        {
                            this.m_nRandAbstAnf = this.m_nOld_RandAbstAnf;
                        }
                        else
                        {
                            if (this.m_sRandAbstTyp == base.DataStringTable.GetString("IDS_VERL_MODI_COMBO_RANDAB_3"))
                            {
                                this.m_nRandAbstEnde = this.m_nRandAbstAnf;
                            }
                            this.m_dStabAbstand = (this.m_dGesamtLaenge - this.m_nRandAbstAnf) - this.m_nRandAbstEnde;
                            this.m_dStabAbstand /= this.m_nStabAnz - 1;
                            this.InitBewehrungsGrad();
                        }
                        break;

                    // Mirror of case 5: the end distance is checked the same way, and in RANDAB_3
                    // mode it is copied into the start.
                    case 6:
                        if (this.m_nStabAnz < 2)
                        {
                            this.m_nRandAbstEnde = this.m_nOld_RandAbstEnde;
                        }
                        else if ((this.m_nRandAbstAnf + this.m_nRandAbstEnde) > this.m_dGesamtLaenge)
                        {
                            this.m_nRandAbstEnde = this.m_nOld_RandAbstEnde;
                        }
                        else if ((this.m_sRandAbstTyp == base.DataStringTable.GetString("IDS_VERL_MODI_COMBO_RANDAB_3")) && ((2.0 * this.m_nRandAbstEnde) > this.m_dGesamtLaenge))
                        {
                            this.m_nRandAbstEnde = this.m_nOld_RandAbstEnde;
                        }
                        else
                        {
                            if (this.m_sRandAbstTyp == base.DataStringTable.GetString("IDS_VERL_MODI_COMBO_RANDAB_3"))
                            {
                                this.m_nRandAbstAnf = this.m_nRandAbstEnde;
                            }
                            this.m_dStabAbstand = (this.m_dGesamtLaenge - this.m_nRandAbstAnf) - this.m_nRandAbstEnde;
                            this.m_dStabAbstand /= this.m_nStabAnz - 1;
                            this.InitBewehrungsGrad();
                        }
                        break;

                    default:
                        break;
                }
                // Runs after rejected edits too, which then rewrite the same old values, so the
                // snapshot always matches the state now shown.
                this.UpdateOldDataValue();
                this.m_bIsAktualisiert = false;
                if (this.PGrefreshEvent != null)
                {
                    this.PGrefreshEvent();
                }
            }
        }

        /// <summary>
        /// Only FREI, ANSICHT and AUTOCREATE are tested by name in this class. The other values,
        /// UNDEFINED included, take SetVisibility's default branch and the formulas used outside
        /// ANSICHT. Values are explicit, so reordering the members does not change them.
        /// </summary>
        public enum PG_PlacementDefinitionTyp
        {
            PG_PLACEMENT_AUTOCREATE = 6,
            PG_PLACEMENT_ANSICHT = 5,
            PG_PLACEMENT_FREI = 3,
            PG_PLACEMENT_POLYGON = 4,
            PG_PLACEMENT_SCHALKANTE = 1,
            PG_PLACEMENT_STAB = 2,
            PG_PLACEMENT_UNDEFINED = 0
        }
    }
}
