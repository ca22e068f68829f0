/*
 * Holds the editable data of one bent reinforcement bar form for a property grid and keeps it in
 * step with an external host through SendValueToDormerio. Public property setters store a value,
 * run the norm-dependent bending-roller and anchorage hooks, and send the value out; several
 * setters restore the previous value when the send returns 1. The host pushes values back through
 * SetProperty, which acts only while UpdateThisClass is true, and calls DataUpdate to refresh
 * visibility and the SVG picture. The integer m_nUpdateDormerio is a shared switch: while it is 0,
 * the SendValueToDormerio override returns 0 without sending, and the hook setters use this to
 * keep recomputed lengths local. The form name in m_FFBewehrung decides the SVG file, the EisenTyp
 * value and whether the form counts as a stirrup.
 */
using System;
using System.Collections;
using System.ComponentModel;
using System.Drawing.Design;
using System.Reflection;
using System.Windows.Forms;
using System.Xml.Serialization;
using Dormebex.Interfaces;
using Dormebex.DordaVik.PG_Data;
using Dormebex.SyvoLix;
using NemReinforcement = Dormebex.SyvoLix;
using Dormebex.SyvoLix.Converters;
using Dormebex.PropertyGrid;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Commands;
using Dormebex.Resource;
using Dormebex.TypeConverters;
using Dormebex.UITypeEditors;
using Dormebex.Visio;

namespace Dormebex.NP_FFBew2000
{
    /// <summary>
    /// the property grid data class for the sf form no.0
    /// </summary>
    [GlobalizedType(BaseName = "NP_FFBew2000StringTable", SelectableGOinSVG = "F01_02, F03_04, F05_06, F06, F07_08, F09_10, F11_12")]
    [XmlInclude(typeof(PG_BewExpForm_Data))]
    [XmlInclude(typeof(PG_BewFreieForm_Data))]
    public class PG_BewBaseForm_Data : PG_DynamicBaseClass
    {
        /// <summary>
        /// Position number shown in the grid. The string constructor sets it to 1. While
        /// DialogUpdate is set, the setter rejects any number that ActualPositionNrExist reports as
        /// already taken.
        /// </summary>
        protected int m_Positionsnummer;
        /// <summary>
        /// Concrete grade index. The string constructor fills it from
        /// NemAll_DataResource.rrstwg_C_(12). DataUpdateAfterLoadFavoriten compares that same
        /// source with m_BetonGuete_old.
        /// </summary>
        protected int m_BetonGuete = 0;
        /// <summary>
        /// Steel grade index. GetNormBiegerolleDurchmesser passes it to the bending-roller lookup
        /// together with m_SteelShortName and m_Durchmesser.
        /// </summary>
        protected int m_StahlGuete = 0;
        /// <summary>
        /// Bar diameter. It is the divisor in GetNormBiegerolleDurchmesser, so a value of 0 gives
        /// an infinite or NaN factor instead of an exception.
        /// </summary>
        protected double m_Durchmesser;
        /// <summary>
        /// Form name used by BiegeformIstBuegel, EisenTyp and SetSvgFile. When it is an empty
        /// string, DataUpdate and LastStateWrited return without doing anything.
        /// </summary>
        protected string m_FFBewehrung = string.Empty;
        protected bool m_lfdm;
        /// <summary>
        /// Starts at 1.1 in the string constructor. Its grid row is hidden by SetVisibility in this
        /// class, but every assignment through the property is still sent to the host.
        /// </summary>
        protected double m_lfdmLangeFaktor;
        /// <summary>
        /// When true, SetSvgFile picks the first picture of each pair, for example
        /// Stabform_Form1_F01 rather than F02 for ExpForm13. When false it picks the second.
        /// </summary>
        protected bool m_BetondeckungGleich;
        protected double m_Betondeckung;
        protected double m_BetondeckungAnfang;
        protected double m_BetondeckungEnde;
        protected bool m_HakenAnfang;
        protected bool m_HakenEnde;
        protected double m_HakenwinkelAnf;
        protected double m_HakenLaengeAnf;
        protected double m_HakenwinkelEnd;
        protected double m_HakenLaengeEnd;
        /// <summary>
        /// Norm ID applied last. It is -1 after construction, so the first
        /// InitializevalueByNormChange call recalculates, unless the norm ID reported is itself -1.
        /// </summary>
        protected int m_nNormTyp;
        protected Projektion m_Projektion;
        /// <summary>
        /// Read by default. SetHakenAnfang and SetHakenEnde send their flag only in Write.
        /// AktGrafikAktualisieren deselects the SVG groups only in Read.
        /// </summary>
        protected ActivityType m_ActivityType = ActivityType.Read;
        protected AllNemAll_GlobalGeometricParams m_IGlobalGeometricParams = new AllNemAll_GlobalGeometricParams();
        /// <summary>
        /// Concrete grade recorded by the BetonGuete setter even while DialogUpdate is false.
        /// DataUpdateAfterLoadFavoriten compares it with the grade currently held in the resource.
        /// </summary>
        protected int m_BetonGuete_old;
        protected string m_SvgFile;
        /// <summary>
        /// False by default, so SetProperty ignores every host update until UpdateThisClass is set
        /// to true.
        /// </summary>
        protected bool m_UpdateThisClass = false;
        protected bool m_UpdateDormerio = true;
        /// <summary>
        /// Send switch read by the SendValueToDormerio override and by the hook-length setters. It
        /// starts at 1, so sends are enabled until a hook setter or the UpdateDormerio property
        /// sets it to 0.
        /// </summary>
        protected int m_nUpdateDormerio = 1;

        /// <summary>
        /// tabellen stringsaus der resource
        /// </summary>
        public static NemStringTable m_strTable;
        /// <summary>
        /// Filled by SetSteelShortName from the cross-section catalog and passed to the
        /// bending-roller lookup. It has to follow every steel grade change, and the StahlGuete
        /// setter takes care of that.
        /// </summary>
        protected string m_SteelShortName = string.Empty;

        /// <summary>
        /// statische Konstruktordeklaration
        /// </summary>
        static PG_BewBaseForm_Data()
        {
            // Loaded once per type from the resource table of the executing assembly. The message
            // box texts in this class are read from it.
            m_strTable = new NemStringTable(Assembly.GetExecutingAssembly(), "NP_FFBew2000StringTable");
        }

        /// <summary>
        /// der default Konstruktor
        /// </summary>
        public PG_BewBaseForm_Data() : this(String.Empty)
        {
            // Repeats what the chained constructor already set. The object starts with an empty
            // form name, so DataUpdate returns at once until m_FFBewehrung is filled.
            m_nNormTyp = -1;
        }

        protected bool m_bBiegerolleAlsFaktor;
        protected bool m_bBiegerolleGiltFuerHaken;
        /// <summary>
        /// Gate for graphic events. While it is false, AktGrafikAktualisieren returns at once.
        /// InitPictureInActiveGraphic sets it only once.
        /// </summary>
        protected bool m_bGraphicInitialised = false;
        /// <summary>
        /// der Konstruktor
        /// </summary>
        public PG_BewBaseForm_Data(string Biegeform)
        {
            m_bGraphicInitialised = false;
            m_nNormTyp = -1;
            m_FFBewehrung = Biegeform;
            m_Positionsnummer = 1;
            // Both grades start from the values NemAll_DataResource currently holds. If the steel
            // grade string cannot be converted, Convert.ToInt32 throws out of the constructor.
            m_StahlGuete = Convert.ToInt32(NemAll_DataResource.getaktuelleStahlguete());
            m_BetonGuete = Convert.ToInt32(NemAll_DataResource.rrstwg_C_(12));

            // The default diameter comes from rrstwg_C_(40). Here it is stored directly: unlike
            // the StahlGuete setter, nothing checks it with krstwb.
            m_Durchmesser = NemAll_DataResource.rrstwg_C_(40);
            m_lfdm = false;
            m_lfdmLangeFaktor = 1.1;
            m_BetondeckungGleich = true;
            // Every end starts with the same cover of 30 and a hook of length 130 at 90 degrees.
            // BetondeckungGleich is true, so the equal-cover pictures are chosen.
            m_Betondeckung = 30;
            m_BetondeckungAnfang = 30;
            m_BetondeckungEnde = 30;
            m_HakenAnfang = true;
            m_HakenEnde = true;
            m_HakenwinkelAnf = 90;
            m_HakenLaengeAnf = 130;
            m_HakenwinkelEnd = 90;
            m_HakenLaengeEnd = 130;
            m_Projektion = Projektion.Darunter;
            // This flag is the negation of the BiegeRollAlsFaktor norm condition, while the next
            // line takes the BiegeRollGiltFuerHaken condition unchanged. A condition of false
            // therefore gives m_bBiegerolleAlsFaktor = true.
            m_bBiegerolleAlsFaktor = !NemAll_ReinfNorm.GetReinfNorm_Condition(REINFNORM_CONDITION.BiegeRollAlsFaktor, -1) ? true : false;
            m_bBiegerolleGiltFuerHaken = NemAll_ReinfNorm.GetReinfNorm_Condition(REINFNORM_CONDITION.BiegeRollGiltFuerHaken, -1) ? true : false;
            // Runs last so the steel short name matches m_StahlGuete before any bending-roller
            // lookup uses it.
            SetSteelShortName();
        }

