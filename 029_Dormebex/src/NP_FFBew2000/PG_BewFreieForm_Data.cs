/*
 * Holds the property-grid data for the free form. The leg list lives in m_Schenkel and the corner
 * list in m_Ecke, and this class keeps their counts, read-only flags and current numbers
 * consistent as legs are added or removed. Edits to the first and last leg length and to the
 * diameter go into the local data first and are then passed to SendValueToDormerio, and a return
 * of 1 puts the previous value back. Leg and corner type changes arrive through ChangeValueInPG
 * handlers, which can veto a change by setting ReturnValue to 10 and otherwise pick a new SVG
 * through SetSvgFile and LocalSvgFile. The host is reached only through the public events.
 */
using System;
using System.Windows.Forms;
using System.ComponentModel;
using System.Drawing.Design;
using System.Xml.Serialization;

using Dormebex.PropertyGrid;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.UITypeEditors;
using Dormebex.PropertyGrid.Commands;
using Dormebex.SyvoLix;
using Dormebex.EventArgsClasses;
using Dormebex.Delegates;
using Dormebex.NP_FFBew2000.Converters;
using Dormebex.PropertyGrid.Dialogs;
using Dormebex.SyvoLix.PG_Data;
using Dormebex.SyvoLix.Converter;
using Dormebex.SyvoLix.Editors;
using Dormebex.StrConvert.Converters;
using Dormebex.PropertyGrid.Interfaces;
using Dormebex.Interfaces;

namespace Dormebex.NP_FFBew2000
{
    /// <summary>
    /// The pairs listed in SelectableGOinSVG line up with the odd and even suffixes that
    /// LocalSvgFile returns, F01/F02 through F11/F12.
    /// </summary>
    [GlobalizedType(BaseName = "NP_FFBew2000StringTable", SelectableGOinSVG = "F01_02, F03_04, F05_06, F07_08, F09_10, F11_12")]
    public class PG_BewFreieForm_Data : PG_BewBaseForm_Data
    {
        /// <summary>
        /// Leg list. Index 0 is read as the start leg and index SchenkelAnzahl - 1 as the end leg
        /// by AnfangsSchenkelFrei and EndSchenkelFrei.
        /// </summary>
        PG_BewFreieFormSchenkel_Data m_Schenkel;
        /// <summary>
        /// Corner list. SchenkelAddieren adds a corner only once more than two legs exist.
        /// </summary>
        PG_BewFreieFormEcke_Data m_Ecke;

        #region Event-Delegates

        /// <summary>
        /// Raised by InfoIfMarkNumberExist_DlgData_Delegate_Event to ask the host whether a
        /// position number is already in use. With no subscriber the answer is false.
        /// </summary>
        public event InfoIfMarkNumberExist_DlgData_Delegate InfoIfMarkNumberExist_DlgData;
        public event Refresh_PG_Delegate Refresh_PG;
        public event SvgFileChanged_Delegate SvgFileChanged;
        public event SvgFileChanged_Delegate WriteLastState;
        /// <summary>
        /// With no subscriber, ReadLastState_Event returns false.
        /// </summary>
        public event LastStateFileExist_Delegate ReadLastState;

        #endregion

        #region Public Properties

        /// <summary>
        /// Derived from m_Schenkel, so it is hidden from the grid and from XML.
        /// </summary>
        [Browsable(false)]
        [XmlIgnore]
        public int SchenkelAnzahl
        {
            get
            {
                return m_Schenkel.SchenkelData.Count;
            }
        }

        /// <summary>
        /// Derived from m_Ecke in the same way as SchenkelAnzahl.
        /// </summary>
        [XmlIgnore]
        [Browsable(false)]
        public int EckeAnzahl
        {
            get
            {
                return m_Ecke.EckeData.Count;
            }
        }

