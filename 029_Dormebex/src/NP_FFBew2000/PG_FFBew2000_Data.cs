/*
 * Wraps one PG_FFBew2000Tabs for a bending-form record and exposes the fields of its first
 * Position entry as flat properties hidden from the grid and marked XmlIgnore. Every such accessor
 * reads or writes m_FFBew2000Tab.Position[0], so the tabs must hold at least one entry. Fields
 * specific to PG_BewExpForm_Data are cast on each access and guarded by FFBewehrung not being
 * "Frei"; for a free form their setters do nothing and their getters return fixed defaults. The
 * single-string constructor also builds a serialized-mode companion for GetSerializedClass. The
 * form string further selects the favourite-file extension, the NQI file name and the overlap
 * check.
 */
namespace Dormebex.NP_FFBew2000
{
    using Dormebex.Interfaces;
    using Dormebex.ValleLia;
    using Dormebex.DordaVik.PG_Data;
    using Dormebex.SyvoLix;
    using Dormebex.SyvoLix.PG_Data;
    using Dormebex.PropertyGrid.Attribut;
    using Dormebex.PropertyGrid.Commands;
    using System;
    using System.ComponentModel;
    using System.Windows.Forms;
    using System.Xml.Serialization;

    [GlobalizedType(BaseName="NP_FFBew2000StringTable")]
    public class PG_FFBew2000_Data : AllDataBaseClass
    {

        /// <summary>
        /// Every forwarding property below dereferences this field, so replacing it through the
        /// FFBew2000Tabs setter changes what all of them read and write.
        /// </summary>
        private PG_FFBew2000Tabs m_FFBew2000Tab;
        /// <summary>
        /// Set by the single-string constructor or later by InitializeSerializedClass; null after
        /// the other two constructors.
        /// </summary>
        private PG_FFBew2000_Data m_SerializedClass;

        /// <summary>
        /// Tabs get one serialized slot with an empty form string, so the first entry comes from
        /// the PG_BewExpForm_Data parameterless constructor; no companion is created.
        /// </summary>
        public PG_FFBew2000_Data() : base(true)
        {   
            m_FFBew2000Tab = new PG_FFBew2000Tabs();
            this.AddPropertyCommands();
        }
   
        /// <summary>
        /// Builds non-serialized tabs for the given form, plus a second instance through the
        /// two-argument constructor with serialize true. That constructor creates no companion of
        /// its own, which keeps this construction from recursing.
        /// </summary>
        public PG_FFBew2000_Data(string FFBewehrung) : base(true)
        {
            m_FFBew2000Tab = new PG_FFBew2000Tabs(FFBewehrung, false);
            m_SerializedClass = new PG_FFBew2000_Data(FFBewehrung,true);
            this.AddPropertyCommands();	
        }

        /// <summary>
        /// No companion is made here, so GetSerializedClass returns null until
        /// InitializeSerializedClass runs.
        /// </summary>
        public PG_FFBew2000_Data(string FFBewehrung, bool serialize) : base(true)
        {
            m_FFBew2000Tab = new PG_FFBew2000Tabs(FFBewehrung, serialize);
            this.AddPropertyCommands();
        }

        /// <summary>
        /// Sets the display-name id and the SVG file on this instance's FFBew2000Tabs property
        /// descriptor. It then hands the same SVG file down to the tabs for their Position and
        /// PositionExtended properties.
        /// </summary>
        public void SetAttributes(string IDStringName, string svgFile)
        {
            PropertyDescriptorCollection properties = TypeDescriptor.GetProperties(this, true);
            foreach (PropertyDescriptor descriptor in properties)
            {
                if (descriptor.Name == "FFBew2000Tabs")
                {
                    GlobalizedPropertyAttribute.SetAttributes(descriptor.Attributes, IDStringName, null, null);
                    PropertySvgAttribute.SetAttributes(descriptor.Attributes, svgFile, string.Empty, false);
                }
            }
            m_FFBew2000Tab.SetAttributes(svgFile);       
        }       

        public void SendAllValuesToDormerio()
        {
            m_FFBew2000Tab.SendAllValuesToDormerio();           
        }

