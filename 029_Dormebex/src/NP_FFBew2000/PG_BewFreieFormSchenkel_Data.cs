/*
 * Holds the legs of a free-form bar for a property grid. SchenkelData stores one leg's values;
 * PG_BewFreieFormSchenkel_Data keeps a list of them plus a 1-based current leg number, and its
 * public properties read and write only the current leg. Setters push each new value through
 * SendValueToDormerio and undo the change when it answers 1. After the leg type or leg count
 * changes, SetPropertyCommands recomputes which grid rows are shown or read-only. Events let the
 * owner supply neighbour lengths and apply results for the bend and offset dialogs.
 */
using System;
using System.Collections;

using System.Data;
using System.Resources;
using System.Reflection;
using System.Xml.Serialization;

using Dormebex.PropertyGrid.Attribut;

using Dormebex.SyvoLix;
using Dormebex.SyvoLix.Converters;
using Dormebex.SyvoLix.PG_Data;
using Dormebex.NemCatalog;
using Dormebex.DordaVik.PG_Data;
using Dormebex.NP_FFBew2000.Converters;
using Dormebex.PropertyGrid.Commands;
using Dormebex.Resource;
using Dormebex.TypeConverters;
using System.ComponentModel;
using System.Drawing.Design;
using Dormebex.UITypeEditors;

namespace Dormebex.NP_FFBew2000
{
	/// <summary>
	/// Values of a single leg. The fields are public and are also written directly by the data
	/// class, which bypasses the rollback logic of its properties.
	/// </summary>
	public class SchenkelData
	{
		public SchenkelTyp m_SchenkelTyp_n;

		public double m_Betondeckung_n;
		public bool m_WechselnBetondeck_n;

		public double m_Abbiegewinkel_n;
		
		public double m_Kroepfungstich_n;
		public bool m_KroepfungstichAkzept_n;

        public PG_IngBauAnchoringLength_Data m_Schenkellange_n;

        /// <summary>
        /// Defaults for a new leg: Standard type, cover 30.0, no bend angle, a zero offset height
        /// that is not yet accepted, and a fresh length object of 0.
        /// </summary>
        public SchenkelData()
        {
			m_SchenkelTyp_n					= SchenkelTyp.Standard;

			m_Betondeckung_n				= 30.0;
			m_WechselnBetondeck_n			= false;

            m_Abbiegewinkel_n = 0.0;

            m_Kroepfungstich_n              = 0.0;
            m_KroepfungstichAkzept_n        = false;
            m_Schenkellange_n               = new PG_IngBauAnchoringLength_Data();
            m_Schenkellange_n.length        = 0.0;
        }

        /// <summary>
        /// Copies every field. The length gets its own new PG_IngBauAnchoringLength_Data built from
        /// the original, so the two legs do not share one length instance.
        /// </summary>
        public SchenkelData(SchenkelData orig)
        {
            m_SchenkelTyp_n                 = orig.m_SchenkelTyp_n;

			m_Betondeckung_n				= orig.m_Betondeckung_n;
			m_WechselnBetondeck_n			= orig.m_WechselnBetondeck_n;

            m_Abbiegewinkel_n				= orig.m_Abbiegewinkel_n;

			m_Kroepfungstich_n				= orig.m_Kroepfungstich_n;
            m_KroepfungstichAkzept_n        = orig.m_KroepfungstichAkzept_n;
            m_Schenkellange_n               = new PG_IngBauAnchoringLength_Data(orig.m_Schenkellange_n);
        }
    }

