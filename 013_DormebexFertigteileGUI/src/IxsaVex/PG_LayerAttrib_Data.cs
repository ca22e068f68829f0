/*
 * Holds the property-grid data for one layer of a precast element: general layer attributes, a
 * reinforcement sub-object and an opening-reinforcement sub-object. The row visibility depends on
 * the element type, the layer kind and some flags. Setters that affect which rows apply call
 * SetVisibility, which hides every registered row and then shows only the rows that fit the
 * current state. The concrete and steel grade setters copy their value into the horizontal and
 * vertical border data of the opening reinforcement. Both constructors assign fields directly,
 * create the sub-objects, then register commands, compute visibility, add range checks and relabel
 * SurfaceName, in that order.
 */
using System;
using System.ComponentModel;
using Dormebex.Interfaces;
using Dormebex.DordaVik.PG_Data;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Commands;
using Dormebex.PropertyGrid.PropertyValueHandler;
using Dormebex.TypeConverters;
using Dormebex.UITypeEditors;
using Dormebex.TypeConverters.FertCatalog;
using Dormebex.FertigteileGUI.PG_Data;
using Dormebex.FertigteileGUI.Converters;


namespace Dormebex.FertigteileGUI.IxsaVex
{
    #region PG_LayerAttrib_Data
    /// <summary>
    /// Klasse zur Verwaltung der Propertygriddaten für Schalenattribute 
    /// </summary>
    [GlobalizedType(BaseName = "IxsaVexStringTable")]
    public class PG_LayerAttrib_Data: PG_BaseClass
    {
        #region Globale Variablen
        /// <summary>
        /// Together with m_FtElementType and m_Layer, this decides which rows SetVisibility shows.
        /// The public setters re-run SetVisibility, so changing these fields through their
        /// properties keeps the grid consistent.
        /// </summary>
        Dormebex.Interfaces.FertigteilType m_fertigteiltype;
        NmFtElementType m_FtElementType;
        NmWaLayer m_Layer;
        
        //Allgemein
        uint m_ElemTypeCat;
        /// <summary>
        /// A value of 1 is the only case in which SetVisibility can show ShorteningOfTop. The
        /// Number setter does not re-run SetVisibility, so a new number takes effect on the next
        /// call triggered by another setter.
        /// </summary>
        int m_iNumber;
        string m_szName;
        /// <summary>
        /// Used only in the non-wall branch without a steel profile. When true, it unlocks the
        /// concrete, exposition, thickness, surface and shortening rows.
        /// </summary>
        bool m_bProvidedByTheCustomer;
        string m_szMaterial;
        /// <summary>
        /// A catalog address shown through Converter_Betonguete. The setter mirrors every new value
        /// into both edge border data objects of the opening reinforcement.
        /// </summary>
        uint m_ConcreteGradeCatAddress;
        string m_szExpositionClass;
        uint m_SteelGradeCatAddress;
        /// <summary>
        /// Range-checked from 0 to 100000 by AddValidationCommands. The same bounds apply to both
        /// shortening values.
        /// </summary>
        double m_fThicknessOfLayer;
        /// <summary>
        /// Despite its prefix, this holds a uint value shown through Converter_Oberflaeche. The
        /// same converter is used for m_SurfaceUnVisibleName.
        /// </summary>
        uint m_szSurfaceName;
        uint m_SurfaceUnVisibleName;
        double m_fShorteningOfBottom;
        double m_fShorteningOfTop;
        /// <summary>
        /// In the non-wall branch a true value hides the customer-supplied block and leaves only
        /// Name and ShorteningOfBottom visible.
        /// </summary>
        bool m_bSteelprofile;
        bool m_bLatticeGirder;
        //Bewehrung
        NmWaReinforceModeGUI m_iReinforceMode;
        /// <summary>
        /// The constructors create this with ReinfMode Double while m_iReinforceMode starts at
        /// nein. The two differ until the ReinforceMode setter is used.
        /// </summary>
        PG_All_Reinforcement_Data m_Reinforcement_Data; //Propertygriddata für Bewehrung einer Stahlbetonschale
        //Auswechslung
        PG_OpeningReinf_Data m_OpeningReinf_Data; 
        #endregion