        /// <summary>
        /// May return null; see the constructors and InitializeSerializedClass.
        /// </summary>
        public override AllDataBaseClass GetSerializedClass()
        {
            return m_SerializedClass;  
        }

        /// <summary>
        /// Creates the companion only when it is missing, using a parameterless instance whose form
        /// is not taken from this one; an existing companion is kept.
        /// </summary>
        public void InitializeSerializedClass()  
        {
           if (this.m_SerializedClass == null)
           {
               this.m_SerializedClass = new PG_FFBew2000_Data();
           }
        }

        /// <summary>
        /// Among this class's own properties, the only browsable one and the only one not marked
        /// XmlIgnore, so the grid reaches all the data through this object.
        /// </summary>
        [PropertyOrder(0)]
        [GlobalizedProperty(DisplayNameId = "IDS_BIEGEFORM"), PropertySvg(ActiveSvgFile = "FFBiegeform"), Browsable(true)]
        public PG_FFBew2000Tabs FFBew2000Tabs
        {
            get { return m_FFBew2000Tab; }
            set { m_FFBew2000Tab = value; }
        }
        /// <summary>
        /// Flag for automatic update in Dormerio after changing data via parameter input
        /// </summary>
        [Browsable(false),XmlIgnore]
		public int UpdateDormerio
		{
            // Like every flat accessor below, indexes Position[0] directly and throws if the tabs
            // hold no entries.
            get{ return m_FFBew2000Tab.Position[0].UpdateDormerio;}
            set{ m_FFBew2000Tab.Position[0].UpdateDormerio=value;}
		}
        [Browsable(false),XmlIgnore]
		public int Positionsnummer
		{
            get{ return m_FFBew2000Tab.Position[0].Positionsnummer;}
            set{ m_FFBew2000Tab.Position[0].Positionsnummer=value;}
		}
        /// <summary>
        /// Nummer auf dem Stahl-NQI , Index in Listen1
        /// </summary>
        [Browsable(false),XmlIgnore]
		public int BetonGuete			//Betongüte NQI
		{
            get{ return m_FFBew2000Tab.Position[0].BetonGuete;}
            set{ m_FFBew2000Tab.Position[0].BetonGuete=value;}
		}
        /// <summary>
        /// Nummer auf dem Stahl-NQI in Liste2,Index in Listen2
        /// </summary>
        [Browsable(false), XmlIgnore]
        public int StahlGuete			//Stahlgüte NQI
        {
            get { return m_FFBew2000Tab.Position[0].StahlGuete; }
            set { m_FFBew2000Tab.Position[0].StahlGuete = value; }
		}
        /// <summary>
        /// Wert wird aus Listen2[StahlGuete]  ausgelesen und  angezeigt.
        /// Index in Listen2, aufsteigend sortiert
        /// </summary>
        [Browsable(false),XmlIgnore]
		public double Durchmesser		//Stabdurchmesser NQI
		{
            get{ return m_FFBew2000Tab.Position[0].Durchmesser;}
            set{ m_FFBew2000Tab.Position[0].Durchmesser=value;}
		}
        /// <summary>
        /// Länge=0 von Ansicht 1 durch linke Raute begrenzt
        /// </summary>
        [Browsable(false),XmlIgnore]
		public bool lfdm			//Länge-Flächenbezogen
		{
            get{ return m_FFBew2000Tab.Position[0].lfdm;}
            set{ m_FFBew2000Tab.Position[0].lfdm=value;}
		}
        /// <summary>
        /// Wenn der Lange Faktor größer als 1 ist wird Die Länge als Multilinie Kompatibel gemacht .
        /// also = SegmentFaktor * len
        /// </summary>
        [Browsable(false),XmlIgnore]
		public double lfdmLangeFaktor	//Länge-Flächenbezogen
		{
            get{ return m_FFBew2000Tab.Position[0].lfdmLangeFaktor;}
            set{ m_FFBew2000Tab.Position[0].lfdmLangeFaktor=value;}
		}
        [Browsable(false),XmlIgnore]
		public string FFBewehrung
        {
            // Writes only the string on Position[0]; the element's concrete type stays as
            // allocated. The casts guarded by this string therefore assume the two still agree,
            // and changing between "Frei" and another form needs Realloc_PG_Data on the tabs.
            get{ return m_FFBew2000Tab.Position[0].FFBewehrung;}
            set{ m_FFBew2000Tab.Position[0].FFBewehrung=value;}
		}
        [Browsable(false),XmlIgnore]
		public bool BetondeckungGleich
		{
            get{ return m_FFBew2000Tab.Position[0].BetondeckungGleich;}
            set{ m_FFBew2000Tab.Position[0].BetondeckungGleich=value;}
		}
        /// <summary>
        /// Betondeckung
        /// </summary>
        [Browsable(false),XmlIgnore]
		public double Betondeckung
		{
            get{ return m_FFBew2000Tab.Position[0].Betondeckung;}
            set{ m_FFBew2000Tab.Position[0].Betondeckung=value;}
		}
        /// <summary>
        /// Betondeckung am Anfang
        /// </summary>
        [Browsable(false), XmlIgnore]
        public double BetondeckungAnfang
        {
            get { return m_FFBew2000Tab.Position[0].BetondeckungAnfang; }
            set { m_FFBew2000Tab.Position[0].BetondeckungAnfang = value; }
        }
        /// <summary>
        /// Betondeckung am Ende
        /// </summary>
        [Browsable(false), XmlIgnore]
        public double BetondeckungEnde
        {
            get { return m_FFBew2000Tab.Position[0].BetondeckungEnde; }
            set { m_FFBew2000Tab.Position[0].BetondeckungEnde = value; }
        }