    [TypeConverter(typeof(Converter_FreieFormSchenkel_Data))]
    [GlobalizedType(BaseName = "NP_FFBew2000StringTable", SelectableGOinSVG = "F01_02, F03_04, F05_06, F07_08")]
	public class PG_BewFreieFormSchenkel_Data : PG_DynamicBaseClass
	{
        /// <summary>
        /// 1-based number of the leg the grid shows; 1 is the first entry of m_SchenkelData.
        /// </summary>
        private int m_SchenkelNummer;
		/// <summary>
		/// Holds SchenkelData items. The constructor puts one in, and most members assume at least
		/// one is present.
		/// </summary>
		private ArrayList m_SchenkelData;
		/// <summary>
		/// These four values are not set inside this class. InitializeAufbiegungDlg copies them
		/// into the bend dialog data after its event has run.
		/// </summary>
		private double m_VorigesSchenkellaenge;
        private double m_NaechsteSchenkellaenge;
        private double m_HoeheZwischenSchenkellaengen;
        private double m_Kroepfunglaenge;

        /// <summary>
        /// Set through BetondeckungGleichChanged; while true, the cover row stays hidden for every
        /// leg type.
        /// </summary>
        private bool m_BetondeckungGleich;

		/// <summary>
		/// Raised with the 0-based index of the current leg before the bend dialog data is filled.
		/// </summary>
		public event InitializeForSchenkel_Delegate InitializeAufbiegungDlgEvent;
        public event AufbiegungDlgForSchenkel_Delegate AufbiegungDlgForSchenkelEvent;
        public event BaseFormData_Delegate MainBaseFormData;
        
		/// <summary>
		/// Shared by all instances and filled once by the static constructor. It supplies the
		/// display names for the angle row.
		/// </summary>
		public static NemStringTable m_strTable;

		/// <summary>
		/// Verformung allows editing the leg type on the last leg and sets a minimum of 0 for
		/// lengths; see ActivityType and SetPropertyCommands.
		/// </summary>
		ActivityType m_ActivityType = ActivityType.Verformung;

		[XmlIgnore]
		[Browsable(false)]
		public int SchenkelNummer
		{
			get { return this.m_SchenkelNummer; }
			set { this.m_SchenkelNummer = value; }
		}

		[Browsable(false)]
		[XmlIgnore]
		public ArrayList SchenkelData
		{
			get { return m_SchenkelData; }
			set { m_SchenkelData = value; }
		}
		
		[Browsable(false)]
		[XmlIgnore]
		public SchenkelData SchenkelData_n
		{
			// Falls back to the first leg when the number is outside 1..Count. With 3 legs, a
			// number of 0 or 4 yields leg 1, while 3 yields index 2. With an empty list, the
			// fallback index 0 throws ArgumentOutOfRangeException.
			get	
			{ 
				if (m_SchenkelNummer <= m_SchenkelData.Count && m_SchenkelNummer > 0)
					return m_SchenkelData[m_SchenkelNummer - 1] as SchenkelData;
				
				return m_SchenkelData[0] as SchenkelData;
			}
		}

		[XmlIgnore]
		[Browsable(false)]
		public double EisenLange
		{
			get { return 12000; }
		}

		[XmlIgnore]
		[Browsable(false)]
		public ActivityType ActivityType
		{
			get { return m_ActivityType;}
			// Switches the minimum of the length and offset-height validators between 0
			// (Verformung) and 1 (any other activity); both entries must already exist.
			// SetPropertyCommands is not called here, so the read-only state of SchenkelTyp_n,
			// which also depends on this value, changes only at its next call.
			set
			{
				m_ActivityType = value;

				if (m_ActivityType == ActivityType.Verformung)
				{
					((PropertyValidationCommand)PropertyValidationCommands["Schenkellange_n"]).MinValue = 0.0;
					((PropertyValidationCommand)PropertyValidationCommands["Kropfungstisch_n"]).MinValue = 0.0;
				}
				else
				{
					((PropertyValidationCommand)PropertyValidationCommands["Schenkellange_n"]).MinValue = 1.0;
					((PropertyValidationCommand)PropertyValidationCommands["Kropfungstisch_n"]).MinValue = 1.0;
				}
			}
		}

		[XmlIgnore]
		[Browsable(false)]
		public PG_BewBaseForm_Data BaseFormData
		{
			get 
			{
				// Without a subscriber there is no base form, and null is returned.
				if (MainBaseFormData != null)
				{
					return MainBaseFormData();
				}
				else
				{
					return null;
				}				 
			}
		}