        /// <summary>
        /// update of normAbhängige properties
        /// </summary>
        public void InitializevalueByNormChange()
        {
            // The new norm ID is stored before recalculating, so a second call under the same norm
            // returns at once. When the norm has changed, both hooks run, and
            // BerechnenBiegerolleUndHakenLaenge gets true, where the grade setters pass false.
            int NormType = NemAll_ReinfNorm.ReinfNorm_GetNormID(); ;
            if (NormType == m_nNormTyp)
                return;
            m_nNormTyp = NormType;

            BerechnenBiegerolleUndHakenLaenge(true);
            AnchorageLengthsUpdate();

        }

        /// <summary>
        /// the biegeform no. 0 serialization
        /// </summary>
        /// <param name="data">the form 0 data object</param>
        public void Serialize(PG_BewBaseForm_Data data)
        {
            // Copies settings from another instance into this one, in spite of its name. Fields
            // are written directly, so no setter runs and nothing is recalculated or sent.
            // Position number, grades, diameter, SVG file, activity type and the update switches
            // are not copied. A null argument throws NullReferenceException.
            this.m_FFBewehrung = data.m_FFBewehrung;
            this.m_nNormTyp = data.m_nNormTyp;
            this.m_BetonGuete_old = data.m_BetonGuete_old;
            this.m_lfdm = data.m_lfdm;
            this.m_lfdmLangeFaktor = data.m_lfdmLangeFaktor;
            this.m_BetondeckungGleich = data.m_BetondeckungGleich;
            this.m_Betondeckung = data.m_Betondeckung;
            this.m_BetondeckungAnfang = data.m_BetondeckungAnfang;
            this.m_BetondeckungEnde = data.m_BetondeckungEnde;
            this.m_HakenAnfang = data.m_HakenAnfang;
            this.m_HakenEnde = data.m_HakenEnde;
            this.m_HakenwinkelAnf = data.m_HakenwinkelAnf;
            this.m_HakenLaengeAnf = data.m_HakenLaengeAnf;
            this.m_HakenwinkelEnd = data.m_HakenwinkelEnd;
            this.m_HakenLaengeEnd = data.m_HakenLaengeEnd;
            this.m_Projektion = data.m_Projektion;
        }

        /// <summary>
        /// aufrufe nach dem Deserialisieron der Datastruktur
        /// </summary>
        public void DataUpdateAfterLoadFavoriten()
        {
            // Display names, visibility and the picture are refreshed first. Then the code checks
            // whether the favourite's concrete grade differs from the grade the resource currently
            // holds.
            SetDisplayNameCommands();
            SetVisibility();
            SetSvgFile();
            // m_BetonGuete_old is expected to hold the grade loaded with the favourite. When it
            // matches the resource value, nothing more happens and no question is asked.
            int nBetonGuete = Convert.ToInt32(NemAll_DataResource.rrstwg_C_(12));
            if (m_BetonGuete_old != nBetonGuete)
            {
                string Message = m_strTable.GetString("IDS_FAVORITEN_ACT_TEXT");
                string Caption = m_strTable.GetString("IDS_FAVORITEN_ACT_CAPT");
                MessageBoxButtons buttons = MessageBoxButtons.YesNo;
                // Yes adopts the favourite's grade. It goes into the resource slot and the
                // concrete strength, then the code recalculates and sends, the same order as the
                // BetonGuete setter but passing true. No leaves m_BetonGuete unchanged and only
                // recalculates.
                DialogResult result = ShowMessageBox(Message, Caption, buttons, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1);
                if (result == DialogResult.Yes)
                {
                    m_BetonGuete = m_BetonGuete_old;
                    NemAll_DataResource.rrstwp_C_(12, Convert.ToDouble(m_BetonGuete));
                    double fLocalConcreteStrength = NemAll_ReinfNorm.ReinfNorm_GetConcreteStrength(m_BetonGuete, -1);
                    NemAll_DataResource.setBetonguete(fLocalConcreteStrength);
                    BerechnenBiegerolleUndHakenLaenge(true);
                    AnchorageLengthsUpdate();
                    SendValueToDormerio("BetonGuete", m_BetonGuete);
                }
                else
                {
                    BerechnenBiegerolleUndHakenLaenge(true);
                    AnchorageLengthsUpdate();
                }
            }
        }

        /// <summary>
        /// set the value by name in the property class
        /// </summary>
        /// <param name="PropertyName">the name</param>
        /// <param name="Value">the value</param>
        public virtual void SetProperty(string PropertyName, object Value)
        {
            // Entry point for values coming from the host. Each case compares before assigning, so
            // an unchanged value runs no setter and raises no refresh. Convert throws on a value
            // it cannot convert, and unknown property names are ignored.
            if (!UpdateThisClass) return;
            switch (PropertyName)
            {
                // Only Positionsnummer, lfdm, BetondeckungGleich, Betondeckung and the two hook
                // lengths raise Refresh_PG_Event after their setter. The other cases raise no
                // refresh here.
                case "Positionsnummer":
                    if (m_Positionsnummer != Convert.ToInt32(Value))
                    {
                        this.Positionsnummer = Convert.ToInt32(Value);
                        Refresh_PG_Event();
                    }
                    break;
                case "StahlGuete":
                    if (m_StahlGuete != Convert.ToInt32(Value))
                    {
                        this.StahlGuete = Convert.ToInt32(Value);
                    }
                    break;
                case "BetonGuete":
                    if (m_BetonGuete != Convert.ToInt32(Value))
                    {
                        this.BetonGuete = Convert.ToInt32(Value);
                    }
                    break;
                case "Durchmesser":
                    // Doubles are compared exactly, so a value that differs only by rounding still
                    // runs the setter.
                    if (m_Durchmesser != Convert.ToDouble(Value))
                    {
                        this.Durchmesser = Convert.ToDouble(Value);
                    }
                    break;
                case "lfdm":
                    if (m_lfdm != Convert.ToBoolean(Value))
                    {
                        this.lfdm = Convert.ToBoolean(Value);
                        Refresh_PG_Event();
                    }
                    break;
                case "BetondeckungGleich":
                    if (m_BetondeckungGleich != Convert.ToBoolean(Value))
                    {
                        this.BetondeckungGleich = Convert.ToBoolean(Value);
                        Refresh_PG_Event();
                    }
                    break;
                case "Betondeckung":
                    if (m_Betondeckung != Convert.ToDouble(Value))
                    {
                        this.Betondeckung = Convert.ToDouble(Value);
                        Refresh_PG_Event();
                    }
                    break;
                case "BetondeckungAnfang":
                    if (m_BetondeckungAnfang != Convert.ToDouble(Value))
                    {
                        this.BetondeckungAnfang = Convert.ToDouble(Value);
                    }
                    break;
                case "BetondeckungEnde":
                    if (m_BetondeckungEnde != Convert.ToDouble(Value))
                    {
                        this.BetondeckungEnde = Convert.ToDouble(Value);
                    }
                    break;
                case "HakenwinkelAnf":
                    if (m_HakenwinkelAnf != Convert.ToDouble(Value))
                    {
                        this.HakenwinkelAnf = Convert.ToDouble(Value);
                    }
                    break;
                case "HakenLaengeAnf":
                    if (m_HakenLaengeAnf != Convert.ToDouble(Value))
                    {
                        this.HakenLaengeAnf = Convert.ToDouble(Value);
                        Refresh_PG_Event();
                    }
                    break;
                case "HakenwinkelEnd":
                    if (m_HakenwinkelEnd != Convert.ToDouble(Value))
                    {
                        this.HakenwinkelEnd = Convert.ToDouble(Value);
                    }
                    break;
                case "HakenLaengeEnd":
                    if (m_HakenLaengeEnd != Convert.ToDouble(Value))
                    {
                        this.HakenLaengeEnd = Convert.ToDouble(Value);
                        Refresh_PG_Event();
                    }
                    break;
            }
        }