        /// <summary>
        /// TRUE wenn Anfang einen Haken hat.
        /// </summary>
        [Browsable(false), XmlIgnore]
        public bool HakenAnfang
        {
            get { return m_FFBew2000Tab.Position[0].HakenAnfang; }
            set { m_FFBew2000Tab.Position[0].HakenAnfang = value; }
        }
        /// <summary>
        /// Hakenwinkel im Anfang in Grad   default 90°
        /// </summary>
        [Browsable(false),XmlIgnore]
		public double HakenwinkelAnf
		{
            get{ return m_FFBew2000Tab.Position[0].HakenwinkelAnf;}
            set{ m_FFBew2000Tab.Position[0].HakenwinkelAnf=value;}
		}
        /// <summary>
        /// Länge der Hakenschenkel Anfang  ( für bisherige Haken-33,55,78 mm)
        /// </summary>
        [Browsable(false), XmlIgnore]
        public double HakenLaengeAnf			//Länge der Hakenschenkel Anfang
        {
            get { return m_FFBew2000Tab.Position[0].HakenLaengeAnf; }
            set { m_FFBew2000Tab.Position[0].HakenLaengeAnf = value; }
        }


        /// <summary>
        /// TRUE wenn Ende einen Haken hat. 
        /// </summary>
        [Browsable(false), XmlIgnore]
        public bool HakenEnde			//Ende wird mit Haken hergestellt
        {
            get { return m_FFBew2000Tab.Position[0].HakenEnde; }
            set { m_FFBew2000Tab.Position[0].HakenEnde = value; }
        }
        /// <summary>
        /// Hakenwinkel im Ende in Grad  default 90°.
        /// </summary>
        [Browsable(false), XmlIgnore]
        public double HakenwinkelEnd			
        {
            get { return m_FFBew2000Tab.Position[0].HakenwinkelEnd; }
            set { m_FFBew2000Tab.Position[0].HakenwinkelEnd = value; }
        }
        /// <summary>
        /// Länge der Hakenschenkel im Ende ( für bisherige Haken-33,55,78 mm)
        /// </summary>
        [Browsable(false), XmlIgnore] 
        public double HakenLaengeEnd		
        {
            get { return m_FFBew2000Tab.Position[0].HakenLaengeEnd; }
            set { m_FFBew2000Tab.Position[0].HakenLaengeEnd = value; }
        }
        /// <summary>
        /// Setzt Wendelenden auf Punkt
        /// </summary>
        [Browsable(false), XmlIgnore] 
        public bool AlsPunkt 
        {
            // FFBewehrung is re-read from Position[0] on each access. The cast relies on that
            // element being a PG_BewExpForm_Data whenever the string is not "Frei". For "Frei" the
            // setter discards the value and the getter returns false.
            get { if (FFBewehrung != "Frei") return ((PG_BewExpForm_Data)m_FFBew2000Tab.Position[0]).AlsPunkt; else return false; }
            set { if (FFBewehrung != "Frei") ((PG_BewExpForm_Data)m_FFBew2000Tab.Position[0]).AlsPunkt = value; }
        }
        /// <summary>
        /// Außen/  Innen     
        /// </summary>
        [Browsable(false), XmlIgnore]
        public VerankerungsLage VerankerungsLage
        {
            // For a free form the getter reports VerankerungsLage.Aussen without reading the
            // element.
            get { if (FFBewehrung != "Frei") return ((PG_BewExpForm_Data)m_FFBew2000Tab.Position[0]).VerankerungsLage; else return VerankerungsLage.Aussen; }
            set { if (FFBewehrung != "Frei") ((PG_BewExpForm_Data)m_FFBew2000Tab.Position[0]).VerankerungsLage = value; }
        }
        /// <summary>
        /// RW
        /// </summary>
        [Browsable(false), XmlIgnore] 
        public double Wendelhohe
        {
            // Helix values read as 0.0 for a free form, so a zero here does not by itself tell a
            // free form from an expression form set to zero.
            get { if (FFBewehrung != "Frei") return ((PG_BewExpForm_Data)m_FFBew2000Tab.Position[0]).Wendelhohe; else return 0.0; }
            set { if (FFBewehrung != "Frei") ((PG_BewExpForm_Data)m_FFBew2000Tab.Position[0]).Wendelhohe = value; }
        }
        [Browsable(false), XmlIgnore] 
        public double Ganghohe
        {
            get { if (FFBewehrung != "Frei") return ((PG_BewExpForm_Data)m_FFBew2000Tab.Position[0]).Ganghohe; else return 0.0; }
            set { if (FFBewehrung != "Frei") ((PG_BewExpForm_Data)m_FFBew2000Tab.Position[0]).Ganghohe = value; }
        }
        [Browsable(false), XmlIgnore]
        public uint AnzahlWindungen
        {
            // Returns 0 windings for a free form; the unsigned type leaves no negative value to
            // signal that case.
            get { if (FFBewehrung != "Frei") return ((PG_BewExpForm_Data)m_FFBew2000Tab.Position[0]).AnzahlWindungen; else return 0; }
            set { if (FFBewehrung != "Frei") ((PG_BewExpForm_Data)m_FFBew2000Tab.Position[0]).AnzahlWindungen = value; }
        }
        /// <summary>
        /// Länge Anfangsschenkel, nicht für flächenbzogen
        /// </summary>
        [Browsable(false), XmlIgnore] 
        public PG_IngBauAnchoringLength_Data Anfangsschenkel
        {
            // Returns null for a free form, so callers need to handle a missing anchoring-length
            // object.
            get { if (FFBewehrung != "Frei") return ((PG_BewExpForm_Data)m_FFBew2000Tab.Position[0]).Anfangsschenkel; else return null; }
            set { if (FFBewehrung != "Frei") ((PG_BewExpForm_Data)m_FFBew2000Tab.Position[0]).Anfangsschenkel = value; }
        }
        /// <summary>
        /// Hohe z-Achse vom Punkt , bei Wendel als Punkt
        /// </summary>
        [Browsable(false), XmlIgnore]
        public double Z_AmPunkt
        {
            get { if (FFBewehrung != "Frei") return ((PG_BewExpForm_Data)m_FFBew2000Tab.Position[0]).Z_AmPunkt; else return 0.0; }
            set { if (FFBewehrung != "Frei") ((PG_BewExpForm_Data)m_FFBew2000Tab.Position[0]).Z_AmPunkt = value; }
        }