        #region Eigenschaften: Layer
        /// <summary>
        /// Fertigteiltyp
        /// </summary>
        [Browsable(false)]
        public FertigteilType Fertigteiltype
        {
            get { return m_fertigteiltype; }
            set  
            { 
                // The field is stored before it is forwarded, so the reinforcement data receives
                // the new type. The null check lets the setter run after Reinforcement_Data has
                // been set to null.
                m_fertigteiltype = value;
                //Setzen des Fertigteiltyps für Bewehrungseigenschaften
                if (m_Reinforcement_Data != null)
                    m_Reinforcement_Data.Fertigteiltype = m_fertigteiltype;
                // Must run after the assignment because SetVisibility reads m_fertigteiltype to
                // choose its branch.
                SetVisibility();
            }
        }
        /// <summary>
        /// Element Type
        /// </summary>
        [Browsable(false)]
        public NmFtElementType FtElementType
        {
            get { return m_FtElementType; }
            set  
            { 
                m_FtElementType = value;
                // Unlike Fertigteiltype, this value is not forwarded to the reinforcement data.
                // Set_Attributes is not re-run, so the SurfaceName label keeps the choice made at
                // construction.
                SetVisibility();
            }
        }
        /// <summary>
        /// Art der Schale
        /// </summary>
        [Browsable(false)]
        public NmWaLayer Layer
        {
            get { return m_Layer; }
            set
            {
                m_Layer = value;
                // m_Layer is only read when the type is WandFT and the element type is
                // NmFtWandScheibe. For other combinations this call leaves the visible rows
                // unchanged.
                SetVisibility();
            }
        }