        /// <summary>
        /// berechnung biegerolle DormeRio
        /// </summary>
        public virtual double GetNormBiegerolleDurchmesser()
        {
            // Uses the plain type for the form: 4 for stirrup forms, 1 otherwise, never the hook
            // variant 5.
            return GetNormBiegerolleDurchmesser(false);
        }

        /// <summary>
        /// berechnung biegerolle DormeRio
        /// </summary>
        public virtual double GetNormBiegerolleDurchmesser(bool BuegelHaken)
        {
            double dMinAnker = 0.0;

            // Type selection: 4 when BiegeformIstBuegel is true, otherwise 1. It becomes 5 only
            // when BuegelHaken is requested and the form is a stirrup; a non-stirrup form stays at
            // 1 even with BuegelHaken.
            int nTyp = BiegeformIstBuegel() ? 4 : 1;
            if (BuegelHaken && BiegeformIstBuegel()) // siehe ExpForm17
                nTyp = 5;
            // The norm call takes the type, steel grade, steel short name and diameter, and the
            // result is divided by the diameter. For example, a returned value of 80 with a
            // diameter of 20 gives 4. dMinAnker is filled through ref but is not used after the
            // call.
            double fBiegeRollenFaktor = NemAll_ReinfNorm.ReinfNorm_BendingRollerDiameter(nTyp, m_StahlGuete, m_SteelShortName, m_Durchmesser, ref dMinAnker, -1);
            fBiegeRollenFaktor /= m_Durchmesser;
            return fBiegeRollenFaktor;
        }

        /// <summary>
        /// berechnung biegerolle
        /// </summary>
        public virtual void SetNormBiegerolleDurchmesser()
        {
        }

        /// <summary>
        /// alle Werte an Dormerio senden
        /// </summary>
        public virtual void SendAllValuesToDormerio()
        {
            // The base-class flag stays true while these ten values are sent and is cleared
            // afterwards. lfdm, lfdmLangeFaktor, BetondeckungGleich, the start and end covers, and
            // the two hook flags are not part of this batch. Each send goes through the override,
            // so nothing leaves while m_nUpdateDormerio is 0.
            m_bAllValuesToDormeRioActive = true;
            SendValueToDormerio("Positionsnummer", m_Positionsnummer);
            SendValueToDormerio("StahlGuete", m_StahlGuete);
            SendValueToDormerio("BetonGuete", m_BetonGuete);
            SendValueToDormerio("Durchmesser", m_Durchmesser);
            SendValueToDormerio("Betondeckung", m_Betondeckung);
            SendValueToDormerio("HakenwinkelAnf", m_HakenwinkelAnf);
            SendValueToDormerio("HakenLaengeAnf", m_HakenLaengeAnf);
            SendValueToDormerio("HakenwinkelEnd", m_HakenwinkelEnd);
            SendValueToDormerio("HakenLaengeEnd", m_HakenLaengeEnd);
            SendValueToDormerio("Projektion", m_Projektion);
            m_bAllValuesToDormeRioActive = false;
        }

        /// <summary>
        /// die Positionsnummer
        /// </summary>
        [PropertyGrResourcesType((GrResourcesType)11587)]
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        [GlobalizedProperty(CategoryId = "IDS_ALLGEMEIN", DisplayNameId = "IDS_POSNUMMER", DescriptionId = "IDS_POSNUMMER_DESC")]
        [PropertySvg(ActiveSvgFile="Stabform_Activ")]
        [Browsable(true), XmlIgnore, PropertyOrder(0)]
        public int Positionsnummer
        {
            get { return m_Positionsnummer; }
            set
            {
                // The existence check is evaluated first, even when DialogUpdate is false. A taken
                // number with DialogUpdate set shows an error and keeps the old number. Without
                // DialogUpdate, any number is stored without being sent.
                if (ActualPositionNrExist(value) && DialogUpdate)
                {
                    string Message = m_strTable.GetString("IDS_FFBEW2000_ERROR_001");
                    string Caption = m_strTable.GetString("IDS_FFBEW2000_ERROR_CAPTION");
                    MessageBoxButtons buttons = MessageBoxButtons.OK;
                    ShowMessageBox(Message, Caption, buttons, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1);
                }
                else
                {
                    m_Positionsnummer = value;
                    if (DialogUpdate)
                    {
                        SendValueToDormerio("Positionsnummer", m_Positionsnummer);
                    }
                }
            }
        }

        /// <summary>
        /// the beton
        /// </summary>
        [TypeConverter(typeof(Converter_IngBauBetonGuete))]
        [GlobalizedProperty(CategoryId = "IDS_ALLGEMEIN", DisplayNameId = "IDS_BETON", DescriptionId = "IDS_BETON_DESC")]
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        [Browsable(true)]
        [PropertyGrResourcesType((GrResourcesType)12859)]
        [PropertyOrder(10)]
        [PropertySvg(ActiveSvgFile="Stabform_Activ")]
        public int BetonGuete
        {
            get { return m_BetonGuete; }
            set
            {
                // The value goes into m_BetonGuete_old whether or not DialogUpdate is set.
                // BetonGuete has no XmlIgnore, so XmlSerializer assigns through this setter while
                // loading, and the loaded grade stays available for DataUpdateAfterLoadFavoriten.
                m_BetonGuete_old = value;
                if (DialogUpdate)
                {
                    m_BetonGuete = value;
                    // The resource slot and the concrete strength derived from the grade are
                    // updated before the recalculation hooks run. The grade is sent last.
                    NemAll_DataResource.rrstwp_C_(12, Convert.ToDouble(m_BetonGuete));
                    double fLocalConcreteStrength = NemAll_ReinfNorm.ReinfNorm_GetConcreteStrength(m_BetonGuete, -1);
                    NemAll_DataResource.setBetonguete(fLocalConcreteStrength);
                    BerechnenBiegerolleUndHakenLaenge(false);  // bei der Betonguete es reicht auch die Biegerollen zu aktualisieren
                    AnchorageLengthsUpdate();
                    SendValueToDormerio("BetonGuete", m_BetonGuete);
                }
            }
        }