        /// <summary>
        /// EndSchenkel Länge, für flächenbzogen
        /// </summary>
        [Browsable(false), XmlIgnore] 
        public PG_IngBauAnchoringLength_Data Endschenkel
        {
            // Same free-form rule as Anfangsschenkel: null on read, ignored on write.
            get { if (FFBewehrung != "Frei") return ((PG_BewExpForm_Data)m_FFBew2000Tab.Position[0]).Endschenkel; else return null; }
            set { if (FFBewehrung != "Frei") ((PG_BewExpForm_Data)m_FFBew2000Tab.Position[0]).Endschenkel = value; }
        }
        /// <summary>
        /// Haken
        /// </summary>
        [Browsable(false), XmlIgnore] 
        public bool Haken
		{
            get { if (FFBewehrung != "Frei") return ((PG_BewExpForm_Data)m_FFBew2000Tab.Position[0]).Haken; else return false; }
            set { if (FFBewehrung != "Frei") ((PG_BewExpForm_Data)m_FFBew2000Tab.Position[0]).Haken = value; }
		}
        /// <summary>
        /// Hakenwinkel in Grad  default 90° (Deprecated)
        /// </summary>
        [Browsable(false), XmlIgnore]
        public double Hakenwinkel
		{
            get { if (FFBewehrung != "Frei") return ((PG_BewExpForm_Data)m_FFBew2000Tab.Position[0]).Hakenwinkel; else return 0.0 ; }
            set { if (FFBewehrung != "Frei") ((PG_BewExpForm_Data)m_FFBew2000Tab.Position[0]).Hakenwinkel = value; }
		}
        /// <summary>
        /// Länge der Hakenschenkel  = Wert  ( für bisherige Haken-33,55,78 mm)
        /// </summary>
        [Browsable(false),XmlIgnore]
		public double HakenLaenge
		{
            get{ if (FFBewehrung != "Frei") return ((PG_BewExpForm_Data)m_FFBew2000Tab.Position[0]).HakenLaenge; else return 0.0 ; }
			set{ if (FFBewehrung != "Frei") ((PG_BewExpForm_Data)m_FFBew2000Tab.Position[0]).HakenLaenge=value;}
        }
        /// <summary>
        ///  Länge Abstandhalter
        ///  </summary>
        [Browsable(false), XmlIgnore]
        public double AbstandhalterSchenkellange
        {
            get { if (FFBewehrung != "Frei") return ((PG_BewExpForm_Data)m_FFBew2000Tab.Position[0]).AbstandhalterSchenkellange; else return 0.0; }
            set { if (FFBewehrung != "Frei") ((PG_BewExpForm_Data)m_FFBew2000Tab.Position[0]).AbstandhalterSchenkellange = value; }
        }       
        /// <summary>
        /// Breite Abstandhalter  10mm oder größer
        /// </summary>
        [Browsable(false), XmlIgnore]
        public double AbstandhalterBreite
        {
            get { if (FFBewehrung != "Frei") return ((PG_BewExpForm_Data)m_FFBew2000Tab.Position[0]).AbstandhalterBreite; else return 0.0; }
            set { if (FFBewehrung != "Frei") ((PG_BewExpForm_Data)m_FFBew2000Tab.Position[0]).AbstandhalterBreite = value; }
        }       
        /// <summary>
        /// Faktor für DefaultInnenradiusFaktor
        /// </summary>
        [Browsable(false),XmlIgnore]
        public double BiegerolleAlsFaktor
        {
            get { if (FFBewehrung != "Frei") return ((PG_BewExpForm_Data)m_FFBew2000Tab.Position[0]).BiegerolleAlsFaktor; else return 0.0; }
            set { if (FFBewehrung != "Frei") ((PG_BewExpForm_Data)m_FFBew2000Tab.Position[0]).BiegerolleAlsFaktor = value; }
        }
        /// <summary>
        /// Wert für die Biegerolle  default= 3*durchmesser
        /// </summary>
        [Browsable(false), XmlIgnore]
        public double Biegerolle
        {
            get { if (FFBewehrung != "Frei") return ((PG_BewExpForm_Data)m_FFBew2000Tab.Position[0]).Biegerolle; else return 0.0; }
            set { if (FFBewehrung != "Frei") ((PG_BewExpForm_Data)m_FFBew2000Tab.Position[0]).Biegerolle = value; }
        }

