/*
 * Holds the property-grid data for the explicitly shaped bars, stirrups, spirals, spacers and mesh
 * bars selected by the form key FFBewehrung, and keeps those values in step with DORMERIO. Each
 * editable property stores its value first. Only while DialogUpdate is true does it recalculate
 * dependent values (bend roller, hook lengths, anchorage leg lengths, spiral pitch and turns) and
 * send the result through SendValueToDormerio, restoring the old value where that call returns 1.
 * Values coming back go through SetProperty, which assigns a value only when it differs from the
 * stored one. The form key chooses the default hooks and leg lengths, the number of per-entry
 * covers, the validation rules, the display names and the visible grid rows, separately for
 * creation and modification mode; in modification mode the counter m_nUpdateDormerio is held at 0
 * during multi-step recalculations and restored afterwards.
 */
#region Imports
using System;

using System.Collections.Generic;
using System.Xml.Serialization;

using System.ComponentModel;
using System.Drawing.Design;

using System.Windows.Forms;

using Dormebex.PropertyGrid.Commands;
using Dormebex.PropertyGrid.Attribut;

using Dormebex.DordaVik.PG_Data;
using Dormebex.SyvoLix;
using Dormebex.SyvoLix.PG_Data;
using Dormebex.SyvoLix.Converters;
using Dormebex.SyvoLix.Editors;
using Dormebex.UITypeEditors;
using Dormebex.NP_FFBew2000.Converters;
using Dormebex.TypeConverters;

using Dormebex.Delegates;
using Dormebex.Interfaces;
#endregion

namespace Dormebex.NP_FFBew2000
{
    // ***************************************************************************************
    /// <summary>
    /// Alle Bewehrungsformen, die von Expliziter Verlauf abgeleitet sind ("ExpForm.....").
    /// </summary>
    // ***************************************************************************************
    [GlobalizedTypeAttribute(
        BaseName = "NP_FFBew2000StringTable", 
        SelectableGOinSVG = "F01_02, F03_04, F05_06, F06, F07_08, F09_10, F11_12")]
    [XmlInclude(typeof(BetondeckungX))]
    public class PG_BewExpForm_Data : PG_BewBaseForm_Data
    {
    #region private Members
        // Übergreifungstyp
        private string m_sUebergrTyp = string.Empty;
        // Verankerungslage
        private Dormebex.SyvoLix.VerankerungsLage m_VerankerungsLage = VerankerungsLage.VerankerungsLage_Keine;
        // Haken
        private PG_IngBauAnchoringLength_Data m_Anfangsschenkel;
        /// <summary>
        /// End leg object, paired with the start leg above. Both have their length read and written
        /// through a cast to PG_AnchoringLength_Data, take their diameter from SetDurchmesser, and
        /// get their anchorage type and hook angle from AnchorageLengthsUpdate.
        /// </summary>
        private PG_IngBauAnchoringLength_Data m_Endschenkel;
        /// <summary>
        /// Common hook switch. The Haken setter copies it into m_HakenAnfang and m_HakenEnde,
        /// SetVisibility forces it on where its row is hidden but the angle row is shown, and for
        /// "Kreis" AnchorageLengthsUpdate derives it from the two end switches.
        /// </summary>
        private bool m_Haken;
	    /// <summary>
	    /// Common hook angle in degrees, 90 by default. The Hakenwinkel setter copies it into the
	    /// start and end angles, and its absolute value feeds the common hook length calculation.
	    /// </summary>
	    private double m_Hakenwinkel;
	    /// <summary>
	    /// Common hook length. BerechnenBiegerolleUndHakenLaenge writes it from the global geometry
	    /// parameters, or sets it to 0.0 when m_Haken is off.
	    /// </summary>
	    private double m_HakenLaenge;
        // Biegerolle als Faktor
        private double m_BiegerolleAlsFaktor;
        // Als Punktdarstellung
        private bool m_AlsPunkt;
        /// <summary>
        /// Allowance measured from the centroid. It is 0.0 by default and becomes 300.0 for
        /// ExpForm51 and ExpForm52 in InitializeValuesByDefault.
        /// </summary>
        private double m_Z_AmPunkt;
        /// <summary>
        /// Bar length, 1000.0 by default. ExpForm1 resets it to 0, and SendAllValuesToDormerio
        /// sends it under the start-leg name for that form.
        /// </summary>
        private double m_Eisenlange;
        /// <summary>
        /// Bar position. GetEisenLage maps it to 1 for lrSchalSeite, 2 for lrBetonSeite and 0 for
        /// anything else.
        /// </summary>
        private Dormebex.SyvoLix.EisenLage m_Eisenlage;
        // Abstandhalter
        private double m_AbstandhalterBreite;
        /// <summary>
        /// Spacer leg length, 500 by default. For Form20 a validation command limits it to
        /// 0.001..1000000.0, and SendAllValuesToDormerio sends it.
        /// </summary>
        private double m_AbstandhalterSchenkellange;
        /// <summary>
        /// Spacer height, 0.0 by default. For Form26 its display name becomes the IDS_SHAKENHOHE
        /// text.
        /// </summary>
        private double m_AbstandhalterHohe;
        /// <summary>
        /// Spacer view flag, true by default. It is sent for Form20 in SendAllValuesToDormerio and
        /// made read-only in modification mode.
        /// </summary>
        private bool m_AnsichtVonVorne;
        // Wendelbügel
        private double m_Wendelhohe;
        /// <summary>
        /// Spiral pitch, 100.0 by default. Together with the spiral height and m_AnzahlWindungen it
        /// forms a triple that the Wendel update methods keep close to pitch = height / turns.
        /// </summary>
        private double m_Ganghohe;
        /// <summary>
        /// Number of spiral turns, 10 by default. With the default height 1000.0 and pitch 100.0
        /// the triple already fits: 1000.0 / 10 = 100.0.
        /// </summary>
        private uint m_AnzahlWindungen;
        #region Betondeckung für Rahmeneisen - X
        /// <summary>
        /// Number of per-entry cover objects to build in array. InitializeValuesByDefault picks it
        /// by form, for example 4 for ExpForm21 and 10 for Flaeche, and Serialize copies it before
        /// rebuilding the array.
        /// </summary>
        private int m_BetondeckungArrayLength = 0;
        #endregion
        // Delegate
        public event InfoIfMarkNumberExist_DlgData_Delegate InfoIfMarkNumberExist_DlgData;
        /// <summary>
        /// Raised by Refresh_PG_Event. SetProperty calls that after a changed bend roller, centroid
        /// allowance or spacer height, and SetActivityType calls it after visibility changes.
        /// </summary>
        public event Refresh_PG_Delegate Refresh_PG;
        /// <summary>
        /// Raised with the new key when UebergreifungsTyp or FFBewehrung changes, and only if
        /// LastStateWrited returned true before the change.
        /// </summary>
        public event BendingFormIsChanged_Delegate BendingFormIsChanged;
        public event SvgFileChanged_Delegate SvgFileChanged;
        /// <summary>
        /// Raised through WriteLastState_Event, with no argument, when a handler is attached.
        /// </summary>
        public event SvgFileChanged_Delegate WriteLastState;
        /// <summary>
        /// Asked by GeradesEisenWarAlsPunkt, only for ExpForm1. A true answer makes SetFFBewehrung
        /// store "Form27" instead of the requested key.
        /// </summary>
        public event LastStateFileExist_Delegate GeradesEisenAlsPunkt;
        /// <summary>
        /// Raised through ReadLastState_Event, which passes on the handler's answer or returns
        /// false when no handler is attached.
        /// </summary>
        public event LastStateFileExist_Delegate ReadLastState;
        /// <summary>
        /// Raised by the AlsPunkt setter with the new flag, before the form key is switched between
        /// "Form27" and "ExpForm1". Without a handler attached, that form switch does not happen.
        /// </summary>
        public event SetBoolean_Delegate SetAlsPunktToUC;
        /// <summary>
        /// Raised from the UebergreifungsTyp setter with the new lap type, before
        /// BendingFormIsChanged receives the same value.
        /// </summary>
        public event BendingFormIsChanged_Delegate SetBuegelMitUebergreifungTyp;
        /// <summary>
        /// Raised with the stored form key from the Eisenlage setter, only when the bar position
        /// actually changes.
        /// </summary>
        public event BendingFormIsChanged_Delegate BarAsPointWasChanged;
        // Serializer
        [XmlIgnore]
        private bool m_PolygonFuerFlacheIstKreis = false;
    #endregion

    #region Properties
        #region Übergreifungstyp
        /// <summary>
        /// Der Übergreifungstyp "ExpForm12" (von) oder "ExpForm15" (bis).
        /// </summary>
        [GlobalizedPropertyAttribute(CategoryId     = "IDS_GEOMETRIE", 
                                     DisplayNameId  = "IDS_UEBEGR_TYP", 
                                     DescriptionId  = "IDS_UEBEGR_TYP_DESC")]
        [Browsable(true)]
        [Editor(typeof(Editor_PaintBitmap),            typeof(UITypeEditor))]
        [TypeConverter(typeof(Converter_UebergreifungsTyp))]  // für DisplayValue
        [PropertyOrder(65)]
        public string UebergreifungsTyp
        {
            get
            {
				return m_sUebergrTyp;
			}
            // Assigning the value that is already stored does nothing. LastStateWrited runs while
            // the field still holds the old lap type, and the two events fire only when it
            // returned true.
            set
            {
				if (m_sUebergrTyp != value)
				{
				    // Den letzten Zustand merken?
				    bool bWriteLastState = LastStateWrited();
    				
					m_sUebergrTyp = value;
    				
					if (bWriteLastState)
					{
						if (SetBuegelMitUebergreifungTyp     != null)  SetBuegelMitUebergreifungTyp(m_sUebergrTyp);
						if (BendingFormIsChanged             != null)  BendingFormIsChanged(m_sUebergrTyp);
					}
				}
            }
        }
        #endregion

		#region geradesEisenAlsPunkt
        /// <summary>
		/// Eine als Punkt dargestellt werden soll
        /// </summary>
		[Browsable(true)]
        [PropertyOrder(70)]
		[Editor(typeof(Editor_CheckBox), typeof(UITypeEditor))]
		[TypeConverter(typeof(Converter_CheckBox))]
        [GlobalizedPropertyAttribute(CategoryId = "IDS_GEOMETRIE", 
                                     DisplayNameId = "IDS_EISEN_ALS_PUNKT", 
                                     DescriptionId = "IDS_EISEN_ALS_PUNKT_DESC")]
        [PropertySvgAttribute(ActiveSvgFile = "Stabform_Activ")]
		public bool AlsPunkt
		{
			get
			{
				return m_AlsPunkt;
			}
			// The flag is stored first. Only with DialogUpdate on and a SetAlsPunktToUC handler
			// attached does the form key change: true switches to "Form27" and false to
			// "ExpForm1". Without a handler only the flag changes.
			set
			{
                m_AlsPunkt = value;
                if (DialogUpdate)
                {
                    if (m_AlsPunkt)
                    {
						if (SetAlsPunktToUC != null)
						{
								SetAlsPunktToUC(m_AlsPunkt);
								// While FFBewehrung is assigned, m_AlsPunkt holds the opposite of
								// the requested value; it is restored right after, so anything run
								// by the form-key setter sees the previous point state.
								m_AlsPunkt = false;
								FFBewehrung = "Form27";	// Setzt den Form-Typ
								m_AlsPunkt = true;
						}
                    }
                    else
                    {
                        if (SetAlsPunktToUC != null)
						{
								SetAlsPunktToUC(m_AlsPunkt);
								// Mirror of the branch above, switching back to the straight bar
								// "ExpForm1" with the flag held true during the assignment.
								m_AlsPunkt = true;
								FFBewehrung = "ExpForm1";	// Setzt den Form-Typ
								m_AlsPunkt = false;
						}
                    }
                }
			}
		}
		#endregion