        /// <summary>
        /// the stahl gute
        /// </summary>
        [TypeConverter(typeof(Converter_IngBauStahlGuete))]
        [GlobalizedProperty(CategoryId = "IDS_ALLGEMEIN", DisplayNameId = "IDS_BETONSTAHL", DescriptionId = "IDS_BETONSTAHL_DESC")]
        [Browsable(true), XmlIgnore]
        [PropertyGrResourcesType((GrResourcesType)11599)]
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        [PropertySvg(ActiveSvgFile = "Stabform_Activ")]
        [PropertyOrder(20)]
        public int StahlGuete
        {
            get { return m_StahlGuete; }
            set
            {
                // iError starts at 1, so a value of 0 or less returns with nothing changed.
                // set_akt_qsreihen can reject the grade with a nonzero result, or adjust the value
                // through its ref parameter before it is stored.
                int iErrorOut = 1;
                int iError = 1;
                if (value > 0)
                    iError = NemAll_DataResource.set_akt_qsreihen(ref value);

                if (iError != 0)
                    return;
                m_StahlGuete = value;
                NemAll_DataResource.setaktuelleStahlguete(Convert.ToDouble(m_StahlGuete));
                // krstwb checks the current diameter for the new steel grade. If it returns an
                // unchanged value, nothing is assigned. If it returns 28 for 25, Durchmesser
                // becomes 28. An error or a result of 0 or less sets it to 10.
                double dcorrectDiameter = Durchmesser;
                double dInOutValue = dcorrectDiameter;
                NemAll_Ingbau.krstwb(ref dInOutValue, ref iErrorOut);
                if (dInOutValue != dcorrectDiameter)
                    Durchmesser = (iErrorOut != 0 || dInOutValue <= 0) ? 10 : dInOutValue;
                // The short name is refreshed before the recalculation, so bending-roller lookups
                // in the hooks see the new steel.
                SetSteelShortName();
                if (DialogUpdate)
                {
                    BerechnenBiegerolleUndHakenLaenge(false);
                    AnchorageLengthsUpdate();
                    SendValueToDormerio("StahlGuete", m_StahlGuete);
                }
            }
        }

        /// <summary>
        /// the diameter
        /// </summary>
        [TypeConverter(typeof(Converter_Diameter))]
        [GlobalizedProperty(CategoryId = "IDS_ALLGEMEIN", DisplayNameId = "IDS_DURCHMESSER", DescriptionId = "IDS_DURCHMESSER_DESC")]
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        [Browsable(true)]
        [PropertyGrResourcesType((GrResourcesType)11439)]
        [PropertySvg(ActiveSvgFile="Stabform_Activ", SvgId="D", SvgEditable=true)]
        [PropertyOrder(30)]
        public double Durchmesser
        {
            get { return m_Durchmesser; }
            set
            {
                // Delegates to a virtual method that does nothing in this class. In the base
                // class, assignments from the grid, from SetProperty or from the StahlGuete check
                // therefore leave m_Durchmesser unchanged.
                SetDurchmesser(value);
            }
        }

        /// <summary>
        /// setter
        /// </summary>
        protected virtual void SetDurchmesser(double value)
        {
        }
        /// <summary>
        /// laufende Meter
        /// </summary>
        [Browsable(true)]
        [GlobalizedProperty(CategoryId = "IDS_GEOMETRIE", DisplayNameId = "IDS_LFDM", DescriptionId = "IDS_LFDM_DESC")]
        [TypeConverter(typeof(Converter_CheckBox)), XmlIgnore]
        [Editor(typeof(Editor_CheckBox), typeof(UITypeEditor))]
        [PropertyOrder(62)]
        public bool lfdm
        {
            get { return m_lfdm; }
            set
            {
                // Unlike most setters, this one sends without checking DialogUpdate. It also
                // refreshes visibility, although SetVisibility in this class hides the row anyway.
                m_lfdm = value;
                SetVisibility();
                SendValueToDormerio("lfdm", m_lfdm);
            }
        }

        /// <summary>
        /// the lfdm faktor
        /// </summary>
        [Browsable(true)]
        [GlobalizedProperty(CategoryId = "IDS_GEOMETRIE", DisplayNameId = "IDS_LFDMLEANGEFAKTOR", DescriptionId = "IDS_LFDMLEANGEFAKTOR_DESC")]
        [PropertyGrResourcesType(GrResourcesType.Simple)]
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        [PropertyOrder(64)]
        public double lfdmLangeFaktor
        {
            get { return m_lfdmLangeFaktor; }
            set
            {
                m_lfdmLangeFaktor = value;
                SendValueToDormerio("lfdmLangeFaktor", m_lfdmLangeFaktor);
            }
        }

        /// <summary>
        /// der FFBewehrung type
        /// </summary>
        [Browsable(true)]
        [GlobalizedProperty(CategoryId = "IDS_GEOMETRIE", DisplayNameId = "IDS_BUGELTYP", DescriptionId = "IDS_BUGELTYP_DESC")]
        [PropertySvg(ActiveSvgFile = "Stabform_Activ", SvgEditable = false, SvgId = "GBT")]
        [TypeConverter(typeof(Converter_BiegeFormTyp))]
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        [PropertyOrder(60)]
        public string FFBewehrung
        {
            // The getter and setter both go through virtual methods. The base setter ignores the
            // value, so only a derived class can change the form name through this property.
            get { return GetFFBewehrung(); }
            set
            {
                SetFFBewehrung(value);
            }
        }

        /// <summary>
        /// setter
        /// </summary>
        protected virtual void SetFFBewehrung(string value)
        {
        }

        /// <summary>
        /// getter
        /// </summary>
        protected virtual string GetFFBewehrung()
        {
            return this.m_FFBewehrung;
        }

        /// <summary>
        /// the betondeckung gleich
        /// </summary>
        [Browsable(true)]
        [GlobalizedProperty(CategoryId = "IDS_GEOMETRIE", DisplayNameId = "IDS_BETONDECKUNGGLEICH", DescriptionId = "IDS_BETONDECKUNGGLEICH_DESC")]
        [PropertySvg(ActiveSvgFile = "Stabform_Activ")]
        [TypeConverter(typeof(Converter_CheckBox))]
        [Editor(typeof(Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor))]
        [PropertyOrder(90)]
        public bool BetondeckungGleich
        {
            get { return m_BetondeckungGleich; }
            set
            {
                // Passes the flag to a virtual setter that does nothing here. The flag is read
                // directly by SetSvgFile to choose between paired pictures.
                SetBetondeckungGleich(value);
            }
        }

        /// <summary>
        /// setter
        /// </summary>
        protected virtual void SetBetondeckungGleich(bool value)
        {
        }

        /// <summary>
        /// the betondeckung
        /// </summary>
        [Browsable(true)]
        [GlobalizedProperty(CategoryId = "IDS_GEOMETRIE", DisplayNameId = "IDS_BETONDECKUNG", DescriptionId = "IDS_BETONDECKUNG_DESC")]
        [PropertySvg(ActiveSvgFile = "Stabform_Activ", SvgEditable = true, SvgId = "BD")]
        [PropertyGrResourcesType((GrResourcesType)12211)]
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        [TypeConverter(typeof(BetondeckungConverter))]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [PropertyOrder(110)]
        public double Betondeckung
        {
            get { return m_Betondeckung; }
            set
            {
                SetBetondeckung(value);
            }
        }
        /// <summary>
        /// Keeps the old cover so it can be restored. Anchorage lengths are recalculated before the
        /// send. Only a return of exactly 1 restores the previous value; any other result keeps the
        /// new one.
        /// </summary>
        protected virtual void SetBetondeckung(double value)
        {
            double dOldVal = m_Betondeckung;
            m_Betondeckung = value;

            if (DialogUpdate)
            {
                AnchorageLengthsUpdate();
                int iErrorSend = SendValueToDormerio("Betondeckung", m_Betondeckung);
                if (iErrorSend == 1)
                {
                    m_Betondeckung = dOldVal;
                }
            }
        }

        /// <summary>
        /// the betondeckung am anfang
        /// </summary>
        [Browsable(true), GlobalizedProperty(CategoryId = "IDS_GEOMETRIE", DisplayNameId = "IDS_BETONDECKUNGANFANG", DescriptionId = "IDS_BETONDECKUNGANFANG_DESC")]
        [PropertySvg(ActiveSvgFile = "Stabform_Activ", SvgEditable = true, SvgId = "BA")]
        [PropertyGrResourcesType((GrResourcesType)12211)]
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        [TypeConverter(typeof(BetondeckungConverter))]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [PropertyOrder(150)]
        public double BetondeckungAnfang
        {
            get { return m_BetondeckungAnfang; }
            set
            {
                SetBetondeckungAnfang(value);
            }
        }

        /// <summary>
        /// setter
        /// </summary>
        protected virtual void SetBetondeckungAnfang(double value)
        {
            // Same rollback rule as SetBetondeckung: only a send result of 1 restores the old
            // start cover. No anchorage recalculation runs for the start cover.
            double dOldVal = m_BetondeckungAnfang;
            m_BetondeckungAnfang = value;

            if (DialogUpdate)
            {
                int iErrorSend = SendValueToDormerio("BetondeckungAnfang", m_BetondeckungAnfang);
                if (iErrorSend == 1)
                {
                    m_BetondeckungAnfang = dOldVal;
                }
            }
        }