        /// <summary>
        /// Stahllänge ( Gesamte Länge des Spiralstabes)
        /// </summary>
        [Browsable(false), XmlIgnore]
        public double Eisenlange { get { if (FFBewehrung != "Frei") return ((PG_BewExpForm_Data)m_FFBew2000Tab.Position[0]).Eisenlange; else return 0.0; } set { if (FFBewehrung != "Frei") ((PG_BewExpForm_Data)m_FFBew2000Tab.Position[0]).Eisenlange = value; } }
        /// <summary>
        /// <para>X Clockwise</para>
        /// <para>Y Anti-Clockwise</para>
        /// <para>Z Parabel Up and Down</para>
        /// <para>C custom</para>
        /// use GetEisenLage for Value
        /// </summary>
        [Browsable(false), XmlIgnore]
        public int Eisenlage 
        { 
            // The value comes from GetEisenLage on the expression form rather than from a stored
            // field; for "Frei" it is 0.
            get 
            { 
                if (FFBewehrung != "Frei") 
                    return ((PG_BewExpForm_Data)m_FFBew2000Tab.Position[0]).GetEisenLage(); 
                return 0; 
            }  
            set 
            {} 
        }
        /// <summary>
        /// Ansicht liegt von Vorne im Uhrzeigersinn, sonst von hinten
        /// </summary>
        [Browsable(false), XmlIgnore]
        public bool AnsichtVonVorne
        {
            get { if (FFBewehrung != "Frei") return ((PG_BewExpForm_Data)m_FFBew2000Tab.Position[0]).AnsichtVonVorne; else return false; }

            set { if (FFBewehrung != "Frei") ((PG_BewExpForm_Data)m_FFBew2000Tab.Position[0]).AnsichtVonVorne = value; }
        }