		#region Verankerungslage
        /// <summary>
        /// Anchoring side, used by ExpForm2. The unanchored leg is set to length 0, and an anchored
        /// leg whose length is still 0 gets its calculated anchorage length.
        /// </summary>
        [GlobalizedPropertyAttribute(CategoryId = "IDS_GEOMETRIE", DisplayNameId = "IDS_VERANKERUNGSLAGE", DescriptionId = "IDS_VERANKERUNGSLAGE_DESC")]
        [Browsable(true)]
        [Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
        [TypeConverter(typeof(Converter_VerankerungsLage))]
        [PropertyOrder(80)]
		public Dormebex.SyvoLix.VerankerungsLage VerankerungsLage
		{
            get
            {
                return m_VerankerungsLage;
            }
            set
            {
				m_VerankerungsLage = value;
                if (DialogUpdate)
                {
                    // With VerankerungsLage_Linksverankerung the end leg is zeroed and the start
                    // leg kept; VerankerungsLage_Rechtsverankerung does the reverse.
                    if (m_VerankerungsLage == VerankerungsLage.VerankerungsLage_Linksverankerung)
                    {
                        ((PG_AnchoringLength_Data)Endschenkel).length = 0;

                        // Wenn Verankerungslänge = 0 --> Länge muß berechnet werden!
                        bool bLengthIsZero = ((PG_AnchoringLength_Data)Anfangsschenkel).length.Equals(0.0);
                        if (bLengthIsZero)
                        {
                            ((PG_AnchoringLength_Data)Anfangsschenkel).length = Anfangsschenkel.calculate_length;
                            // Passing calc true updates the leg even when its row is hidden. The
                            // length was just set to calculate_length, so the 0.1 comparison
                            // inside is true and the freshly calculated length is stored and sent.
                            // Example: a start leg at 0 whose calculated length is 480 ends at
                            // 480, and 480 is sent.
                            UpdateAnchorageLengthProperty(m_Anfangsschenkel, "Anfangsschenkel", true);
                        }
                    }
                    else if (m_VerankerungsLage == VerankerungsLage.VerankerungsLage_Rechtsverankerung)
                    {
                        ((PG_AnchoringLength_Data)Anfangsschenkel).length = 0;

                        // Wenn Verankerungslänge = 0 --> Länge muß berechnet werden!
                        bool bLengthIsZero = ((PG_AnchoringLength_Data)Endschenkel).length.Equals(0.0);
                        if (bLengthIsZero)
                        {
                            ((PG_AnchoringLength_Data)Endschenkel).length = Endschenkel.calculate_length;
                            UpdateAnchorageLengthProperty(m_Endschenkel, "Endschenkel", true);
                        }
                    }
                    else
                    {   // Wenn Verankerungslänge = 0 --> Länge muß berechnet werden!
                        // With no anchoring side both legs are checked, and each is recalculated
                        // only if its length is 0, so a length entered earlier is kept.
                        bool bLengthIsZero = ((PG_AnchoringLength_Data)Anfangsschenkel).length.Equals(0.0);
                        if (bLengthIsZero)
                        {
                            ((PG_AnchoringLength_Data)Anfangsschenkel).length = Anfangsschenkel.calculate_length;
                            UpdateAnchorageLengthProperty(m_Anfangsschenkel, "Anfangsschenkel", true);
                        }

                        // Wenn Verankerungslänge = 0 --> Länge muß berechnet werden!
                        bLengthIsZero = ((PG_AnchoringLength_Data)Endschenkel).length.Equals(0.0);
                        if (bLengthIsZero)
                        {
                            ((PG_AnchoringLength_Data)Endschenkel).length = Endschenkel.calculate_length;
                            UpdateAnchorageLengthProperty(m_Endschenkel, "Endschenkel", true);
                        }
                    }

                    // Visibility and drawing depend on the anchoring side (which cover and leg
                    // fields show), so they are refreshed before the value is sent to DORMERIO.
                    SetVisibility();
                    SetSvgFile();

                    // The side is sent after the leg updates, which have already sent any
                    // recalculated leg length under its own name.
                    SendValueToDormerio("VerankerungsLage", m_VerankerungsLage);
                }
            }
		}
		#endregion

		#region Haken
        /// <summary>
        /// Hakentyp (Haken/kein Haken).
        /// </summary>
        [Browsable(true)]
        [PropertyOrder(210)]
		[Editor(typeof(Editor_CheckBox), typeof(UITypeEditor))]
        [TypeConverter(typeof(Converter_CheckBox))]
        [GlobalizedPropertyAttribute(CategoryId = "IDS_GEOMETRIE", DisplayNameId = "IDS_HAKEN", DescriptionId = "IDS_HAKEN_DESC")]
        [PropertyCheckBoxAttribute(SvgFileID = "Stabform_Activ", CheckBoxID = "IDS_Stabform_HC")]
        [PropertySvgAttribute(ActiveSvgFile = "Stabform_Activ", SvgId = "HC", SvgEditable = true)]
		public bool Haken
		{
			get
			{
				return m_Haken;
			}
			set
			{
                // The common switch drives both end switches, so ticking Haken turns the start and
                // end hooks on or off together.
                m_Haken = value;
                if (DialogUpdate)
                {
					m_HakenAnfang = m_Haken;
                    m_HakenEnde = m_Haken;
					
                    // The counter is saved and, in modification mode, held at 0 while the hook and
                    // anchorage lengths are recalculated, then restored.
                    int nSaveUpdateDormerio = m_nUpdateDormerio;
                    if (m_ActivityType == ActivityType.Modification)
                        m_nUpdateDormerio = 0;

                    BerechnenBiegerolleUndHakenLaenge(false);
                    AnchorageLengthsUpdate();

                    m_nUpdateDormerio = nSaveUpdateDormerio;
                    // In modification mode an empty property name with 0.0 is sent after the
                    // counter is restored. In creation mode nothing is sent from here directly,
                    // though the recalculation above can send hook and leg lengths.
                    if (m_ActivityType == ActivityType.Modification)
                        SendValueToDormerio("", 0.0);

                    // Visibility runs last so that the hook length and angle rows of forms that
                    // show them by m_Haken follow the new switch.
                    SetVisibility();
                }
			}
		}
		#endregion

		#region Hakenwinkel
        /// <summary>
        /// Hakenwinkel.
        /// </summary>
        [Browsable(true)]
        [PropertyOrder(220)]
        [Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
        [TypeConverter(typeof(Converter_HookAngle))]
        [GlobalizedPropertyAttribute(CategoryId = "IDS_GEOMETRIE", DisplayNameId = "IDS_HAKENWINKEL", DescriptionId = "IDS_HAKENWINKEL_DESC")]
        [PropertyGrResourcesType(GrResourcesType.NemRein_IngBauHookLength)]
        [PropertySvgAttribute(ActiveSvgFile = "Stabform_Activ", SvgId = "HW", SvgEditable = true)]
        public double Hakenwinkel
		{
			get
			{
                return m_Hakenwinkel;
			}
			set
			{
				m_Hakenwinkel = value;
                if (DialogUpdate)
                {
                    // The counter is held at 0 in modification mode while the start/end angles and
                    // dependent lengths are updated, so those intermediate updates do not each
                    // count toward DORMERIO.
                    int nSaveUpdateDormerio = m_nUpdateDormerio;
                    if (m_ActivityType == ActivityType.Modification)
                        m_nUpdateDormerio = 0;

					// Assigned through the HakenwinkelAnf and HakenwinkelEnd properties rather
					// than the fields, so their own setters run as well.
					HakenwinkelAnf = m_Hakenwinkel;
					HakenwinkelEnd = m_Hakenwinkel;
                    
                    // Hook lengths depend on the angles. The anchorage update then sets each leg
                    // to Hook or Angular type from the new end angles.
                    BerechnenBiegerolleUndHakenLaenge(false);
                    AnchorageLengthsUpdate();

                    m_nUpdateDormerio = nSaveUpdateDormerio;
                    // The angle is sent under "Hakenwinkeltyp"; SendAllValuesToDormerio sends the
                    // same value under both "Hakenwinkel" and "Hakenwinkeltyp".
                    SendValueToDormerio("Hakenwinkeltyp", m_Hakenwinkel);
                }
			}
		}
		#endregion

		#region Hakenlänge
        /// <summary>
        /// Hakenlänge.
        /// </summary>
        [Browsable(true)]
        [PropertyOrder(230)]
        [Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
		[TypeConverter(typeof(Converter_DimLength))]
        [GlobalizedPropertyAttribute(CategoryId = "IDS_GEOMETRIE", DisplayNameId = "IDS_HAKENLAENGE", DescriptionId = "IDS_HAKENLAENGE_DESC")]
        [PropertyGrResourcesType(GrResourcesType.NemRein_IngBauHookLengthLGB)]
        [PropertySvgAttribute(ActiveSvgFile = "Stabform_Activ", SvgId = "HL", SvgEditable = true)]
        [PropertyDecPlacesAttribute(DecimalPlaces=3)]
        public double HakenLaenge
		{
			get
			{
                return m_HakenLaenge;
			}
			set
			{
				// An edited common hook length overwrites both end lengths, and nothing is
				// recalculated here. When BerechnenBiegerolleUndHakenLaenge assigns this property,
				// it then overwrites the end lengths with their own calculated values.
				m_HakenLaenge = value;
                if (DialogUpdate)
                {
                    int nSaveUpdateDormerio = m_nUpdateDormerio;
                    if (m_ActivityType == ActivityType.Modification)
                        m_nUpdateDormerio = 0;

					HakenLaengeAnf = m_HakenLaenge;
					HakenLaengeEnd = m_HakenLaenge;
                    
                    m_nUpdateDormerio = nSaveUpdateDormerio;
                    SendValueToDormerio("HakenLaenge", m_HakenLaenge);
                }
			}
		}
		#endregion

        #region Anfangsschenkel
        /// <summary>
        /// Der Anfangsschenkel.
        /// </summary>
        [Browsable(true)]
        [PropertyOrder(180)]
        [GlobalizedPropertyAttribute(CategoryId = "IDS_GEOMETRIE", DisplayNameId = "IDS_ANFANGSSCHENKEL", DescriptionId = "IDS_ANFANGSSCHENKEL_DESC")]
        [Editor(typeof(Editor_IngBauAnchoringLength), typeof(UITypeEditor))]
		[TypeConverter(typeof(Converter_Schenkellaenge))]
        [PropertyGrResourcesType(GrResourcesType.NemRein_IngBauAnchoringLength)]
        [PropertyDecPlacesAttribute(DecimalPlaces=3)]
        [PropertySvgAttribute(ActiveSvgFile = "Stabform_Activ", SvgId = "SLA", SvgEditable = true)]
        public Dormebex.SyvoLix.PG_Data.PG_IngBauAnchoringLength_Data Anfangsschenkel
        {
            get
            {
                return m_Anfangsschenkel;
            }
            set
            {
                // Bisherige Länge merken --> falls DORMERIO die Eingabe ablehnt --> zurücksetzen
                double dLengthBefore = ((PG_AnchoringLength_Data)m_Anfangsschenkel).length;
                // SetSchenkelCorrectAnf works on the object held before the assignment, so for the
                // lap forms it lists, that object's length is set to 0 first.
                SetSchenkelCorrectAnf();

                m_Anfangsschenkel = value;
                if (DialogUpdate)
                {
                    // The send uses the new object's length. Example: old length 500 and new
                    // length 800; a reply of 1 sets the new object back to 500.
                    int anret = SendValueToDormerio("Anfangsschenkel", ((PG_AnchoringLength_Data)m_Anfangsschenkel).length);
                    // A return value of 1 from SendValueToDormerio means the value was refused; the
                    // length is set back.
                    if (anret == 1) ((PG_AnchoringLength_Data)m_Anfangsschenkel).length = dLengthBefore;
                }
            }
        }
        #endregion
        #region Endschenkel
        /// <summary>
        /// Der Endschenkel.
        /// </summary>
        [Browsable(true)]
        [PropertyOrder(200)]
        [GlobalizedPropertyAttribute(CategoryId = "IDS_GEOMETRIE", DisplayNameId = "IDS_ENDSCHENKEL", DescriptionId = "IDS_ENDSCHENKEL_DESC")]
        [Editor(typeof(Editor_IngBauAnchoringLength), typeof(UITypeEditor))]
		[TypeConverter(typeof(Converter_Schenkellaenge))]
        [PropertyGrResourcesType(GrResourcesType.NemRein_IngBauAnchoringLength)]
        [PropertyDecPlacesAttribute(DecimalPlaces=3)]
        [PropertySvgAttribute(ActiveSvgFile = "Stabform_Activ", SvgId = "SLE", SvgEditable = true)]
        public Dormebex.SyvoLix.PG_Data.PG_IngBauAnchoringLength_Data Endschenkel
        {
            get
            {
                return m_Endschenkel;
            }
            set
            {
                // Bisherige Länge merken --> falls DORMERIO die Eingabe ablehnt --> zurücksetzen
                double dLengthBefore = ((PG_AnchoringLength_Data)m_Endschenkel).length;
                // Same steps as the start leg, using SetSchenkelCorrectEnd, whose form list lacks
                // ExpForm17.
                SetSchenkelCorrectEnd();

                m_Endschenkel = value;
                if (DialogUpdate)
                {
                    int anret = SendValueToDormerio("Endschenkel", ((PG_AnchoringLength_Data)m_Endschenkel).length);
                    // A return value of 1 from SendValueToDormerio means the value was refused; the
                    // length is set back.
                    if (anret == 1) ((PG_AnchoringLength_Data)m_Endschenkel).length = dLengthBefore;
                }
            }
		}
		#endregion

        #region Abstandhalter Schenkellänge und Breite
        /// <summary>
        /// Die Schenkellänge des Abstandhalters.
        /// </summary>
        [Browsable(true)]
        [PropertyOrder(300)]
        [GlobalizedPropertyAttribute(CategoryId = "IDS_GEOMETRIE", DisplayNameId = "IDS_SCHENKELLANGE_1", DescriptionId = "IDS_ABSTANDHALTERSCHENKELLANGE_DESC")]
        [TypeConverter(typeof(Converter_DimLength))]
        [Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
        [PropertyGrResourcesType(GrResourcesType.None)]
        [PropertySvgAttribute(ActiveSvgFile = "Stabform_Activ", SvgId = "ASL", SvgEditable = true)]
        public double AbstandhalterSchenkellange
        {
            get
            {
                return m_AbstandhalterSchenkellange;
            }
            set
            {
                // Each spacer value is stored first and sent only while DialogUpdate is true, so
                // assignments made with DialogUpdate off stay local.
                m_AbstandhalterSchenkellange = value;
                if (DialogUpdate)
                    SendValueToDormerio("AbstandhalterSchenkellange", m_AbstandhalterSchenkellange);
            }
        }

        /// <summary>
        /// Die Breite des Abstandhalters.
        /// </summary>
        [Browsable(true)]
        [PropertyOrder(310)]
        [GlobalizedPropertyAttribute(CategoryId = "IDS_GEOMETRIE", DisplayNameId = "IDS_SCHENKELLANGE_3", DescriptionId = "IDS_ABSTANDHALTERBREITE_DESC")]
        [TypeConverter(typeof(Converter_DimLength))]
        [Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
        [PropertyGrResourcesType(GrResourcesType.None)]
        [PropertySvgAttribute(ActiveSvgFile = "Stabform_Activ", SvgId = "AB", SvgEditable = true)]
        public double AbstandhalterBreite
        {
            get
            {
                return m_AbstandhalterBreite;
            }
            set
            {
                m_AbstandhalterBreite = value;
                if (DialogUpdate)
                    SendValueToDormerio("AbstandhalterBreite", m_AbstandhalterBreite);
            }
        }
        #endregion

        #region Biegerolle
        /// <summary>
        /// Biegerolle als Faktor.
        /// </summary>
        [Browsable(true), PropertyOrder(320)]
		[GlobalizedPropertyAttribute(CategoryId = "IDS_GEOMETRIE", DisplayNameId = "IDS_BIEGEROLLE_AS_FACTOR", DescriptionId = "IDS_BIEGEROLLE_AS_FACTOR_DESC")]
        [PropertyGrResourcesType(GrResourcesType.NemRein_IngBauBendRollRadAsGripPointAsFactor)]
        [TypeConverter(typeof(Converter_IngBauBiegerolle))]
        [Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor)), PropertySvgAttribute(ActiveSvgFile = "Stabform_Activ", SvgId = "BRD", SvgEditable = true)]
        public double BiegerolleAlsFaktor
        {
            get
            {
                return m_BiegerolleAlsFaktor;
            }
            set
            {
				// A validation command added in AddPropertyCommands limits this factor to
				// 0.0..100.0 in the grid.
				m_BiegerolleAlsFaktor = value;
                if (DialogUpdate)
                {
                    int nSaveUpdateDormerio = m_nUpdateDormerio;

                    if (m_ActivityType == ActivityType.Modification)
                        m_nUpdateDormerio = 0;

		            // false keeps the current bend roller and only recalculates the common, start
		            // and end hook lengths.
		            BerechnenBiegerolleUndHakenLaenge(false);

		            m_nUpdateDormerio = nSaveUpdateDormerio;

                    // The factor goes out signed: positive when it equals the norm factor,
                    // negative otherwise. Example: with norm 4, a factor of 4 sends 4 and a factor
                    // of 5 sends -5.
                    SendValueToDormerio("Biegerolle", BiegerolleAlsFaktorMitVorzeichen());
                }
            }
        }
        /// <summary>
        /// Biegerolle als Maß.
        /// </summary>
        [Browsable(true), PropertyOrder(330)]
        [GlobalizedPropertyAttribute(CategoryId = "IDS_GEOMETRIE", DisplayNameId = "IDS_BIEGEROLLE", DescriptionId = "IDS_BIEGEROLLE_DESC")]
        [TypeConverter(typeof(Converter_Dimension))]
        [Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
        [PropertyDecPlacesAttribute(DecimalPlaces = 3)]
        [PropertySvgAttribute(ActiveSvgFile = "Stabform_Activ", SvgId = "BRD", SvgEditable = true)]
        public double Biegerolle
		{
			get
			{
                // Shown as a length derived from the stored factor. Example: factor 4 with
                // diameter 12 gives 48.
                return m_BiegerolleAlsFaktor*m_Durchmesser;
			}
			set
			{
				// Going through the BiegerolleAlsFaktor setter triggers the hook recalculation and
				// the send to DORMERIO.
				BiegerolleAlsFaktor = value / m_Durchmesser;
			}
		}
		#endregion

        #region Eisenlange
		/// <summary>
        /// Die Länge des Eisens.
		/// </summary>
		[Browsable(true)]
        [PropertyOrder(340)]
        [GlobalizedPropertyAttribute(CategoryId = "IDS_GEOMETRIE", DisplayNameId = "IDS_EISENLANGE", DescriptionId = "IDS_EISENLANGE_DESC")]
        [PropertyGrResourcesType(GrResourcesType.None)]
        [TypeConverter(typeof(Converter_Dimension))]
        [Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor)), PropertySvgAttribute(ActiveSvgFile = "Stabform_Activ", SvgId = "EL", SvgEditable = true)]
		public double Eisenlange
		{
            get
            {
                return m_Eisenlange;
            }
            set
            {
                m_Eisenlange = value;
                if (DialogUpdate)
                {
                    // For ExpForm1 any entered length is replaced by 0 and sent under
                    // "Anfangsschenkel". Every other form sends it under "Eisenlange".
                    if (FFBewehrung == "ExpForm1")
                    {   //ExpForm1 hat keine Eisenlänge, darf daher auch nicht an AP gesendet werden
                        m_Eisenlange = 0;
                        SendValueToDormerio("Anfangsschenkel", m_Eisenlange);
                    }
                    else
                        SendValueToDormerio("Eisenlange", m_Eisenlange);
                }
            }
		}
		#endregion

        #region Eisenlage
		/// <summary>
		/// Die Eisenlage. <see cref="EisenLage">Eisenlage</see>
		/// </summary>
		[Browsable(true)]
        [PropertyOrder(350)]
        [GlobalizedPropertyAttribute(CategoryId = "IDS_GEOMETRIE", DisplayNameId = "IDS_EISENLAGE", DescriptionId = "IDS_EISENLAGE_DESC")]
		[TypeConverter(typeof(Converter_EisenLage))]
        [Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
        [PropertyGrResourcesType(GrResourcesType.None)]
        [PropertySvgAttribute(ActiveSvgFile = "Stabform_Activ", SvgId = "EISENLAGE", SvgEditable = false)]
        public EisenLage Eisenlage
        {
            get
            {
                return m_Eisenlage;
            }
            set
            {
				// The change event below fires only when the bar position really changes; the
				// value is sent to DORMERIO in either case.
				bool bLocalLagezustandChanged = false;
				if (m_Eisenlage != value)	bLocalLagezustandChanged = true;
				
				m_Eisenlage = value;
                if (DialogUpdate)
                {
					if( BarAsPointWasChanged != null && bLocalLagezustandChanged)
					{
						// The key is passed from the field m_FFBewehrung, not through
						// GetFFBewehrung, so ExpForm12a reaches the handler as is.
						BarAsPointWasChanged(m_FFBewehrung);
					}
					
                    SendValueToDormerio("Eisenlage", m_Eisenlage);
                }
			}
		}
		#endregion

        #region Abstandhalter
        #region Höhe
        /// <summary>
        /// Die Höhe des Abstandhalters.
        /// </summary>
        [Browsable(true)]
        [PropertyOrder(360)]
        [GlobalizedPropertyAttribute(CategoryId = "IDS_GEOMETRIE", DisplayNameId = "IDS_ABSTANDHALTERHOHE", DescriptionId = "IDS_ABSTANDHALTERHOHE_DESC")]
        [TypeConverter(typeof(Converter_DimLength))]
        [Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
        [PropertyDecPlacesAttribute(DecimalPlaces = 3)]
        [PropertyGrResourcesType(GrResourcesType.None)]
        [PropertySvgAttribute(ActiveSvgFile = "Stabform_Activ", SvgId = "AH", SvgEditable = false)]
        public double AbstandhalterHohe
		{
			get
			{
                return m_AbstandhalterHohe;
			}
			set
			{
				m_AbstandhalterHohe = value;
                if (DialogUpdate)
                    SendValueToDormerio("AbstandhalterHohe", m_AbstandhalterHohe);
			}
		}
		#endregion

        #region AnsichtVonVorne
        /// <summary>
        /// Die Ansicht des Abstandhalters.
        /// </summary>
        [Browsable(true)]
        [PropertyOrder(370)]
        [GlobalizedPropertyAttribute(CategoryId = "IDS_GEOMETRIE", DisplayNameId = "IDS_ANSICHTVONVORNE", DescriptionId = "IDS_ANSICHTVONVORNE_DESC")]
        [Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
        [TypeConverter(typeof(Converter_AbstandhalterAnsicht))]
        [PropertySvgAttribute(ActiveSvgFile = "Stabform_Activ")]
        public bool AnsichtVonVorne
		{
			get
			{
                return m_AnsichtVonVorne;
			}
			set
			{
                m_AnsichtVonVorne = value;
                if (DialogUpdate)
                    SendValueToDormerio("AnsichtVonVorne", m_AnsichtVonVorne);
			}
		}
		#endregion
		#endregion

        #region Wendelbügel
        #region Wendelhöhe
        /// <summary>
        /// Die Höhe des Wendelbügels.
        /// </summary>
        [Browsable(true)]
        [PropertyOrder(120)]
        [GlobalizedPropertyAttribute(CategoryId = "IDS_GEOMETRIE", DisplayNameId = "IDS_WENDELHOHE", DescriptionId = "IDS_WENDELHOHE_DESC")]
        [TypeConverter(typeof(Converter_DimLength))]
        [Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
        [PropertyGrResourcesType(GrResourcesType.None)]
        [PropertySvgAttribute(ActiveSvgFile = "Stabform_Activ", SvgId = "WH", SvgEditable = true)]
        public double Wendelhohe
		{
			get
			{
                return m_Wendelhohe;
			}
			set
			{
				m_Wendelhohe = value;
                
                // DialogUpdate is turned off around the spiral update, so the derived pitch and
                // turn count are stored but not sent from there. It is restored before the check
                // below, which sends only the height.
                bool bSaveDialogUpdate = DialogUpdate;
                DialogUpdate = false;
                // A height giving a pitch outside 1..10000 is replaced by turns × pitch, and that
                // replaced height is what gets sent. Example: 10 turns, pitch 100, height 5 gives
                // pitch 0.5, so the height becomes 1000.
                WendelUpdateNachWendelhohe();
                DialogUpdate = bSaveDialogUpdate;

                if (DialogUpdate)
                    SendValueToDormerio("Wendelhohe", m_Wendelhohe);
			}
		}
		#endregion

        #region Ganghöhe
        /// <summary>
        /// Die Ganghöhe des Wendelbügels.
        /// </summary>
        [Browsable(true)]
        [PropertyOrder(130)]
        [GlobalizedPropertyAttribute(CategoryId = "IDS_GEOMETRIE", DisplayNameId = "IDS_GANGHOHE", DescriptionId = "IDS_GANGHOHE_DESC")]
        [TypeConverter(typeof(Converter_DimLength))]
        [Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
        [PropertyGrResourcesType(GrResourcesType.None)]
        [PropertySvgAttribute(ActiveSvgFile = "Stabform_Activ", SvgId = "GH", SvgEditable = true)]
        public double Ganghohe
		{
			get
			{
                return m_Ganghohe;
			}
			set
			{
				m_Ganghohe = value;

                bool bSaveDialogUpdate = DialogUpdate;
                DialogUpdate = false;
                // Example: height 1000 with pitch 300 gives (uint)3.33 = 3 turns while the pitch
                // stays 300. A pitch giving fewer than 1 or more than 1000 turns is replaced by
                // height / turns, and that value is sent.
                WendelUpdateNachGanghohe();
                DialogUpdate = bSaveDialogUpdate;

                if (DialogUpdate)
                    SendValueToDormerio("Ganghohe", m_Ganghohe);
            }
		}
		#endregion

        #region Anzahl der Windungen
        /// <summary>
        /// Die Anzahl der Windungen des Wendelbügels.
        /// </summary>
        [Browsable(true)]
        [PropertyOrder(140)]
        [GlobalizedPropertyAttribute(CategoryId = "IDS_GEOMETRIE", DisplayNameId = "IDS_ANZAHLWINDUNGEN", DescriptionId = "IDS_ANZAHLWINDUNGEN_DESC")]
        [PropertyGrResourcesType(GrResourcesType.None)]
		[TypeConverter(typeof(EisenanzahlConverter))]
        [Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
        [PropertySvgAttribute(ActiveSvgFile = "Stabform_Activ", SvgId = "AW", SvgEditable = true)]
        public uint AnzahlWindungen
		{
			get
			{
                return m_AnzahlWindungen;
			}
			set
			{
				m_AnzahlWindungen = value;

                bool bSaveDialogUpdate = DialogUpdate;
                DialogUpdate = false;
                // Example: height 1000 with 8 turns gives pitch 125. A pitch outside 1..10000
                // resets the turn count to (uint)(height / pitch), and that count is sent.
                WendelUpdateNachAnzahlWindungen();
                DialogUpdate = bSaveDialogUpdate;

                if (DialogUpdate)
                    SendValueToDormerio("AnzahlWindungen", m_AnzahlWindungen);
			}
		}
		#endregion
		#endregion

		#region Z_AmPunkt
        /// <summary>
        /// Die Zugabe am Anfang und am Ende bezogen auf den Schwerpunkt.
        /// Z_AmPunkt wird von den Formen ExpForm51 und ExpForm52 benutzt
        /// (Zugabe bezogen auf den Schwerpunkt).
        /// </summary>
        [Browsable(true)]
        [PropertyOrder(190)]
        [GlobalizedPropertyAttribute(CategoryId = "IDS_GEOMETRIE", DisplayNameId = "IDS_Z_AMPUNKT", DescriptionId = "IDS_Z_AMPUNKT_DESC")]
        [TypeConverter(typeof(Converter_DimLength))]
        [Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
        [PropertyGrResourcesType(GrResourcesType.None)]
        [PropertySvgAttribute(ActiveSvgFile = "Stabform_Activ", SvgId = "SL", SvgEditable = true)]
        public double Z_AmPunkt
		{
			get
			{
                return m_Z_AmPunkt;
			}
			set
			{
				m_Z_AmPunkt = value;
                if (DialogUpdate)
                    SendValueToDormerio("Z_AmPunkt", m_Z_AmPunkt);
			}
		}
		#endregion //Z_AmPunkt

        #region Betondeckung für Rahmeneisen - X
        /// <summary>
        /// Anzahl der Betondeckungen - X
        /// </summary>
        [Browsable(false)]
        public int BetondeckungArrayLength
        {
            get { return m_BetondeckungArrayLength; }
            // Setting the count does not resize the array. Serialize and InitializeValuesByDefault
            // read it when they build a new array.
            set { m_BetondeckungArrayLength = value; }
        }
        #endregion

        /// <summary>
        /// Die Array Betondeckung X
        /// </summary>
        [Browsable(false)]
        public object[] BetondeckungArray
        {
            // Exposes the cover array as object[]; every use in this class casts its entries to
            // BetondeckungX.
            get { return array; }
            set { array = value; }
        }

        /// <summary>
        /// Für das serializieren.
        /// </summary>
        [XmlIgnore]
        [Browsable(false)]
        public bool PolygonFuerFlacheIstKreis
        {
            get{ return m_PolygonFuerFlacheIstKreis; }
            set{ m_PolygonFuerFlacheIstKreis = value; }
        }
    #endregion

    #region Functions
        #region Ctor

        // ***************************************************************************************
        /// <summary>
        /// Initializes a new instance of the <see cref="PG_BewExpForm_Data"/> class.
        /// </summary>
        // ***************************************************************************************
        public PG_BewExpForm_Data() : this(string.Empty)
        {
            // Biegeform noch nicht vorhanden
            m_nNormTyp = -1;
        }

        // ***************************************************************************************
        /// <summary>
        /// Initializes a new instance of the <see cref="PG_BewExpForm_Data"/> class.
        /// </summary>
        /// <param name="Biegeform"> The biegeform. </param>
        // ***************************************************************************************
        public PG_BewExpForm_Data(string Biegeform)
            : base(Biegeform)
        {
			// The lap type defaults to ExpForm12. For ExpForm24e and ExpForm24f, checked on
			// m_FFBewehrung as the base constructor left it, the lap type takes the form key
			// itself.
			m_sUebergrTyp = "ExpForm12";
			if (m_FFBewehrung == "ExpForm24e" || m_FFBewehrung == "ExpForm24f") m_sUebergrTyp = Biegeform;
            // Defaults: the common hook is on at 90 degrees, and the start and end hooks have
            // angle 90 and hook length 130.
            m_Haken = true;
            m_Hakenwinkel = 90;

            m_HakenwinkelAnf = 90;
            m_HakenLaengeAnf = 130;

            m_HakenwinkelEnd = 90;
            m_HakenLaengeEnd = 130;

            // The legs are built from the diameter, the end cover and the end hook angle as they
            // stand at this point, which is why the angle defaults are set first.
            m_Anfangsschenkel   = new PG_IngBauAnchoringLength_Data(m_Durchmesser, m_BetondeckungAnfang, m_HakenwinkelAnf);
			m_Endschenkel       = new PG_IngBauAnchoringLength_Data(m_Durchmesser, m_BetondeckungEnde, m_HakenwinkelEnd);

            m_BiegerolleAlsFaktor = 4;
            m_AlsPunkt = false;
            m_Z_AmPunkt = 0.0;
            m_Eisenlange = 1000.0;
            m_Eisenlage = EisenLage.lrSchalSeite;
            m_AbstandhalterBreite = 300;
            m_AbstandhalterSchenkellange = 500;
            m_AbstandhalterHohe = 0.0;
            m_AnsichtVonVorne = true;
            m_Wendelhohe = 1000.0;
            m_Ganghohe = 100.0;
            m_AnzahlWindungen = 10;

            // Commands are registered before any defaults are applied, because
            // InitializeValuesByDefault (through UpdateAnchorageLengthProperty),
            // SetDisplayNameCommands and SetVisibility look rows up by name.
            AddPropertyCommands();
            AddDisplayNameCommands();
            // The centroid allowance and lfdmLangeFaktor validators are added only for ExpForm51,
            // ExpForm52 and ExpForm1.
            if (FFBewehrung == "ExpForm51" || FFBewehrung == "ExpForm52" || FFBewehrung == "ExpForm1")
            {
                AddValidationCommands();
            }
            AddValidationCommands_Schenkel();
            AddValidationCommands_BetonDeckung();

			// Form25 adds validators for the three spiral fields: height, pitch and number of
			// turns.
			if (FFBewehrung	== "Form25")	// Besonderheit für Wendelbügel --> drei zusätzliche Felder
			{
				PropertyValidationCommands.Add(new Double_ValidationCommand_3("Wendelhohe"));
				PropertyValidationCommands.Add(new Double_ValidationCommand_3("Ganghohe"));
				PropertyValidationCommands.Add(new Int_ValidationCommand_1("AnzahlWindungen"));
			}

			// Wenn Basis-Biegeform vorhanden dann auf Default-Werte setzen
            if (FFBewehrung != string.Empty)
            {
                // With an empty form key, as from the parameterless constructor, no defaults,
                // display names or visibility are applied and no cover array is built here.
                InitializeValuesByDefault();
                SetDisplayNameCommands();
                SetVisibility();
            }
        }
        #endregion

        #region public Functions

		// *****************************************************************************
		/// <summary>
		/// Setzt den Übergreifungstyp und die Basis-Menüform.
		/// </summary>
		// *****************************************************************************
        public override void SetUebergreifungsTyp(string newuebtyp)
		{
			// Writes both fields directly. Unlike the UebergreifungsTyp and FFBewehrung setters,
			// no event fires and LastStateWrited is not called.
			m_sUebergrTyp = newuebtyp;
			m_FFBewehrung = newuebtyp;
		}

        // ***************************************************************************************
        /// <summary>
        /// Sets the data.
        /// </summary>
        // ***************************************************************************************
        public override void DataUpdate()
        {
            // For an empty form key only the base update runs. Otherwise the lap-form legs are
            // zeroed again after it.
            base.DataUpdate();
            if (FFBewehrung == string.Empty) return;

            SetSchenkelCorrectAnf();
            SetSchenkelCorrectEnd();
        }

        // ***************************************************************************************
        /// <summary>
        /// Bei Übergreifungslänge: Setzt Länge des 1.Schenkel auf 0.
        /// </summary>
        // ***************************************************************************************
        public void SetSchenkelCorrectAnf()
        {
            // Bei Übergreifungslänge = 0
            if (FFBewehrung == "ExpForm16.2" ||
                FFBewehrung == "ExpForm17" ||
                FFBewehrung == "ExpForm18" ||
                FFBewehrung == "ExpForm19" ||
                FFBewehrung == "ExpForm21" ||
                FFBewehrung == "ExpForm51" ||
                FFBewehrung == "ExpForm52")
            {
                ((PG_AnchoringLength_Data)m_Anfangsschenkel).length = 0.0;
            }
        }

        // ***************************************************************************************
        /// <summary>
        /// Bei Übergreifungslänge: Setzt Länge des 2.Schenkel auf 0.
        /// </summary>
        // ***************************************************************************************
        public void SetSchenkelCorrectEnd()
        {
            // Bei Übergreifungslänge = 0
            if (FFBewehrung == "ExpForm16.2" ||
                FFBewehrung == "ExpForm18" ||
                FFBewehrung == "ExpForm19" ||
                FFBewehrung == "ExpForm21" ||
                FFBewehrung == "ExpForm51" ||
                FFBewehrung == "ExpForm52")
            {
                ((PG_AnchoringLength_Data)m_Endschenkel).length = 0.0;
            }
        }

        // ***************************************************************************************
        /// <summary>
        /// Liefert Biegerolle als Faktor mit dem richtigen Vorzeichen.
        /// </summary>
        // ***************************************************************************************
        public double BiegerolleAlsFaktorMitVorzeichen()
        {
            // Entspricht der Norm-Biegerolle
            if (m_BiegerolleAlsFaktor.Equals(GetNormBiegerolleDurchmesser()))
                return m_BiegerolleAlsFaktor;
            else
                return -m_BiegerolleAlsFaktor;
        }

        // ***************************************************************************************
        /// <summary>
        /// Liefert die Eisenlage als Integerwert für das SVG.
        /// </summary>
        /// <returns>1 für Schalseite, 2 für Betonseite, sonst 0.</returns>
        // ***************************************************************************************
        public int GetEisenLage()
        {
            if (m_Eisenlage == EisenLage.lrSchalSeite)
            {
                return 1;
            }
            else if (m_Eisenlage == EisenLage.lrBetonSeite)
            {
                return 2;
            }
            else
                return 0;
        }

        // ***************************************************************************************
        /// <summary>
        /// Ausgabe der Daten und übernahme von geladenen und gespeicherten Daten.
        /// </summary>
        /// <param name="data"> Eingabe der Daten zu ausgabe oder der von einer Ini-Datei geladenen Daten. </param>
        // ***************************************************************************************
        public void Serialize(PG_BewExpForm_Data data)
        {
            // Copies the state of data after the base copy. The leg objects are taken by
            // reference, so both instances share the same start and end leg objects afterwards.
            base.Serialize(data);

			m_sUebergrTyp                       = data.m_sUebergrTyp;
            m_VerankerungsLage                  = data.m_VerankerungsLage;
            m_Haken                             = data.m_Haken;
            m_Hakenwinkel                       = data.m_Hakenwinkel;
            m_HakenLaenge                       = data.m_HakenLaenge;
            m_Anfangsschenkel                   = data.m_Anfangsschenkel;
            m_Endschenkel                       = data.m_Endschenkel;
            m_BiegerolleAlsFaktor               = data.m_BiegerolleAlsFaktor;
            m_AlsPunkt                          = data.m_AlsPunkt;
            m_Z_AmPunkt                         = data.m_Z_AmPunkt;
            m_Eisenlange                        = data.m_Eisenlange;
            m_Eisenlage                         = data.m_Eisenlage;
            m_AbstandhalterBreite               = data.m_AbstandhalterBreite;
            m_AbstandhalterSchenkellange        = data.m_AbstandhalterSchenkellange;
            m_AbstandhalterHohe                 = data.m_AbstandhalterHohe;
            m_AnsichtVonVorne                   = data.m_AnsichtVonVorne;
            m_Wendelhohe                        = data.m_Wendelhohe;
            m_Ganghohe                          = data.m_Ganghohe;
            m_AnzahlWindungen                   = data.m_AnzahlWindungen;

            // The cover array is rebuilt with new BetondeckungX objects numbered from 1 and wired
            // to this instance's handler, not shared with data. data.array must hold at least that
            // many entries of that type.
            m_BetondeckungArrayLength           = data.m_BetondeckungArrayLength;
            array = new BetondeckungX[m_BetondeckungArrayLength];
            for (int index = 0; index < m_BetondeckungArrayLength; index++)
            {
                array[index] = new BetondeckungX(index + 1,
                                                                ((BetondeckungX)data.array[index]).Betondeckung_X);

                ((BetondeckungX)array[index]).Betondeckung_X_Changed += new BetondeckungX.Betondeckung_X_Changed_Delegate(PG_BewExpForm_Data_Betondeckung_X_Changed);
            }

			// The diameter is set through the property with DialogUpdate off, so it updates both
			// legs without recalculation or a send to DORMERIO.
			bool bSaveDialogUpdate = DialogUpdate;
            DialogUpdate    = false;
            Durchmesser     = data.m_Durchmesser;
            DialogUpdate = bSaveDialogUpdate;

            // Visibility is recomputed last, once the form, the cover flags and the array match
            // the copied state.
            SetVisibility();
        }

        // ***************************************************************************************
        /// <summary>
        /// Setzt Biegerollendurchmesser aus den Normformeln für Zugelemente.
        /// </summary>
        // ***************************************************************************************
        public override void SetNormBiegerolleDurchmesser()
        {
            // Example: norm factor 4 and diameter 12 give 48, which the Biegerolle setter divides
            // back to factor 4. With DialogUpdate on, that also recalculates the hooks and sends
            // the factor, positive because it now equals the norm.
            double dBiegerolle = GetNormBiegerolleDurchmesser() * m_Durchmesser;
            Biegerolle = dBiegerolle;
        }

        // ***************************************************************************************
        /// <summary>
        /// Nach der Initialisierung werden alle Werte ggf. an DORMERIO übertragen.
        /// </summary>
        // ***************************************************************************************
        public override void SendAllValuesToDormerio()
        {
            base.SendAllValuesToDormerio();

            // The flag is set for the whole batch and cleared at the end, so SendValueToDormerio
            // can tell a full transfer from a single edit.
            m_bAllValuesToDormeRioActive = true;

            // Hook angle, leg lengths and the unsigned bend-roller factor go out first for every
            // form; the switches below add values or resend some of them.
            SendValueToDormerio("Hakenwinkel", m_Hakenwinkel);
            SendValueToDormerio("Hakenwinkeltyp", m_Hakenwinkel);
            SendValueToDormerio("Anfangsschenkel", ((PG_AnchoringLength_Data)m_Anfangsschenkel).length);
            SendValueToDormerio("Endschenkel", ((PG_AnchoringLength_Data)m_Endschenkel).length);
            SendValueToDormerio("Biegerolle", m_BiegerolleAlsFaktor);

            // Every form except "Kreis", "Form26" and "Form20" starts with equal cover on
            // DORMERIO's side.
            switch (FFBewehrung)
            {
                case "Kreis" :
                case "Form26" :
                case "Form20" :	break;
                default :
                    SendValueToDormerio("BetondeckungGleich", true);
                    break;
            }

            switch (FFBewehrung)
            {
                // ExpForm1 sends its bar length as the start leg and 0 as the end leg, after the
                // stored leg lengths sent above.
                case "ExpForm1":
                    SendValueToDormerio("Anfangsschenkel", m_Eisenlange);
                    SendValueToDormerio("Endschenkel", 0.0f);
                    break;
                // These forms resend both legs as 0 after their stored lengths have already been
                // sent above.
                case "ExpForm4":
                case "ExpForm12":
				case "ExpForm24e":
				case "ExpForm24f":
				case "ExpForm13":
                case "ExpForm15":
                    {   // Die Schwerpunktslänge wird ermittelt, daher muss diese immer 0 sein
                        SendValueToDormerio("Anfangsschenkel", 0.0f);
                        SendValueToDormerio("Endschenkel", 0.0f);
                    }
                    break;

				// Only the spacer form sends its width, leg length and view here.
				case "Form20":
                    SendValueToDormerio("AbstandhalterBreite", m_AbstandhalterBreite);
					SendValueToDormerio("AbstandhalterSchenkellange", m_AbstandhalterSchenkellange);
                    SendValueToDormerio("AnsichtVonVorne", m_AnsichtVonVorne);
                    break;
            }

            m_bAllValuesToDormeRioActive = false;
        }

        // ***************************************************************************************
        /// <summary>
        /// Setzt den Wert einer Eigenschaft.
        /// </summary>
        /// <param name="PropertyName">Eigenschaftsname.</param>
        /// <param name="Value">Wert.</param>
        // ***************************************************************************************
        public override void SetProperty(string PropertyName, object Value)
        {
            // The base class handles its own names first. This class reacts only while
            // UpdateThisClass is true, and names not listed below pass through the switch
            // unchanged.
            base.SetProperty(PropertyName, Value);

            if (!UpdateThisClass) return;

            switch (PropertyName)
            {
                case "Hakenwinkel":
                    // Each value is assigned through its property only when it differs, which
                    // avoids a send back to DORMERIO for a value that came from DORMERIO.
                    if (m_Hakenwinkel != Convert.ToDouble(Value))
                        Hakenwinkel = Convert.ToDouble(Value);
                    break;

                case "HakenLaenge":
                    if (m_HakenLaenge != Convert.ToDouble(Value))
                        HakenLaenge = Convert.ToDouble(Value);
                    break;

                // The length is written on the leg object itself, so this class's Anfangsschenkel
                // setter, with its refusal check, does not run and nothing is sent from here.
                case "Anfangsschenkel":
                    if (((PG_AnchoringLength_Data)m_Anfangsschenkel).length != Convert.ToDouble(Value))
                        ((PG_AnchoringLength_Data)Anfangsschenkel).length = Convert.ToDouble(Value);
					break;

                case "Endschenkel":
                    if (((PG_AnchoringLength_Data)m_Endschenkel).length != Convert.ToDouble(Value))
                        ((PG_AnchoringLength_Data)Endschenkel).length = Convert.ToDouble(Value);
					break;

                // The "Biegerolle" name carries the factor, matching what SendAllValuesToDormerio
                // sends. The factor setter then resends it with its sign, and the grid is
                // refreshed.
                case "Biegerolle":
                    if (m_BiegerolleAlsFaktor != Convert.ToDouble(Value))
                    {
                        BiegerolleAlsFaktor = Convert.ToDouble(Value);
                        Refresh_PG_Event();
                    }
                    break;

                case "Z_AmPunkt":
                    if (m_Z_AmPunkt != Convert.ToDouble(Value))
                    {
                        Z_AmPunkt = Convert.ToDouble(Value);
                        Refresh_PG_Event();
                    }
                    break;

                case "Eisenlange":
                    if (m_Eisenlange != Convert.ToDouble(Value))
                        Eisenlange = Convert.ToDouble(Value);
                    break;

                case "AbstandhalterBreite":
                    if (m_AbstandhalterBreite != Convert.ToDouble(Value))
						AbstandhalterBreite = Convert.ToDouble(Value);
                    break;
                case "AbstandhalterSchenkellange":
                    if (m_AbstandhalterSchenkellange != Convert.ToDouble(Value))
						AbstandhalterSchenkellange = Convert.ToDouble(Value);
                    break;

                case "AbstandhalterHohe":
                    if (m_AbstandhalterHohe != Convert.ToDouble(Value))
                    {
                        AbstandhalterHohe = Convert.ToDouble(Value);
                        Refresh_PG_Event();
                    }
                    break;

                case "AnsichtVonVorne":
                    if (m_AnsichtVonVorne != Convert.ToBoolean(Value))
						AnsichtVonVorne = Convert.ToBoolean(Value);
                    break;

				case "Wendelhohe":
                    if (m_Wendelhohe != Convert.ToDouble(Value))
						Wendelhohe = Convert.ToDouble(Value);
                    break;
				
				case "Ganghohe":
                    if (m_Ganghohe != Convert.ToDouble(Value))
						Ganghohe = Convert.ToDouble(Value);
                    break;

				// Value must be a boxed uint here: unboxing any other boxed type to uint throws
				// InvalidCastException. The other cases use Convert instead.
				case "AnzahlWindungen":
                    if (m_AnzahlWindungen != (uint)Value)
						AnzahlWindungen = (uint)Value;
                    break;
            }
        }

        // ***************************************************************************************
        /// <summary>
        /// Setzt die Sichtbarkeit der Eigenschaften.
        /// </summary>
        // ***************************************************************************************
        public override void SetVisibility()
        {
            // The base visibility runs first, then the mode-specific method sets this class's
            // rows. For an activity type that is neither creation nor modification, none of this
            // class's rows change before the checks below.
            base.SetVisibility();

            // Biegeförmige Eisen
            if (m_ActivityType == ActivityType.Creation)
            {   // Eingabe
                SetVisibilityInModeCreation();
            }
            else if (m_ActivityType == ActivityType.Modification)
            {   // Modifikation
                SetVisibilityInModeModification();
            }

            // Haken-Schalter ausgeblendet, Hakenwinkel sichtbar --> Haken aktiv
            if (!PropertyCommands["Haken"].Visible && PropertyCommands["Hakenwinkel"].Visible)
                m_Haken = true;

            // These checks set the fields directly, with no recalculation or send. Example:
            // ExpForm12 shows Hakenwinkel but hides Haken, so m_Haken is forced true; Form26 shows
            // both end angles without their switches, so both end hooks are forced on.
            if (!PropertyCommands["HakenAnfang"].Visible && PropertyCommands["HakenwinkelAnf"].Visible)
                m_HakenAnfang = true;

            if (!PropertyCommands["HakenEnde"].Visible && PropertyCommands["HakenwinkelEnd"].Visible)
                m_HakenEnde = true;
        }

        // ***************************************************************************************
        /// <summary>
        /// Kontrolliert die Gültigkeit der Übergreifungsart.
        /// </summary>
        /// <param name="lngth">Die zu prüfende Übergreifungslänge.</param>
        /// <returns>1, falls die Übergreifungslänge zu kurz ist, sonst 0.</returns>
        // ***************************************************************************************
        public int ControlOverlapLength(double lngth)
        {
            // Returns 1 after showing a warning when the checked length is shorter than the
            // calculated lap length, otherwise 0. Forms other than ExpForm12, ExpForm24f and
            // ExpForm24e return 0 without checking.
            int nWarning = 0;

            // nur die von-bis Typen prüfen
            if (FFBewehrung == "ExpForm12" ||
                FFBewehrung == "ExpForm24f" ||
                FFBewehrung == "ExpForm24e")
            {
				// ExpForm24f ignores the argument and checks the start leg length, ExpForm24e
				// checks the smaller of the two, and ExpForm12 checks the argument as passed.
				// Example for ExpForm24e: leg 700 and argument 650 check 650.
				if (FFBewehrung == "ExpForm24f")	// 100% Übergreifungslänge
				{
					lngth = ((PG_AnchoringLength_Data)m_Anfangsschenkel).length;
				}
				else if (FFBewehrung == "ExpForm24e")	// min(Übergreifungslänge, eingegebene Länge)
				{
					lngth = Math.Min(((PG_AnchoringLength_Data)m_Anfangsschenkel).length, lngth);
				}
				
				// Übergreifungslänge ermitteln
				PG_IngBauAnchoringLength_Data amLength = new PG_IngBauAnchoringLength_Data(m_Anfangsschenkel);
				// Lap type is set on the newly created object, not on m_Anfangsschenkel, so the
				// real start leg keeps its own type.
				amLength.lb_typ = Val_LaengeTyp.UEBERGREIFUNG;
				((PG_AnchoringLength_Data)amLength).CalculateAnchorageLength();

                // Achtung Rundungsproblem: 10 -> 9,99999999996
                if (lngth < amLength.calculate_length - 0.01f)
                {
					// Example: a calculated lap of 600 gives a threshold of about 599.99. A length
					// of 599.995 passes, and 550 sets the warning.
					nWarning = 1;
                }
            }

			if (nWarning == 1)
			{
				String szMessage = m_strTable.GetString("IDS_FFBEW2000_WARNING_001");
				String caption = m_strTable.GetString("IDS_FFBEW2000_ERROR_CAPTION");
				MessageBoxButtons buttons = MessageBoxButtons.OK;
				ShowMessageBox(szMessage, caption, buttons, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1);
			}

			return nWarning;
        }
        #endregion

        #region protected Functions
        // ***************************************************************************************
        /// <summary>
        /// Setzt den Durchmesser. Biegerolle, Hakenlänge und Verankerung werden neu berechnet.
        /// </summary>
        /// <param name="value"> Der Wert. </param>
        // ***************************************************************************************
        protected override void SetDurchmesser(double value)
        {
            // The old diameter and factor are kept so that a refused diameter can be undone.
            double dDiameterBefore = m_Durchmesser;
            double dFaktorBefore = m_BiegerolleAlsFaktor;

            // Einstellung muss gespeichert werden
            m_Durchmesser                   = value;
            // The legs take the new diameter even with DialogUpdate off; this is how Serialize
            // passes the diameter to them.
            m_Anfangsschenkel.Durchmesser   = value;
            m_Endschenkel.Durchmesser       = value;

            if (DialogUpdate)
            {
                // letzte Einstellungen merken
                int nSaveUpdateDormerio = m_nUpdateDormerio;
                if (m_ActivityType == ActivityType.Modification)
                    m_nUpdateDormerio = 0;

                // true takes a new bend roller for the new diameter from the global parameters
                // before the hook lengths are recalculated.
                BerechnenBiegerolleUndHakenLaenge(true);
                AnchorageLengthsUpdate();

                // letzte Einstellungen wiederherstellen
                m_nUpdateDormerio = nSaveUpdateDormerio;

                int anret = SendValueToDormerio("Durchmesser", m_Durchmesser);

                // Diameter value ungültig --> zurück setzen
                if (anret == 1)
                {
                    // On refusal the old diameter goes back onto all three objects. The old factor
                    // is assigned through its property, so the hook lengths are recalculated for
                    // the old diameter and the factor is sent again.
                    m_Durchmesser                   = dDiameterBefore;
                    m_Anfangsschenkel.Durchmesser   = dDiameterBefore;
                    m_Endschenkel.Durchmesser       = dDiameterBefore;

                    nSaveUpdateDormerio = m_nUpdateDormerio;
                    if (m_ActivityType == ActivityType.Modification)
                        m_nUpdateDormerio = 0;

                    BiegerolleAlsFaktor = dFaktorBefore;
                    AnchorageLengthsUpdate();

                    m_nUpdateDormerio = nSaveUpdateDormerio;
                }
            }
        }

        // ***************************************************************************************
        /// <summary>
        /// Setzt die Basis-Menüform.
        /// </summary>
        /// <param name="value"> Der Menüform-Typ. </param>
        // ***************************************************************************************
        protected override void SetFFBewehrung(string value)
        {
            // Wird FFBewehrung neu gesetzt?
            if (m_FFBewehrung != value)
            {
                // Den letzten Zustand merken?
                bool bWriteLastState = LastStateWrited();

                // Spezialfälle --> auf Standardeisentyp setzen
                if (GeradesEisenWarAlsPunkt(value))
                    m_FFBewehrung = "Form27";
                else
                    m_FFBewehrung = value;			

                // Example: requesting ExpForm1 while GeradesEisenAlsPunkt answers true stores
                // Form27, and BendingFormIsChanged receives Form27. Assigning the stored key again
                // does nothing.
                if (bWriteLastState)
                {
                    if (BendingFormIsChanged != null)
                    {
                        BendingFormIsChanged(m_FFBewehrung);
                    }
                }
            }
        }
        // ***************************************************************************************
        /// <summary>
        /// Liefert die Basis-Menüform.
        /// </summary>
        /// <value> Der Menüform-Typ. </value>
        // ***************************************************************************************
        protected override string GetFFBewehrung()
        {
            // Spezialfall Übergreifungstyp
            if (m_FFBewehrung == "ExpForm12a")
            {
                // A stored key of ExpForm12a is reported as the lap type, for example ExpForm15.
                // Every other key is returned as stored.
                return m_sUebergrTyp;
            }
            else
                return m_FFBewehrung;
        }

        // ***************************************************************************************
        /// <summary>
        /// Setzt Eigenschaft: gleiche Betondeckung.
        /// </summary>
        /// <param name="value"> Die Betondeckung. </param>
        // ***************************************************************************************
        protected override void SetBetondeckungGleich(bool value)
        {
            m_BetondeckungGleich = value;
            if (DialogUpdate)
            {
                // Turning equal cover off first copies the global cover into every individual
                // cover, so the fields that now appear start at the global value.
                if (!m_BetondeckungGleich) SetBetondeckByGlobal();
                SetVisibility();
                SetSvgFile();
                SendValueToDormerio("BetondeckungGleich", m_BetondeckungGleich);
            }
        }

        // ***************************************************************************************
        /// <summary>
        /// Setzt den Tätigkeitstyp.
        /// </summary>
        /// <param name="value"> Der Tätigkeitstyp. </param>
        // ***************************************************************************************
        protected override void SetActivityType(ActivityType value)
        {
            // Visibility is recomputed for the new mode before the grid refresh and the graphic
            // update, so both reflect the new set of rows.
            m_ActivityType = value;

            // Sichtbarkeit der Eigenschaften gemäß m_ActivityType setzen
            SetVisibility();

            Refresh_PG_Event();
            AktGrafikAktualisieren();
        }

        // ***************************************************************************************
        /// <summary>
        /// Setzt die Eigenschaft "Biegerolle als Faktor".
        /// </summary>
        // ***************************************************************************************
        protected override void SetBoolBiegerolleAlsFaktor(bool value)
        {
            // Wird BiegerolleAlsFaktor neu gesetzt?
            m_bBiegerolleAlsFaktor = value;

            // Exactly one of the two bend-roller rows is shown. A later SetVisibility may hide
            // both again, for example for ExpForm15.
            PropertyCommands["BiegerolleAlsFaktor"].Visible = m_bBiegerolleAlsFaktor;
            PropertyCommands["Biegerolle"].Visible = !m_bBiegerolleAlsFaktor;
        }

        // ***************************************************************************************
        /// <summary>
        /// Setzt alle Betondeckungen aus globaler Betondeckung.
        /// </summary>
        // ***************************************************************************************
        protected override void SetBetondeckByGlobal()
        {
            // Every entry of array is read, so the array must already exist. The counter is held
            // at 0 in modification mode while the covers are written.
            int nSaveUpdateDormerio = m_nUpdateDormerio;
            if (m_ActivityType == ActivityType.Modification)
                m_nUpdateDormerio = 0;

            for (int index = 0; index < array.Length; index++) ((BetondeckungX)array[index]).Betondeckung_X = m_Betondeckung;
            // For ExpForm2 only the anchored side follows the global cover: right anchoring sets
            // the start cover, left anchoring sets the end cover, and with no anchoring neither
            // end cover changes.
            if (FFBewehrung == "ExpForm2") // nur die Betondeckung der verankerten Seite aus globaler Betondeckung setzen
            {
                if (m_VerankerungsLage == VerankerungsLage.VerankerungsLage_Rechtsverankerung) BetondeckungAnfang = m_Betondeckung;
                else if (m_VerankerungsLage == VerankerungsLage.VerankerungsLage_Linksverankerung) BetondeckungEnde = m_Betondeckung;
            }
            else
            {
				BetondeckungAnfang = m_Betondeckung;
				BetondeckungEnde = m_Betondeckung;
			}

            m_nUpdateDormerio = nSaveUpdateDormerio;
        }

        // ***************************************************************************************
        /// <summary>
        /// Berechnet Biegerolle und Hakenlänge neu.
        /// </summary>
        /// <param name="newbiegerolle"> Falls true kommen die Biegerollenwerte aus <see cref="IAllNemAll_GlobalGeometricParams"/></param>
        // ***************************************************************************************
        protected override void BerechnenBiegerolleUndHakenLaenge(bool newbiegerolle)
        {
            // Without global geometry parameters nothing is recalculated, and the bend roller and
            // all hook lengths keep their values.
            IAllNemAll_GlobalGeometricParams IGeo = m_IGlobalGeometricParams.GetIAllNemAllGlobalGeometricParams();
            if (IGeo != null)
            {
                double dFaktor = 0.0;

                if (newbiegerolle)
                {
                    double Value = 0.0;

                    // A stirrup form takes its bend roller from the bend-class set and other
                    // non-mat bars from the bend-roller set. A mat bar gets a roller equal to its
                    // diameter, which is factor 1.
                    if (BiegeformIstBuegel())
                    {
                        // Assigning Biegerolle goes through the BiegerolleAlsFaktor setter. With
                        // DialogUpdate on, that setter already recalculates the hook lengths once
                        // with false and sends the factor before the steps below calculate them
                        // again.
                        Biegerolle = IGeo.GetDimOfBarfromPropertySet(m_Durchmesser, StahlGuete, constIdSet.BEND_CLASS, ref Value, ref dFaktor);
                    }
                    else if (EisenTyp() != Dormebex.SyvoLix.EisenTyp.MAT)
                    {
                        Biegerolle = IGeo.GetDimOfBarfromPropertySet(m_Durchmesser, StahlGuete, constIdSet.BEND_ROLLER, ref Value, ref dFaktor);
                    }
                    else
                    {
                        Biegerolle = m_Durchmesser;
                    }
                }

                double ret = 0.0;

                // Winkel 90 ist der Normalfall, auch bei den anderen Hakenarten, z.B. bei Hakentyp "unter45". Zur Sicherstellung der 
                // Richtung der Hakenkrümmung wird hier ein negativer Wert in IGeo->GetHookLength übergeben
                double hookAngle = Math.Abs(m_Hakenwinkel);
                SetCalculatedValueForAngle(ref hookAngle);

                // The common length is assigned first through its property, which also copies it
                // into both end lengths. The start and end lengths calculated next then overwrite
                // that copy.
                if (m_Haken)
                {
                    HakenLaenge = IGeo.GetHookLength(hookAngle, 
                                                    m_Durchmesser, 
                                                    BetonGuete, 
                                                    StahlGuete, 
                                                    GetHookTyp(m_Hakenwinkel), 
                                                    null,
                                                    ref ret);
                }
                else
                {
                    HakenLaenge = 0.0;
                }

                hookAngle = Math.Abs(m_HakenwinkelAnf);
                SetCalculatedValueForAngle(ref hookAngle);

                if (m_HakenAnfang)
                {
                    HakenLaengeAnf = IGeo.GetHookLength(hookAngle, 
                                                        m_Durchmesser, 
                                                        BetonGuete, 
                                                        StahlGuete, 
                                                        GetHookTyp(m_HakenwinkelAnf),
                                                        null,
                                                        ref ret);
                }
                else
                {
                    HakenLaengeAnf = 0.0;
                }

                hookAngle = Math.Abs(m_HakenwinkelEnd);
                SetCalculatedValueForAngle(ref hookAngle);

                // Endhaken direkt gesetzt?
                if (m_HakenEnde)
                {
                    HakenLaengeEnd = IGeo.GetHookLength(hookAngle,
                                                        m_Durchmesser,
                                                        BetonGuete,
                                                        StahlGuete,
                                                        GetHookTyp(m_HakenwinkelEnd),
                                                        null,
                                                        ref ret);
                }
                else
                {
                    HakenLaengeEnd = 0.0;
                }
            }
        }

        // ***************************************************************************************
        /// <summary>
        /// Fügt Commands für den PropertyGrid hinzu (Geometrie).
        /// </summary>
        // ***************************************************************************************
        protected override void AddPropertyCommands()
        {
            base.AddPropertyCommands();

            // Registers a grid row for each property of this class. The name lookups in
            // SetVisibility, UpdateAnchorageLengthProperty and SetBoolBiegerolleAlsFaktor rely on
            // these entries.
            PropertyCommands.Add(new PropertyCommand("UebergreifungsTyp", true, false));
			PropertyCommands.Add(new PropertyCommand("VerankerungsLage", true, false));
            PropertyCommands.Add(new PropertyCommand("Haken", true, false));
            PropertyCommands.Add(new PropertyCommand("Hakenwinkel", true, false));
            PropertyCommands.Add(new PropertyCommand("HakenLaenge", true, false));
            PropertyCommands.Add(new PropertyCommand("Anfangsschenkel", true, false));
            PropertyCommands.Add(new PropertyCommand("Endschenkel", true, false));
            PropertyCommands.Add(new PropertyCommand("Biegerolle", true, false));
			PropertyCommands.Add(new PropertyCommand("BiegerolleAlsFaktor", true, false));
            PropertyCommands.Add(new PropertyCommand("AlsPunkt", true, false));
            PropertyCommands.Add(new PropertyCommand("Z_AmPunkt", true, false));
            PropertyCommands.Add(new PropertyCommand("Eisenlange", true, false));
            PropertyCommands.Add(new PropertyCommand("Eisenlage", true, false));
            PropertyCommands.Add(new PropertyCommand("AbstandhalterBreite", true, false));
            PropertyCommands.Add(new PropertyCommand("AbstandhalterSchenkellange", true, false));
            PropertyCommands.Add(new PropertyCommand("AbstandhalterHohe", true, true));
            PropertyCommands.Add(new PropertyCommand("AnsichtVonVorne", true, false));
            PropertyCommands.Add(new PropertyCommand("Wendelhohe", true, false));
            PropertyCommands.Add(new PropertyCommand("Ganghohe", true, false));
            PropertyCommands.Add(new PropertyCommand("AnzahlWindungen", true, false));

            // Hook length and hook angle validators cover the common, start and end values.
            PropertyValidationCommands.Add(new HookLength__ValidationCommand(this, "HakenLaenge"));
            PropertyValidationCommands.Add(new HookLength__ValidationCommand(this, "HakenLaengeAnf"));
            PropertyValidationCommands.Add(new HookLength__ValidationCommand(this, "HakenLaengeEnd"));

            PropertyValidationCommands.Add(new HookAngle__ValidationCommand(this, "Hakenwinkel"));
            PropertyValidationCommands.Add(new HookAngle__ValidationCommand(this, "HakenwinkelAnf"));
            PropertyValidationCommands.Add(new HookAngle__ValidationCommand(this, "HakenwinkelEnd"));

            // The bend-roller factor is limited to 0.0..100.0 and the position number to
            // 1.0..9999.0.
            PropertyValidationCommands.Add(new PropertyValidationCommand("BiegerolleAlsFaktor", 0.0, 100.0));
			PropertyValidationCommands.Add(new PropertyValidationCommand("Positionsnummer", 1.0, 9999.0));
        }

        // ***************************************************************************************
        /// <summary>
        /// Aktualisiert die Übergreifungslängen in den Eigenschaften.
        /// </summary>
        // ***************************************************************************************
        protected override void AnchorageLengthsUpdate()
        {
            double hookAngle = Math.Abs(m_Hakenwinkel);
            SetCalculatedValueForAngle(ref hookAngle);

            // For Kreis the common switch is true only when both end hooks are on. Example: start
            // on and end off gives false.
            if (FFBewehrung == "Kreis") {
                m_Haken = true;
                if (!m_HakenAnfang) m_Haken = false;
                if (!m_HakenEnde) m_Haken = false;
            }
            
			// Each leg becomes a Hook anchorage only when its end hook is on and the processed
			// angle exceeds 0.01; otherwise it is Angular. Example: a hook switched on with a
			// processed angle of 0 still gives Angular.
			hookAngle = Math.Abs(m_HakenwinkelAnf);
            SetCalculatedValueForAngle(ref hookAngle);

            bool dlgUpdate = ((PG_BaseClass)m_Anfangsschenkel).DialogUpdate;
            ((PG_BaseClass)m_Anfangsschenkel).DialogUpdate = false; // mit gesetztem DialogUpdate wird AnchoringLengthUpdate() angesteuert welches ein Stack Overflow erzeugt 
                                                    // da in _ingBauAnchoringLengthUpdate() wiederum genau diese Zeile ausgeführt wird.
            m_Anfangsschenkel.AnchorageType = (m_HakenAnfang && hookAngle > 0.01) ? (int)eAnchorageType.Hook : (int)eAnchorageType.Angular;
            m_Anfangsschenkel.HookAngle = hookAngle;
            ((PG_BaseClass)m_Anfangsschenkel).DialogUpdate = dlgUpdate;

            // false updates the leg only while its row is visible. Its length follows the new
            // calculation only if it matched the old calculated length within 0.1.
            UpdateAnchorageLengthProperty(m_Anfangsschenkel, "Anfangsschenkel", false);

            hookAngle = Math.Abs(m_HakenwinkelEnd);
            SetCalculatedValueForAngle(ref hookAngle);

            dlgUpdate = ((PG_BaseClass)m_Endschenkel).DialogUpdate;
            ((PG_BaseClass)m_Endschenkel).DialogUpdate = false; // mit gesetztem DialogUpdate wird AnchoringLengthUpdate() angesteuert welches ein Stack Overflow erzeugt 
                                                // da in _ingBauAnchoringLengthUpdate() wiederum genau diese Zeile ausgeführt wird.
            m_Endschenkel.AnchorageType = (m_HakenEnde && hookAngle > 0.01)? (int)eAnchorageType.Hook : (int)eAnchorageType.Angular;
            m_Endschenkel.HookAngle = hookAngle;
            ((PG_BaseClass)m_Endschenkel).DialogUpdate = dlgUpdate;

            UpdateAnchorageLengthProperty(m_Endschenkel, "Endschenkel", false);

        }


        // ***************************************************************************************
        /// <summary>
        /// Setzt die Namen der Eigenschaften neu (Kontext).
        /// </summary>
        // ***************************************************************************************
        protected override void SetDisplayNameCommands()
        {
            // All names are first reset to their defaults, so a label changed for one form does
            // not remain after switching to another. The switch below then overrides names per
            // form.
            DisplayNameCommands["Anfangsschenkel"].DisplayName = m_strTable.GetString("IDS_ANFANGSSCHENKEL");
            DisplayNameCommands["Endschenkel"].DisplayName = m_strTable.GetString("IDS_ENDSCHENKEL");
            DisplayNameCommands["BetondeckungAnfang"].DisplayName = m_strTable.GetString("IDS_BETONDECKUNGANFANG");
            DisplayNameCommands["BetondeckungEnde"].DisplayName = m_strTable.GetString("IDS_BETONDECKUNGENDE");
            DisplayNameCommands["AbstandhalterHohe"].DisplayName = m_strTable.GetString("IDS_ABSTANDHALTERHOHE");
            
            // Eigenschaften
            DisplayNameCommands["FFBewehrung"].DisplayName = m_strTable.GetString("IDS_EISENTYP");
            DisplayNameCommands["Anfangsschenkel"].DisplayName = m_strTable.GetString("IDS_ANFANGSSCHENKEL");
            DisplayNameCommands["HakenwinkelEnd"].DisplayName = m_strTable.GetString("IDS_HAKENWINKELEND");
            DisplayNameCommands["HakenLaengeEnd"].DisplayName = m_strTable.GetString("IDS_HAKENLAENGEEND");
            DisplayNameCommands["Z_AmPunkt"].DisplayName = m_strTable.GetString("IDS_Z_AMPUNKT");

            // Stirrup forms label the form-key row with the stirrup-type text instead.
            if (BiegeformIstBuegel())
                DisplayNameCommands["FFBewehrung"].DisplayName = m_strTable.GetString("IDS_BUGELTYP");

            switch (FFBewehrung)
            {
                case "ExpForm1":
                    {
                    }
                    break;

                case "ExpForm2":
                    {
                        DisplayNameCommands["Anfangsschenkel"].DisplayName = m_strTable.GetString("IDS_VERANKERUNGSLANGEANFANG");
                        DisplayNameCommands["Endschenkel"].DisplayName = m_strTable.GetString("IDS_VERANKERUNGSLANGEENDE");
                    }
                    break;

                case "ExpForm24f":
				case "ExpForm24e":
				case "Kreis":
				case "Flaeche":
				{
					DisplayNameCommands["Anfangsschenkel"].DisplayName = m_strTable.GetString("IDS_UBERGREIFUNGSLANGE");
				}
				break;

				case "ExpForm18":
				case "ExpForm19":
				{
					DisplayNameCommands["Anfangsschenkel"].DisplayName = m_strTable.GetString("IDS_SCHENKELLANGE_1");
					DisplayNameCommands["Endschenkel"].DisplayName = m_strTable.GetString("IDS_SCHENKELLANGE_2");
				}
				break;

				case "ExpForm21":
				{
					DisplayNameCommands["Anfangsschenkel"].DisplayName = m_strTable.GetString("IDS_SCHENKELLANGE_1");
					DisplayNameCommands["Endschenkel"].DisplayName = m_strTable.GetString("IDS_SCHENKELLANGE_4");
				}
				break;

				case "ExpForm16.2":
				{
					DisplayNameCommands["Anfangsschenkel"].DisplayName = m_strTable.GetString("IDS_SCHENKELLANGE_1");
					DisplayNameCommands["Endschenkel"].DisplayName = m_strTable.GetString("IDS_SCHENKELLANGE_3");
				}
				break;

				// ExpForm17 uses the end hook rows for its only hook, so they carry the start-hook
				// texts.
				case "ExpForm17":
				{
					DisplayNameCommands["Anfangsschenkel"].DisplayName = m_strTable.GetString("IDS_SCHENKELLANGE_4");
					DisplayNameCommands["HakenwinkelEnd"].DisplayName = m_strTable.GetString("IDS_HAKENWINKELANF");
					DisplayNameCommands["HakenLaengeEnd"].DisplayName = m_strTable.GetString("IDS_HAKENLAENGEANF");
				}
				break;

                case "Form26":
                    {   
                        DisplayNameCommands["BetondeckungAnfang"].DisplayName = m_strTable.GetString("IDS_BETONDECKUNG1");
                        DisplayNameCommands["BetondeckungEnde"].DisplayName = m_strTable.GetString("IDS_BETONDECKUNG2");
                        DisplayNameCommands["AbstandhalterHohe"].DisplayName = m_strTable.GetString("IDS_SHAKENHOHE");
                    }
                    break;

                case "Form20":
					{   
						DisplayNameCommands["BetondeckungAnfang"].DisplayName = m_strTable.GetString("IDS_BETONDECKUNG1");
						DisplayNameCommands["BetondeckungEnde"].DisplayName = m_strTable.GetString("IDS_BETONDECKUNG3");
					}
					break;

				case "ExpForm51":
                case "ExpForm52":
				{   
					DisplayNameCommands["Anfangsschenkel"].DisplayName = m_strTable.GetString("IDS_SCHENKELLANGE_1");
					DisplayNameCommands["Endschenkel"].DisplayName = m_strTable.GetString("IDS_SCHENKELLANGE_5");
                    DisplayNameCommands["Z_AmPunkt"].DisplayName = m_strTable.GetString("IDS_SCHENKELLANGE_3");
				}
				break;
			}
		}

        /// <summary>
        /// Asks the handler whether a position number exists. The handler answers by setting
        /// MarkNumberExist on the event arguments, which start as false; without a handler the
        /// answer is false.
        /// </summary>
        protected override bool InfoIfMarkNumberExist_DlgData_Delegate_Event(int PosNr)
        {
            bool bMarkNumberExist = false;
            if (InfoIfMarkNumberExist_DlgData != null)
            {
                int intValue = PosNr;
                bool tempMarkNumberExist = false;

                //Create our event args
                InfoIfMarkNumberExist_DlgData_EventArgs args = new InfoIfMarkNumberExist_DlgData_EventArgs(
                    intValue,
                    tempMarkNumberExist);

                //Fire the event
                InfoIfMarkNumberExist_DlgData(this,args);

                // Get result back from event
                bMarkNumberExist = args.MarkNumberExist;
            }

            return bMarkNumberExist;
        }

        protected override void WriteLastState_Event()
        {
            if (WriteLastState != null)
                WriteLastState();
        }

        /// <summary>
        /// Returns the handler's answer, or false when no handler is attached.
        /// </summary>
        protected override bool ReadLastState_Event()
        {
            if (ReadLastState != null)
                return ReadLastState();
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
        #endregion

        #region private Functions
        // ***************************************************************************************
        /// <summary>
        /// Die Default-Werte für alle Eigenschaften.
        /// </summary>
        // ***************************************************************************************
        private void InitializeValuesByDefault()
        {
            // Hook switches and angles are set first, because the bend roller, the hook lengths
            // and the anchorage update that follow all read them.
            InitializeHooks();

            BerechnenBiegerolleUndHakenLaenge(true);
            AnchorageLengthsUpdate();

            // Standardwerte für die ausgeblendeten Eigenschaften
            switch (FFBewehrung)
            {
                // The form-specific values below are written to the fields directly after the
                // anchorage update, so they replace any calculated leg length and none of them are
                // sent.
                case "ExpForm1":
                    {
                        ((PG_AnchoringLength_Data)m_Anfangsschenkel).length = 0.0;
                        m_Eisenlange = 0;
                        ((PG_AnchoringLength_Data)m_Endschenkel).length = 0.0;
                        m_BetondeckungArrayLength = 1;
                    };
                    break;
                // ExpForm2 starts with no anchoring side and both legs at their calculated
                // anchorage lengths.
                case "ExpForm2": //Betondeckungen
                    {
						m_VerankerungsLage = VerankerungsLage.VerankerungsLage_Keine;
                        ((PG_AnchoringLength_Data)m_Anfangsschenkel).length = m_Anfangsschenkel.calculate_length;
                        ((PG_AnchoringLength_Data)m_Endschenkel).length = m_Endschenkel.calculate_length;
                        m_BetondeckungArrayLength = 1;
                    };
                    break;
                case "ExpForm18":
                    {
                        m_BetondeckungArrayLength = 2;
                    }
                    break;
                case "ExpForm19":
                    {
                        m_BetondeckungArrayLength = 2;
                    }
                    break;
                case "ExpForm21":
                    {
                        m_BetondeckungArrayLength = 4;
                    }
                    break;
                case "ExpForm4":
                    {
                        ((PG_AnchoringLength_Data)m_Anfangsschenkel).length = 0.0;
                        ((PG_AnchoringLength_Data)m_Endschenkel).length = 0.0;
                        m_BetondeckungArrayLength = 1;
                    };
                    break;
                case "ExpForm12":
                case "ExpForm15":
                    {
                        ((PG_AnchoringLength_Data)m_Anfangsschenkel).length = 0.0;
                        ((PG_AnchoringLength_Data)m_Endschenkel).length = 0.0;
                        m_BetondeckungArrayLength = 4;
                    }
                    break;
                case "ExpForm24f":
				case "ExpForm24e":
				{   // Übergreifung
					// The start leg is switched to lap type before its calculate_length is read.
					// The end leg is set to 0.
					m_Anfangsschenkel.lb_typ = Val_LaengeTyp.UEBERGREIFUNG;
					((PG_AnchoringLength_Data)m_Anfangsschenkel).length = m_Anfangsschenkel.calculate_length;
					((PG_AnchoringLength_Data)m_Endschenkel).length = 0.0;
					m_BetondeckungArrayLength = 4;
				}
				break;
				case "ExpForm16.1":
				{
					((PG_AnchoringLength_Data)m_Anfangsschenkel).length = 0.0;
					((PG_AnchoringLength_Data)m_Endschenkel).length = 0.0;
					m_BetondeckungArrayLength = 4;
				}
				break;
				case "ExpForm16.2":
				{
					m_BetondeckungArrayLength = 3;
				}
				break;
				case "ExpForm17":
				{
					((PG_AnchoringLength_Data)m_Endschenkel).length = 0.0;
					m_BetondeckungArrayLength = 4;
				}
				break;
				case "ExpForm13":
                {
                    ((PG_AnchoringLength_Data)m_Anfangsschenkel).length = 0.0;
                    ((PG_AnchoringLength_Data)m_Endschenkel).length = 0.0;
                    m_BetondeckungArrayLength = 4;
                }
                break;
				case "Flaeche":
				{	// Netzeisen
					// Mesh bars and spirals start with equal cover, while stirrups, spacers and
					// the point bar below start with unequal cover.
					m_BetondeckungGleich = true;
					m_Anfangsschenkel.lb_typ = Val_LaengeTyp.UEBERGREIFUNG;
					((PG_AnchoringLength_Data)m_Anfangsschenkel).length = m_Anfangsschenkel.calculate_length;
					((PG_AnchoringLength_Data)m_Endschenkel).length = 0.0;
					m_BetondeckungArrayLength = 10;
				}
				break;
                case "Kreis":
				case "Form25":
				{   // Wendelbügel
					m_BetondeckungGleich = true;
					m_Anfangsschenkel.lb_typ = Val_LaengeTyp.UEBERGREIFUNG;
					((PG_AnchoringLength_Data)m_Anfangsschenkel).length = m_Anfangsschenkel.calculate_length;
					((PG_AnchoringLength_Data)m_Endschenkel).length = 0.0;
					m_BetondeckungArrayLength = 1;
                }
				break;
				case "Form26":
				{   // Bügel
					m_BetondeckungGleich = false;
					((PG_AnchoringLength_Data)m_Anfangsschenkel).length = 0.0;
					((PG_AnchoringLength_Data)m_Endschenkel).length = 0.0;
					m_BetondeckungArrayLength = 1;
				}
				break;
				case "Form20":
				{	// Abstandshalter	//Betondeckungen
					m_BetondeckungGleich = false;
					m_BetondeckungArrayLength = 1;
				};
				break;
				case "Form27":
				{	// Gerades Eisen als Punkt
					m_BetondeckungGleich = false;
					m_BetondeckungArrayLength = 1;
				};
				break;
				case "ExpForm51":
				case "ExpForm52":
                {
                    ((PG_AnchoringLength_Data)m_Anfangsschenkel).length = 0.0;
                    ((PG_AnchoringLength_Data)m_Endschenkel).length = 0.0;
                    // ExpForm51 and ExpForm52 get a centroid allowance of 300.0 and three cover
                    // entries.
                    m_Z_AmPunkt = 300.0;
                    m_BetondeckungArrayLength = 3;
                }
                break;
                default:
                    {
                        m_BetondeckungArrayLength = 1;
                    }
                    break;
            }

            if (m_BetondeckungArrayLength < 1) return;

            // Every cover entry starts at 30 and forwards its changes to DORMERIO through the
            // handler wired here.
            array = new BetondeckungX[m_BetondeckungArrayLength];
            // Example: for ExpForm21 this builds four entries, numbered 1 to 4, each at 30.
            for (int index = 0; index < m_BetondeckungArrayLength; index++)
            {
                array[index] = new BetondeckungX(index + 1, 30);
                ((BetondeckungX)array[index]).Betondeckung_X_Changed += new BetondeckungX.Betondeckung_X_Changed_Delegate(PG_BewExpForm_Data_Betondeckung_X_Changed);
            }
        }

        // ***************************************************************************************
        /// <summary>
        /// Falls ggf. ein LastState-File vorhanden ist, wird ermittelt ob der vorher aktive Biegetyp 
        /// 'GeradesEisenAlsPunkt' ist, falls ja dann muss FFBew lokal auf Standard 'Gerades Eisen' zurückgesetzt werden,
        /// sonst fehlen noch nicht ausgefüllten Property Felder wie NormTyp,BetonGuete,...,Betondeckung,Eisengüte"
        /// </summary>
        /// <param name="bendingForm"> Letzte Biegeform von Datei LastState. </param>
        // ***************************************************************************************
        private bool GeradesEisenWarAlsPunkt(string bendingForm)
        {
            // Only ExpForm1 is checked; any other key, or a missing handler, gives false.
            if (bendingForm == "ExpForm1")	// Gerades Eisen als Punkt dargestellt?
            {
                if (GeradesEisenAlsPunkt != null)
                {
                    return GeradesEisenAlsPunkt();
                }
            }
            
            return false;
        }

        // ***************************************************************************************
        /// <summary>
        /// Wendelbügel: Ganghöhe aus Wendelhöhe und Anzahl der Windungen bestimmen.
        /// </summary>
        // ***************************************************************************************
        private void WendelUpdateNachAnzahlWindungen()
        {
            // Pitch = height / turns, for example 1000 / 8 = 125. A pitch below 1 or above 10000
            // shows a warning and resets the turn count to (uint)(height / pitch), leaving the
            // pitch as it was. With 0 turns and a positive height the quotient is positive
            // infinity and takes that branch.
            double ganghoeheNeu = m_Wendelhohe / m_AnzahlWindungen;
            if (ganghoeheNeu < 1 || ganghoeheNeu > 10000)
            {
                String szMessage = m_strTable.GetString("IDS_FFBEW2000_WARNING_002");
                String caption = m_strTable.GetString("IDS_FFBEW2000_ERROR_CAPTION");
                MessageBoxButtons buttons = MessageBoxButtons.OK;

                ShowMessageBox(szMessage, caption, buttons, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1);

                m_AnzahlWindungen = (uint)(m_Wendelhohe / m_Ganghohe);
                return;
            }

            // The pitch is stored only when it differs, and sent only while DialogUpdate is true.
            if (ganghoeheNeu != m_Ganghohe)
            {
                m_Ganghohe = ganghoeheNeu;

                if (DialogUpdate)
                    SendValueToDormerio("Ganghohe", m_Ganghohe);
            }
        }

        // ***************************************************************************************
        /// <summary>
        /// Wendelbügel: Anzahl der Windungen aus Wendelhöhe und Ganghöhe bestimmen.
        /// </summary>
        // ***************************************************************************************
        private void WendelUpdateNachGanghohe()
        {
            // Turns = height / pitch truncated to uint, for example 1000 / 300 gives 3. A count
            // below 1 or above 1000 shows a warning and resets the pitch to height / turns.
            uint anzahlNeu = (uint)(m_Wendelhohe / m_Ganghohe);
            if (anzahlNeu < 1 || anzahlNeu > 1000)
            {
                String szMessage = m_strTable.GetString("IDS_FFBEW2000_WARNING_002");
                String caption = m_strTable.GetString("IDS_FFBEW2000_ERROR_CAPTION");
                MessageBoxButtons buttons = MessageBoxButtons.OK;

                ShowMessageBox(szMessage, caption, buttons, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1);

                m_Ganghohe = m_Wendelhohe / m_AnzahlWindungen;
                return;
            }

            if (anzahlNeu != m_AnzahlWindungen)
            {
                m_AnzahlWindungen = anzahlNeu;

                if (DialogUpdate)
                    SendValueToDormerio("AnzahlWindungen", m_AnzahlWindungen);
            }
        }

        // ***************************************************************************************
        /// <summary>
        /// Wendelbügel: Anzahl der Windungen und Ganghöhe aus Wendelhöhe bestimmen.
        /// </summary>
        // ***************************************************************************************
        private void WendelUpdateNachWendelhohe()
        {
            // Anzahl der Windungen und Ganghöhe berechnen
            double ganghohe = m_Wendelhohe / m_AnzahlWindungen;
            // Example: height 1500 with 10 turns gives pitch 150. A pitch outside 1..10000 shows a
            // warning and resets the height to turns × pitch, for example 10 × 100 = 1000.
            if (ganghohe < 1 || ganghohe > 10000)
            {
                String szMessage = m_strTable.GetString("IDS_FFBEW2000_WARNING_002");
                String caption = m_strTable.GetString("IDS_FFBEW2000_ERROR_CAPTION");
                MessageBoxButtons buttons = MessageBoxButtons.OK;

                ShowMessageBox(szMessage, caption, buttons, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1);

                m_Wendelhohe = m_AnzahlWindungen * m_Ganghohe;
                return;
            }

            if (ganghohe != m_Ganghohe)
            {
                m_Ganghohe = ganghohe;

                if (DialogUpdate)
                    SendValueToDormerio("Ganghohe", m_Ganghohe);
            }

            // The turn count is then recomputed from the new pitch. In exact arithmetic this gives
            // back the current count, so normally only the pitch changes.
            uint anzahlWindungen = (uint)(m_Wendelhohe / m_Ganghohe);
            if (anzahlWindungen != m_AnzahlWindungen)
            {
                m_AnzahlWindungen = anzahlWindungen;

                if (DialogUpdate)
                    SendValueToDormerio("AnzahlWindungen", m_AnzahlWindungen);
            }
        }

        // ***************************************************************************************
        /// <summary>
        /// Initialisiert die Anzeigenamen im PropertyGrid.
        /// </summary>
        // ***************************************************************************************
        private void AddDisplayNameCommands()
        {
            // SetDisplayNameCommands looks up exactly the nine names added here, so every name it
            // uses must be created in this method.
            DisplayNameCommands.Add(new DisplayNameCommand("Anfangsschenkel", 
                m_strTable.GetString("IDS_ANFANGSSCHENKEL")));

            DisplayNameCommands.Add(new DisplayNameCommand("Endschenkel", 
                m_strTable.GetString("IDS_ENDANGSSCHENKEL")));

			DisplayNameCommands.Add(new DisplayNameCommand("BetondeckungAnfang", 
			    m_strTable.GetString("IDS_BETONDECKUNGANFANG")));

            DisplayNameCommands.Add(new DisplayNameCommand("BetondeckungEnde", 
                m_strTable.GetString("IDS_BETONDECKUNGENDE")));

            DisplayNameCommands.Add(new DisplayNameCommand("AbstandhalterHohe", 
                m_strTable.GetString("IDS_ABSTANDHALTERHOHE")));

            DisplayNameCommands.Add(new DisplayNameCommand("FFBewehrung", 
                m_strTable.GetString("IDS_EISENTYP")));

            DisplayNameCommands.Add(new DisplayNameCommand("HakenwinkelEnd", 
                m_strTable.GetString("IDS_HAKENWINKELEND")));

            DisplayNameCommands.Add(new DisplayNameCommand("HakenLaengeEnd", 
                m_strTable.GetString("IDS_HAKENLAENGEEND")));

			DisplayNameCommands.Add(new DisplayNameCommand("Z_AmPunkt", 
				m_strTable.GetString("IDS_Z_AMPUNKT")));
        }

        // ***************************************************************************************
        /// <summary>
        /// Validations für TextBoxes und andere Datatype Bedingungen.
        /// </summary>
        // ***************************************************************************************
        private void AddValidationCommands()
        {
            PropertyValidationCommands.Add(new Z_AmPunkt__ValidationCommand(this, "Z_AmPunkt"));
			PropertyValidationCommands.Add(new Lfdm__LangeFaktorValidation("lfdmLangeFaktor"));
        }

        // ***************************************************************************************
        /// <summary>
        /// Validations für TextBoxes der Schenkel
        /// </summary>
        // ***************************************************************************************
        private void AddValidationCommands_Schenkel()
        {
            // ExpForm24e, ExpForm24f and Kreis validate the name "Schenkellange". The listed bent
            // and lapped forms validate their start leg, and all of them except ExpForm17 their
            // end leg, matching the leg rows that the visibility methods show.
            if (FFBewehrung == "ExpForm24e" || FFBewehrung == "ExpForm24f" || FFBewehrung == "Kreis")
            {
                PropertyValidationCommands.Add(new Schenkel__ValidationCommand(this, "Schenkellange"));
            }

            if (FFBewehrung == "ExpForm2" ||
                FFBewehrung == "ExpForm51" ||
                FFBewehrung == "ExpForm52" ||
                FFBewehrung == "ExpForm16.2" ||
                FFBewehrung == "ExpForm17" ||
                FFBewehrung == "ExpForm18" ||
                FFBewehrung == "ExpForm19" ||
                FFBewehrung == "ExpForm21")
            {
                PropertyValidationCommands.Add(new Schenkel__ValidationCommand(this, "Anfangsschenkel"));
            }

            if (FFBewehrung == "ExpForm2" ||
                FFBewehrung == "ExpForm51" ||
                FFBewehrung == "ExpForm52" ||
                FFBewehrung == "ExpForm16.2" ||
                FFBewehrung == "ExpForm18" ||
                FFBewehrung == "ExpForm19" ||
                FFBewehrung == "ExpForm21")
            {
                PropertyValidationCommands.Add(new Schenkel__ValidationCommand(this, "Endschenkel"));
            }

            if (FFBewehrung == "Form20")
            {
                // Form20 limits the spacer width and leg length to 0.001..1000000.0.
                PropertyValidationCommands.Add(new ValidationCommand_Dimension("AbstandhalterBreite", 0.001, 1000000.0));
                PropertyValidationCommands.Add(new ValidationCommand_Dimension("AbstandhalterSchenkellange", 0.001, 1000000.0));
            }
        }

        // ***************************************************************************************
        /// <summary>
        /// Validations für TextBoxes der Betondeckungen
        /// </summary>
        // ***************************************************************************************
        private void AddValidationCommands_BetonDeckung()
        {
            // All three covers may range from -1000 to 1000, negative values included.
            PropertyValidationCommands.Add(new ValidationCommand_Dimension("Betondeckung", -1000, 1000));
            PropertyValidationCommands.Add(new ValidationCommand_Dimension("BetondeckungAnfang", -1000, 1000));
            PropertyValidationCommands.Add(new ValidationCommand_Dimension("BetondeckungEnde", -1000, 1000));
        }

        // ***************************************************************************************
        /// <summary>
        /// Sendet eine geänderte Betondeckung X an DORMERIO.
        /// </summary>
        // ***************************************************************************************
        private int PG_BewExpForm_Data_Betondeckung_X_Changed(int iLfNr, double dBetondeckung)
        {
            // The entry number is not passed on; every cover entry is sent under the same name
            // "BetondeckungX", and the DORMERIO return code goes back to the caller.
            int anret = SendValueToDormerio("BetondeckungX", dBetondeckung);
            return anret;
        }

        // ***************************************************************************************
        /// <summary>
        /// Die Default-Werte für Hakenwinkel u.a. in Abhängigkeit von der Biegeform.
        /// </summary>
        // ***************************************************************************************
        private void InitializeHooks()
        {
            // Keys not listed keep the hook values set by the constructor.
            switch (FFBewehrung)
            {
                case "ExpForm1":    // Gerades Eisen ohne alles
                case "ExpForm2":    // Geknickt mit Übergreifungen
                case "ExpForm18":   // Z
                case "ExpForm21":   // Gerades Eisen mit Anschlüssen
                case "Form20":      // Abstandhalter
                case "Form27":      // gerades Eisen Punkt
				case "ExpForm51":
                case "ExpForm52":
                    // These forms get no hooks; their angles keep their previous values.
                    m_Haken = false;
                    m_HakenAnfang = false;
                    m_HakenEnde = false;
                    break;

                case "ExpForm16.1": // Gerades bis Gerades mit Übergreifung
                case "ExpForm16.2": // Gerades von Gerades mit Übergreifung
                case "ExpForm12":   // von-bis
                case "ExpForm24e":	// von-bis
                case "ExpForm24f":	// von-bis (100% Übergreifung)
				case "ExpForm13":   // Rechteck
                case "ExpForm15":	// Kreuzung
                case "ExpForm19":   // Geknickt mit Übergreifungen und Hakenende
                case "Kreis":
                case "ExpForm4":    // Bügel und alle UBs mit Haken
                    // Hooked forms get the common, start and end hooks switched on at 90 degrees.
                    m_Haken = true;
                    m_HakenAnfang = true;
                    m_HakenEnde = true;
                    m_Hakenwinkel = 90;
                    m_HakenwinkelAnf = 90;
                    m_HakenwinkelEnd = 90;
                    break;

				case "Flaeche" :	// Netzeisen
				{
					// Flaeche switches all hooks on, but with angle 0.0.
					m_Haken = true;
					m_HakenAnfang = true;
					m_HakenEnde = true;
					m_Hakenwinkel = 0.0;
					m_HakenwinkelAnf = 0.0;
					m_HakenwinkelEnd = 0.0;
				}
				break;

                case "ExpForm17":   // Gerades Eisen mit Übergreifungen und Haken
                    // ExpForm17 has only an end hook, with angle 0. SetDisplayNameCommands labels
                    // it with the start-hook texts.
                    m_Haken = false;
                    m_HakenAnfang = false;
                    m_HakenEnde = true;
                    m_HakenwinkelEnd = 0;
                    break;

				case "Form26":	// Bügel
				{
					// Form26 uses negative end angles, -90 and -110. GetHookTyp compares their
					// absolute values, 90 and 110, with 112.5.
					m_Haken			= true;
					m_HakenAnfang	= true;
					m_HakenEnde		= true;
					m_HakenwinkelAnf= -90.0;
					m_HakenwinkelEnd= -110.0;
				}
				break;
            }
        }

        // ***************************************************************************************
        /// <summary>
        /// Hakentyp in Abhängigkeit von Biegetyp.
        /// </summary>
        // ***************************************************************************************
        private HookType GetHookTyp(double hakenwinkel)
        {
            // Stirrup forms, and stirrup bars when the norm anchors stirrups by hook, get
            // rectangular hooks up to 112.5 degrees and full hooks above. Every other bar gets
            // angular. Example: 135 gives hook, -90 gives rectangular.
            if (BiegeformIstBuegel() || (EisenTyp() == Dormebex.SyvoLix.EisenTyp.BUEGEL &&
                NemAll_ReinfNorm.GetReinfNorm_Condition(REINFNORM_CONDITION.STIRRUP_IS_ANCHORED_BY_HOOK, -1)))
            {
                if (Math.Abs(hakenwinkel) <= 112.5) return HookType.rectangular;
                else return HookType.hook;
                    
            }
            else
            {
                return HookType.angular; // Kröpfung
            }
            
        }
        
        // ***************************************************************************************
        /// <summary>
        /// Aktualisiert die Übergreifungslänge in den Eigenschaften.
        /// </summary>
        /// <param name="AnchLengthData">Daten der Übergreifungslängen.</param>
        /// <param name="PropertyName">Name der Property.</param>
        /// <param name="calc">Für Berechnen des Schenkels ungültig machen.</param>
        // ***************************************************************************************
        private void UpdateAnchorageLengthProperty(PG_IngBauAnchoringLength_Data AnchLengthData, string PropertyName, bool calc)
        {
            // Runs for a visible row or when calc is true; otherwise the leg is left untouched.
            if (PropertyCommands[PropertyName].Visible || calc)
            {
                // Die Länge wird nur dann durch die neu berechnete Übergreifungslänge ersetzt,
                // wenn sie vorher (bis auf eine Differenz kleiner als 0.1) der berechneten Länge entsprach.
                const double deltaNeededForFloatingPointComparison = 0.1;
                // Example: a length of 400.05 against a calculated 400 counts as equal and is
                // replaced by the new calculation. A length of 450 entered by hand is kept.
                bool uebergreifungLengthWasEqualBeforeUpdate = Math.Abs(((PG_AnchoringLength_Data)AnchLengthData).length - AnchLengthData.calculate_length) < deltaNeededForFloatingPointComparison;

                // Wenn i.A. DialogUpdate = true können Änderung rückwirkend getriggert werden
                ((PG_BaseClass)AnchLengthData).DialogUpdate = false;

                // The leg takes diameter, concrete and steel grade and the global cover from this
                // instance. Its DialogUpdate is off during these writes and then set to true,
                // whatever it was before.
                AnchLengthData.Durchmesser = m_Durchmesser;
                AnchLengthData.Betonguete = m_BetonGuete;
                AnchLengthData.concrete_cover = m_Betondeckung;
                AnchLengthData.Stahlguete = m_StahlGuete;

                ((PG_BaseClass)AnchLengthData).DialogUpdate = true;

                // Übergreifungslänge neu berechnen
                ((PG_AnchoringLength_Data)AnchLengthData).CalculateAnchorageLength();

                // The recalculated length is sent to DORMERIO only when it replaced the old one.
                if (uebergreifungLengthWasEqualBeforeUpdate)
                {
                    ((PG_AnchoringLength_Data)AnchLengthData).length = AnchLengthData.calculate_length;
                    // Die neue Übergreifungslänge an DORMERIO geben
                    SendValueToDormerio(PropertyName, ((PG_AnchoringLength_Data)AnchLengthData).length);
                }
            }
        }

        // ***************************************************************************************
        /// <summary>
        /// Setzt die Sichtbarkeit der Eigenschaften (Eingabe).
        /// </summary>
        // ***************************************************************************************
        private void SetVisibilityInModeCreation()
        {
			// Basisform
            PropertyCommands["FFBewehrung"].Visible = true;
            // In creation mode the form key and the lap type stay editable. The lap-type row is
            // shown only for ExpForm12, ExpForm24e and ExpForm24f.
            PropertyCommands["FFBewehrung"].ReadOnly = false;
            PropertyCommands["UebergreifungsTyp"].Visible = false;
            PropertyCommands["UebergreifungsTyp"].ReadOnly = false; // kann vom SVG neu gesetzt werden

			// Betondeckungen
            PropertyCommands["VerankerungsLage"].Visible = false;
			// The rows reset here start hidden for every form, and the switch below shows only
			// those of the current form.
			PropertyCommands["BetondeckungGleich"].Visible = false;
			PropertyCommands["Betondeckung"].Visible = false;
			// Every per-entry cover row is hidden, so array must already exist when visibility is
			// set.
			for (int index = 0; index < array.Length; index++) ((BetondeckungX)array[index]).PropertyCommands["Betondeckung_X"].Visible = false;
			PropertyCommands["BetondeckungAnfang"].Visible = false;
			PropertyCommands["BetondeckungEnde"].Visible = false;

			// Haken
			PropertyCommands["Haken"].Visible = false;
            PropertyCommands["HakenAnfang"].Visible = false;
            PropertyCommands["HakenEnde"].Visible = false;
            PropertyCommands["Hakenwinkel"].Visible = false;
			PropertyCommands["HakenLaenge"].Visible = false;
            PropertyCommands["HakenwinkelAnf"].Visible = false;
            PropertyCommands["HakenLaengeAnf"].Visible = false;
            PropertyCommands["HakenwinkelEnd"].Visible = false;
			PropertyCommands["HakenLaengeEnd"].Visible = false;
			
			// Schenkel
			PropertyCommands["Anfangsschenkel"].Visible = false;
			PropertyCommands["Endschenkel"].Visible = false;

			// Sonstige
            PropertyCommands["Biegerolle"].Visible = false;
            PropertyCommands["BiegerolleAlsFaktor"].Visible = false;
            PropertyCommands["AlsPunkt"].Visible = false;
            PropertyCommands["AlsPunkt"].ReadOnly = false;
            PropertyCommands["Z_AmPunkt"].Visible = false;
            PropertyCommands["Eisenlange"].Visible = false;
            PropertyCommands["Eisenlage"].Visible = false;
            PropertyCommands["AbstandhalterBreite"].Visible = false;
            PropertyCommands["AbstandhalterSchenkellange"].Visible = false;
            PropertyCommands["AbstandhalterHohe"].Visible = false;
            PropertyCommands["AnsichtVonVorne"].Visible = false;
            PropertyCommands["Wendelhohe"].Visible = false;
            PropertyCommands["Ganghohe"].Visible = false;
            PropertyCommands["AnzahlWindungen"].Visible = false;

            switch (FFBewehrung)
            {
                case "ExpForm2":
                    PropertyCommands["VerankerungsLage"].Visible = true;
					// ExpForm2 offers equal cover only with an anchoring side. Example:
					// Rechtsverankerung with BetondeckungGleich false shows BetondeckungAnfang and
					// only the end leg.
					PropertyCommands["BetondeckungGleich"].Visible = m_VerankerungsLage != VerankerungsLage.VerankerungsLage_Keine;
					PropertyCommands["Betondeckung"].Visible = true;
					PropertyCommands["BetondeckungAnfang"].Visible = m_VerankerungsLage == VerankerungsLage.VerankerungsLage_Rechtsverankerung && !m_BetondeckungGleich;
					PropertyCommands["BetondeckungEnde"].Visible = m_VerankerungsLage == VerankerungsLage.VerankerungsLage_Linksverankerung && !m_BetondeckungGleich;
                    PropertyCommands["Anfangsschenkel"].Visible = m_VerankerungsLage != VerankerungsLage.VerankerungsLage_Rechtsverankerung;
                    PropertyCommands["Endschenkel"].Visible = m_VerankerungsLage != VerankerungsLage.VerankerungsLage_Linksverankerung;
                    // Forms that check m_bBiegerolleGiltFuerHaken show a bend-roller row only when
                    // that flag is set. The other forms show one of the two whenever their case
                    // runs.
                    if (m_bBiegerolleGiltFuerHaken)
                    {
                        PropertyCommands["BiegerolleAlsFaktor"].Visible = m_bBiegerolleAlsFaktor;
                        PropertyCommands["Biegerolle"].Visible = !m_bBiegerolleAlsFaktor;
                    }
                    break;

                case "ExpForm1":
					PropertyCommands["BetondeckungGleich"].Visible = true;
					PropertyCommands["Betondeckung"].Visible = true;
					// ExpForm1 shows the start cover only when its bar length is 0 and the cover
					// is unequal; the end cover follows the equal-cover flag alone.
					PropertyCommands["BetondeckungAnfang"].Visible = m_Eisenlange == 0 && !m_BetondeckungGleich;
					PropertyCommands["BetondeckungEnde"].Visible = !m_BetondeckungGleich;
                    PropertyCommands["AlsPunkt"].Visible = true;
                    PropertyCommands["lfdm"].Visible = true;
                    PropertyCommands["lfdmLangeFaktor"].Visible = lfdm;
                    if (m_bBiegerolleGiltFuerHaken)
                    {
                        PropertyCommands["BiegerolleAlsFaktor"].Visible = m_bBiegerolleAlsFaktor;
                        PropertyCommands["Biegerolle"].Visible = !m_bBiegerolleAlsFaktor;
                    }
                    break;

                case "ExpForm4":
					PropertyCommands["BetondeckungGleich"].Visible = true;
					PropertyCommands["Betondeckung"].Visible = true;
					PropertyCommands["BetondeckungAnfang"].Visible = !m_BetondeckungGleich;
					PropertyCommands["BetondeckungEnde"].Visible = !m_BetondeckungGleich;
					PropertyCommands["HakenAnfang"].Visible = true;
                    PropertyCommands["HakenLaengeAnf"].Visible = m_HakenAnfang;
                    PropertyCommands["HakenwinkelAnf"].Visible = m_HakenAnfang;
                    PropertyCommands["HakenEnde"].Visible = true;
                    PropertyCommands["HakenLaengeEnd"].Visible = m_HakenEnde;
                    PropertyCommands["HakenwinkelEnd"].Visible = m_HakenEnde;

                    if (m_bBiegerolleGiltFuerHaken)
                    {
                        PropertyCommands["BiegerolleAlsFaktor"].Visible = m_bBiegerolleAlsFaktor;
                        PropertyCommands["Biegerolle"].Visible = !m_bBiegerolleAlsFaktor;
                    }
                    break;

                case "ExpForm13": //Betondeckung
					// The multi-cover forms show either the single global cover or the per-entry
					// covers, chosen by BetondeckungGleich.
					for (int index = 0; index < array.Length; index++) ((BetondeckungX)array[index]).PropertyCommands["Betondeckung_X"].Visible = !m_BetondeckungGleich;
					PropertyCommands["BetondeckungGleich"].Visible = true;
					PropertyCommands["Betondeckung"].Visible = m_BetondeckungGleich;

                    PropertyCommands["HakenLaenge"].Visible = true;
                    PropertyCommands["Hakenwinkel"].Visible = true;

                    PropertyCommands["BiegerolleAlsFaktor"].Visible = m_bBiegerolleAlsFaktor;
                    PropertyCommands["Biegerolle"].Visible = !m_bBiegerolleAlsFaktor;
                    break;

                case "ExpForm12": //Betondeckung
					for (int index = 0; index < array.Length; index++) ((BetondeckungX)array[index]).PropertyCommands["Betondeckung_X"].Visible = !m_BetondeckungGleich;
					PropertyCommands["BetondeckungGleich"].Visible = true;
					PropertyCommands["Betondeckung"].Visible = m_BetondeckungGleich;

                    PropertyCommands["HakenLaenge"].Visible = true;
                    PropertyCommands["Hakenwinkel"].Visible = true;

                    PropertyCommands["BiegerolleAlsFaktor"].Visible = m_bBiegerolleAlsFaktor;
                    PropertyCommands["Biegerolle"].Visible = !m_bBiegerolleAlsFaktor;

                    PropertyCommands["UebergreifungsTyp"].Visible = true;
                    break;

                case "ExpForm24e": //Betondeckung
					for (int index = 0; index < array.Length; index++) ((BetondeckungX)array[index]).PropertyCommands["Betondeckung_X"].Visible = !m_BetondeckungGleich;
					PropertyCommands["BetondeckungGleich"].Visible = true;
					PropertyCommands["Betondeckung"].Visible = m_BetondeckungGleich;

                    PropertyCommands["Haken"].Visible = true;
                    PropertyCommands["HakenLaenge"].Visible = m_Haken;
                    PropertyCommands["Hakenwinkel"].Visible = m_Haken;

                    PropertyCommands["BiegerolleAlsFaktor"].Visible = m_bBiegerolleAlsFaktor;
                    PropertyCommands["Biegerolle"].Visible = !m_bBiegerolleAlsFaktor;

                    PropertyCommands["Anfangsschenkel"].Visible = true;

                    PropertyCommands["UebergreifungsTyp"].Visible = true;
                    break;

                case "ExpForm24f": //Betondeckung
					for (int index = 0; index < array.Length; index++) ((BetondeckungX)array[index]).PropertyCommands["Betondeckung_X"].Visible = !m_BetondeckungGleich;
					PropertyCommands["BetondeckungGleich"].Visible = true;
					PropertyCommands["Betondeckung"].Visible = m_BetondeckungGleich;

                    PropertyCommands["Haken"].Visible = true;
                    PropertyCommands["HakenLaenge"].Visible = m_Haken;
                    PropertyCommands["Hakenwinkel"].Visible = m_Haken;

                    PropertyCommands["BiegerolleAlsFaktor"].Visible = m_bBiegerolleAlsFaktor;
                    PropertyCommands["Biegerolle"].Visible = !m_bBiegerolleAlsFaktor;

                    PropertyCommands["Anfangsschenkel"].Visible = true;

                    PropertyCommands["UebergreifungsTyp"].Visible = true;
                    break;

                case "ExpForm15": //Betondeckung
					for (int index = 0; index < array.Length; index++) ((BetondeckungX)array[index]).PropertyCommands["Betondeckung_X"].Visible = !m_BetondeckungGleich;
					PropertyCommands["BetondeckungGleich"].Visible = true;
					PropertyCommands["Betondeckung"].Visible = m_BetondeckungGleich;

                    PropertyCommands["HakenLaenge"].Visible = true;
                    PropertyCommands["Hakenwinkel"].Visible = true;

                    // ExpForm15 shows neither bend-roller row.
                    PropertyCommands["BiegerolleAlsFaktor"].Visible = false;
                    PropertyCommands["Biegerolle"].Visible = false;
                    break;

                case "ExpForm16.2": //Betondeckung
					for (int index = 0; index < array.Length; index++) ((BetondeckungX)array[index]).PropertyCommands["Betondeckung_X"].Visible = !m_BetondeckungGleich;
					PropertyCommands["BetondeckungGleich"].Visible = true;
					PropertyCommands["Betondeckung"].Visible = m_BetondeckungGleich;

                    PropertyCommands["Haken"].Visible = true;
                    PropertyCommands["HakenLaenge"].Visible = m_Haken;
                    PropertyCommands["Hakenwinkel"].Visible = m_Haken;

                    PropertyCommands["Anfangsschenkel"].Visible = true;
                    PropertyCommands["Endschenkel"].Visible = true;

                    PropertyCommands["BiegerolleAlsFaktor"].Visible = m_bBiegerolleAlsFaktor;
                    PropertyCommands["Biegerolle"].Visible = !m_bBiegerolleAlsFaktor;
                    break;

                case "ExpForm16.1": //Betondeckung
					for (int index = 0; index < array.Length; index++) ((BetondeckungX)array[index]).PropertyCommands["Betondeckung_X"].Visible = !m_BetondeckungGleich;
					PropertyCommands["BetondeckungGleich"].Visible = true;
					PropertyCommands["Betondeckung"].Visible = m_BetondeckungGleich;

                    PropertyCommands["HakenLaenge"].Visible = true;
                    PropertyCommands["Hakenwinkel"].Visible = true;

                    PropertyCommands["BiegerolleAlsFaktor"].Visible = m_bBiegerolleAlsFaktor;
                    PropertyCommands["Biegerolle"].Visible = !m_bBiegerolleAlsFaktor;
                    break;

                case "ExpForm17": //Betondeckung
					for (int index = 0; index < array.Length; index++) ((BetondeckungX)array[index]).PropertyCommands["Betondeckung_X"].Visible = !m_BetondeckungGleich;
					PropertyCommands["BetondeckungGleich"].Visible = true;
					PropertyCommands["Betondeckung"].Visible = m_BetondeckungGleich;

                    PropertyCommands["HakenLaengeEnd"].Visible = true;
                    PropertyCommands["HakenwinkelEnd"].Visible = true;

                    PropertyCommands["Anfangsschenkel"].Visible = true;

                    PropertyCommands["BiegerolleAlsFaktor"].Visible = m_bBiegerolleAlsFaktor;
                    PropertyCommands["Biegerolle"].Visible = !m_bBiegerolleAlsFaktor;
                    break;

                case "ExpForm18":
					for (int index = 0; index < array.Length; index++) ((BetondeckungX)array[index]).PropertyCommands["Betondeckung_X"].Visible = !m_BetondeckungGleich;
					PropertyCommands["BetondeckungGleich"].Visible = true;
					PropertyCommands["Betondeckung"].Visible = m_BetondeckungGleich;

                    PropertyCommands["Anfangsschenkel"].Visible = true;
                    PropertyCommands["Endschenkel"].Visible = true;

                    PropertyCommands["BiegerolleAlsFaktor"].Visible = m_bBiegerolleAlsFaktor;
                    PropertyCommands["Biegerolle"].Visible = !m_bBiegerolleAlsFaktor;
                    break;

                case "ExpForm19":
					for (int index = 0; index < array.Length; index++) ((BetondeckungX)array[index]).PropertyCommands["Betondeckung_X"].Visible = !m_BetondeckungGleich;
					PropertyCommands["BetondeckungGleich"].Visible = true;
					PropertyCommands["Betondeckung"].Visible = m_BetondeckungGleich;

                    PropertyCommands["Anfangsschenkel"].Visible = true;
                    PropertyCommands["Endschenkel"].Visible = true;

                    PropertyCommands["HakenAnfang"].Visible = true;
                    PropertyCommands["HakenLaengeAnf"].Visible = m_HakenAnfang;
                    PropertyCommands["HakenwinkelAnf"].Visible = m_HakenAnfang;
                    PropertyCommands["HakenEnde"].Visible = true;
                    PropertyCommands["HakenLaengeEnd"].Visible = m_HakenEnde;
                    PropertyCommands["HakenwinkelEnd"].Visible = m_HakenEnde;
                    PropertyCommands["BiegerolleAlsFaktor"].Visible = m_bBiegerolleAlsFaktor;
                    PropertyCommands["Biegerolle"].Visible = !m_bBiegerolleAlsFaktor;
                    break;

                case "ExpForm21":
					for (int index = 0; index < array.Length; index++) ((BetondeckungX)array[index]).PropertyCommands["Betondeckung_X"].Visible = !m_BetondeckungGleich;
					PropertyCommands["BetondeckungGleich"].Visible = true;
					PropertyCommands["Betondeckung"].Visible = m_BetondeckungGleich;

                    PropertyCommands["Anfangsschenkel"].Visible = true;
                    PropertyCommands["Endschenkel"].Visible = true;

                    PropertyCommands["BiegerolleAlsFaktor"].Visible = m_bBiegerolleAlsFaktor;
                    PropertyCommands["Biegerolle"].Visible = !m_bBiegerolleAlsFaktor;
                    break;

                case "Form27":
                    // Form27 shows the point flag, the bar length and an editable bar position.
                    PropertyCommands["AlsPunkt"].Visible = true;
                    PropertyCommands["Eisenlange"].Visible = true;
                    PropertyCommands["Eisenlage"].Visible = true;
                    PropertyCommands["Eisenlage"].ReadOnly = false;
                    PropertyCommands["lfdm"].Visible = true;
                    PropertyCommands["lfdmLangeFaktor"].Visible = lfdm;
                    if (m_bBiegerolleGiltFuerHaken)
                    {
                        PropertyCommands["BiegerolleAlsFaktor"].Visible = m_bBiegerolleAlsFaktor;
                        PropertyCommands["Biegerolle"].Visible = !m_bBiegerolleAlsFaktor;
                    }
                    break;

                case "Kreis":
					PropertyCommands["BetondeckungGleich"].Visible = false;
					PropertyCommands["Betondeckung"].Visible = true;
					PropertyCommands["HakenAnfang"].Visible = true;
                    PropertyCommands["HakenLaengeAnf"].Visible = m_HakenAnfang;
                    PropertyCommands["HakenwinkelAnf"].Visible = m_HakenAnfang;
                    PropertyCommands["HakenEnde"].Visible = true;
                    PropertyCommands["HakenLaengeEnd"].Visible = m_HakenEnde;
                    PropertyCommands["HakenwinkelEnd"].Visible = m_HakenEnde;
                    PropertyCommands["Anfangsschenkel"].Visible = true;
                    if (m_bBiegerolleGiltFuerHaken)
                    {
                        PropertyCommands["BiegerolleAlsFaktor"].Visible = m_bBiegerolleAlsFaktor;
                        PropertyCommands["Biegerolle"].Visible = !m_bBiegerolleAlsFaktor;
                    }
                    break;

				case "Flaeche" : // Netzeisen
				{
					PropertyCommands["BetondeckungGleich"].Visible = false;
					PropertyCommands["Betondeckung"].Visible = true;
					PropertyCommands["Haken"].Visible = true;
					PropertyCommands["HakenLaenge"].Visible = m_Haken;
                    PropertyCommands["Hakenwinkel"].Visible = m_Haken;
                    PropertyCommands["BiegerolleAlsFaktor"].Visible = m_bBiegerolleAlsFaktor;
                    PropertyCommands["Biegerolle"].Visible = !m_bBiegerolleAlsFaktor;
				}
				return ;

				case "Form20":
					// Form20, Form25 and Form26 hide the form-key row.
					PropertyCommands["FFBewehrung"].Visible = false;
					PropertyCommands["BetondeckungAnfang"].Visible = true;
					PropertyCommands["BetondeckungEnde"].Visible = true;
                    PropertyCommands["BiegerolleAlsFaktor"].Visible = m_bBiegerolleAlsFaktor;
                    PropertyCommands["Biegerolle"].Visible = !m_bBiegerolleAlsFaktor;
					PropertyCommands["AbstandhalterBreite"].Visible = true;
					PropertyCommands["AbstandhalterSchenkellange"].Visible = true;
					PropertyCommands["AnsichtVonVorne"].Visible = true;
                    PropertyCommands["AnsichtVonVorne"].ReadOnly = false;
					break;

				case "Form25":	// Wendelbügel
					PropertyCommands["FFBewehrung"].Visible = false;
					PropertyCommands["Betondeckung"].Visible = true;
					PropertyCommands["HakenAnfang"].Visible = true;
					PropertyCommands["HakenwinkelAnf"].Visible = m_HakenAnfang;
                    PropertyCommands["HakenLaengeAnf"].Visible = m_HakenAnfang;
                    PropertyCommands["HakenEnde"].Visible = true;
					PropertyCommands["HakenwinkelEnd"].Visible = m_HakenEnde;
					PropertyCommands["HakenLaengeEnd"].Visible = m_HakenEnde;
					PropertyCommands["Wendelhohe"].Visible = true;
					PropertyCommands["Ganghohe"].Visible = true;
                    PropertyCommands["AnzahlWindungen"].Visible = true;
                    if (m_bBiegerolleGiltFuerHaken)
                    {
                        PropertyCommands["BiegerolleAlsFaktor"].Visible = m_bBiegerolleAlsFaktor;
                        PropertyCommands["Biegerolle"].Visible = !m_bBiegerolleAlsFaktor;
                    }
					break;

				case "Form26":
					PropertyCommands["FFBewehrung"].Visible = false;
					PropertyCommands["BetondeckungAnfang"].Visible = true;
					PropertyCommands["BetondeckungEnde"].Visible = true;
					PropertyCommands["HakenwinkelAnf"].Visible = true;
                    PropertyCommands["HakenLaengeAnf"].Visible = true;
                    PropertyCommands["HakenwinkelEnd"].Visible = true;
					PropertyCommands["HakenLaengeEnd"].Visible = true;
                    if (m_bBiegerolleGiltFuerHaken)
                    {
                        PropertyCommands["BiegerolleAlsFaktor"].Visible = m_bBiegerolleAlsFaktor;
                        PropertyCommands["Biegerolle"].Visible = !m_bBiegerolleAlsFaktor;
                    }
					break;

                case "ExpForm51":
                case "ExpForm52":
                    PropertyCommands["BetondeckungGleich"].Visible = true;
                    PropertyCommands["Betondeckung"].Visible = m_BetondeckungGleich;
                    for (int index = 0; index < array.Length; index++) ((BetondeckungX)array[index]).PropertyCommands["Betondeckung_X"].Visible = !m_BetondeckungGleich;
                    PropertyCommands["Anfangsschenkel"].Visible = true;
                    PropertyCommands["Endschenkel"].Visible = true;
                    PropertyCommands["Z_AmPunkt"].Visible = true;
                    PropertyCommands["BiegerolleAlsFaktor"].Visible = m_bBiegerolleAlsFaktor;
                    PropertyCommands["Biegerolle"].Visible = !m_bBiegerolleAlsFaktor;
                    break;

                case "Modification":
                    PropertyCommands["BetondeckungGleich"].Visible = false;
                    PropertyCommands["Betondeckung"].Visible = false;
                    PropertyCommands["HakenwinkelAnf"].Visible = true;
                    PropertyCommands["HakenLaengeAnf"].Visible = true;
                    PropertyCommands["HakenwinkelEnd"].Visible = true;
                    PropertyCommands["HakenLaengeEnd"].Visible = true;
                    PropertyCommands["BiegerolleAlsFaktor"].Visible = m_bBiegerolleAlsFaktor;
                    PropertyCommands["Biegerolle"].Visible = !m_bBiegerolleAlsFaktor;
                    break;

                default:
                    break;
            }
        }

        // ***************************************************************************************
        /// <summary>
        /// Setzt die Sichtbarkeit der Eigenschaften (Modifikation).
        /// </summary>
        // ***************************************************************************************
        private void SetVisibilityInModeModification()
        {
			// Basisform
            PropertyCommands["FFBewehrung"].Visible = true;
            // Modification mode makes the form key, lap type, point flag, lfdm, bar position and
            // spacer view read-only, while showing mostly the same rows as creation mode.
            PropertyCommands["FFBewehrung"].ReadOnly = true;
            PropertyCommands["UebergreifungsTyp"].Visible = false;
            PropertyCommands["UebergreifungsTyp"].ReadOnly = true;

			// Betondeckungen
			PropertyCommands["BetondeckungGleich"].Visible = false;
			PropertyCommands["Betondeckung"].Visible = false;
			// As in creation mode, every per-entry cover row is hidden first.
			for (int index = 0; index < array.Length; index++) ((BetondeckungX)array[index]).PropertyCommands["Betondeckung_X"].Visible = false;
			PropertyCommands["BetondeckungAnfang"].Visible = false;
            PropertyCommands["BetondeckungEnde"].Visible = false;

			// Haken
            PropertyCommands["Haken"].Visible = false;
            PropertyCommands["HakenAnfang"].Visible = false;
            PropertyCommands["HakenEnde"].Visible = false;
            PropertyCommands["Hakenwinkel"].Visible = false;
			PropertyCommands["HakenLaenge"].Visible = false;
            PropertyCommands["HakenwinkelAnf"].Visible = false;
            PropertyCommands["HakenLaengeAnf"].Visible = false;
            PropertyCommands["HakenwinkelEnd"].Visible = false;
			PropertyCommands["HakenLaengeEnd"].Visible = false;
			
			// Schenkel
			PropertyCommands["Anfangsschenkel"].Visible = false;
			PropertyCommands["Endschenkel"].Visible = false;

			// Sonstige
            PropertyCommands["Biegerolle"].Visible = false;
            PropertyCommands["BiegerolleAlsFaktor"].Visible = false;
            PropertyCommands["AlsPunkt"].Visible = false;
            PropertyCommands["AlsPunkt"].ReadOnly = true;
            PropertyCommands["Z_AmPunkt"].Visible = false;
            PropertyCommands["Eisenlange"].Visible = false;
            PropertyCommands["Eisenlage"].Visible = false;
            PropertyCommands["AbstandhalterBreite"].Visible = false;
            PropertyCommands["AbstandhalterSchenkellange"].Visible = false;
            PropertyCommands["AbstandhalterHohe"].Visible = false;
            PropertyCommands["AnsichtVonVorne"].Visible = false;
            PropertyCommands["Wendelhohe"].Visible = false;
            PropertyCommands["Ganghohe"].Visible = false;
            PropertyCommands["AnzahlWindungen"].Visible = false;

            switch (FFBewehrung)
            {
                case "ExpForm2":
                    PropertyCommands["VerankerungsLage"].Visible = true;
					PropertyCommands["BetondeckungGleich"].Visible = m_VerankerungsLage != VerankerungsLage.VerankerungsLage_Keine;
					PropertyCommands["Betondeckung"].Visible = true;
                    PropertyCommands["BetondeckungAnfang"].Visible = m_VerankerungsLage == VerankerungsLage.VerankerungsLage_Rechtsverankerung && !m_BetondeckungGleich;
					PropertyCommands["BetondeckungEnde"].Visible = m_VerankerungsLage == VerankerungsLage.VerankerungsLage_Linksverankerung && !m_BetondeckungGleich;
                    PropertyCommands["Anfangsschenkel"].Visible = m_VerankerungsLage != VerankerungsLage.VerankerungsLage_Rechtsverankerung;
                    PropertyCommands["Endschenkel"].Visible = m_VerankerungsLage != VerankerungsLage.VerankerungsLage_Linksverankerung;
                    if (m_bBiegerolleGiltFuerHaken)
                    {
                        PropertyCommands["BiegerolleAlsFaktor"].Visible = m_bBiegerolleAlsFaktor;
                        PropertyCommands["Biegerolle"].Visible = !m_bBiegerolleAlsFaktor;
                    }
                    break;

                case "ExpForm1":
					PropertyCommands["BetondeckungGleich"].Visible = true;
					PropertyCommands["Betondeckung"].Visible = true;
					PropertyCommands["BetondeckungAnfang"].Visible = m_Eisenlange == 0 && !m_BetondeckungGleich;
					PropertyCommands["BetondeckungEnde"].Visible = !m_BetondeckungGleich;
                    PropertyCommands["AlsPunkt"].Visible = true;
                    PropertyCommands["lfdm"].Visible = true;
                    PropertyCommands["lfdm"].ReadOnly = true;
                    PropertyCommands["lfdmLangeFaktor"].Visible = lfdm;
                    if (m_bBiegerolleGiltFuerHaken)
                    {
                        PropertyCommands["BiegerolleAlsFaktor"].Visible = m_bBiegerolleAlsFaktor;
                        PropertyCommands["Biegerolle"].Visible = !m_bBiegerolleAlsFaktor;
                    }
                    break;

                case "ExpForm4":
					PropertyCommands["BetondeckungGleich"].Visible = true;
					PropertyCommands["Betondeckung"].Visible = true;
					PropertyCommands["BetondeckungAnfang"].Visible = !m_BetondeckungGleich;
					PropertyCommands["BetondeckungEnde"].Visible = !m_BetondeckungGleich;
					PropertyCommands["HakenAnfang"].Visible = true;
                    PropertyCommands["HakenLaengeAnf"].Visible = m_HakenAnfang;
                    PropertyCommands["HakenwinkelAnf"].Visible = m_HakenAnfang;
                    PropertyCommands["HakenEnde"].Visible = true;
                    PropertyCommands["HakenLaengeEnd"].Visible = m_HakenEnde;
                    PropertyCommands["HakenwinkelEnd"].Visible = m_HakenEnde;

                    if (m_bBiegerolleGiltFuerHaken)
                    {
                        PropertyCommands["BiegerolleAlsFaktor"].Visible = m_bBiegerolleAlsFaktor;
                        PropertyCommands["Biegerolle"].Visible = !m_bBiegerolleAlsFaktor;
                    }
                    break;

                case "ExpForm13": //Betondeckung
					for (int index = 0; index < array.Length; index++) ((BetondeckungX)array[index]).PropertyCommands["Betondeckung_X"].Visible = !m_BetondeckungGleich;
					PropertyCommands["BetondeckungGleich"].Visible = true;
					PropertyCommands["Betondeckung"].Visible = m_BetondeckungGleich;

                    PropertyCommands["HakenLaenge"].Visible = true;
                    PropertyCommands["Hakenwinkel"].Visible = true;

                    PropertyCommands["BiegerolleAlsFaktor"].Visible = m_bBiegerolleAlsFaktor;
                    PropertyCommands["Biegerolle"].Visible = !m_bBiegerolleAlsFaktor;
                    break;

                case "ExpForm12": //Betondeckung
					for (int index = 0; index < array.Length; index++) ((BetondeckungX)array[index]).PropertyCommands["Betondeckung_X"].Visible = !m_BetondeckungGleich;
					PropertyCommands["BetondeckungGleich"].Visible = true;
					PropertyCommands["Betondeckung"].Visible = m_BetondeckungGleich;

                    PropertyCommands["HakenLaenge"].Visible = true;
                    PropertyCommands["Hakenwinkel"].Visible = true;

                    PropertyCommands["BiegerolleAlsFaktor"].Visible = m_bBiegerolleAlsFaktor;
                    PropertyCommands["Biegerolle"].Visible = !m_bBiegerolleAlsFaktor;

                    PropertyCommands["UebergreifungsTyp"].Visible = true;
                    break;

                case "ExpForm24e": //Betondeckung
					for (int index = 0; index < array.Length; index++) ((BetondeckungX)array[index]).PropertyCommands["Betondeckung_X"].Visible = !m_BetondeckungGleich;
					PropertyCommands["BetondeckungGleich"].Visible = true;
					PropertyCommands["Betondeckung"].Visible = m_BetondeckungGleich;

                    PropertyCommands["Haken"].Visible = true;
                    PropertyCommands["HakenLaenge"].Visible = m_Haken;
                    PropertyCommands["Hakenwinkel"].Visible = m_Haken;

                    PropertyCommands["BiegerolleAlsFaktor"].Visible = m_bBiegerolleAlsFaktor;
                    PropertyCommands["Biegerolle"].Visible = !m_bBiegerolleAlsFaktor;

                    PropertyCommands["Anfangsschenkel"].Visible = true;

                    PropertyCommands["UebergreifungsTyp"].Visible = true;
                    break;

                case "ExpForm24f": //Betondeckung
					for (int index = 0; index < array.Length; index++) ((BetondeckungX)array[index]).PropertyCommands["Betondeckung_X"].Visible = !m_BetondeckungGleich;
					PropertyCommands["BetondeckungGleich"].Visible = true;
					PropertyCommands["Betondeckung"].Visible = m_BetondeckungGleich;

                    PropertyCommands["Haken"].Visible = true;
                    PropertyCommands["HakenLaenge"].Visible = m_Haken;
                    PropertyCommands["Hakenwinkel"].Visible = m_Haken;

                    PropertyCommands["BiegerolleAlsFaktor"].Visible = m_bBiegerolleAlsFaktor;
                    PropertyCommands["Biegerolle"].Visible = !m_bBiegerolleAlsFaktor;

                    PropertyCommands["Anfangsschenkel"].Visible = true;

                    PropertyCommands["UebergreifungsTyp"].Visible = true;
                    break;

                case "ExpForm15": //Betondeckung
					for (int index = 0; index < array.Length; index++) ((BetondeckungX)array[index]).PropertyCommands["Betondeckung_X"].Visible = !m_BetondeckungGleich;
					PropertyCommands["BetondeckungGleich"].Visible = true;
					PropertyCommands["Betondeckung"].Visible = m_BetondeckungGleich;

                    PropertyCommands["HakenLaenge"].Visible = true;
                    PropertyCommands["Hakenwinkel"].Visible = true;

                    PropertyCommands["BiegerolleAlsFaktor"].Visible = false;
                    PropertyCommands["Biegerolle"].Visible = false;
                    break;

                case "ExpForm16.2": //Betondeckung
					for (int index = 0; index < array.Length; index++) ((BetondeckungX)array[index]).PropertyCommands["Betondeckung_X"].Visible = !m_BetondeckungGleich;
					PropertyCommands["BetondeckungGleich"].Visible = true;
					PropertyCommands["Betondeckung"].Visible = m_BetondeckungGleich;

                    PropertyCommands["Haken"].Visible = true;
                    PropertyCommands["HakenLaenge"].Visible = m_Haken;
                    PropertyCommands["Hakenwinkel"].Visible = m_Haken;

                    PropertyCommands["Anfangsschenkel"].Visible = true;
                    PropertyCommands["Endschenkel"].Visible = true;

                    PropertyCommands["BiegerolleAlsFaktor"].Visible = m_bBiegerolleAlsFaktor;
                    PropertyCommands["Biegerolle"].Visible = !m_bBiegerolleAlsFaktor;
                    break;

                case "ExpForm16.1": //Betondeckung
					for (int index = 0; index < array.Length; index++) ((BetondeckungX)array[index]).PropertyCommands["Betondeckung_X"].Visible = !m_BetondeckungGleich;
					PropertyCommands["BetondeckungGleich"].Visible = true;
					PropertyCommands["Betondeckung"].Visible = m_BetondeckungGleich;

                    PropertyCommands["HakenLaenge"].Visible = true;
                    PropertyCommands["Hakenwinkel"].Visible = true;

                    PropertyCommands["BiegerolleAlsFaktor"].Visible = m_bBiegerolleAlsFaktor;
                    PropertyCommands["Biegerolle"].Visible = !m_bBiegerolleAlsFaktor;
                    break;

                case "ExpForm17": //Betondeckung
					for (int index = 0; index < array.Length; index++) ((BetondeckungX)array[index]).PropertyCommands["Betondeckung_X"].Visible = !m_BetondeckungGleich;
					PropertyCommands["BetondeckungGleich"].Visible = true;
					PropertyCommands["Betondeckung"].Visible = m_BetondeckungGleich;

                    PropertyCommands["HakenLaengeEnd"].Visible = true;
                    PropertyCommands["HakenwinkelEnd"].Visible = true;

                    PropertyCommands["Anfangsschenkel"].Visible = true;

                    PropertyCommands["BiegerolleAlsFaktor"].Visible = m_bBiegerolleAlsFaktor;
                    PropertyCommands["Biegerolle"].Visible = !m_bBiegerolleAlsFaktor;
                    break;

                case "ExpForm18":
					for (int index = 0; index < array.Length; index++) ((BetondeckungX)array[index]).PropertyCommands["Betondeckung_X"].Visible = !m_BetondeckungGleich;
					PropertyCommands["BetondeckungGleich"].Visible = true;
					PropertyCommands["Betondeckung"].Visible = m_BetondeckungGleich;

                    PropertyCommands["Anfangsschenkel"].Visible = true;
                    PropertyCommands["Endschenkel"].Visible = true;

                    PropertyCommands["BiegerolleAlsFaktor"].Visible = m_bBiegerolleAlsFaktor;
                    PropertyCommands["Biegerolle"].Visible = !m_bBiegerolleAlsFaktor;
                    break;

                case "ExpForm19":
					for (int index = 0; index < array.Length; index++) ((BetondeckungX)array[index]).PropertyCommands["Betondeckung_X"].Visible = !m_BetondeckungGleich;
					PropertyCommands["BetondeckungGleich"].Visible = true;
					PropertyCommands["Betondeckung"].Visible = m_BetondeckungGleich;

                    PropertyCommands["Anfangsschenkel"].Visible = true;
                    PropertyCommands["Endschenkel"].Visible = true;

                    PropertyCommands["HakenAnfang"].Visible = true;
                    PropertyCommands["HakenLaengeAnf"].Visible = m_HakenAnfang;
                    PropertyCommands["HakenwinkelAnf"].Visible = m_HakenAnfang;
                    PropertyCommands["HakenEnde"].Visible = true;
                    PropertyCommands["HakenLaengeEnd"].Visible = m_HakenEnde;
                    PropertyCommands["HakenwinkelEnd"].Visible = m_HakenEnde;

                    PropertyCommands["BiegerolleAlsFaktor"].Visible = m_bBiegerolleAlsFaktor;
                    PropertyCommands["Biegerolle"].Visible = !m_bBiegerolleAlsFaktor;
                    break;

                case "ExpForm21":
					for (int index = 0; index < array.Length; index++) ((BetondeckungX)array[index]).PropertyCommands["Betondeckung_X"].Visible = !m_BetondeckungGleich;
					PropertyCommands["BetondeckungGleich"].Visible = true;
					PropertyCommands["Betondeckung"].Visible = m_BetondeckungGleich;

                    PropertyCommands["Anfangsschenkel"].Visible = true;
                    PropertyCommands["Endschenkel"].Visible = true;

                    PropertyCommands["BiegerolleAlsFaktor"].Visible = m_bBiegerolleAlsFaktor;
                    PropertyCommands["Biegerolle"].Visible = !m_bBiegerolleAlsFaktor;
                    break;

                case "Form27":
                    PropertyCommands["Eisenlange"].Visible = true;
                    PropertyCommands["Eisenlage"].Visible = true;
                    PropertyCommands["Eisenlage"].ReadOnly = true;
                    PropertyCommands["AlsPunkt"].Visible = true;
                    PropertyCommands["lfdm"].Visible = true;
                    PropertyCommands["lfdm"].ReadOnly = true;
                    PropertyCommands["lfdmLangeFaktor"].Visible = lfdm;
                    if (m_bBiegerolleGiltFuerHaken)
                    {
                        PropertyCommands["BiegerolleAlsFaktor"].Visible = m_bBiegerolleAlsFaktor;
                        PropertyCommands["Biegerolle"].Visible = !m_bBiegerolleAlsFaktor;
                    }
                    break;

                case "Kreis":
					PropertyCommands["BetondeckungGleich"].Visible = false;
					PropertyCommands["Betondeckung"].Visible = true;
					PropertyCommands["HakenAnfang"].Visible = true;
                    PropertyCommands["HakenLaengeAnf"].Visible = m_HakenAnfang;
                    PropertyCommands["HakenwinkelAnf"].Visible = m_HakenAnfang;
                    PropertyCommands["HakenEnde"].Visible = true;
                    PropertyCommands["HakenLaengeEnd"].Visible = m_HakenEnde;
                    PropertyCommands["HakenwinkelEnd"].Visible = m_HakenEnde;
                    PropertyCommands["Anfangsschenkel"].Visible = true;
                    if (m_bBiegerolleGiltFuerHaken)
                    {
                        PropertyCommands["BiegerolleAlsFaktor"].Visible = m_bBiegerolleAlsFaktor;
                        PropertyCommands["Biegerolle"].Visible = !m_bBiegerolleAlsFaktor;
                    }
                    break;

				case "Flaeche" : // Netzeisen
				{
					PropertyCommands["Betondeckung"].Visible = true;
					PropertyCommands["Haken"].Visible = true;
					PropertyCommands["HakenLaenge"].Visible = m_Haken;
                    PropertyCommands["Hakenwinkel"].Visible = m_Haken;
                    PropertyCommands["BiegerolleAlsFaktor"].Visible = m_bBiegerolleAlsFaktor;
                    PropertyCommands["Biegerolle"].Visible = !m_bBiegerolleAlsFaktor;
					// In modification mode the mesh-bar start leg is shown only when
					// PolygonFuerFlacheIstKreis is set.
					PropertyCommands["Anfangsschenkel"].Visible = PolygonFuerFlacheIstKreis;
				}
				return ;

				case "Form20":
					PropertyCommands["FFBewehrung"].Visible = false;
					PropertyCommands["BetondeckungAnfang"].Visible = true;
					PropertyCommands["BetondeckungEnde"].Visible = true;
                    PropertyCommands["BiegerolleAlsFaktor"].Visible = m_bBiegerolleAlsFaktor;
                    PropertyCommands["Biegerolle"].Visible = !m_bBiegerolleAlsFaktor;
					PropertyCommands["AbstandhalterBreite"].Visible = true;
					PropertyCommands["AbstandhalterSchenkellange"].Visible = true;
					PropertyCommands["AnsichtVonVorne"].Visible = true;
                    PropertyCommands["AnsichtVonVorne"].ReadOnly = true;
					break;

				case "Form25":	// Wendelbügel
					PropertyCommands["FFBewehrung"].Visible = false;
					PropertyCommands["Betondeckung"].Visible = true;
					PropertyCommands["HakenAnfang"].Visible = true;
					PropertyCommands["HakenwinkelAnf"].Visible = m_HakenAnfang;
                    PropertyCommands["HakenLaengeAnf"].Visible = m_HakenAnfang;
                    PropertyCommands["HakenEnde"].Visible = true;
					PropertyCommands["HakenwinkelEnd"].Visible = m_HakenEnde;
					PropertyCommands["HakenLaengeEnd"].Visible = m_HakenEnde;
					PropertyCommands["Wendelhohe"].Visible = true;
					PropertyCommands["Ganghohe"].Visible = true;
                    PropertyCommands["AnzahlWindungen"].Visible = true;
                    if (m_bBiegerolleGiltFuerHaken)
                    {
                        PropertyCommands["BiegerolleAlsFaktor"].Visible = m_bBiegerolleAlsFaktor;
                        PropertyCommands["Biegerolle"].Visible = !m_bBiegerolleAlsFaktor;
                    }
					break;

				case "Form26":
					PropertyCommands["FFBewehrung"].Visible = false;
					PropertyCommands["BetondeckungAnfang"].Visible = true;
					PropertyCommands["BetondeckungEnde"].Visible = true;
					PropertyCommands["HakenwinkelAnf"].Visible = true;
                    PropertyCommands["HakenLaengeAnf"].Visible = true;
                    PropertyCommands["HakenwinkelEnd"].Visible = true;
					PropertyCommands["HakenLaengeEnd"].Visible = true;
					if (m_bBiegerolleGiltFuerHaken)
                    {
                        PropertyCommands["BiegerolleAlsFaktor"].Visible = m_bBiegerolleAlsFaktor;
	                    PropertyCommands["Biegerolle"].Visible = !m_bBiegerolleAlsFaktor;
                    }
					break;

                case "ExpForm51":
                case "ExpForm52":
                    PropertyCommands["BetondeckungGleich"].Visible = true;
                    PropertyCommands["Betondeckung"].Visible = m_BetondeckungGleich;
                    for (int index = 0; index < array.Length; index++) ((BetondeckungX)array[index]).PropertyCommands["Betondeckung_X"].Visible = !m_BetondeckungGleich;
                    PropertyCommands["Anfangsschenkel"].Visible = true;
                    PropertyCommands["Endschenkel"].Visible = true;
                    PropertyCommands["Z_AmPunkt"].Visible = true;
                    PropertyCommands["BiegerolleAlsFaktor"].Visible = m_bBiegerolleAlsFaktor;
                    PropertyCommands["Biegerolle"].Visible = !m_bBiegerolleAlsFaktor;
                    break;

                case "Modification":
                    PropertyCommands["BetondeckungGleich"].Visible = false;
                    PropertyCommands["Betondeckung"].Visible = false;
					for (int index = 0; index < array.Length; index++) ((BetondeckungX)array[index]).PropertyCommands["Betondeckung_X"].Visible = false;
					PropertyCommands["HakenwinkelAnf"].Visible = true;
                    PropertyCommands["HakenLaengeAnf"].Visible = true;
                    PropertyCommands["HakenwinkelEnd"].Visible = true;
                    PropertyCommands["HakenLaengeEnd"].Visible = true;
                    PropertyCommands["BiegerolleAlsFaktor"].Visible = m_bBiegerolleAlsFaktor;
                    PropertyCommands["Biegerolle"].Visible = !m_bBiegerolleAlsFaktor;
                    break;

                default:
                    break;
            }
        }
        #endregion
    #endregion
    }
}