        /// <summary>
        /// betondeckung ende
        /// </summary>
        [Browsable(true), GlobalizedProperty(CategoryId = "IDS_GEOMETRIE", DisplayNameId = "IDS_BETONDECKUNGENDE", DescriptionId = "IDS_BETONDECKUNGENDE_DESC")]
        [PropertySvg(ActiveSvgFile = "Stabform_Activ", SvgEditable = true, SvgId = "BE")]
        [PropertyGrResourcesType((GrResourcesType)12211)]
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        [TypeConverter(typeof(BetondeckungConverter))]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [PropertyOrder(160)]
        public double BetondeckungEnde
        {
            get { return m_BetondeckungEnde; }
            set
            {
                SetBetondeckungEnde(value);
            }
        }

        /// <summary>
        /// setter
        /// </summary>
        protected virtual void SetBetondeckungEnde(double value)
        {
            // End-cover counterpart of SetBetondeckungAnfang, with the same rollback on a send
            // result of 1.
            double dOldVal = m_BetondeckungEnde;
            m_BetondeckungEnde = value;

            if (DialogUpdate)
            {
                int iErrorSend = SendValueToDormerio("BetondeckungEnde", m_BetondeckungEnde);
                if (iErrorSend == 1)
                {
                    m_BetondeckungEnde = dOldVal;
                }
            }
        }

        /// <summary>
        /// haken am anfang, der eine Wahrheits-Wert gibt Auskunft über die gewünschte Hakenanwendung
        /// </summary>
        [Browsable(true), GlobalizedProperty(CategoryId = "IDS_GEOMETRIE", DisplayNameId = "IDS_HAKENANFANG", DescriptionId = "IDS_HAKENANFANG_DESC")]
        [PropertyCheckBox(SvgFileID = "Stabform_Activ", CheckBoxID = "IDS_Stabform_HCA")]
        [PropertySvg(ActiveSvgFile = "Stabform_Activ", SvgEditable = true, SvgId = "HCA")]
        [Editor(typeof(Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor))]
        [TypeConverter(typeof(Converter_CheckBox))]
        [PropertyOrder(240)]
        public bool HakenAnfang
        {
            get { return m_HakenAnfang; }
            set
            {
                SetHakenAnfang(value);
            }
        }

        /// <summary>
        /// setter
        /// </summary>
        protected virtual void SetHakenAnfang(bool value)
        {
            m_HakenAnfang = value;
            if (DialogUpdate)
            {
                // In Write mode the send counter is zeroed while hooks and anchorage are
                // recalculated. The hook lengths written back during that step then stay local,
                // because SetHakenLaengeAnf/End and SendValueToDormerio both check this counter.
                // The counter is restored before the hook flag itself is sent.
                int iOld = m_nUpdateDormerio;
                // In any mode other than Write, the counter stays as it is. Hook lengths written
                // during the recalculation are then sent one by one, and the hook flag itself is
                // not sent.
                if (m_ActivityType == ActivityType.Write)
                {
                    m_nUpdateDormerio = 0;
                }
                BerechnenBiegerolleUndHakenLaenge(false);
                AnchorageLengthsUpdate();
                if (m_ActivityType == ActivityType.Write)
                {
                    m_nUpdateDormerio = iOld;
                    SendValueToDormerio("HakenAnfang", m_HakenAnfang);
                }
                // Visibility is refreshed in every activity type, after the recalculation, while
                // DialogUpdate is set.
                SetVisibility();
            }
        }

        /// <summary>
        /// der hakengwinkel beim Anfang
        /// </summary>
        [Browsable(true)]
        [GlobalizedProperty(CategoryId = "IDS_GEOMETRIE", DisplayNameId = "IDS_HAKENWINKELANF", DescriptionId = "IDS_HAKENWINKELANF_DESC")]
        [PropertySvg(ActiveSvgFile = "Stabform_Activ", SvgEditable = true, SvgId = "HWA")]
        [PropertyGrResourcesType((GrResourcesType)13593)]
        [TypeConverter(typeof(Converter_HookAngle))]
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        [PropertyOrder(250)]
        public double HakenwinkelAnf
        {
            get { return m_HakenwinkelAnf; }
            set
            {
                SetHakenwinkelAnf(value);
            }
        }

        /// <summary>
        /// setter
        /// </summary>
        protected virtual void SetHakenwinkelAnf(double value)
        {
            m_HakenwinkelAnf = value;
            if (DialogUpdate)
            {
                // Differs from SetHakenAnfang: the counter is restored in every mode, and the
                // angle is sent in every mode, not only in Write.
                int iOld = m_nUpdateDormerio;
                if (m_ActivityType == ActivityType.Write)
                {
                    m_nUpdateDormerio = 0;
                }
                BerechnenBiegerolleUndHakenLaenge(false);
                AnchorageLengthsUpdate();
                m_nUpdateDormerio = iOld;
                SendValueToDormerio("HakenwinkelAnf", m_HakenwinkelAnf);
            }
        }

        /// <summary>
        /// die HakenLaenge bei Anfang 
        /// </summary>
        [Browsable(true)]
        [GlobalizedProperty(CategoryId = "IDS_GEOMETRIE", DisplayNameId = "IDS_HAKENLAENGEANF", DescriptionId = "IDS_HAKENLAENGEANF_DESC")]
        [PropertySvg(ActiveSvgFile = "Stabform_Activ", SvgEditable = true, SvgId = "HLA")]
        [PropertyGrResourcesType((GrResourcesType)13519)]
        [TypeConverter(typeof(Converter_DimLength))]
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [PropertyOrder(260)]
        public double HakenLaengeAnf
        {
            get { return m_HakenLaengeAnf; }
            set
            {
                SetHakenLaengeAnf(value);
            }
        }

        /// <summary>
        /// setter
        /// </summary>
        protected virtual void SetHakenLaengeAnf(double value)
        {
            // Skips the send while the counter is 0, so a length written back during a
            // recalculation in Write mode stays local. It is stored locally in all cases.
            m_HakenLaengeAnf = value;
            if (DialogUpdate && m_nUpdateDormerio != 0)
            {
                SendValueToDormerio("HakenLaengeAnf", m_HakenLaengeAnf);
            }
        }

        /// <summary>
        /// haken am ende
        /// </summary>
        [Browsable(true), GlobalizedProperty(CategoryId = "IDS_GEOMETRIE", DisplayNameId = "IDS_HAKENENDE", DescriptionId = "IDS_HAKENENDE_DESC")]
        [PropertyCheckBox(SvgFileID = "Stabform_Activ", CheckBoxID = "IDS_Stabform_HCE")]
        [PropertySvg(ActiveSvgFile = "Stabform_Activ", SvgEditable = true, SvgId = "HCE")]
        [Editor(typeof(Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor))]
        [TypeConverter(typeof(Converter_CheckBox))]
        [PropertyOrder(270)]
        public bool HakenEnde
        {
            get { return m_HakenEnde; }
            set
            {
                SetHakenEnde(value);
            }
        }

        /// <summary>
        /// setter
        /// </summary>
        protected virtual void SetHakenEnde(bool value)
        {
            // End-hook counterpart of SetHakenAnfang, with the same zeroing and restoring of the
            // counter in Write mode and the same send of the flag only in Write.
            m_HakenEnde = value;
            if (DialogUpdate)
            {
                int iOld = m_nUpdateDormerio;
                if (m_ActivityType == ActivityType.Write)
                {
                    m_nUpdateDormerio = 0;
                }
                BerechnenBiegerolleUndHakenLaenge(false);
                AnchorageLengthsUpdate();
                if (m_ActivityType == ActivityType.Write)
                {
                    m_nUpdateDormerio = iOld;
                    SendValueToDormerio("HakenEnde", m_HakenEnde);
                }
                SetVisibility();
            }
        }