        #region Schenkelabhängige Properties

        [PropertyOrder(20), Editor(typeof(Dormebex.UITypeEditors.Editor_PaintBitmap), typeof(UITypeEditor))]
        [GlobalizedProperty(CategoryId = "IDS_GEOMETRIE", DisplayNameId = "IDS_SCHENKELTYP", DescriptionId = "IDS_SCHENKELTYP_DESC")]
        [TypeConverter(typeof(Converter_SchenkelTyp))]
        public SchenkelTyp SchenkelTyp_n
		{
			get	{ return SchenkelData_n.m_SchenkelTyp_n; }
			set
			{
				// Every setter follows the same pattern: save the old value, store the new one,
				// send it to Dormerio, and restore the old value if Dormerio returns 1.
				SchenkelTyp alt_SchenkelTyp	= SchenkelData_n.m_SchenkelTyp_n;
				SchenkelData_n.m_SchenkelTyp_n = value;

				// Switching to Aufbiegung with an angle near zero gives the leg a starting angle
				// of 45. For example, 0.0005 becomes 45, while -30 is kept.
				if (value == SchenkelTyp.Aufbiegung)
				{
					if (Math.Abs(SchenkelData_n.m_Abbiegewinkel_n) < 0.001)
						SchenkelData_n.m_Abbiegewinkel_n = 45;
				}

				int iRet = this.SendValueToDormerio("SchenkelTyp_n", this.SchenkelData_n.m_SchenkelTyp_n);
				// Besides the rollback on 1, an answer of 10 sets the leg to Standard.
				if (iRet == 1)	
					SchenkelData_n.m_SchenkelTyp_n = alt_SchenkelTyp;
				else if (iRet == 10)
					SchenkelData_n.m_SchenkelTyp_n = SchenkelTyp.Standard;

				// Runs after the answer is applied, so row visibility and labels follow the type
				// that was finally kept.
				SetPropertyCommands();
			}
		}