        /// <summary>
        /// All three constructors call this after the tabs exist, registering one command bound to
        /// the FFBew2000Tabs property name.
        /// </summary>
        private void AddPropertyCommands()
        {
            this.PropertyCommands.Add(new PropertyCommand("FFBew2000Tabs", true, false));
        }  

        /// <summary>
        /// Pairs this instance's first Position and PositionExtended entries with those of adbc and
        /// calls their own Serialize methods. The element type is chosen from adbc.FFBewehrung and
        /// applied to both sides, so this instance's Position[0] must have the same concrete type
        /// or the cast throws InvalidCastException. Only adbc's arrays are checked for null or
        /// empty; this instance's arrays are indexed unchecked.
        /// </summary>
        internal void Serialize(PG_FFBew2000_Data adbc)
        {
            if (adbc.FFBew2000Tabs.Position != null && adbc.FFBew2000Tabs.Position.Length > 0)
            {
                if (adbc.FFBewehrung != "Frei")
                {
                    ((PG_BewExpForm_Data)m_FFBew2000Tab.Position[0]).Serialize((PG_BewExpForm_Data)adbc.FFBew2000Tabs.Position[0]);
                }
                else
                {
                    ((PG_BewFreieForm_Data)m_FFBew2000Tab.Position[0]).Serialize((PG_BewFreieForm_Data)adbc.FFBew2000Tabs.Position[0]);
                }
            }
            // Runs independently of the form branch, so the extended entry is handled even when
            // adbc has no Position entries.
            if (adbc.FFBew2000Tabs.PositionExtended != null && adbc.FFBew2000Tabs.PositionExtended.Length > 0)
                m_FFBew2000Tab.PositionExtended[0].Serialize(adbc.FFBew2000Tabs.PositionExtended[0]);
        }

        /// <summary>
        /// Creates the user directory first if it is missing, then returns a path named by runtime
        /// class and form without checking whether the file exists.
        /// </summary>
        public override string InitNQIFileName()
        {
            string path = NemAll_FileAccess.GetUSRPath();
            if (!System.IO.Directory.Exists(path))
                System.IO.Directory.CreateDirectory(path);
            // GetType().Name gives the runtime class name, so a derived class gets its own file.
            // For form "ExpForm13" and user path P the result is
            // P\PG_FFBew2000_Data_NQI_ExpForm13.xml.
            path = path + "\\" + this.GetType().Name + "_NQI_" + FFBewehrung + ".xml";
            return path;
        }