        [Editor(typeof(Editor_IngBauAnchoringLength), typeof(UITypeEditor))]
        [Browsable(true)]
        [TypeConverter(typeof(Converter_Schenkellaenge))]
        [GlobalizedPropertyAttribute(CategoryId = "IDS_GEOMETRIE", DisplayNameId = "IDS_ANFANGSSCHENKEL", DescriptionId = "IDS_ANFANGSSCHENKEL_DESC")]
        [PropertySvgAttribute(ActiveSvgFile = "Stabform_Activ", SvgId = "SLA", SvgEditable = true)]
        [PropertyDecPlacesAttribute(DecimalPlaces = 3)]
        [PropertyOrderAttribute(164)]
        public PG_IngBauAnchoringLength_Data AnfangsSchenkelFrei
        {
            get
            {
                // With at least one leg this returns the first leg's own length object, so edits
                // made through it change that leg. With no legs it falls back to
                // m_Schenkel.Schenkellange_n.
                if (SchenkelAnzahl > 0)
                    return m_Schenkel.SchenkelDataAt(0).m_Schenkellange_n;
                else
                    return m_Schenkel.Schenkellange_n;
            }
            set
            {
                // With an empty leg list the assigned value is dropped without effect.
                if (SchenkelAnzahl > 0)
                {
                    // Only the number is backed up, not the object. After the next two lines the
                    // stored object is value itself, so the rollback writes the old length into
                    // value.
                    double backup = m_Schenkel.SchenkelDataAt(0).m_Schenkellange_n.length;
                    m_Schenkel.SchenkelDataAt(0).m_Schenkellange_n.length = value.length;
                    m_Schenkel.SchenkelDataAt(0).m_Schenkellange_n = value;
                    int ret = SendValueToDormerio("AnfangsSchenkellange", m_Schenkel.SchenkelDataAt(0).m_Schenkellange_n.length);
                    // A return of 1 means the value was rejected. Example: old length 0.5, new
                    // 0.8, Dormerio returns 1, and the leg keeps the new object but with length
                    // 0.5 again.
                    if (ret == 1)
                    {
                        m_Schenkel.SchenkelDataAt(0).m_Schenkellange_n.length = backup;
                    }
                }
            }
        }

        [Editor(typeof(Editor_IngBauAnchoringLength), typeof(UITypeEditor))]
        [Browsable(true)]
        [PropertySvgAttribute(ActiveSvgFile = "Stabform_Activ", SvgId = "SLE", SvgEditable = true)]
        [PropertyDecPlacesAttribute(DecimalPlaces = 3)]
        [GlobalizedPropertyAttribute(CategoryId = "IDS_GEOMETRIE", DisplayNameId = "IDS_ENDSCHENKEL", DescriptionId = "IDS_ENDSCHENKEL_DESC")]
        [PropertyOrderAttribute(165)]
        [TypeConverter(typeof(Converter_Schenkellaenge))]
        public PG_IngBauAnchoringLength_Data EndSchenkelFrei
        {
            get
            {
                // EndSchenkelFrei_Get returns the last leg's own object when there are two or more
                // legs, so the zeroing below also changes that leg's length. In Create mode, an
                // end length the user has not modified is shown as 0.0.
                PG_IngBauAnchoringLength_Data endSchenkelFreiLoad = EndSchenkelFrei_Get;
                if (m_ActivityType == ActivityType.Create)
                {
                    if (!endSchenkelFreiLoad.LengthIsModify)
                    {
                        endSchenkelFreiLoad.length = 0.0;
                    }
                }
                return endSchenkelFreiLoad;
            }
            set
            {
                if (SchenkelAnzahl > 0)
                {
                    // With exactly one leg, SchenkelAnzahl - 1 is 0, so this setter writes the
                    // same leg as AnfangsSchenkelFrei. The getter, however, shows a fresh
                    // zero-length object in that case.
                    double backup = m_Schenkel.SchenkelDataAt(SchenkelAnzahl - 1).m_Schenkellange_n.length;
                    m_Schenkel.SchenkelDataAt(SchenkelAnzahl - 1).m_Schenkellange_n.length = value.length;
                    m_Schenkel.SchenkelDataAt(SchenkelAnzahl - 1).m_Schenkellange_n = value;
                    int ret = SendValueToDormerio("EndSchenkellange", m_Schenkel.SchenkelDataAt(SchenkelAnzahl - 1).m_Schenkellange_n.length);
                    // Same rollback rule as for the start leg: only the length is restored, and
                    // the new object stays in place.
                    if (ret == 1)
                    {
                        m_Schenkel.SchenkelDataAt(SchenkelAnzahl - 1).m_Schenkellange_n.length = backup;
                    }
                }
            }
        }

        [Browsable(false)]
        [XmlIgnore]
        public PG_IngBauAnchoringLength_Data EndSchenkelFrei_Get
        {
            get
            {
                PG_IngBauAnchoringLength_Data endschenkelfrei;
                // A separate end leg exists only from two legs on. With one leg or none, a new
                // object is built from Schenkellange_n with length 0 and LengthIsModify false, so
                // setting its length changes no leg.
                if (SchenkelAnzahl > 1)
                {
                    endschenkelfrei = m_Schenkel.SchenkelDataAt(SchenkelAnzahl - 1).m_Schenkellange_n;
                }
                else
                {
                    endschenkelfrei = new PG_IngBauAnchoringLength_Data(m_Schenkel.Schenkellange_n);
                    endschenkelfrei.length = 0.0;
                    endschenkelfrei.LengthIsModify = false;
                }
                return endschenkelfrei;
            }
        }