        [PropertyOrder(21), PropertySvg(ActiveSvgFile = "Stabform_Activ", SvgId = "BD", SvgEditable = true)]
        [PropertyGrResourcesType(Dormebex.Interfaces.GrResourcesType.Stabform)]
        [Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
        [GlobalizedProperty(CategoryId = "IDS_GEOMETRIE", DisplayNameId = "IDS_BETONDECKUNG", DescriptionId = "IDS_BETONDECKUNG_DESC")]
        [TypeConverter(typeof(Dormebex.SyvoLix.Converters.BetondeckungConverter))]
        public double Betondeckung_n
		{
			get	{ return SchenkelData_n.m_Betondeckung_n; }
			set	
			{
				double alt_Deckung = SchenkelData_n.m_Betondeckung_n;
				SchenkelData_n.m_Betondeckung_n = value;

				// The id sent is "Betondeckung", not the property name "Betondeckung_n".
				int iRet = this.SendValueToDormerio("Betondeckung", SchenkelData_n.m_Betondeckung_n);
				if (iRet == 1)	
					SchenkelData_n.m_Betondeckung_n = alt_Deckung;
			}
		}

		[PropertyOrder(22), PropertySvg(ActiveSvgFile = "Stabform_Activ", SvgId = "ABW", SvgEditable = true)]
        [Editor(typeof(Editor_Aufbiegung), typeof(UITypeEditor))]
        [GlobalizedProperty(CategoryId = "IDS_GEOMETRIE", DisplayNameId = "IDS_ABBIEGEWINKEL", DescriptionId = "IDS_ABBIEGEWINKEL_DESC")]
        [TypeConverter(typeof(Converter_Abbiegewinkel))]
		public double Abbiegewinkel_n
		{
			get	{ return SchenkelData_n.m_Abbiegewinkel_n; }
			set
			{
				double alt_Winkel = SchenkelData_n.m_Abbiegewinkel_n;
				SchenkelData_n.m_Abbiegewinkel_n = value;

				int iRet = this.SendValueToDormerio("Abbiegewinkel_n", SchenkelData_n.m_Abbiegewinkel_n);
				if (iRet == 1)	
					SchenkelData_n.m_Abbiegewinkel_n = alt_Winkel;
			}
		}

        [PropertyOrder(25), PropertyDecPlaces(DecimalPlaces = 3), PropertySvg(ActiveSvgFile = "Stabform_Activ", SvgId = "KS", SvgEditable = true)]
        [Editor(typeof(Editor_Aufbiegung), typeof(UITypeEditor))]
        [GlobalizedProperty(CategoryId = "IDS_GEOMETRIE", DisplayNameId = "IDS_ABBIEGUNGHOEHE", DescriptionId = "IDS_ABBIEGUNGHOEHE_DESC")]
        [TypeConverter(typeof(Converter_QuestionDimension))]
        public double Kropfungstisch_n
		{
			get	{ return SchenkelData_n.m_Kroepfungstich_n; }
			set	
			{
				double alt_Kropfungstisch = SchenkelData_n.m_Kroepfungstich_n;
				// The accepted flag is set together with the height and restored together on
				// rollback, so a rejected value leaves the flag as it was.
				bool alt_Akzeptiert = SchenkelData_n.m_KroepfungstichAkzept_n;
				
				SchenkelData_n.m_Kroepfungstich_n = value;
				SchenkelData_n.m_KroepfungstichAkzept_n = true;

				int iRet = this.SendValueToDormerio("Kropfungstisch_n", SchenkelData_n.m_Kroepfungstich_n);
				if (iRet == 1)	
				{
					SchenkelData_n.m_Kroepfungstich_n = alt_Kropfungstisch;
					SchenkelData_n.m_KroepfungstichAkzept_n = alt_Akzeptiert;
				}
			}
		}

        [PropertyOrder(30), PropertyDecPlaces(DecimalPlaces = 3), PropertySvg(ActiveSvgFile = "Stabform_Activ", SvgId = "SL", SvgEditable = true)]
        [Editor(typeof(Editor_SchenkellangeEnde), typeof(UITypeEditor))]
        [GlobalizedProperty(CategoryId = "IDS_GEOMETRIE", DisplayNameId = "IDS_SCHENKELLANGE", DescriptionId = "IDS_SCHENKELLANGE_DESC")]
        [TypeConverter(typeof(Converter_Schenkellaenge))]
        [Browsable(false)]
        public PG_IngBauAnchoringLength_Data Schenkellange_n
		{
			get { return SchenkelData_n.m_Schenkellange_n; }
			set
			{
				// The new length is first written into the old object, then the stored reference
				// is replaced by value itself. From then on the leg holds the caller's object, and
				// a rollback writes the old length into that object.
				double alt_wert = SchenkelData_n.m_Schenkellange_n.length;
				SchenkelData_n.m_Schenkellange_n.length = value.length;
				SchenkelData_n.m_Schenkellange_n = value;


				string aktivierung_id;
				// Dormerio only has a start and an end leg length; any leg other than the first is
				// reported as the end leg.
				if (SchenkelNummer == 1)
					aktivierung_id = "AnfangsSchenkellange";
				else
					aktivierung_id = "EndSchenkellange";

				int iRet = this.SendValueToDormerio(aktivierung_id, SchenkelData_n.m_Schenkellange_n.length);
				if (iRet == 1)				
					SchenkelData_n.m_Schenkellange_n.length = alt_wert;
			}
		}

        [Browsable(false)]
        [XmlIgnore]
        public PG_IngBauAnchoringLength_Data AnfangSchenkel
        {
            // Always the first leg, whatever SchenkelNummer is; with a single leg it is the same
            // object as EndSchenkel.
            get { return (m_SchenkelData[0] as SchenkelData).m_Schenkellange_n; }
            set
            {
                // Same write-then-replace steps as Schenkellange_n, but always sent as the start
                // length.
                double alt_wert = (m_SchenkelData[0] as SchenkelData).m_Schenkellange_n.length;
                (m_SchenkelData[0] as SchenkelData).m_Schenkellange_n.length = value.length;
                (m_SchenkelData[0] as SchenkelData).m_Schenkellange_n = value;
                int iRet = this.SendValueToDormerio("AnfangsSchenkellange", (m_SchenkelData[0] as SchenkelData).m_Schenkellange_n.length);
                if (iRet == 1)
                    (m_SchenkelData[0] as SchenkelData).m_Schenkellange_n.length = alt_wert;
            }
        }

        [XmlIgnore]
        [Browsable(false)]
        public PG_IngBauAnchoringLength_Data EndSchenkel
        {
            get
            {
                // Index Count - 1 is the last leg; with one leg this is index 0.
                int index = m_SchenkelData.Count - 1;
                return (m_SchenkelData[index] as SchenkelData).m_Schenkellange_n;
            }

            set
            {
                int index = m_SchenkelData.Count - 1;

                double alt_wert = (m_SchenkelData[index] as SchenkelData).m_Schenkellange_n.length;
                (m_SchenkelData[index] as SchenkelData).m_Schenkellange_n.length = value.length;
                (m_SchenkelData[index] as SchenkelData).m_Schenkellange_n = value;
                int iRet = this.SendValueToDormerio("EndSchenkellange", (m_SchenkelData[index] as SchenkelData).m_Schenkellange_n.length);
                if (iRet == 1)
                    (m_SchenkelData[index] as SchenkelData).m_Schenkellange_n.length = alt_wert;
            }
         }

        [Browsable(false)]
        [XmlIgnore]
        public double VorigesSchenkellaenge
        {
            get { return this.m_VorigesSchenkellaenge; }
            set { this.m_VorigesSchenkellaenge = value; }
        }

        [Browsable(false)]
        [XmlIgnore]
        public double NaechsteSchenkellaenge
        {
            get { return this.m_NaechsteSchenkellaenge; }
            set { this.m_NaechsteSchenkellaenge = value; }
        }

        [Browsable(false)]
        [XmlIgnore]
        public double HoeheZwischenSchenkellaengen
        {
            get { return this.m_HoeheZwischenSchenkellaengen; }
            set { this.m_HoeheZwischenSchenkellaengen = value; }
        }

        [Browsable(false)]
        [XmlIgnore]
        public double Kroepfunglaenge
        {
            get { return this.m_Kroepfunglaenge; }
            set { this.m_Kroepfunglaenge = value; }
        }

        #endregion

        #region Constructor
        /////////////////////////////////////////////////////////////////////////////////
        // der default Konstruktor
        static PG_BewFreieFormSchenkel_Data()
        {
            // Loaded once, before the first instance is built, from the resources of the executing
            // assembly.
            m_strTable = new NemStringTable(Assembly.GetExecutingAssembly(), "NP_FFBew2000StringTable");
        }

        public PG_BewFreieFormSchenkel_Data()
        {
			this.m_SchenkelNummer               = 1;

			// One leg is needed before the calls below, because SetPropertyCommands reads
			// SchenkelData_n.
			this.m_SchenkelData                 = new ArrayList();
			this.m_SchenkelData.Add(new SchenkelData());
            
			// Command entries must exist before SetPropertyCommands looks them up by name;
			// AddPropertyCommands also registers the validators.
			this.AddPropertyCommands();
			this.AddDisplayNameCommands();

			SetPropertyCommands();
		}
        #endregion Constructor


        #region Methods
        public void SchenkelAddieren()
		{
			// The new leg is a copy of the current leg, which is not necessarily the last one, and
			// it becomes the current leg.
			m_SchenkelData.Add(new SchenkelData(SchenkelData_n));
			m_SchenkelNummer = m_SchenkelData.Count;
            // The offset height and its accepted flag are never inherited.
            SchenkelDataAt(m_SchenkelData.Count - 1).m_Kroepfungstich_n = 0;
            SchenkelDataAt(m_SchenkelData.Count - 1).m_KroepfungstichAkzept_n = false;
            // Only the second leg starts with length 0; from the third leg on, the copied length
            // is kept.
            if (m_SchenkelData.Count == 2)
			    (SchenkelDataAt(m_SchenkelData.Count-1).m_Schenkellange_n).length = 0;
			
			// A new leg always begins as Standard. This goes through the property setter, so
			// Dormerio is notified and may roll the change back.
			if (SchenkelTyp_n != SchenkelTyp.Standard)
				SchenkelTyp_n = SchenkelTyp.Standard;

			SetPropertyCommands();
		}

		public void SchenkelLoeschen(bool temporaryPreviewSchenkel)
		{
            int index;
            // true removes the last leg; false removes the one before it and keeps the last.
            // Example: with 3 legs and false, index 1 goes and legs 1 and 3 remain.
            if (temporaryPreviewSchenkel)
            {
                index = m_SchenkelData.Count - 1;
            }
            else
            {
                index = m_SchenkelData.Count - 2;
            }

			if (index > - 1)
			{				
				m_SchenkelData.RemoveAt(index);
	
				index++;
				
				// The current number is clamped to the new count, for example from 3 to 2 after
				// removing one of 3 legs.
				if (m_SchenkelNummer > m_SchenkelData.Count)
					m_SchenkelNummer = m_SchenkelData.Count;
			}
            else if (index == -1)
            {
                AnfangSchenkel.length = 0;
                EndSchenkel.length = 0;
            }
			SetPropertyCommands();
		}

		/// <summary>
		/// 0-based access that throws for an index outside 0..Count-1, unlike SchenkelData_n, which
		/// falls back to the first leg.
		/// </summary>
		public SchenkelData SchenkelDataAt(int index)
		{
			if (index < m_SchenkelData.Count && index > -1)
				return m_SchenkelData[index] as SchenkelData;
			
			throw new Exception("The operation is not allowed!");
		}

		internal void BetondeckungGleichChanged(bool BetondeckungGleich)
		{
			m_BetondeckungGleich = BetondeckungGleich;

			// Same rule as in SetPropertyCommands, so the row state matches whichever of the two
			// ran last.
			if (SchenkelData_n.m_SchenkelTyp_n == SchenkelTyp.Kroepfung || 
				SchenkelData_n.m_SchenkelTyp_n == SchenkelTyp.Aufbiegung)
			{
				PropertyCommands["Betondeckung_n"].Visible = false;
			}
			else
			{
				PropertyCommands["Betondeckung_n"].Visible = !m_BetondeckungGleich;
			}
		}

		internal void SchenkellangeVisibility()
		{
            // Only the first and last leg allow editing the length; for example, with 3 legs, leg
            // 2 is read-only.
            PropertyCommands["Schenkellange_n"].ReadOnly = true;
			
				if (SchenkelNummer == 1 || SchenkelNummer == SchenkelData.Count)
                    PropertyCommands["Schenkellange_n"].ReadOnly = false;
		}

        public void InitializeAufbiegungDlg(PG_Aufbiegung_PG_Data data)
        {
            // Without a subscriber, data is left unchanged.
            if (InitializeAufbiegungDlgEvent != null)
            {
                // The handler gets the 0-based index and can fill the neighbour lengths and height
                // through their properties before they are copied below.
                InitializeForSchenkel_EventArgs args = new InitializeForSchenkel_EventArgs(m_SchenkelNummer - 1);
                InitializeAufbiegungDlgEvent(this, args);

                data.lange_A = m_VorigesSchenkellaenge;
                data.lange_B = m_NaechsteSchenkellaenge;
                data.lange_C = m_Kroepfunglaenge;
                data.hohe = m_HoeheZwischenSchenkellaengen;
                data.winkel = this.Abbiegewinkel_n;

                // Runs after all five fields are set, so it sees the new values.
                data.InitializeGesamtlaenge();
            }        
        }
   
        public void AufbiegungDlgBerueksichtigen(double laenge)
        {
            if (AufbiegungDlgForSchenkelEvent != null)
            {
                // The two-argument form marks the call as a bend (aufbiegung is true).
                AufbiegungDlgForSchenkel_EventArgs args = new AufbiegungDlgForSchenkel_EventArgs(m_SchenkelNummer - 1, laenge);
                AufbiegungDlgForSchenkelEvent(this, args);

                // The handler may have changed the angle, so the current value is sent to Dormerio
                // afterwards; the return value is ignored.
                SendValueToDormerio("Abbiegewinkel_n", SchenkelData_n.m_Abbiegewinkel_n);
            }         
        }


        public void KroepfungDlgBerueksichtigen(double vorigeLaenge, double kroepfungLaenge, double hoehe)
        {
            if (AufbiegungDlgForSchenkelEvent != null)
            {
                // The four-argument form marks it as an offset; vorigeLaenge travels in laenge.
                AufbiegungDlgForSchenkel_EventArgs args = new AufbiegungDlgForSchenkel_EventArgs(m_SchenkelNummer - 1, vorigeLaenge, kroepfungLaenge, hoehe);
                AufbiegungDlgForSchenkelEvent(this, args);

                // Sent after the handler runs; the return value is ignored and nothing is rolled
                // back.
                SendValueToDormerio("Kropfungstisch_n", SchenkelData_n.m_Kroepfungstich_n);
            }
        }
        #endregion

        #region Serialization
        /// <summary>
        /// Goes through the property setters, so each value is sent to Dormerio and may be rolled
        /// back. Leg lengths and offset height are not copied.
        /// </summary>
        public void Serialize(PG_BewFreieFormSchenkel_Data data)
		{
			// The type goes first because its setter may set a default angle of 45 and refresh the
			// rows. The angle copied next then overrides that default.
			this.SchenkelTyp_n                  = data.SchenkelTyp_n;

			this.Betondeckung_n                 = data.Betondeckung_n;
			this.Abbiegewinkel_n			    = data.Abbiegewinkel_n;
        }
		#endregion

		#region PropertyGrid
		
        private void AddPropertyCommands()
        {
            // Each name must match the key used by the PropertyCommands lookups in this class.
            this.PropertyCommands.Add(new PropertyCommand("SchenkelTyp_n", true, false));

            this.PropertyCommands.Add(new PropertyCommand("Betondeckung_n", true, false));

            this.PropertyCommands.Add(new PropertyCommand("Abbiegewinkel_n", true, false));

            this.PropertyCommands.Add(new PropertyCommand("Kropfungstisch_n", true, false));

            this.PropertyCommands.Add(new PropertyCommand("Schenkellange_n", true, false));

            // Called here so the validators exist before ActivityType looks them up.
            this.AddValidationCommands();
		}

		private void AddDisplayNameCommands()
		{
            // Starting label; SetDisplayNameCommands replaces it depending on the leg type.
            this.DisplayNameCommands.Add(new DisplayNameCommand("Abbiegewinkel_n", m_strTable.GetString("IDS_ABBIEGEWINKEL")));
        }

		// Eigenschaft in / ausblenden 
		internal void SetPropertyCommands()
		{
			// 'Betondeckung'
			if (this.SchenkelData_n.m_SchenkelTyp_n == SchenkelTyp.Aufbiegung || this.SchenkelData_n.m_SchenkelTyp_n == SchenkelTyp.Kroepfung)
			{
				PropertyCommands["Betondeckung_n"].Visible = false;
			}
			else
			{
				PropertyCommands["Betondeckung_n"].Visible = !m_BetondeckungGleich;
			}

			// 'Abbiegewinkel'
			if (this.SchenkelData_n.m_SchenkelTyp_n == SchenkelTyp.Aufbiegung)
			{
                PropertyCommands["Abbiegewinkel_n"].Visible = true;
			}
			else
			{
                PropertyCommands["Abbiegewinkel_n"].Visible = false;
			}

			// 'Kropfungstisch'
			if (this.SchenkelData_n.m_SchenkelTyp_n == SchenkelTyp.Kroepfung)
			{
                PropertyCommands["Kropfungstisch_n"].Visible = true;
			}
			else
			{
				PropertyCommands["Kropfungstisch_n"].Visible = false;				
			}

			// 'SchenkelTyp'
			if (SchenkelNummer == 1)
			{
				// The type of the first leg can never be edited.
				PropertyCommands["SchenkelTyp_n"].ReadOnly = true;
			}
			else if (SchenkelNummer == this.SchenkelData.Count && m_ActivityType == ActivityType.Verformung)
			{
				// Editable only on the last leg under Verformung. With 3 legs, leg 3 is editable
				// in Verformung and read-only in any other activity, and leg 2 is always
				// read-only.
				PropertyCommands["SchenkelTyp_n"].ReadOnly = false;
			}
			else
			{
				PropertyCommands["SchenkelTyp_n"].ReadOnly = true;
			}

			// Modifizieren der Displaynamen
			SetDisplayNameCommands();
		}

		private void SetDisplayNameCommands()
		{
			if (SchenkelData_n.m_SchenkelTyp_n == SchenkelTyp.Kroepfung)
			{
                // For an offset leg, the angle row is relabelled with the height text.
                DisplayNameCommands["Abbiegewinkel_n"].DisplayName = m_strTable.GetString("IDS_ABBIEGUNGHOEHE");
			}
			else
			{
                DisplayNameCommands["Abbiegewinkel_n"].DisplayName = m_strTable.GetString("IDS_ABBIEGEWINKEL");
			}
		}

		private void AddValidationCommands()
		{
            // The angle validator gets this object so it can read the current leg type when it
            // checks.
            PropertyValidationCommands.Add(new Abbiegewinkel__ValidationCommand(this, "Abbiegewinkel_n"));
            // The same length validator class is reused for the offset height; ActivityType
            // changes the minimum of both entries by these names.
            PropertyValidationCommands.Add(new Schenkellange__ValidationCommand(0, "Schenkellange_n"));
            PropertyValidationCommands.Add(new Schenkellange__ValidationCommand(0, "Kropfungstisch_n"));
            // Cover accepts -1000 to 1000.
            PropertyValidationCommands.Add(new ValidationCommand_Dimension("Betondeckung_n", -1000.0, 1000.0));
        }
		#endregion
	}