        /// <summary>
        /// der hakengwinkel beim ende
        /// </summary>
        [Browsable(true)]
        [GlobalizedProperty(CategoryId = "IDS_GEOMETRIE", DisplayNameId = "IDS_HAKENWINKELEND", DescriptionId = "IDS_HAKENWINKELEND_DESC")]
        [PropertySvg(ActiveSvgFile = "Stabform_Activ", SvgEditable = true, SvgId = "HWE")]
        [PropertyGrResourcesType((GrResourcesType)13595)]
        [TypeConverter(typeof(Converter_HookAngle))]
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        [PropertyOrder(280)]
        public double HakenwinkelEnd
        {
            get { return m_HakenwinkelEnd; }
            set
            {
                SetHakenwinkelEnd(value);
            }
        }

        /// <summary>
        /// setter
        /// </summary>
        protected virtual void SetHakenwinkelEnd(double value)
        {
            m_HakenwinkelEnd = value;
            if (DialogUpdate)
            {
                // End-angle counterpart of SetHakenwinkelAnf. The counter is restored and the
                // angle is sent in every activity type.
                int iOld = m_nUpdateDormerio;
                if (m_ActivityType == ActivityType.Write)
                {
                    m_nUpdateDormerio = 0;
                }
                BerechnenBiegerolleUndHakenLaenge(false);
                AnchorageLengthsUpdate();
                m_nUpdateDormerio = iOld;
                SendValueToDormerio("HakenwinkelEnd", m_HakenwinkelEnd);
            }
        }

        /// <summary>
        /// die HakenLaenge bei Ende, Länge am Ende
        /// </summary>
        [Browsable(true)]
        [GlobalizedProperty(CategoryId = "IDS_GEOMETRIE", DisplayNameId = "IDS_HAKENLAENGEEND", DescriptionId = "IDS_HAKENLAENGEEND_DESC")]
        [PropertySvg(ActiveSvgFile = "Stabform_Activ", SvgEditable = true, SvgId = "HLE")]
        [PropertyGrResourcesType((GrResourcesType)13521)]
        [TypeConverter(typeof(Converter_DimLength))]
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [PropertyOrder(290)]
        public double HakenLaengeEnd
        {
            get { return m_HakenLaengeEnd; }
            set
            {
                SetHakenLaengeEnd(value);
            }
        }

        /// <summary>
        /// setter
        /// </summary>
        protected virtual void SetHakenLaengeEnd(double value)
        {
            // Like SetHakenLaengeAnf, the send is skipped while the counter is 0.
            m_HakenLaengeEnd = value;
            if (DialogUpdate && m_nUpdateDormerio != 0)
            {
                SendValueToDormerio("HakenLaengeEnd", m_HakenLaengeEnd);
            }
        }
        // ab hier nur Daten ohne UEbergabe von Werten an Dormerio
        /// <summary>
        /// der norm index
        /// </summary>
        [Browsable(false)]
        public int NormTyp { get { return m_nNormTyp; } set { m_nNormTyp = value; } }
        /// <summary>
        /// der Projektions index
        /// </summary>
        [Browsable(false), XmlIgnore]
        public Projektion Projektion { get { return m_Projektion; } set { m_Projektion = value; } }

        /// <summary>
        /// der BetonGuete_old index
        /// </summary>
        [Browsable(false), XmlIgnore]
        public int BetonGuete_old { get { return m_BetonGuete_old; } set { m_BetonGuete_old = value; } }

        /// <summary>
        /// der svg file
        /// </summary>
        [Browsable(false), XmlIgnore]
        public string SvgFile { get { return m_SvgFile; } set { m_SvgFile = value; } }

        /// <summary>
        /// Here you put the activitytype at the svgGraphic
        /// </summary>
        [Browsable(false), XmlIgnore]
        public ActivityType ActivityType { get { return m_ActivityType; } set { SetActivityType(value); } }

        /// <summary>
        /// einmalige Setzung aller dynamische properties
        /// </summary>
        protected virtual void SetActivityType(ActivityType value)
        {
            // Every change of activity type refreshes visibility, the grid and the graphic. The
            // graphic step does nothing until the picture has been initialised.
            m_ActivityType = value;
            SetVisibility();
            Refresh_PG_Event();
            AktGrafikAktualisieren();
        }

        /// <summary>
        /// Here you activate the set properties from dormerio
        /// </summary>
        [Browsable(false), XmlIgnore]
        public bool UpdateThisClass { get { return m_UpdateThisClass; } set { m_UpdateThisClass = value; } }

        /// <summary>
        /// Here you Dormerio update this class
        /// </summary>
        [Browsable(false), XmlIgnore]
        public int UpdateDormerio { get { return m_nUpdateDormerio; } set { m_nUpdateDormerio = value; } }

        /// <summary>
        /// wenn die Biegerolle aktiv ist
        /// </summary>
        [Browsable(false), XmlIgnore]
        public bool BoolBiegerolleAlsFaktor
        {
            get { return m_bBiegerolleAlsFaktor; }
            set { SetBoolBiegerolleAlsFaktor(value); }
        }

        /// <summary>
        /// wenn die Biegerolle fuer die Haken aktiv ist
        /// </summary>
        [Browsable(false), XmlIgnore]
        public bool BiegerolleGiltFuerHaken
        {
            get { return m_bBiegerolleGiltFuerHaken; }
            set { SetBiegerolleGiltFuerHaken(value); }
        }

        /// <summary>
        /// setter
        /// </summary>
        protected virtual void SetBoolBiegerolleAlsFaktor(bool value)
        {
        }

        /// <summary>
        /// setter
        /// </summary>
        protected virtual void SetBiegerolleGiltFuerHaken(bool value)
        {
        }

        /// <summary>
        /// set visibility
        /// </summary>
        public virtual void SetVisibility()
        {
            // Relies on the lfdm and lfdmLangeFaktor entries registered by AddPropertyCommands. In
            // this class both rows are hidden whatever the value of lfdm.
            PropertyCommands["lfdm"].Visible = false;
            PropertyCommands["lfdm"].ReadOnly = false;
            PropertyCommands["lfdmLangeFaktor"].Visible = false;
        }

        /// <summary>
        /// in diese Methode alle update-Commands schreiben
        /// wird von Dormerio aufgerufen.
        /// </summary>
        public virtual void DataUpdate()
        {
            // Goes through the virtual getter, so a derived GetFFBewehrung decides whether the
            // form counts as empty.
            if (this.FFBewehrung == string.Empty)
                return;
            SetVisibility();
            SetSvgFile();
        }

        /// <summary>
        /// One-shot start of the picture. Later calls return at once until
        /// SetGraphicInitialised(false) clears the flag again.
        /// </summary>
        public override void InitPictureInActiveGraphic()
        {
            if (m_bGraphicInitialised)
                return;
            m_bGraphicInitialised = true;
            AktGrafikAktualisieren();
        }

        /// <summary>
        /// abfrage ist das Biegeform ein Buegel?
        /// </summary>
        public bool BiegeformIstBuegel()
        {
            // Switches on the field directly, not on the virtual FFBewehrung getter. ExpForm24e,
            // ExpForm24f and ExpForm21 are not stirrups here, although EisenTyp maps them to
            // stirrup types.
            switch (m_FFBewehrung)
            {
                case "Flaeche":
                case "ExpForm12":
                case "ExpForm13":
                case "ExpForm15":
                case "ExpForm16.1":
                case "ExpForm16.2":
                case "ExpForm17":
                    return true;
                default:
                    return false;
            }
        }

        /// <summary>
        /// abfrage ist das Biegeform mit parallen Haken
        /// </summary>
        public bool BiegeformParallelHooksAllowed()
        {
            // Reads the virtual getter. "Flaeche" returns true directly, and every other name
            // gives whatever BiegeformIstBuegel returns for the field.
            switch (FFBewehrung)
            {
                case "Flaeche":
                    return true;
                default:
                    return BiegeformIstBuegel();
            }
        }