        #region Eigenschaften: Allgemein
        /// <summary>
        /// grafische Kennzeichnung
        /// </summary>
        [GlobalizedProperty(CategoryId = "IDS_SCHALENATTRIBUTE",
                            DisplayNameId = "IDS_ELEMENTTYPE_CAT",
                            DescriptionId = "IDS_ELEMENTTYPE_CAT_DESC",
                            CategoryOrder=1)]
        [PropertyGrResourcesType(GrResourcesType.PicWir05A)]
        [PropertyOrder(0)]
        [Editor(typeof(Dormebex.UITypeEditors.Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor)),
        TypeConverter(typeof(Converter_WallPanelElementTypeCat))]
        public uint ElemTypeCat
        {
            get { return m_ElemTypeCat; }
            set { m_ElemTypeCat = value; }
        }
        /// <summary>
        /// Laufende Nummer
        /// </summary>
        [GlobalizedProperty(CategoryId = "IDS_SCHALENATTRIBUTE",
                    DisplayNameId = "IDS_SCHALE_NUM",
                    DescriptionId = "IDS_SCHALE_NUM_DESC",
                    CategoryOrder=1)]
        [PropertyOrder(1)]
        public int Number
        {
            get { return m_iNumber; }
            set { m_iNumber = value; }
        }
        /// <summary>
        /// Bezeichnung der Schale
        /// </summary>
        [GlobalizedProperty(CategoryId = "IDS_SCHALENATTRIBUTE",
                    DisplayNameId = "IDS_SCHALE_BEZEICH",
                    DescriptionId = "IDS_SCHALE_BEZEICH_DESC",
                    CategoryOrder=1)]
        [PropertyOrder(2)]
        public string Name
        {
            get { return m_szName; }
            set { m_szName = value; }
        }
        /// <summary>
        /// Material wird vom Kunden beigestellt
        /// </summary>
        [GlobalizedProperty(CategoryId = "IDS_SCHALENATTRIBUTE",
                    DisplayNameId = "IDS_SCHALE_BEUSEITS",
                    DescriptionId = "IDS_SCHALE_BEUSEITS_DESC",
                    CategoryOrder = 1)]
        [PropertyOrder(3)]
        [TypeConverter(typeof(Converter_CheckBox)),
        Editor(typeof(Dormebex.UITypeEditors.Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor))]
        public bool ProvidedByTheCustomer
        {
            get { return m_bProvidedByTheCustomer; }
            set
            {
                m_bProvidedByTheCustomer = value;
                // In the non-wall branch without a steel profile, toggling this shows or hides the
                // concrete, exposition, thickness, surface and shortening rows.
                SetVisibility();
            }
        }
        /// <summary>
        /// Material
        /// </summary>
        [GlobalizedProperty(CategoryId = "IDS_SCHALENATTRIBUTE",
                    DisplayNameId = "IDS_SCHALE_MAT",
                    DescriptionId = "IDS_SCHALE_MAT_DESC",
                    CategoryOrder=1)]
        [PropertyOrder(4)]
        [PropertyGrResourcesType(GrResourcesType.P11597_Material)]
        [Editor(typeof(Dormebex.UITypeEditors.Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        public string Material
        {
            get { return m_szMaterial; }
            set { m_szMaterial = value; }
        }
        /// <summary>
        /// Betongüte CatalogAddresse
        /// </summary>
        [GlobalizedProperty(CategoryId = "IDS_SCHALENATTRIBUTE",
                    DisplayNameId = "IDS_SCHALE_BET",
                    DescriptionId = "IDS_SCHALE_BET_DESC",
                    CategoryOrder=1)]
        [PropertyOrder(5)]
        [PropertyGrResourcesType(GrResourcesType.BetCataLOG)]
        [TypeConverter(typeof(Converter_Betonguete))]
        [Editor(typeof(Dormebex.UITypeEditors.Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        public uint ConcreteGradeCatAddress
        {
            get { return m_ConcreteGradeCatAddress; }
            set {
                m_ConcreteGradeCatAddress = value; 
                // The child's DialogUpdate flag is saved, forced to true for the one write, and
                // then restored, so that write always runs with the flag set whatever state the
                // child was in. This needs m_OpeningReinf_Data and its nested edge data to be
                // non-null, otherwise a NullReferenceException is thrown after the local field has
                // already changed.
                bool backup = m_OpeningReinf_Data.BewRandEinf_Data_horizontal.PGBewRandEinf_Data.DialogUpdate;
                m_OpeningReinf_Data.BewRandEinf_Data_horizontal.PGBewRandEinf_Data.DialogUpdate = true;
                //Auswechslung - horizontale Randeinfassung
                m_OpeningReinf_Data.BewRandEinf_Data_horizontal.PGBewRandEinf_Data.ConcreteGradeCatAddress = m_ConcreteGradeCatAddress;
                // Restoring the saved value, rather than writing false, keeps a true flag set by
                // an outer caller intact.
                m_OpeningReinf_Data.BewRandEinf_Data_horizontal.PGBewRandEinf_Data.DialogUpdate = backup;
                //Auswechslung - vertikale Randeinfassung
                backup = m_OpeningReinf_Data.BewRandEinf_Data_vertikal.PGBewRandEinf_Data.DialogUpdate;
                m_OpeningReinf_Data.BewRandEinf_Data_vertikal.PGBewRandEinf_Data.DialogUpdate = true;
                m_OpeningReinf_Data.BewRandEinf_Data_vertikal.PGBewRandEinf_Data.ConcreteGradeCatAddress = m_ConcreteGradeCatAddress;
                m_OpeningReinf_Data.BewRandEinf_Data_vertikal.PGBewRandEinf_Data.DialogUpdate = backup;
            }
        }
        /// <summary>
        /// Expositionsklasse
        /// </summary>
        [GlobalizedProperty(CategoryId = "IDS_SCHALENATTRIBUTE",
                    DisplayNameId = "IDS_SCHALE_EXP_KLAS",
                    DescriptionId = "IDS_SCHALE_EXP_KLAS_DESC",
                    CategoryOrder=1)]
        [PropertyOrder(6)]
        [Editor(typeof(Dormebex.UITypeEditors.Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        public string ExpositionClass
        {
            get { return m_szExpositionClass; }
            set { m_szExpositionClass = value; }
        }
        /// <summary>
        /// Dicke Schale
        /// </summary>
        [GlobalizedProperty(CategoryId = "IDS_SCHALENATTRIBUTE",
                    DisplayNameId = "IDS_SCHALE_DICKE",
                    DescriptionId = "IDS_SCHALE_DICKE_DESC",
                    CategoryOrder=1)]
        [PropertyOrder(7)]
        [PropertyGrResourcesType(GrResourcesType.S2001_z)]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [Editor(typeof(Dormebex.UITypeEditors.Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        [TypeConverter(typeof(Converter_Dimension))]
        public double ThicknessOfLayer
        {
            get { return m_fThicknessOfLayer; }
            set { m_fThicknessOfLayer = value; }
        }
        /// <summary>
        /// Oberfläche sichtbare Seite
        /// </summary>
        [GlobalizedProperty(CategoryId = "IDS_SCHALENATTRIBUTE",
                    DisplayNameId = "IDS_SCHALE_OBER_SICHT",
                    DescriptionId = "IDS_SCHALE_OBER_SICHT_DESC",
                    CategoryOrder=1)]
        [PropertyOrder(8)]
        [PropertyGrResourcesType(GrResourcesType.PicResource1_Surfaces)]
        [TypeConverter(typeof(Converter_Oberflaeche))]
        [Editor(typeof(Dormebex.UITypeEditors.Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        public uint SurfaceName
        {
            get { return m_szSurfaceName; }
            set { m_szSurfaceName = value; }
        }
        /// <summary>
        /// Oberfläche unsichtbare Seite
        /// </summary>
        [GlobalizedProperty(CategoryId = "IDS_SCHALENATTRIBUTE",
                    DisplayNameId = "IDS_SCHALE_OBER_UNSICHT",
                    DescriptionId = "IDS_SCHALE_OBER_UNSICHT_DESC",
                    CategoryOrder = 1)]
        [PropertyOrder(9)]
        [PropertyGrResourcesType(GrResourcesType.PicResource1_Surfaces)]
        [TypeConverter(typeof(Converter_Oberflaeche))]
        [Editor(typeof(Dormebex.UITypeEditors.Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        public uint SurfaceUnVisibleName
        {
            get { return m_SurfaceUnVisibleName; }
            set { m_SurfaceUnVisibleName = value; }
        }
        /// <summary>
        /// Kürzung unten
        /// </summary>
        [GlobalizedProperty(CategoryId = "IDS_SCHALENATTRIBUTE",
                    DisplayNameId = "IDS_SCHALE_VERKURZ_UNTEN",
                    DescriptionId = "IDS_SCHALE_VERKURZ_UNTEN_DESC",
                    CategoryOrder=1)]
        [PropertyOrder(10)]
        [PropertyGrResourcesType(GrResourcesType.M7505_U)]        
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [Editor(typeof(Dormebex.UITypeEditors.Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        [TypeConverter(typeof(Converter_Dimension))]
        public double ShorteningOfBottom
        {
            get { return m_fShorteningOfBottom; }
            set { m_fShorteningOfBottom = value; }
        }
        /// <summary>
        /// Kürzung oben
        /// </summary>
        [GlobalizedProperty(CategoryId = "IDS_SCHALENATTRIBUTE",
                    DisplayNameId = "IDS_SCHALE_VERKURZ_OBEN",
                    DescriptionId = "IDS_SCHALE_VERKURZ_OBEN_DESC",
                    CategoryOrder=1)]
        [PropertyOrder(11)]
        [PropertyGrResourcesType(GrResourcesType.M7505_O)]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [Editor(typeof(Dormebex.UITypeEditors.Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        [TypeConverter(typeof(Converter_Dimension))]
        public double ShorteningOfTop
        {
            get { return m_fShorteningOfTop; }
            set { m_fShorteningOfTop = value; }
        }
        /// <summary>
        /// Stahlgüte CatalogAddress
        /// </summary>
        [GlobalizedProperty(CategoryId = "IDS_SCHALENATTRIBUTE",
                    DisplayNameId = "IDS_SCHALE_STAHL",
                    DescriptionId = "IDS_SCHALE_STAHL_DESC",
                    CategoryOrder=1)]
        [PropertyOrder(12)]
        [PropertyGrResourcesType(GrResourcesType.StlCataLOG)]
        [Editor(typeof(Dormebex.UITypeEditors.Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        [TypeConverter(typeof(Converter_Stahlguete))]
        public uint SteelGradeCatAddress
        {
            get { return m_SteelGradeCatAddress; }
            set 
            { 
                m_SteelGradeCatAddress = value;
                // The same DialogUpdate save, force and restore sequence as in
                // ConcreteGradeCatAddress. The Reinforcement_Data getter also calls this setter,
                // so every read of that property runs this propagation too.
                bool backup = m_OpeningReinf_Data.BewRandEinf_Data_horizontal.PGBewRandEinf_Data.DialogUpdate;
                m_OpeningReinf_Data.BewRandEinf_Data_horizontal.PGBewRandEinf_Data.DialogUpdate = true;
                //Auswechslung - horizontale Randeinfassung
                m_OpeningReinf_Data.BewRandEinf_Data_horizontal.PGBewRandEinf_Data.SteelGradeCatAddress = m_SteelGradeCatAddress;
                m_OpeningReinf_Data.BewRandEinf_Data_horizontal.PGBewRandEinf_Data.DialogUpdate = backup;
                //Auswechslung - vertikale Randeinfassung
                backup = m_OpeningReinf_Data.BewRandEinf_Data_vertikal.PGBewRandEinf_Data.DialogUpdate;
                m_OpeningReinf_Data.BewRandEinf_Data_vertikal.PGBewRandEinf_Data.DialogUpdate = true;
                m_OpeningReinf_Data.BewRandEinf_Data_vertikal.PGBewRandEinf_Data.SteelGradeCatAddress = m_SteelGradeCatAddress;
                m_OpeningReinf_Data.BewRandEinf_Data_vertikal.PGBewRandEinf_Data.DialogUpdate = backup;
            }
        }
        /// <summary>
        /// Steallprofile
        /// </summary>
        [GlobalizedProperty(CategoryId = "IDS_SCHALENATTRIBUTE",
                    DisplayNameId = "IDS_SCHALE_STAHLPROFIL",
                    DescriptionId = "IDS_SCHALE_STAHLPROFIL_DESC",
                    CategoryOrder=1)]
        [PropertyOrder(13)]
        [TypeConverter(typeof(Converter_CheckBox)),
        Editor(typeof(Dormebex.UITypeEditors.Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor))]
        public bool Steelprofile
        {
            get { return m_bSteelprofile; }
            set
            {
                m_bSteelprofile = value;
                // SetVisibility uses this flag only in the non-wall branch, where it replaces the
                // customer block with ShorteningOfBottom.
                SetVisibility();
            }
        }
        /// <summary>
        /// Gitterträger
        /// </summary>
        [GlobalizedProperty(CategoryId = "IDS_SCHALENATTRIBUTE",
                    DisplayNameId = "IDS_SCHALE_GITTER",
                    DescriptionId = "IDS_SCHALE_GITTER_DESC",
                    CategoryOrder = 1)]
        [PropertyOrder(14)]
        [TypeConverter(typeof(Converter_CheckBox)),
        Editor(typeof(Dormebex.UITypeEditors.Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor))]
        public bool LatticeGirder
        {
            get { return m_bLatticeGirder; }
            set
            {
                m_bLatticeGirder = value;
                // The flag is stored and the rows are recomputed, but no branch of SetVisibility
                // reads m_bLatticeGirder.
                SetVisibility();
            }
        }
        #endregion
        #region Eigenschaften: Bewehrung
        /// <summary>
        /// Bewehrungsart einer Stahlbetonschale
        /// </summary>
        [GlobalizedProperty(CategoryId = "IDS_BEWEHRUNG",
                    DisplayNameId = "IDS_SCHALE_BEW_MODE",
                    DescriptionId = "IDS_SCHALE_BEW_MODE_DESC",
                    CategoryOrder = 2)]
        [PropertyOrder(15)]
        [TypeConverter(typeof(NmWaReinforceModeStr))]
        public NmWaReinforceModeGUI ReinforceMode //PropertyGrid-Werte für Stahlbetonelemente, Wandelementtyp INNEN- oder AUSSENSCHALE
        {
             get { return m_iReinforceMode; }
             set 
             { 
                 // The mode is stored here and copied into the reinforcement data when that object
                 // exists. SetVisibility then runs, although none of its branches reads the mode.
                 m_iReinforceMode = value;
                 //Setzen des Bewehrungsmodus
                 if (m_Reinforcement_Data != null)
                     m_Reinforcement_Data.ReinfMode = value;
                 SetVisibility();
             }
        }
        /// <summary>
        /// Global Reinforcementdata muss eingestellt sein !!!
        /// </summary>
        [GlobalizedProperty(CategoryId = "IDS_BEWEHRUNG",
                            DisplayNameId = "IDS_GRUND_BEWEHRUNG",
                            DescriptionId = "IDS_GRUND_BEWEHRUNG",
                            CategoryOrder = 2)]
        [PropertyOrder(16)]
        public PG_All_Reinforcement_Data Reinforcement_Data
        {
            get 
            {
                // Each read copies the steel grade found in the nested reinforcement parameters
                // into SteelGradeCatAddress, which also writes it into both opening border
                // objects. This requires m_Reinforcement_Data to be non-null, as the summary
                // demands, otherwise the getter throws.
                SteelGradeCatAddress = m_Reinforcement_Data.NextReinf.InnenliegendeBewehrungParam.SteelGradeAdresses.EisStGuete;
                return m_Reinforcement_Data;
            }
            set
            {
               // The new object is stored as given. Its ReinfMode and Fertigteiltype are not
               // synchronised until ReinforceMode or Fertigteiltype is set again, and visibility
               // is not recomputed.
               m_Reinforcement_Data = value;
            }
        }
        /// <summary>
        /// Eigenschaften für Auswechslungsbewehrung
        /// </summary>
        [GlobalizedProperty(CategoryId = "IDS_BEWEHRUNG",
                            DisplayNameId = "IDS_AUSWECHSLUNG",
                            DescriptionId = "IDS_AUSWECHSLUNG_DESC",
                            CategoryOrder=2)]
        [PropertyOrder(17)]
        public PG_OpeningReinf_Data OpeningReinf_Data
        {
            get
            {
                return m_OpeningReinf_Data;
            }
            set
            {
                // Both grade setters write through this object, so whatever is assigned here
                // receives later grade changes.
                m_OpeningReinf_Data = value;
            }
        } 
        #endregion
        #endregion
        #region Konstruktor
        /// <summary>
        /// The default object describes a ProfilholzFT layer of type NmFtSchale with an
        /// undetermined layer. SetVisibility therefore starts in the non-wall branch.
        /// </summary>
        public PG_LayerAttrib_Data()
        {
            //Layer
            m_fertigteiltype = FertigteilType.ProfilholzFT;
            m_FtElementType = NmFtElementType.NmFtSchale;
            m_Layer = NmWaLayer.unbestimmt;
            //Allgemein
            m_ElemTypeCat = 0;
            m_iNumber = 1;
            m_szName = "Aussenschale";
            // Combined with no steel profile and number 1, this default makes the full customer
            // block, including ShorteningOfTop, visible initially.
            m_bProvidedByTheCustomer = true;
            m_szMaterial = "Beton";
            m_ConcreteGradeCatAddress = 0;
            m_szExpositionClass = "";
            m_SteelGradeCatAddress = 0;
            m_fThicknessOfLayer = 0d;
            m_szSurfaceName = 0;
            m_SurfaceUnVisibleName = 0;
            m_fShorteningOfBottom = 0;
            m_fShorteningOfTop = 0;
            m_bSteelprofile = false;
            m_bLatticeGirder = false;
            //Bewehrung
            m_iReinforceMode = NmWaReinforceModeGUI.nein;
            // The sub-objects are created before any command work. SetVisibility itself does not
            // touch them, but the grade setters and the Reinforcement_Data getter need them to
            // exist.
            m_Reinforcement_Data = new PG_All_Reinforcement_Data();
            m_Reinforcement_Data.ReinfMode = NmWaReinforceModeGUI.Double;
            //Auswechslung
            m_OpeningReinf_Data = new PG_OpeningReinf_Data();

            // The commands must be registered first because SetVisibility indexes PropertyCommands
            // by name and would find no entries otherwise.
            AddPropertyCommands();
            SetVisibility();
            AddValidationCommands();
            // Runs last and once, using the element type set above, to choose the label and
            // description IDs for SurfaceName.
            Set_Attributes();
        }
        /// <summary>
        /// Identical to the default constructor except that the caller's element type is stored.
        /// That type is already in place when SetVisibility and Set_Attributes run.
        /// </summary>
        public PG_LayerAttrib_Data(NmFtElementType FtElementType)
        {
            //Layer
            m_fertigteiltype = FertigteilType.ProfilholzFT;
            m_FtElementType = FtElementType;
            m_Layer = NmWaLayer.unbestimmt;
            //Allgemein
            m_ElemTypeCat = 0;
            m_iNumber = 1;
            m_szName = "Aussenschale";
            m_bProvidedByTheCustomer = true;
            m_szMaterial = "Beton";
            m_ConcreteGradeCatAddress = 0;
            m_szExpositionClass = "";
            m_SteelGradeCatAddress = 0;
            m_fThicknessOfLayer = 0d;
            m_szSurfaceName = 0;
            m_SurfaceUnVisibleName = 0;
            m_fShorteningOfBottom = 0;
            m_fShorteningOfTop = 0;
            m_bSteelprofile = false;
            m_bLatticeGirder = false;
            //Bewehrung
            m_iReinforceMode = NmWaReinforceModeGUI.nein;
            m_Reinforcement_Data = new PG_All_Reinforcement_Data();
            m_Reinforcement_Data.ReinfMode = NmWaReinforceModeGUI.Double;
            //Auswechslung
            m_OpeningReinf_Data = new PG_OpeningReinf_Data();
            
            // The same order as the default constructor: commands first, then visibility, range
            // checks and attribute labels.
            AddPropertyCommands();
            SetVisibility();
            AddValidationCommands();
            Set_Attributes();
        }
        #endregion

        /// <summary>
        /// PropertyCommands
        /// </summary>
        void AddPropertyCommands()
        {
            // Each name must match a property name exactly, because SetVisibility looks the
            // commands up by these strings.
            PropertyCommands.Add(new PropertyCommand("ElemTypeCat", true, false));// Graphic code
            PropertyCommands.Add(new PropertyCommand("Number", true, false));// Number
            PropertyCommands.Add(new PropertyCommand("Name", true, false));// Name
            PropertyCommands.Add(new PropertyCommand("Material", true, false));// Material
            PropertyCommands.Add(new PropertyCommand("ProvidedByTheCustomer", true, false));// Beistellung durch Kunden
            PropertyCommands.Add(new PropertyCommand("ConcreteGradeCatAddress", true, false));// Adresse in den Kataloginhalten 
            PropertyCommands.Add(new PropertyCommand("ExpositionClass", true, false));
            PropertyCommands.Add(new PropertyCommand("ThicknessOfLayer", true, false));// Dicke der Schale
            PropertyCommands.Add(new PropertyCommand("SurfaceName", true, false));// Oberflächenname
            PropertyCommands.Add(new PropertyCommand("SurfaceUnVisibleName", true, false));
            PropertyCommands.Add(new PropertyCommand("ShorteningOfBottom", true, false));// Kürzung unten
            PropertyCommands.Add(new PropertyCommand("ShorteningOfTop", true, false));// Kürzung oben
            PropertyCommands.Add(new PropertyCommand("SteelGradeCatAddress", true, false)); //Stahlgüte
            PropertyCommands.Add(new PropertyCommand("Steelprofile", true, false));// Steelprofile
            PropertyCommands.Add(new PropertyCommand("LatticeGirder", true, false));// Gitterträger
            PropertyCommands.Add(new PropertyCommand("ReinforceMode", true, false));// Bewehrungmodus
            PropertyCommands.Add(new PropertyCommand("Reinforcement_Data", true, false));
            PropertyCommands.Add(new PropertyCommand("OpeningReinf_Data", true, false));
        }
        /// <summary>
        /// Sichtbarkeit der Elemente
        /// </summary>        
        void SetVisibility()
        {
            // Every row is first hidden so each call starts from a clean state. Number,
            // SteelGradeCatAddress, Steelprofile, LatticeGirder and ReinforceMode are never set
            // visible by any branch below.
            PropertyCommands["ElemTypeCat"].Visible = false;
            PropertyCommands["Number"].Visible = false;
            PropertyCommands["Name"].Visible = false;
            PropertyCommands["Material"].Visible = false;
            PropertyCommands["ProvidedByTheCustomer"].Visible = false;
            PropertyCommands["ConcreteGradeCatAddress"].Visible = false;
            PropertyCommands["ExpositionClass"].Visible = false;
            PropertyCommands["ThicknessOfLayer"].Visible = false;
            PropertyCommands["SurfaceName"].Visible = false;
            PropertyCommands["SurfaceUnVisibleName"].Visible = false;
            PropertyCommands["ShorteningOfBottom"].Visible = false;
            PropertyCommands["ShorteningOfTop"].Visible = false;
            PropertyCommands["SteelGradeCatAddress"].Visible = false;
            PropertyCommands["Steelprofile"].Visible = false;
            PropertyCommands["LatticeGirder"].Visible = false;
            PropertyCommands["ReinforceMode"].Visible = false;
            PropertyCommands["Reinforcement_Data"].Visible = false;
            PropertyCommands["OpeningReinf_Data"].Visible = false;

            // Only WandFT goes through the element-type switch. Every other precast type,
            // including the default ProfilholzFT, takes the else branch.
            if (m_fertigteiltype == FertigteilType.WandFT)
            {
                // An element type not listed in the cases leaves all rows hidden.
                switch (m_FtElementType)
                {
                    //Schale
                    case NmFtElementType.NmFtSchale:
                        {
                            // A wall shell shows its graphic code, both surfaces and both
                            // reinforcement sub-objects, but not its thickness.
                            PropertyCommands["ElemTypeCat"].Visible = true;
                            PropertyCommands["ExpositionClass"].Visible = true;
                            PropertyCommands["ConcreteGradeCatAddress"].Visible = true;
                            PropertyCommands["SurfaceName"].Visible = true;
                            PropertyCommands["SurfaceUnVisibleName"].Visible = true;
                            PropertyCommands["Reinforcement_Data"].Visible = true;
                            PropertyCommands["OpeningReinf_Data"].Visible = true;

                            break;
                        }
                    //Stahlbetonschalen
                    case NmFtElementType.NmFtWandScheibe:
                        {
                            // For a wall panel, only a visible or invisible layer is treated as a
                            // reinforced-concrete layer.
                            switch (m_Layer)
                            {
                                case NmWaLayer.sichtbar:
                                case NmWaLayer.unsichtbar:
                                {
                                    PropertyCommands["ExpositionClass"].Visible = true;
                                    PropertyCommands["ConcreteGradeCatAddress"].Visible = true;
                                    PropertyCommands["SurfaceName"].Visible = true;

                                    PropertyCommands["Reinforcement_Data"].Visible = true;
                                    PropertyCommands["OpeningReinf_Data"].Visible = true;
                                    // Unlike the shell case, the thickness is shown here, while
                                    // SurfaceUnVisibleName and ElemTypeCat stay hidden.
                                    PropertyCommands["ThicknessOfLayer"].Visible = true;
                                    break;
                                }
                                default:
                                {
                                    // Any other layer value, including the unbestimmt default,
                                    // shows only Material.
                                    PropertyCommands["Material"].Visible = true;
                                    break;
                                }
                            }
                            break;
                        }
                    //Decken- und Randelement
                    case NmFtElementType.NmFtProfilholzDeckenelement:
                    // Ceiling and edge elements show the same rows as a wall shell, minus both
                    // reinforcement sub-objects.
                    case NmFtElementType.NmFtProfilholzRandelement:
                        {
                            PropertyCommands["ElemTypeCat"].Visible = true;
                            PropertyCommands["ExpositionClass"].Visible = true;
                            PropertyCommands["ConcreteGradeCatAddress"].Visible = true;
                            PropertyCommands["SurfaceName"].Visible = true;
                            PropertyCommands["SurfaceUnVisibleName"].Visible = true;
                            break;
                        }
                }

            }
                //Profilholzschale, Profilholzzarge
            else
            {
                // With the constructor defaults (no steel profile, customer-supplied, number 1),
                // this branch shows Name, ProvidedByTheCustomer, ConcreteGradeCatAddress,
                // ExpositionClass, ThicknessOfLayer, SurfaceName, ShorteningOfBottom and
                // ShorteningOfTop.
                PropertyCommands["Name"].Visible = true;
                // A steel profile takes precedence over the customer flag, so
                // ProvidedByTheCustomer is not even offered.
                if (m_bSteelprofile)
                {
                    PropertyCommands["ShorteningOfBottom"].Visible = true;
                }
                else
                {
                    PropertyCommands["ProvidedByTheCustomer"].Visible = true;
                    if (m_bProvidedByTheCustomer)
                    {
                        PropertyCommands["ConcreteGradeCatAddress"].Visible = true;
                        PropertyCommands["ExpositionClass"].Visible = true;
                        PropertyCommands["ThicknessOfLayer"].Visible = true;
                        PropertyCommands["SurfaceName"].Visible=true;
                        PropertyCommands["ShorteningOfBottom"].Visible = true;
                        // Only layer number 1 offers a top shortening. For example, with number 2
                        // the same state shows every row above except ShorteningOfTop.
                        if (m_iNumber == 1)
                            PropertyCommands["ShorteningOfTop"].Visible = true;
                    }
                }
            }
               

        }
        /// <summary>
        /// Wertebereich prüfen
        /// </summary>
        void AddValidationCommands()
        {
            // Only these three double values are range-checked, each from 0 to 100000. The other
            // numeric rows have no bounds here.
            this.PropertyValidationCommands.Add(new PropertyValidationCommand("ThicknessOfLayer", 0d, 100000d));
            this.PropertyValidationCommands.Add(new PropertyValidationCommand("ShorteningOfBottom", 0d, 100000d));
            this.PropertyValidationCommands.Add(new PropertyValidationCommand("ShorteningOfTop", 0d, 100000d));
        }

        //Set globalized database-contents for some Fertigteileinformation
        void Set_Attributes()
        {
            // Passing true skips any custom type descriptor, so the plain reflected property
            // descriptors of this instance are enumerated.
            PropertyDescriptorCollection pdc = TypeDescriptor.GetProperties(this, true); //this --> loads the properties of the object/class
            foreach (PropertyDescriptor pd in pdc)
            {
                // The match uses DisplayName, not the property name, so the lookup depends on what
                // DisplayName returns for this descriptor.
                if (pd.DisplayName == "SurfaceName")
                {
                    // NmFtWandScheibe gets the IDS_SCHALE_OBER label and description, and every
                    // other element type gets the visible-side pair. For example, the default
                    // NmFtSchale uses IDS_SCHALE_OBER_SICHT.
                    Dormebex.PropertyGrid.Attribut.GlobalizedPropertyAttribute.SetAttributes(pd.Attributes,
                                                                                               m_FtElementType == NmFtElementType.NmFtWandScheibe ? "IDS_SCHALE_OBER" : "IDS_SCHALE_OBER_SICHT",
                                                                                               m_FtElementType == NmFtElementType.NmFtWandScheibe ? "IDS_SCHALE_OBER_DESC" : "IDS_SCHALE_OBER_SICHT_DESC",
                                                                                               null);
                }
            }
        }
    }
    #endregion
}