        /// <summary>
        /// Stores the chosen constant in the inherited FavoritFileExtension and returns it.
        /// Matching is exact and case-sensitive. "Form27", "Form26", "Form20" and "Form25" carry no
        /// Exp prefix yet map to EXPFORM constants. Any unlisted string, null included, falls to
        /// ALLDATABASECLASS_EXT.
        /// </summary>
        public string SetFavoritFileExtension()
        {
            switch (FFBewehrung)
            {
                case "ExpForm13":
                    FavoritFileExtension = FFBEW2000_STABFORM_EXPFORM_13; break;
                case "ExpForm12":
                    FavoritFileExtension = FFBEW2000_STABFORM_EXPFORM_12; break;
                case "ExpForm24e":
                    FavoritFileExtension = FFBEW2000_STABFORM_EXPFORM_24e; break;
                case "ExpForm24f":
                    FavoritFileExtension = FFBEW2000_STABFORM_EXPFORM_24f; break;
                case "ExpForm15":
                    FavoritFileExtension = FFBEW2000_STABFORM_EXPFORM_15; break;
                case "ExpForm16.1":
                    FavoritFileExtension = FFBEW2000_STABFORM_EXPFORM_16_1; break;
                case "ExpForm16.2":
                    FavoritFileExtension = FFBEW2000_STABFORM_EXPFORM_16_2; break;
                case "ExpForm17":
                    FavoritFileExtension = FFBEW2000_STABFORM_EXPFORM_17; break;
                case "ExpForm21":
                    FavoritFileExtension = FFBEW2000_STABFORM_EXPFORM_21; break;
                case "ExpForm1":
                    FavoritFileExtension = FFBEW2000_STABFORM_EXPFORM_1; break;
                case "Form27":
                    FavoritFileExtension = FFBEW2000_STABFORM_EXPFORM_27; break;
                case "ExpForm4":
                    FavoritFileExtension = FFBEW2000_STABFORM_EXPFORM_4; break;
                case "ExpForm2":
                    FavoritFileExtension = FFBEW2000_STABFORM_EXPFORM_2; break;
                case "ExpForm18":
                    FavoritFileExtension = FFBEW2000_STABFORM_EXPFORM_18; break;
                case "ExpForm19":
                    FavoritFileExtension = FFBEW2000_STABFORM_EXPFORM_19; break;
                case "Frei":
                    FavoritFileExtension = FFBEW2000_STABFORM_FREI_1; break;
                case "Flaeche":
                    FavoritFileExtension = FFBEW2000_STABFORM_FLAECHE; break;
                case "Kreis":
                    FavoritFileExtension = FFBEW2000_STABFORM_KREIS; break;
                case "Form26":
                    FavoritFileExtension = FFBEW2000_STABFORM_EXPFORM26; break;
                case "Form20":
                    FavoritFileExtension = FFBEW2000_STABFORM_EXPFORM20; break;
                case "ExpForm51":
                    FavoritFileExtension = FFBEW2000_STABFORM_EXPFORM51; break;
                case "ExpForm52":
                    FavoritFileExtension = FFBEW2000_STABFORM_EXPFORM52; break;
                case "Form25":
                    FavoritFileExtension = FFBEW2000_STABFORM_EXPFORM25; break;
                default:
                    FavoritFileExtension = ALLDATABASECLASS_EXT; break;
            }
            return FavoritFileExtension;
        }

        /// <summary>
        /// Only ExpForm12, ExpForm24f and ExpForm24e delegate to the expression form's own check
        /// with the given length. Every other form, "Frei" included, returns 1 without looking at
        /// lngth.
        /// </summary>
        public int ControlOverlapLength(double lngth)
        {
            if (FFBewehrung == "ExpForm12" ||
                FFBewehrung == "ExpForm24f" ||
                FFBewehrung == "ExpForm24e")
                return ((PG_BewExpForm_Data)m_FFBew2000Tab.Position[0]).ControlOverlapLength(lngth);
            return 1;
        }
    }
}