        /// <summary>
        /// abfrage ist das Biegeform mit winkel haleirende Haken
        /// </summary>
        public bool BiegeformWinkelHalbierendeHooksAllowed()
        {
            // Same rule as BiegeformParallelHooksAllowed, so the two checks currently return the
            // same answer for every form.
            switch (FFBewehrung)
            {
                case "Flaeche":
                    return true;
                default:
                    return BiegeformIstBuegel();
            }
        }

        /// <summary>
        /// berechneter Hakenwinkel für parallele und winkelhalbierende Haken
        /// </summary>
        /// <param name="localHakenWinkel"></param>
        public void SetCalculatedValueForAngle(ref double localHakenWinkel)
        {
            // Replaces two marker values by real angles: exactly 0 becomes 90 when parallel hooks
            // are allowed, and exactly 2000000.0 becomes 135 when bisecting hooks are allowed.
            // Every other value, or a marker on a form that does not allow it, passes through
            // unchanged.
            if (localHakenWinkel == 0 && BiegeformParallelHooksAllowed())
                localHakenWinkel = 90.0;
            else if (localHakenWinkel == 2000000.0 && BiegeformWinkelHalbierendeHooksAllowed())
                localHakenWinkel = 135.0;
        }

        /// <summary>
        /// ermitteln der Grösse EisenTyp
        /// </summary>
        public EisenTyp EisenTyp()
        {
            // Maps the form name to the bar type. Names not listed, for example ExpForm14a, fall
            // to LangesEisen, the same result as ExpForm1.
            switch (this.FFBewehrung)
            {
                case "ExpForm13":
                case "ExpForm12":
                case "ExpForm24e":
                case "ExpForm24f":
                case "ExpForm15":
                    return NemReinforcement.EisenTyp.UBuegel;
                case "ExpForm16.1":
                case "ExpForm16.2":
                case "ExpForm17":
                case "ExpForm21":
                    return NemReinforcement.EisenTyp.GeschlossenerBuegel;
                case "ExpForm1":
                case "ExpForm4":
                case "ExpForm2":
                case "Form27":
                    return NemReinforcement.EisenTyp.LangesEisen;
                case "ExpForm18":
                case "ExpForm19":
                    return NemReinforcement.EisenTyp.UBuegelUndRechteck;
                case "Form26":
                    return NemReinforcement.EisenTyp.UBuegelKApF;
                case "Form20":
                    return NemReinforcement.EisenTyp.Halbrund;
                case "Modification":
                    return NemReinforcement.EisenTyp.EisenMantel;
                case "Flaeche":
                case "Kreis":
                    return NemReinforcement.EisenTyp.Flaechenausdehnung;
                case "Form25":
                    return NemReinforcement.EisenTyp.UBuegelWendel;
                case "ExpForm51":
                case "ExpForm52":
                    return NemReinforcement.EisenTyp.KreisUndHeliX;
                case "Frei":
                    return NemReinforcement.EisenTyp.Frei;
                default:
                    return NemReinforcement.EisenTyp.LangesEisen;
            }
        }

        /// <summary>
        /// Clears or sets the graphic flag. Setting it to false lets InitPictureInActiveGraphic
        /// draw again.
        /// </summary>
        public void SetGraphicInitialised(bool value)
        {
            m_bGraphicInitialised = value;
        }

        /// <summary>
        /// in den Strecken Formen 
        /// </summary>
        /// <param name="newuebtyp">der neue Typ</param>
        public virtual void SetUebergreifungsTyp(string newuebtyp)
        {
        }

        /// <summary>
        /// Die Propertie-Commands setzen Werte
        /// </summary>
        protected virtual void AddPropertyCommands()
        {
            // Registers the grid rows that SetVisibility and derived classes look up by name, so
            // it has to run before they are indexed. Only lfdmLangeFaktor is registered with false
            // as the second argument.
            PropertyCommands.Add(new PropertyCommand("FFBewehrung", true, false));
            PropertyCommands.Add(new PropertyCommand("lfdm", true, false));
            PropertyCommands.Add(new PropertyCommand("lfdmLangeFaktor", false, false));
            PropertyCommands.Add(new PropertyCommand("BetondeckungGleich", true, false));
            PropertyCommands.Add(new PropertyCommand("Betondeckung", true, false));
            PropertyCommands.Add(new PropertyCommand("BetondeckungAnfang", true, false));
            PropertyCommands.Add(new PropertyCommand("BetondeckungEnde", true, false));
            PropertyCommands.Add(new PropertyCommand("HakenAnfang", true, false));
            PropertyCommands.Add(new PropertyCommand("HakenEnde", true, false));
            PropertyCommands.Add(new PropertyCommand("HakenwinkelAnf", true, false));
            PropertyCommands.Add(new PropertyCommand("HakenLaengeAnf", true, false));
            PropertyCommands.Add(new PropertyCommand("HakenwinkelEnd", true, false));
            PropertyCommands.Add(new PropertyCommand("HakenLaengeEnd", true, false));
        }

        /// <summary>
        /// getter
        /// </summary>
        protected virtual string LocalSvgFile()
        {
            // Returns an empty string in this class, so the "Frei" form shows no picture unless a
            // derived class supplies one.
            return string.Empty;
        }

        /// <summary>
        /// setter for the svg für jede Form einen entsprechenden Bilddatei
        /// </summary>
        protected virtual void SetSvgFile()
        {
            string newsvg;
            // Each form maps to one picture name. Most forms have a pair, chosen by
            // m_BetondeckungGleich. Form27, Flaeche, Kreis, Form26, Form20 and Form25 have a
            // single picture.
            switch (FFBewehrung)
            {
                case "Frei":
                    newsvg = LocalSvgFile();
                    break;
                case "ExpForm13":
                    if (m_BetondeckungGleich)
                        newsvg = "Stabform_Form1_F01";
                    else
                        newsvg = "Stabform_Form1_F02";
                    break;
                case "ExpForm12":
                    if (m_BetondeckungGleich)
                        newsvg = "Stabform_Form1_F09";
                    else
                        newsvg = "Stabform_Form1_F10";
                    break;
                case "ExpForm24e":
                    if (m_BetondeckungGleich)
                        newsvg = "Stabform_Form1_F07";
                    else
                        newsvg = "Stabform_Form1_F08";
                    break;
                case "ExpForm24f":
                    if (m_BetondeckungGleich)
                        newsvg = "Stabform_Form1_F11";
                    else
                        newsvg = "Stabform_Form1_F12";
                    break;
                case "ExpForm15":
                    if (m_BetondeckungGleich)
                        newsvg = "Stabform_Form1_F05";
                    else
                        newsvg = "Stabform_Form1_F06";
                    break;
                // ExpForm14a and ExpForm16.1 share the same two pictures.
                case "ExpForm14a":
                    if (m_BetondeckungGleich)
                        newsvg = "Stabform_Form2_F01";
                    else
                        newsvg = "Stabform_Form2_F02";
                    break;
                case "ExpForm16.1":
                    if (m_BetondeckungGleich)
                        newsvg = "Stabform_Form2_F01";
                    else
                        newsvg = "Stabform_Form2_F02";
                    break;
                case "ExpForm16.2":
                    if (m_BetondeckungGleich)
                        newsvg = "Stabform_Form2_F03";
                    else
                        newsvg = "Stabform_Form2_F04";
                    break;
                case "ExpForm17":
                    if (m_BetondeckungGleich)
                        newsvg = "Stabform_Form2_F05";
                    else
                        newsvg = "Stabform_Form2_F06";
                    break;
                case "ExpForm21":
                    if (m_BetondeckungGleich)
                        newsvg = "Stabform_Form2_F07";
                    else
                        newsvg = "Stabform_Form2_F08";
                    break;
                case "ExpForm1":
                    if (m_BetondeckungGleich)
                        newsvg = "Stabform_Form3_F01";
                    else
                        newsvg = "Stabform_Form3_F02";
                    break;
                case "Form27":
                    newsvg = "Stabform_Form3_F03";
                    break;
                case "ExpForm4":
                    if (m_BetondeckungGleich)
                        newsvg = "Stabform_Form3_F04";
                    else
                        newsvg = "Stabform_Form3_F05";
                    break;
                case "ExpForm2":
                    // Precondition: for ExpForm2 this instance must be a PG_BewExpForm_Data,
                    // otherwise the cast throws InvalidCastException. Unten and Oben each choose
                    // from their own pair. Any other anchorage position gives F06 whatever the
                    // cover flag.
                    if (((PG_BewExpForm_Data)this).VerankerungsLage == VerankerungsLage.Unten)
                    {
                        if (m_BetondeckungGleich)
                            newsvg = "Stabform_Form3_F07";
                        else
                            newsvg = "Stabform_Form3_F08";
                    }
                    else
                    {
                        if (((PG_BewExpForm_Data)this).VerankerungsLage == VerankerungsLage.Oben)
                        {
                            if (m_BetondeckungGleich)
                                newsvg = "Stabform_Form3_F09";
                            else
                                newsvg = "Stabform_Form3_F10";
                        }
                        else
                        {
                            newsvg = "Stabform_Form3_F06";
                        }
                    }
                    break;
                case "ExpForm18":
                    if (m_BetondeckungGleich)
                        newsvg = "Stabform_Form4_F01";
                    else
                        newsvg = "Stabform_Form4_F02";
                    break;
                case "ExpForm19":
                    if (m_BetondeckungGleich)
                        newsvg = "Stabform_Form4_F03";
                    else
                        newsvg = "Stabform_Form4_F04";
                    break;
                case "Flaeche":
                    newsvg = "Stabform_Form6_F02";
                    break;
                case "Kreis":
                    newsvg = "Stabform_Form6_F01";
                    break;
                case "Form26":
                    newsvg = "Stabform_Form7_F01";
                    break;
                case "Form20":
                    newsvg = "Stabform_Form8_F01";
                    break;
                case "ExpForm51":
                    if (m_BetondeckungGleich)
                        newsvg = "Stabform_Form9_F01";
                    else
                        newsvg = "Stabform_Form9_F02";
                    break;
                case "ExpForm52":
                    if (m_BetondeckungGleich)
                        newsvg = "Stabform_Form9_F03";
                    else
                        newsvg = "Stabform_Form9_F04";
                    break;
                case "Form25":
                    newsvg = "Stabform_Form10_F01";
                    break;
                // An unknown form name clears the picture name. The change event and the graphic
                // refresh still run.
                default:
                    newsvg = String.Empty;
                    break;
            }

            // The field is set before SvgFileChanged_Event is raised, so handlers read the new
            // name. The graphic is refreshed afterwards.
            m_SvgFile = newsvg;
            SvgFileChanged_Event();
            AktGrafikAktualisieren();
        }