        /// <summary>
        /// Exposes the leg sub-object to the grid. The two buttons added in AddPropertyCommands
        /// step through its legs.
        /// </summary>
        [PropertyOrderAttribute(162)]
        [ReadOnly(false)]
        [Editor (typeof (Editor_PaintBitmap), typeof (UITypeEditor))]
        [GlobalizedPropertyAttribute(CategoryId = "IDS_GEOMETRIE", DisplayNameId = "IDS_SCHENKEL", DescriptionId = "IDS_SCHENKEL_DESC")]
        public PG_BewFreieFormSchenkel_Data Schenkel
        {
            get
            {
                return m_Schenkel;
            }
            set
            {
                m_Schenkel = value;
            }
        }

        /// <summary>
        /// Exposes the corner sub-object. It is made read-only by SetPropertyCommandsEcke while
        /// fewer than two legs exist.
        /// </summary>
        [GlobalizedPropertyAttribute(CategoryId = "IDS_GEOMETRIE", DisplayNameId = "IDS_ECKE", DescriptionId = "IDS_ECKE_DESC")]
        [Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
        [PropertyOrderAttribute(163)]
        public PG_BewFreieFormEcke_Data Ecke
        {
            get
            {
                return m_Ecke;
            }
            set
            {
                m_Ecke = value;
            }
        }

        #endregion

        #region constructor

        /// <summary>
        /// The sub-objects must exist before AddPropertyCommands, SetVisibility and
        /// BerechnenBiegerolleUndHakenLaenge run, because those read SchenkelAnzahl and call into
        /// m_Schenkel and m_Ecke. The handlers are wired last.
        /// </summary>
        public PG_BewFreieForm_Data() : base("Frei")
        {
            m_Schenkel = new PG_BewFreieFormSchenkel_Data();
            m_Ecke = new PG_BewFreieFormEcke_Data();
            AddPropertyCommands();
            SetVisibility();
            BerechnenBiegerolleUndHakenLaenge(true);
            m_Schenkel.ChangeValueInPG += new Dormebex.DordaVik.PG_Data.ChangeValueInPGDelegate(m_Schenkel_ChangeValueInPG);
            m_Ecke.ChangeValueInPG += new Dormebex.DordaVik.PG_Data.ChangeValueInPGDelegate(m_Ecke_ChangeValueInPG);
            m_Schenkel.MainBaseFormData += new BaseFormData_Delegate(m_Schenkel_MainBaseFormData);
        }

        /// <summary>
        /// Runs the same setup as the default constructor but goes through the base class's
        /// parameterless constructor instead of base("Frei").
        /// </summary>
        public PG_BewFreieForm_Data(bool serialized)
        {
            m_Schenkel = new PG_BewFreieFormSchenkel_Data();
            m_Ecke = new PG_BewFreieFormEcke_Data();
            AddPropertyCommands();
            SetVisibility();
            BerechnenBiegerolleUndHakenLaenge
            (true);
            // With serialized true, no ChangeValueInPG or MainBaseFormData handlers are attached.
            // Type changes on this instance are then neither vetoed nor followed by SetSvgFile.
            if (!serialized)
            {
                m_Schenkel.ChangeValueInPG += new Dormebex.DordaVik.PG_Data.ChangeValueInPGDelegate(m_Schenkel_ChangeValueInPG);
                m_Ecke.ChangeValueInPG += new Dormebex.DordaVik.PG_Data.ChangeValueInPGDelegate(m_Ecke_ChangeValueInPG);
                m_Schenkel.MainBaseFormData += new BaseFormData_Delegate(m_Schenkel_MainBaseFormData);
            }
        }
        #endregion

        #region Public methods

        /// <summary>
        /// Base visibility comes first and is then overridden. The single cover field and the
        /// separate start and end cover fields swap on m_BetondeckungGleich. Hook angle and length
        /// are shown only when the matching hook is switched on.
        /// </summary>
        public override void SetVisibility()
        {
            base.SetVisibility();
            base.PropertyCommands["FFBewehrung"].Visible = false;
            base.PropertyCommands["BetondeckungGleich"].Visible = true;
            base.PropertyCommands["Betondeckung"].Visible = m_BetondeckungGleich;
            base.PropertyCommands["BetondeckungAnfang"].Visible = !m_BetondeckungGleich;
            base.PropertyCommands["BetondeckungEnde"].Visible = !m_BetondeckungGleich;
            base.PropertyCommands["HakenAnfang"].Visible = true;
            base.PropertyCommands["HakenEnde"].Visible = true;
            base.PropertyCommands["HakenwinkelAnf"].Visible = m_HakenAnfang;
            base.PropertyCommands["HakenLaengeAnf"].Visible = m_HakenAnfang;
            base.PropertyCommands["HakenwinkelEnd"].Visible = m_HakenEnde;
            base.PropertyCommands["HakenLaengeEnd"].Visible = m_HakenEnde;
            base.PropertyCommands["AnfangsSchenkelFrei"].Visible = true;
            base.PropertyCommands["EndSchenkelFrei"].Visible = true;
            // The read-only state of the end leg and of the corners depends on the leg count, so
            // it is recomputed on every visibility pass.
            PropertyCommandsEndSchenkel();
            m_Schenkel.SetPropertyCommands();
            m_Schenkel.BetondeckungGleichChanged(m_BetondeckungGleich);
            SetPropertyCommandsEcke();
        }

        /// <summary>
        /// The end leg is editable only when there are at least two legs and the last one is
        /// neither Bogen nor Ausrundung. Example: three legs with the last one Bogen gives
        /// read-only, and a single leg also gives read-only.
        /// </summary>
        internal void PropertyCommandsEndSchenkel()
        {
            if (SchenkelAnzahl > 1)
            {
                int schenkelIndex = SchenkelAnzahl - 1;
                SchenkelData schenkelData = m_Schenkel.SchenkelDataAt(schenkelIndex);
                if (schenkelData.m_SchenkelTyp_n != SchenkelTyp.Bogen &&
                    schenkelData.m_SchenkelTyp_n != SchenkelTyp.Ausrundung)
                {
                    base.PropertyCommands["EndSchenkelFrei"].ReadOnly = false;
                }
                else
                {
                    base.PropertyCommands["EndSchenkelFrei"].ReadOnly = true;
                }
            }
            else
            {
                base.PropertyCommands["EndSchenkelFrei"].ReadOnly = true;
            }
        }

        /// <summary>
        /// Starting from the one leg and one corner that RestoreVariables leaves, the second leg
        /// adds no corner and each further leg adds one. Example: the third leg brings the count to
        /// 3 legs and 2 corners.
        /// </summary>
        public void SchenkelAddieren()
        {
            m_Schenkel.SchenkelAddieren();
            if (SchenkelAnzahl > 2)
            {
                m_Ecke.EckeAddieren();
            }
            SetPropertyCommandsEcke();
            PropertyCommandsEndSchenkel();
        }

        /// <summary>
        /// One leg and one corner are removed together, both with the same preview flag. The
        /// read-only flags are then refreshed for the new count.
        /// </summary>
        public void SchenkelLoeschen(bool temporaryPreviewSchenkel)
        {
            m_Schenkel.SchenkelLoeschen(temporaryPreviewSchenkel);
            m_Ecke.EckeLoeschen(temporaryPreviewSchenkel);
            SetPropertyCommandsEcke();
            PropertyCommandsEndSchenkel();
        }

        /// <summary>
        /// Resets the form to a single Standard leg and a single Biegerolle corner, both current
        /// numbers 1, and sets Create mode on the converter, the editor and m_Schenkel.
        /// m_ActivityType itself is not changed here.
        /// </summary>
        public void RestoreVariables()
        {
            SchenkelData schenkel;
            if (m_Schenkel.SchenkelData.Count > 0)
            {
                // The new leg is built from SchenkelData_n, so its other settings carry over, but
                // its type is forced to Standard.
                schenkel = new SchenkelData(m_Schenkel.SchenkelData_n);
                schenkel.m_SchenkelTyp_n = SchenkelTyp.Standard;
            }
            else
            {
                schenkel = new SchenkelData();
            }
            m_Schenkel.SchenkelData.Clear();
            m_Schenkel.SchenkelData.Add(schenkel);
            // A zero, unmodified length is what EndSchenkelFrei reports as 0.0 in Create mode.
            m_Schenkel.Schenkellange_n.length = 0.0;
            m_Schenkel.Schenkellange_n.LengthIsModify = false;
            m_Schenkel.SchenkelNummer = 1;

            EckeData eckedata;
            if (m_Ecke.EckeData.Count > 0)
            {
                eckedata = new EckeData(m_Ecke.EckeData_n);
                eckedata.m_EckTyp_n = EckTyp.Biegerolle;
            }
            else
            {
                eckedata = new EckeData();
            }
            // This applies in both branches, so the single corner starts at the norm bending-roll
            // value for the current diameter.
            eckedata.m_BiegerolleAlsFaktor_n = GetNormBiegerolleDurchmesser();
            m_Ecke.EckeData.Clear();
            m_Ecke.EckeData.Add(eckedata);
            m_Ecke.EckNummer = 1;
            SetPropertyCommandsEcke();

            // These two ActivityType members are set through the type name, so the setting is
            // shared by every instance, not just this one.
            Converter_Schenkellaenge.ActivityType = ActivityType.Create;
            Editor_Aufbiegung.ActivityType = ActivityType.Create;
            m_Schenkel.ActivityType = ActivityType.Create;
        }

        /// <summary>
        /// The magnitude of the result is the stored factor. The sign shows whether it equals the
        /// norm value exactly: Equals on a double allows no tolerance. Example with norm 4.0:
        /// stored 4.0 returns 4.0, stored 10.0 returns -10.0. An index outside 0..EckeAnzahl-1
        /// throws.
        /// </summary>
        public double BiegerolleAlsFaktorMitVorzeichnen(int index)
        {
            if (index < m_Ecke.EckeData.Count && index > -1)
            {
                double biegerolleAlsFaktor = (m_Ecke.EckeData[index] as EckeData).m_BiegerolleAlsFaktor_n;
                if (biegerolleAlsFaktor.Equals(GetNormBiegerolleDurchmesser()))
                    return biegerolleAlsFaktor;
                else
                    return -biegerolleAlsFaktor;
            }
            else
            {
                throw new Exception("Bad index!");
            }
        }

        /// <summary>
        /// Corners exist only between legs, so with fewer than two legs both the sub-object and its
        /// grid entry are read-only. m_ActivityType is passed on, so it should be set before this
        /// runs.
        /// </summary>
        internal void SetPropertyCommandsEcke()
        {
            if (SchenkelAnzahl < 2)
            {
                m_Ecke.SetReadOnly(true, m_ActivityType);
                base.PropertyCommands["Ecke"].ReadOnly = true;
            }
            else
            {
                m_Ecke.SetReadOnly(false, m_ActivityType);
                base.PropertyCommands["Ecke"].ReadOnly = false;
            }
            m_Ecke.SetPropertyCommands();
        }

        /// <summary>
        /// The diameter is taken from data while DialogUpdate is false. SetDurchmesser skips
        /// recalculation and SendValueToDormerio when that flag is false. The previous flag is put
        /// back before the visibility pass.
        /// </summary>
        public void Serialize(PG_BewFreieForm_Data data)
        {
            base.Serialize(data);
            m_Schenkel.Serialize(data.Schenkel);
            m_Ecke.Serialize(data.Ecke);
            bool dialogUpdate = base.DialogUpdate;
            base.DialogUpdate = false;
            Durchmesser = data.m_Durchmesser;
            base.DialogUpdate = dialogUpdate;
            SetVisibility();
        }
        #endregion

        #region Internal methods overrides

        /// <summary>
        /// Stores the new diameter and pushes it into every leg's length object. Only while
        /// DialogUpdate is true does it also recalculate and send. On a return of 1 only
        /// m_Durchmesser is set back; the per-leg values written in the loop are not.
        /// </summary>
        protected override void SetDurchmesser(double value)
        {
            double backup = m_Durchmesser;
            m_Durchmesser = value;
            foreach (SchenkelData schenkelData in m_Schenkel.SchenkelData)
            {
                schenkelData.m_Schenkellange_n.Durchmesser = value;
            }
            if (base.DialogUpdate)
            {
                // The counter is set to 0 in Modify mode only for the recalculation calls. It is
                // restored before the diameter itself is sent.
                int dormerioUpdate = m_nUpdateDormerio;
                if (m_ActivityType == ActivityType.Modify)
                {
                    m_nUpdateDormerio = 0;
                }
                BerechnenBiegerolleUndHakenLaenge(true);
                AnchorageLengthsUpdate();
                m_nUpdateDormerio = dormerioUpdate;
                int ret = SendValueToDormerio("Durchmesser", m_Durchmesser);
                if (ret == 1)
                {
                    m_Durchmesser = backup;
                }
            }
        }

        /// <summary>
        /// The four commands must be registered here because SetVisibility and the read-only
        /// helpers look them up by name. Buttons 5 and 4 on the leg and corner editors are bound to
        /// the step-up and step-down handlers.
        /// </summary>
        protected override void AddPropertyCommands()
        {
            base.AddPropertyCommands();
            base.PropertyCommands.Add(new PropertyCommand("Schenkel", true, false));
            base.PropertyCommands.Add(new PropertyCommand("Ecke", true, false));
            base.PropertyCommands.Add(new PropertyCommand("AnfangsSchenkelFrei", true, false));
            base.PropertyCommands.Add(new PropertyCommand("EndSchenkelFrei", true, false));
            UITypeEditorExCommand uitypeEditorExCommandSchenkel = new UITypeEditorExCommand("Schenkel");
            uitypeEditorExCommandSchenkel.AddButton(5, new Dormebex.Delegates.Property_Edit(SchenkelNummerIncreas), string.Empty);
            uitypeEditorExCommandSchenkel.AddButton(4, new Dormebex.Delegates.Property_Edit(SchenkelNummerDecreas), string.Empty);
            base.UITypeEditorExCommands.Add(uitypeEditorExCommandSchenkel);
            UITypeEditorExCommand uitypeEditorExCommandEcke = new UITypeEditorExCommand("Ecke");
            uitypeEditorExCommandEcke.AddButton(5, new Dormebex.Delegates.Property_Edit(EckeNummerIncreas), string.Empty);
            uitypeEditorExCommandEcke.AddButton(4, new Dormebex.Delegates.Property_Edit(EckeNummerDecreas), string.Empty);
            base.UITypeEditorExCommands.Add(uitypeEditorExCommandEcke);
            AddValidationCommands();
        }

        /// <summary>
        /// The order matters: the flag is stored before SetVisibility and SetSvgFile read it. The
        /// return value of SendValueToDormerio is not checked here, so no rollback happens.
        /// </summary>
        protected override void SetBetondeckungGleich(bool value)
        {
            m_BetondeckungGleich = value;
            SetVisibility();
            SetSvgFile();
            SendValueToDormerio("BetondeckungGleich", m_BetondeckungGleich);
            m_Schenkel.BetondeckungGleichChanged(m_BetondeckungGleich);
        }

        /// <summary>
        /// The event args start with false. The host's answer is read back from
        /// args.MarkNumberExist after the call.
        /// </summary>
        protected override bool InfoIfMarkNumberExist_DlgData_Delegate_Event(int PosNr)
        {
            bool MarkNumberExist = false;
            if (InfoIfMarkNumberExist_DlgData != null)
            {
                int posNr = PosNr;
                bool markNumberExist = false;
                InfoIfMarkNumberExist_DlgData_EventArgs args = new InfoIfMarkNumberExist_DlgData_EventArgs(posNr, markNumberExist);
                InfoIfMarkNumberExist_DlgData(this, args);
                MarkNumberExist = args.MarkNumberExist;
            }
            return MarkNumberExist;
        }

        protected override void WriteLastState_Event()
        {
            if (WriteLastState != null)
                WriteLastState();
        }

        protected override bool ReadLastState_Event()
        {
            if (ReadLastState != null)
                return ReadLastState();
            else
                return false;
        }

        protected override void Refresh_PG_Event()
        {
            if (Refresh_PG != null)
                Refresh_PG();
        }

        protected override void SvgFileChanged_Event()
        {
            if (SvgFileChanged != null)
                SvgFileChanged();
        }

        /// <summary>
        /// The counter is saved and zeroed in Modify mode for the whole calculation, including the
        /// HakenLaengeAnf and HakenLaengeEnd assignments, and is restored at the end. firstTime is
        /// true while there is at most one leg.
        /// </summary>
        protected override void BerechnenBiegerolleUndHakenLaenge(bool newbiegerolle)
        {
            int dormerioUpdate = m_nUpdateDormerio;
            if (m_ActivityType == ActivityType.Modify)
            {
                m_nUpdateDormerio = 0;
            }
            if (newbiegerolle)
            {
                double biegerolleAlsFaktor = GetNormBiegerolleDurchmesser();
                bool firstTime = SchenkelAnzahl > 1 ? false : true;
                m_Ecke.NormBiegerolleBeruecksichtigen(biegerolleAlsFaktor, firstTime);
            }
            double laenge = 0.0;
            HookType hooktype = HookType.Standard;
            // The norm call gets the absolute angle after SetCalculatedValueForAngle has adjusted
            // it. Example: m_HakenwinkelAnf of -90 enters as 90.
            double winkel = Math.Abs(m_HakenwinkelAnf);
            SetCalculatedValueForAngle(ref winkel);
            if (m_HakenAnfang)
            {
                HakenLaengeAnf = NemAll_ReinfNorm.ReinfNorm_HookLength(winkel,
                                                                       m_Durchmesser,
                                                                       m_BetonGuete,
                                                                       m_StahlGuete,
                                                                       m_SteelShortName,
                                                                       Convert.ToInt32(hooktype),
                                                                       ref laenge,
                                                                       -1);
            }
            else
            {
                // With the start hook switched off, its length is 0.0 rather than a norm value.
                HakenLaengeAnf = 0.0;
            }

            winkel = Math.Abs(m_HakenwinkelEnd);
            SetCalculatedValueForAngle(ref winkel);
            if (m_HakenEnde)
            {
                HakenLaengeEnd = NemAll_ReinfNorm.ReinfNorm_HookLength(winkel,
                                                                       m_Durchmesser,
                                                                       m_BetonGuete,
                                                                       m_StahlGuete,
                                                                       m_SteelShortName,
                                                                       Convert.ToInt32(hooktype),
                                                                       ref laenge,
                                                                       -1);
            }
            else
            {
                // Same rule for the end hook.
                HakenLaengeEnd = 0.0;
            }
            m_nUpdateDormerio = dormerioUpdate;
        }

        /// <summary>
        /// In Modify mode, current numbers beyond the list size are clamped. Example:
        /// SchenkelNummer 4 with 3 legs becomes 3. m_ActivityType is set before SetSvgFile and
        /// SetVisibility because SetPropertyCommandsEcke reads it.
        /// </summary>
        protected override void SetActivityType(ActivityType value)
        {
            if (value == ActivityType.Modify)
            {
                if (m_Schenkel.SchenkelNummer > SchenkelAnzahl)
                    m_Schenkel.SchenkelNummer = SchenkelAnzahl;
                if (m_Ecke.EckNummer > EckeAnzahl)
                    m_Ecke.EckNummer = EckeAnzahl;
            }
            Converter_Schenkellaenge.ActivityType = value;
            Editor_Aufbiegung.ActivityType = value;
            m_Schenkel.ActivityType = value;
            m_ActivityType = value;
            SetSvgFile();
            SetVisibility();
            Refresh_PG_Event();
            AktGrafikAktualisieren();
        }

        /// <summary>
        /// The SVG name depends on the current leg type and the equal-cover flag, and for Standard
        /// legs also on whether the corner is Biegerolle. Example: Standard, equal cover and
        /// Biegerolle gives F01; Standard, unequal cover and another corner type gives F12.
        /// Unlisted types fall back to F01.
        /// </summary>
        protected override string LocalSvgFile()
        {
            switch (m_Schenkel.SchenkelTyp_n)
            {
                case SchenkelTyp.Standard:
                    if (m_BetondeckungGleich)
                    {
                        if (m_Ecke.EckTyp_n == EckTyp.Biegerolle)
                        {
                            return "Stabform_Form5_F01";
                        }
                        else
                        {
                            return "Stabform_Form5_F11";
                        }
                    }
                    else
                    {
                        if (m_Ecke.EckTyp_n == EckTyp.Biegerolle)
                        {
                            return "Stabform_Form5_F02";
                        }
                        else
                        {
                            return "Stabform_Form5_F12";
                        }
                    }
                case SchenkelTyp.Aufbiegung:
                    if (m_BetondeckungGleich)
                        return "Stabform_Form5_F03";
                    else
                        return "Stabform_Form5_F04";
                case SchenkelTyp.Kroepfung:
                    if (m_BetondeckungGleich)
                        return "Stabform_Form5_F05";
                    else
                        return "Stabform_Form5_F06";
                case SchenkelTyp.Ausrundung:
                    if (m_BetondeckungGleich)
                        return "Stabform_Form5_F07";
                    else
                        return "Stabform_Form5_F08";
                case SchenkelTyp.Bogen:
                    if (m_BetondeckungGleich)
                        return "Stabform_Form5_F09";
                    else
                        return "Stabform_Form5_F10";
                default:
                    return "Stabform_Form5_F01";
            }
        }
        #endregion

        #region Private methods

        /// <summary>
        /// Steps the current leg number up, stopping at the leg count. Example: at 3 of 3 it stays
        /// at 3. The leg property commands are refreshed either way.
        /// </summary>
        void SchenkelNummerIncreas(object sender, Property_Edit_EventArgs e)
        {
            if (m_Schenkel.SchenkelNummer < SchenkelAnzahl)
                m_Schenkel.SchenkelNummer = m_Schenkel.SchenkelNummer + 1;
            m_Schenkel.SetPropertyCommands();
        }

        /// <summary>
        /// Steps down with 1 as the lower bound, which makes the numbering 1-based.
        /// </summary>
        void SchenkelNummerDecreas(object sender, Property_Edit_EventArgs e)
        {
            if (m_Schenkel.SchenkelNummer > 1)
                m_Schenkel.SchenkelNummer = m_Schenkel.SchenkelNummer - 1;
            m_Schenkel.SetPropertyCommands();
        }

        /// <summary>
        /// Same stepping rule for corners, bounded by EckeAnzahl.
        /// </summary>
        void EckeNummerIncreas(object sender, Property_Edit_EventArgs e)
        {
            if (m_Ecke.EckNummer < EckeAnzahl)
                m_Ecke.EckNummer = m_Ecke.EckNummer + 1;
            m_Ecke.SetPropertyCommands();
        }

        /// <summary>
        /// Corner numbering is also 1-based.
        /// </summary>
        void EckeNummerDecreas(object sender, Property_Edit_EventArgs e)
        {
            if (m_Ecke.EckNummer > 1)
                m_Ecke.EckNummer = m_Ecke.EckNummer - 1;
            m_Ecke.SetPropertyCommands();
        }

        /// <summary>
        /// Registers range checks: hook angles -180 to 180, position number 1 to 9999, covers -1000
        /// to 1000, and the free leg lengths against 0.0. The bending-roll factor check, 0 to 100,
        /// goes on m_Ecke's own list, not on this object's list.
        /// </summary>
        void AddValidationCommands()
        {
            base.PropertyValidationCommands.Add(new HookLengthForFreieForm__ValidationCommand(this, "HakenLaengeAnf"));
            base.PropertyValidationCommands.Add(new HookLengthForFreieForm__ValidationCommand(this, "HakenLaengeEnd"));
            base.PropertyValidationCommands.Add(new PropertyValidationCommand("HakenwinkelAnf", -180d, 180d));
            base.PropertyValidationCommands.Add(new PropertyValidationCommand("HakenwinkelEnd", -180d, 180d));
            base.PropertyValidationCommands.Add(new PropertyValidationCommand("Positionsnummer", 1d, 9999d));
            base.PropertyValidationCommands.Add(new ValidationCommand_Dimension("Betondeckung", -1000d, 1000d));
            base.PropertyValidationCommands.Add(new ValidationCommand_Dimension("BetondeckungAnfang", -1000d, 1000d));
            base.PropertyValidationCommands.Add(new ValidationCommand_Dimension("BetondeckungEnde", -1000d, 1000d));
            base.PropertyValidationCommands.Add(new Schenkellange__ValidationCommand(0.0, "AnfangsSchenkelFrei"));
            base.PropertyValidationCommands.Add(new Schenkellange__ValidationCommand(0.0, "EndSchenkelFrei"));
            m_Ecke.PropertyValidationCommands.Add(new PropertyValidationCommand("BiegerolleAlsFaktor_n", 0.0, 100.0));
        }

        /// <summary>
        /// Only leg type changes are checked. A disallowed combination sets ReturnValue to 10. The
        /// second test also skips the follow-up when 10 was already set before this handler ran.
        /// </summary>
        void m_Schenkel_ChangeValueInPG(object sender, Dormebex.DordaVik.PG_Data.ChangeValueInPGEventArgs e)
        {
            if (e.PropertyName == "SchenkelTyp_n")
            {
                if (!SchenkelEckeTypIsAllow())
                {
                    e.ReturnValue = 10;
                }
                if (e.ReturnValue != 10)
                {
                    if (m_Schenkel.SchenkelTyp_n == SchenkelTyp.Aufbiegung ||
                        m_Schenkel.SchenkelTyp_n == SchenkelTyp.Kroepfung)
                    {
                        // Choosing Aufbiegung or Kroepfung overwrites the current corner's
                        // bending-roll factor with 20.0 before the SVG is chosen again.
                        m_Ecke.BiegerolleAlsFaktor_n = 20.0;
                    }
                    SetSvgFile();
                }
            }
        }

        /// <summary>
        /// Corner type changes get the same veto as leg type changes.
        /// </summary>
        void m_Ecke_ChangeValueInPG(object sender, Dormebex.DordaVik.PG_Data.ChangeValueInPGEventArgs e)
        {
            if (e.PropertyName == "EckTyp_n")
            {
                if (!SchenkelEckeTypIsAllow())
                {
                    e.ReturnValue = 10;
                }
                if (e.ReturnValue != 10)
                {
                    SetSvgFile();
                }
            }
            else if (e.PropertyName == "Biegerolle")
            {
                // Unlike BiegerolleAlsFaktorMitVorzeichnen, this test allows a 0.001 tolerance.
                // Example with norm 4.0: a value of 4.0005 sets 1, and a value of 5.0 sets 2.
                double normbiegerolle = GetNormBiegerolleDurchmesser();
                if (Math.Abs(normbiegerolle - Ecke.BiegerolleAlsFaktor_n) < 0.001)
                {
                    Ecke.EckeData_n.m_BiegerolleIstNachNorm_n = 1;
                }
                else
                {
                    Ecke.EckeData_n.m_BiegerolleIstNachNorm_n = 2;
                }
            }
        }

        /// <summary>
        /// Returns false when there is exactly one leg. It also returns false when a Schlaufe
        /// corner meets a non-Standard leg type, or when the second-to-last leg and
        /// m_Schenkel.SchenkelTyp_n are both non-Standard. Example: three legs, leg index 1
        /// Kroepfung and current type Aufbiegung gives false. With zero legs the result is true.
        /// </summary>
        bool SchenkelEckeTypIsAllow()
        {
            if (SchenkelAnzahl == 1)
            {
                return false;
            }
            else
            {
                if (m_Ecke.EckTyp_n == EckTyp.Schlaufe)
                {
                    if (m_Schenkel.SchenkelTyp_n != SchenkelTyp.Standard)
                    {
                        return false;
                    }
                }

                if (SchenkelAnzahl > 1)
                {
                    int schenkelIndex = SchenkelAnzahl - 2;
                    SchenkelData schenkelData = m_Schenkel.SchenkelDataAt(schenkelIndex);
                    if (schenkelData.m_SchenkelTyp_n != SchenkelTyp.Standard &&
                        m_Schenkel.SchenkelTyp_n != SchenkelTyp.Standard)
                    {
                        return false;
                    }
                    else
                    {
                        return true;
                    }
                }
                else
                    return true;
            }
        }

        /// <summary>
        /// Lets m_Schenkel reach this owning form data through its MainBaseFormData event. It is
        /// wired only when the handlers are attached in the constructor.
        /// </summary>
        PG_BewBaseForm_Data m_Schenkel_MainBaseFormData()
        {
            return this;
        }

        #endregion
    }
}