	#region helper classes

	/// <summary>
	/// Carries the 0-based index of the leg the bend dialog is opened for.
	/// </summary>
	public class InitializeForSchenkel_EventArgs : EventArgs
	{
		public int index;

		public InitializeForSchenkel_EventArgs(int index)
		{
			this.index = index;
		}
	}

    /// <summary>
    /// Built by the two dialog methods; aufbiegung tells the handler which kind of call it is.
    /// </summary>
    public class AufbiegungDlgForSchenkel_EventArgs : EventArgs 
    {
        public int index;
        public double laenge;
		public double kroepfungLaenge;
		public double hoehe;
        public bool aufbiegung;

        public AufbiegungDlgForSchenkel_EventArgs(int index, double laenge)
        {
            this.index = index;
            this.laenge = laenge;
            this.aufbiegung = true;
        }

		/// <summary>
		/// Offset form: laenge holds the preceding length, and aufbiegung is false.
		/// </summary>
		public AufbiegungDlgForSchenkel_EventArgs(int index, double vorigeLaenge, double kroepfungLaenge, double hoehe)
		{
			this.index = index;
			this.laenge = vorigeLaenge;
			this.kroepfungLaenge = kroepfungLaenge;
			this.hoehe = hoehe;
			this.aufbiegung = false;
		}
    }

    #endregion
}