        /// <summary>
        /// biegerollen berechnung nach der Norm
        /// </summary>
        protected virtual void BerechnenBiegerolleUndHakenLaenge(bool newbiegerolle)
        {
        }

        /// <summary>
        /// verankerungslaengenberechnung nach der Norm
        /// </summary>
        protected virtual void AnchorageLengthsUpdate()
        {
        }

        /// <summary>
        /// simple pfad-datei-funktion für die Favoriten
        /// </summary>
        /// <returns>true, wenn geschrieben wird</returns>
        protected virtual bool LastStateWrited()
        {
            // Writes the last state only when a form name is set. The return value tells the
            // caller whether WriteLastState_Event was raised.
            if (FFBewehrung != string.Empty)
            {
                WriteLastState_Event();
                return true;
            }
            else
                return false;
        }

        /// <summary>
        /// Initialisierung der Werte vom letzten Zustand
        /// </summary>
        protected virtual void InitializeValuesFromLastStateFile()
        {
            // The result of ReadLastState_Event is ignored. In this class that method returns
            // false and reads nothing.
            ReadLastState_Event();
        }

        /// <summary>
        /// routine f. Event-Handling
        /// </summary>
        protected virtual bool ReadLastState_Event()
        {
            return false;
        }

        /// <summary>
        /// routine f. Event-Handling
        /// </summary>
        protected virtual void WriteLastState_Event()
        {
        }

        /// <summary>
        /// aktive Grafik aktualisieren
        /// </summary>
        protected virtual void AktGrafikAktualisieren()
        {
            // Does nothing until the picture has been initialised, so activity changes made before
            // that raise no selection events.
            if (!m_bGraphicInitialised)
                return;

            // The first selection call passes a null list, in both Read and Write mode.
            if (m_ActivityType == ActivityType.Read || m_ActivityType == ActivityType.Write)
            {
                InitEvent_GO_Selected(null, 8, true, string.Empty, false);
            }
            // Vorher alle Objekte nach Type weissen deselektieren
            ArrayList DeselectGOIds = new ArrayList();
            ArrayList activegroupIDs = new ArrayList();
            // Read puts the seven group IDs on the deselect list. Write and any other activity
            // type put them on the active list. These are the same seven IDs as SelectableGOinSVG
            // on the class, and since only one list is filled, only one of the two calls below
            // runs.
            if (m_ActivityType == ActivityType.Read)
            {
                DeselectGOIds.Add("F01_02");
                DeselectGOIds.Add("F03_04");
                DeselectGOIds.Add("F05_06");
                DeselectGOIds.Add("F06");
                DeselectGOIds.Add("F07_08");
                DeselectGOIds.Add("F09_10");
                DeselectGOIds.Add("F11_12");
            }
            else
            {
                activegroupIDs.Add("F01_02");
                activegroupIDs.Add("F03_04");
                activegroupIDs.Add("F05_06");
                activegroupIDs.Add("F06");
                activegroupIDs.Add("F07_08");
                activegroupIDs.Add("F09_10");
                activegroupIDs.Add("F11_12");
            }
            if (DeselectGOIds.Count > 0)
                InitEvent_GO_Selected(DeselectGOIds, 2, false, string.Empty, true);
            if (activegroupIDs.Count > 0)
                InitEvent_GO_Selected(activegroupIDs, 2, true, string.Empty, true);
        }

        /// <summary>
        /// Abfrage aller aktuellen displayname cuts und grips
        /// </summary>
        protected virtual void SetDisplayNameCommands()
        {
        }

        /// <summary>
        /// Überprüft, ob die Hauptpos. noch nicht im Projekt exestiert
        /// </summary>
        /// <param name="PosNr"></param>
        protected virtual bool ActualPositionNrExist(int PosNr)
        {
            // Asks the event hook, which returns false in this class. The base class therefore
            // never rejects a position number.
            bool bValue = false;
            bValue = InfoIfMarkNumberExist_DlgData_Delegate_Event(PosNr);
            return bValue;
        }

        /// <summary>
        /// routine f. Event-Handling
        /// </summary>
        protected virtual bool InfoIfMarkNumberExist_DlgData_Delegate_Event(int PosNr)
        {
            return false;
        }

        /// <summary>
        /// routine f. Event-Handling
        /// </summary>
        protected virtual void SetBetondeckByGlobal()
        {
        }

        /// <summary>
        /// routine f. Event-Handling
        /// </summary>
        protected virtual void Refresh_PG_Event()
        {
        }

        /// <summary>
        /// routine f. Event-Handling
        /// </summary>
        protected virtual void SvgFileChanged_Event()
        {
        }

        /// <summary>
        /// All setters and SendAllValuesToDormerio send through this override, so setting
        /// m_nUpdateDormerio to 0 silences them all at once.
        /// </summary>
        protected override int SendValueToDormerio(string PropertyName, object Value)
        {
            // Returns 0 without contacting the host whenever UpdateDormerio is 0. The setters roll
            // back only on a return of 1, so a suppressed send always keeps the new local value.
            if (UpdateDormerio == 0)
                return 0; // ein 0 - wert bedeutet hier, daß es alles ok ist
            else
                return base.SendValueToDormerio(PropertyName, Value);
        }

        protected void SetSteelShortName()
        {
            // The catalog wrapper writes the current steel short name into a builder with an
            // initial capacity of 255. The resulting string replaces m_SteelShortName.
            System.Text.StringBuilder builder = new System.Text.StringBuilder(255);
            NemAll_DataResource.CNEM_CrossSectionCatalogWrapper_GetCurrentSteelShortName(builder);
            m_SteelShortName = builder.ToString();
        }
    }
}
