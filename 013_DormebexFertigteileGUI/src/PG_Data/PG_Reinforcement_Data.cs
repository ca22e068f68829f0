/*
 * Holds the reinforcement settings of a precast element for display and editing in a property
 * grid, plus a container for manual opening reinforcement data. PG_All_Reinforcement_Data keeps
 * its fields consistent through its setters. Changing the element type, reinforcement mode,
 * reinforcement type or the BewKenner flag can clamp related values. Each of these changes also
 * recomputes which grid rows are visible or read-only. Mode and element type are forwarded to the
 * nested PG_Next_Reinforcement_Data, so both grid levels follow the same context.
 * ManuAuswechs_Data only groups a Massiv and a Sandwich sub-object and can copy them from another
 * instance.
 */
using System;
using System.ComponentModel;
using Dormebex.PropertyGrid.Commands;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid;
using Dormebex.UITypeEditors;
using Dormebex.TypeConverters;
using Dormebex.TypeConverters.FertCatalog;
using Dormebex.FertigteileGUI.Converters;
using Dormebex.DordaVik.PG_Data;

namespace Dormebex.FertigteileGUI.PG_Data
{
    /// <summary>
    /// Grid-facing reinforcement object whose rows come from the registered PropertyCommands.
    /// Set_Visibility reads the current field values to switch those rows, so any setter that
    /// changes a deciding value calls it again.
    /// </summary>
    [TypeConverter(typeof(Expandable_All_ReinforcementConverter))]
    [GlobalizedTypeAttribute(BaseName = "IxsaVexStringTable")]
    public class PG_All_Reinforcement_Data
        : PG_BaseClass
    {
        /// <summary>
        /// Single or double reinforcement mode, hidden from the grid and set by the host. Only
        /// Double makes the outer-face rows visible. Single also makes Set_Attributes relabel the
        /// inner-face rows.
        /// </summary>
        private IxsaVex.NmWaReinforceModeGUI m_ReinfMode;
        [Browsable(false)]
        public IxsaVex.NmWaReinforceModeGUI ReinfMode
        {
            get { return m_ReinfMode; }
            // The nested object is updated before this object's labels and visibility are
            // recomputed. A null NextReinf is skipped, so clearing it is allowed.
            set
            {
                m_ReinfMode = value;
                if (m_NextReinf != null)
                    m_NextReinf.ReinfMode = value;
                Set_Attributes();
                Set_Visibility();
            }
        }
        /// <summary>
        /// Element type, hidden from the grid. It decides whether the BewKenner row exists at all
        /// and whether the ProzLaengs row is shown.
        /// </summary>
        private Interfaces.FertigteilType m_fertigteiltype;
        [Browsable(false)]
        public Interfaces.FertigteilType Fertigteiltype
        {
            get
            {
                return m_fertigteiltype;
            }
            // The value is forwarded to the nested object first. BewKenner is then cleared for
            // every type except Flaeche, GebaeudeTrennwand and Liftschacht. The field is written
            // directly rather than through the BewKenner setter, so ReinfType and ProdRicht keep
            // their current values here.
            set
            {
                m_fertigteiltype = value;
                if (m_NextReinf != null)
                    m_NextReinf.Fertigteiltype = m_fertigteiltype;
                if (Fertigteiltype != Interfaces.FertigteilType.ft_Flaeche //Bodenplatte	14031			
                  && Fertigteiltype != Interfaces.FertigteilType.ft_GebaeudeTrennwand //GebedeTrennwand	14032			
                  && Fertigteiltype != Interfaces.FertigteilType.ft_Liftschacht) //Liftschacht		14035			
                    m_BewKenner = false;
                Set_Visibility();
            }
        }
        /// <summary>
        /// Free-text search key, shown in every state as the first row (PropertyOrder 0); it starts
        /// as an empty string.
        /// </summary>
        private string m_szSuchkennung;
        [GlobalizedProperty(CategoryId = "IDS_BEWEHRUNG",
                            DisplayNameId = "IDS_SUCHKENNUNG",
                            DescriptionId = "IDS_SUCHKENNUNG_DESC",
                            CategoryOrder = 1)]
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        [PropertyOrder(0)]
        public string Suchkennung
        {
            get
            {
                return m_szSuchkennung;
            }
            set
            {
                m_szSuchkennung = value;
            }
        }
        /// <summary>
        /// Percentage shown through Converter_Percent with three decimals. It defaults to 20 and is
        /// hidden for Traeger and Liftschacht elements. Validation registers the bounds 0 and
        /// 100000 for it.
        /// </summary>
        private double m_fProzLaengs;
        [GlobalizedProperty(CategoryId = "IDS_BEWEHRUNG",
                            DisplayNameId = "IDS_QUER_ANTEIL",
                            DescriptionId = "IDS_QUER_ANTEIL_DESC",
                            CategoryOrder = 1)]
        [PropertyOrder(1)]
        [TypeConverter(typeof(Converter_Percent))]
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        public double ProzLaengs
        {
            get
            {
                return m_fProzLaengs;
            }
            set
            {
                m_fProzLaengs = value;
            }
        }
        /// <summary>
        /// Reinforcement input method: Typ selects catalog addresses, any other value shows the
        /// required-area fields for x and y. It defaults to As.
        /// </summary>
        private IxsaVex.NemNet_NmFtReinfType m_iReinfType;
        [GlobalizedProperty(CategoryId = "IDS_BEWEHRUNG",
                            DisplayNameId = "IDS_BEW_TYPE",
                            DescriptionId = "IDS_BEW_TYPE_DESC",
                            CategoryOrder = 1)]
        [PropertyOrder(2)]
        [PropertyGrResourcesType(Interfaces.GrResourcesType.Type_Converter)]
        [TypeConverter(typeof(NmFtReinfTypeStr))]
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        public IxsaVex.NemNet_NmFtReinfType ReinfType
        {
            get
            {
                return m_iReinfType;
            }
            // Setting this re-runs Set_Visibility, because the choice swaps which inner and outer
            // rows are shown.
            set
            {
                m_iReinfType = value;
                Set_Visibility();
            }
        }
        /// <summary>
        /// Flag that is only honoured for Flaeche, GebaeudeTrennwand and Liftschacht elements.
        /// While it is true the production direction can be chosen and the reinforcement type is
        /// locked.
        /// </summary>
        private bool m_BewKenner;
        [PropertyOrder(3)]
        [GlobalizedProperty(CategoryId = "IDS_BEWEHRUNG",
                            DisplayNameId = "IDS_BEW_KENNER",
                            DescriptionId = "IDS_BEW_KENNER_DESC",
                            CategoryOrder = 1)]
        [Editor(typeof(Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor))]
        [TypeConverter(typeof(Dormebex.TypeConverters.Converter_CheckBox))]
        public bool BewKenner
        {
            get
            {
                return m_BewKenner;
            }
            set
            {
                m_BewKenner = value;
                // Same element-type check as in the Fertigteiltype setter. For any other type a
                // true value is silently turned back to false.
                if (Fertigteiltype != Interfaces.FertigteilType.ft_Flaeche //Bodenplatte	14031			
                  && Fertigteiltype != Interfaces.FertigteilType.ft_GebaeudeTrennwand //GebedeTrennwand	14032			
                  && Fertigteiltype != Interfaces.FertigteilType.ft_Liftschacht) //Liftschacht		14035			
                    m_BewKenner = false;
                // Turning the flag on forces ReinfType to As through its setter. That setter
                // already refreshes visibility, so the catalog-address rows disappear.
                if (m_BewKenner)
                    ReinfType = IxsaVex.NemNet_NmFtReinfType.As;
                // Turning the flag off resets ProdRicht through its own setter, which
                // independently enforces the same rule.
                if (!m_BewKenner)
                    ProdRicht = IxsaVex.NemNet_NmProdRichtArt.AutomatischBerechnet;
                Set_Visibility();
            }
        }
        /// <summary>
        /// Production direction. It is only editable while BewKenner is true; otherwise it stays
        /// AutomatischBerechnet.
        /// </summary>
        private IxsaVex.NemNet_NmProdRichtArt m_ProdRicht;
        [PropertyOrder(4)]
        [GlobalizedProperty(CategoryId = "IDS_BEWEHRUNG",
                            DisplayNameId = "IDS_BEW_PRODRICHTUNG",
                            DescriptionId = "IDS_BEW_PRODRICHTUNG_DESC",
                            CategoryOrder = 1)]
        [PropertyGrResourcesType(Interfaces.GrResourcesType.Type_FT_Struct_SXEcken)]
        [TypeConverter(typeof(NmProdRichtArtStr))]
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        public IxsaVex.NemNet_NmProdRichtArt ProdRicht
        {
            get
            {
                return m_ProdRicht;
            }
            set
            {
                m_ProdRicht = value;
                // The incoming value is kept only while BewKenner is true. For example, with
                // BewKenner false, setting any direction still leaves AutomatischBerechnet.
                // BewKenner must therefore be set before ProdRicht.
                if (!m_BewKenner)
                    m_ProdRicht = IxsaVex.NemNet_NmProdRichtArt.AutomatischBerechnet;
            }
        }
        /// <summary>
        /// Inner (or, in Single mode, the only) concrete cover, shown through Converter_Dimension
        /// with three decimals. The row is always visible and the value defaults to 0.0.
        /// </summary>
        private double m_fConcreteCover_Innen;
        [PropertyOrder(5)]
        [GlobalizedProperty(CategoryId = "IDS_BEWEHRUNG",
                            DisplayNameId = "IDS_BET_DECKUNG_INNEN",
                            DescriptionId = "IDS_BET_DECKUNG_INNEN_DESC",
                            CategoryOrder = 1)]
        [PropertyGrResourcesType(Interfaces.GrResourcesType.Double_fWallReinfCoverBackLeft)]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [TypeConverter(typeof(Converter_Dimension))]
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        public double ConcreteCover_Innen
        {
            get
            {
                return m_fConcreteCover_Innen;
            }
            set
            {
                m_fConcreteCover_Innen = value;
            }
        }
        /// <summary>
        /// Catalog address of the inner reinforcement type. It is shown only when ReinfType is Typ,
        /// instead of the two inner area fields. Zero is the default and has no range validation,
        /// unlike the double fields.
        /// </summary>
        private uint m_ReinforcementTypeCatAddress_Innen;
        [PropertyOrder(6)]
        [GlobalizedProperty(CategoryId = "IDS_BEWEHRUNG",
                            DisplayNameId = "IDS_BET_TYP_INNEN",
                            DescriptionId = "IDS_BET_TYP_INNEN_DESC",
                            CategoryOrder = 1)]
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        [PropertyGrResourcesType(Interfaces.GrResourcesType.UINT_CatAdresseWallBew)]
        [TypeConverter(typeof(Converter_WallBewehrungsTyp))]
        public uint ReinforcementTypeCatAddress_Innen
        {
            get
            {
                return m_ReinforcementTypeCatAddress_Innen;
            }
            set
            {
                m_ReinforcementTypeCatAddress_Innen = value;
            }
        }
        /// <summary>
        /// Required inner reinforcement area in x, shown through Converter_As. It is visible only
        /// when ReinfType is not Typ.
        /// </summary>
        private double m_fasxRequired_Innen;
        [PropertyOrder(7)]
        [GlobalizedProperty(CategoryId = "IDS_BEWEHRUNG",
                            DisplayNameId = "IDS_ASX_INNEN",
                            DescriptionId = "IDS_ASX_INNEN_DESC",
                            CategoryOrder = 1)]
        [PropertyGrResourcesType(Interfaces.GrResourcesType.Double_AEasReq_InnenLinks)]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [TypeConverter(typeof(Converter_As))]
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        public double FasxRequired_Innen
        {
            get
            {
                return m_fasxRequired_Innen;
            }
            set
            {
                m_fasxRequired_Innen = value;
            }
        }
        /// <summary>
        /// Required inner reinforcement area in y, shown under the same rule as the x value above.
        /// </summary>
        private double m_fasyRequired_Innen;
        [PropertyOrder(8)]
        [GlobalizedProperty(CategoryId = "IDS_BEWEHRUNG",
                            DisplayNameId = "IDS_ASY_INNEN",
                            DescriptionId = "IDS_ASY_INNEN_DESC",
                            CategoryOrder = 1)]
        [PropertyGrResourcesType(Interfaces.GrResourcesType.Double_AEasReq_InnenRechts)]
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [TypeConverter(typeof(Converter_As))]
        public double FasyRequired_Innen
        {
            get
            {
                return m_fasyRequired_Innen;
            }
            set
            {
                m_fasyRequired_Innen = value;
            }
        }
        /// <summary>
        /// Outer concrete cover, visible only in Double mode. It shares the resource type used by
        /// the inner cover.
        /// </summary>
        private double m_fConcreteCover_Aussen;
        [PropertyOrder(9)]
        [GlobalizedProperty(CategoryId = "IDS_BEWEHRUNG",
                            DisplayNameId = "IDS_BET_DECKUNG_AUSSEN",
                            DescriptionId = "IDS_BET_DECKUNG_AUSSEN_DESC",
                            CategoryOrder = 1)]
        [PropertyGrResourcesType(Interfaces.GrResourcesType.Double_fWallReinfCoverBackLeft)]
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [TypeConverter(typeof(Converter_Dimension))]
        public double ConcreteCover_Aussen
        {
            get
            {
                return m_fConcreteCover_Aussen;
            }
            set
            {
                m_fConcreteCover_Aussen = value;
            }
        }
        /// <summary>
        /// Outer counterpart of the catalog address. It is visible only in Double mode with
        /// ReinfType Typ.
        /// </summary>
        private uint m_ReinforcementTypeCatAddress_Aussen;
        [PropertyOrder(10)]
        [GlobalizedProperty(CategoryId = "IDS_BEWEHRUNG",
                            DisplayNameId = "IDS_BET_TYP_AUSSEN",
                            DescriptionId = "IDS_BET_TYP_AUSSEN_DESC",
                            CategoryOrder = 1)]
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        [PropertyGrResourcesType(Interfaces.GrResourcesType.UINT_CatAdresseWallBew2)]
        [TypeConverter(typeof(Converter_WallBewehrungsTyp))]
        public uint ReinforcementTypeCatAddress_Aussen
        {
            get
            {
                return m_ReinforcementTypeCatAddress_Aussen;
            }
            set
            {
                m_ReinforcementTypeCatAddress_Aussen = value;
            }
        }
        /// <summary>
        /// Outer required area in x, visible only in Double mode when ReinfType is not Typ.
        /// </summary>
        private double m_fasxRequired_Aussen;
        [PropertyOrder(11)]
        [GlobalizedProperty(CategoryId = "IDS_BEWEHRUNG",
                            DisplayNameId = "IDS_ASX_AUSSEN",
                            DescriptionId = "IDS_ASX_AUSSEN_DESC",
                            CategoryOrder = 1)]
        [PropertyGrResourcesType(Interfaces.GrResourcesType.Double_AEasReq_AussenLinks)]
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [TypeConverter(typeof(Converter_As))]
        public double FasxRequired_Aussen
        {
            get
            {
                return m_fasxRequired_Aussen;
            }
            set
            {
                m_fasxRequired_Aussen = value;
            }
        }
        /// <summary>
        /// Outer required area in y, shown under the same rule as the outer x value above.
        /// </summary>
        private double m_fasyRequired_Aussen;
        [PropertyOrder(12)]
        [GlobalizedProperty(CategoryId = "IDS_BEWEHRUNG",
                            DisplayNameId = "IDS_ASY_AUSSEN",
                            DescriptionId = "IDS_ASY_AUSSEN_DESC",
                            CategoryOrder = 1)]
        [PropertyGrResourcesType(Interfaces.GrResourcesType.Double_AEasReq_AussenRechts)]
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [TypeConverter(typeof(Converter_As))]
        public double FasyRequired_Aussen
        {
            get
            {
                return m_fasyRequired_Aussen;
            }
            set
            {
                m_fasyRequired_Aussen = value;
            }
        }
        /// <summary>
        /// Nested settings shown as the last row (PropertyOrder 13). The constructor creates it,
        /// and both context setters keep it in step.
        /// </summary>
        private PG_Next_Reinforcement_Data m_NextReinf;
        [PropertyOrder(13)]
        [GlobalizedProperty(CategoryId = "IDS_BEWEHRUNG",
                            DisplayNameId = "IDS_BEWEHRUNG_WEITER_PARAM",
                            DescriptionId = "IDS_BEWEHRUNG_WEITER_PARAM_DESC",
                            CategoryOrder = 1)]
        public PG_Next_Reinforcement_Data NextReinf
        {
            get { return m_NextReinf; }
            // A replacement object is stored as is. It receives the current ReinfMode and
            // Fertigteiltype only on the next assignment of those properties here.
            set { m_NextReinf = value; }
        }

        /// <summary>
        /// Fields are assigned directly rather than through the setters. This keeps the setters
        /// from running Set_Visibility before AddPropertyCommands has registered the rows it
        /// indexes.
        /// </summary>
        public PG_All_Reinforcement_Data()
            : base()
        {
            m_szSuchkennung = "";
            m_fProzLaengs = 20;
            m_BewKenner = false;
            m_iReinfType = IxsaVex.NemNet_NmFtReinfType.As;
            m_ProdRicht = IxsaVex.NemNet_NmProdRichtArt.AutomatischBerechnet;
            m_fConcreteCover_Innen = 0.0;
            m_ReinforcementTypeCatAddress_Innen = 0;
            m_fasxRequired_Innen = 0.0;
            m_fasyRequired_Innen = 0.0;
            m_fConcreteCover_Aussen = 0.0;
            m_ReinforcementTypeCatAddress_Aussen = 0;
            m_fasxRequired_Aussen = 0.0;
            m_fasyRequired_Aussen = 0.0;
            // Created here so the null guards in the context setters find an object from the
            // start.
            m_NextReinf = new PG_Next_Reinforcement_Data();
            // The order matters: rows must be registered before Set_Visibility looks them up by
            // name. Validation is added last.
            AddPropertyCommands();
            Set_Visibility();
            AddValidationCommands();
        }
        /// <summary>
        /// Registers one grid row per public editable property, keyed by its property name.
        /// Set_Visibility and the validation list use these same strings, so renaming a property
        /// means updating every string.
        /// </summary>
        private void AddPropertyCommands()
        {
            PropertyCommands.Add(new PropertyCommand("Suchkennung", true, false));
            PropertyCommands.Add(new PropertyCommand("ProzLaengs", true, false));
            PropertyCommands.Add(new PropertyCommand("ReinfType", true, false));
            PropertyCommands.Add(new PropertyCommand("BewKenner", true, false));
            PropertyCommands.Add(new PropertyCommand("ProdRicht", true, false));
            PropertyCommands.Add(new PropertyCommand("ConcreteCover_Innen", true, false));
            PropertyCommands.Add(new PropertyCommand("ReinforcementTypeCatAddress_Innen", true, false));
            PropertyCommands.Add(new PropertyCommand("FasxRequired_Innen", true, false));
            PropertyCommands.Add(new PropertyCommand("FasyRequired_Innen", true, false));
            PropertyCommands.Add(new PropertyCommand("ConcreteCover_Aussen", true, false));
            PropertyCommands.Add(new PropertyCommand("ReinforcementTypeCatAddress_Aussen", true, false));
            PropertyCommands.Add(new PropertyCommand("FasxRequired_Aussen", true, false));
            PropertyCommands.Add(new PropertyCommand("FasyRequired_Aussen", true, false));
            PropertyCommands.Add(new PropertyCommand("NextReinf", true, false));
        }
        /// <summary>
        /// Rebuilds row state from scratch by hiding all fourteen rows, then switching rows back on
        /// from Fertigteiltype, BewKenner, ReinfType and ReinfMode. Example: Liftschacht, BewKenner
        /// true, ReinfType As, Double mode. This shows Suchkennung, BewKenner, ReinfType
        /// (read-only), ProdRicht (editable), all inner and outer cover and area rows, and
        /// NextReinf. ProzLaengs and both catalog-address rows stay hidden.
        /// </summary>
        private void Set_Visibility()
        {
            PropertyCommands["Suchkennung"].Visible = false;
            PropertyCommands["ProzLaengs"].Visible = false;
            PropertyCommands["ReinfType"].Visible = false;
            PropertyCommands["BewKenner"].Visible = false;
            PropertyCommands["ProdRicht"].Visible = false;
            PropertyCommands["ConcreteCover_Innen"].Visible = false;
            PropertyCommands["ReinforcementTypeCatAddress_Innen"].Visible = false;
            PropertyCommands["FasxRequired_Innen"].Visible = false;
            PropertyCommands["FasyRequired_Innen"].Visible = false;
            PropertyCommands["ConcreteCover_Aussen"].Visible = false;
            PropertyCommands["ReinforcementTypeCatAddress_Aussen"].Visible = false;
            PropertyCommands["FasxRequired_Aussen"].Visible = false;
            PropertyCommands["FasyRequired_Aussen"].Visible = false;
            PropertyCommands["NextReinf"].Visible = false;

            // The search key is visible in every state.
            PropertyCommands["Suchkennung"].Visible = true;

            // ProzLaengs is hidden only for Traeger and Liftschacht elements.
            if (Fertigteiltype == Interfaces.FertigteilType.ft_Traeger	//Traeger		14098	
                  || Fertigteiltype == Interfaces.FertigteilType.ft_Liftschacht) //Liftschacht		14035	
                PropertyCommands["ProzLaengs"].Visible = false;
            else
                PropertyCommands["ProzLaengs"].Visible = true;

            // The BewKenner row appears only for the three element types whose setters allow the
            // flag to be true.
            if (Fertigteiltype == Interfaces.FertigteilType.ft_Flaeche //Bodenplatte	14031			
              || Fertigteiltype == Interfaces.FertigteilType.ft_GebaeudeTrennwand //GebedeTrennwand	14032 
              || Fertigteiltype == Interfaces.FertigteilType.ft_Liftschacht)		//Liftschacht		14035		
                PropertyCommands["BewKenner"].Visible = true;

            PropertyCommands["ReinfType"].Visible = true;
            PropertyCommands["ProdRicht"].Visible = true;

            // Exactly one of ReinfType and ProdRicht is editable at a time. This matches the
            // setters: BewKenner true fixes ReinfType to As, and false fixes ProdRicht.
            if (BewKenner == true)
            {
                PropertyCommands["ReinfType"].ReadOnly = true;
                PropertyCommands["ProdRicht"].ReadOnly = false;
            }
            else
            {
                PropertyCommands["ReinfType"].ReadOnly = false;
                PropertyCommands["ProdRicht"].ReadOnly = true;
            }

            // The inner face always shows its cover. Typ then selects the catalog address row,
            // while any other type shows the two area rows instead.
            PropertyCommands["ConcreteCover_Innen"].Visible = true;
            if (ReinfType == IxsaVex.NemNet_NmFtReinfType.Typ)
                PropertyCommands["ReinforcementTypeCatAddress_Innen"].Visible = true;
            else
            {
                PropertyCommands["FasxRequired_Innen"].Visible = true;
                PropertyCommands["FasyRequired_Innen"].Visible = true;
            }

            // The outer face repeats the inner rule, but only in Double mode. In Single mode all
            // four outer rows stay hidden.
            if (ReinfMode == IxsaVex.NmWaReinforceModeGUI.Double)
            {
                PropertyCommands["ConcreteCover_Aussen"].Visible = true;
                if (ReinfType == IxsaVex.NemNet_NmFtReinfType.Typ)
                    PropertyCommands["ReinforcementTypeCatAddress_Aussen"].Visible = true;
                else
                {
                    PropertyCommands["FasxRequired_Aussen"].Visible = true;
                    PropertyCommands["FasyRequired_Aussen"].Visible = true;
                }
            }

            PropertyCommands["NextReinf"].Visible = true;
        }

        /// <summary>
        /// Registers the bounds 0 and 100000 for the seven double-valued inputs. The uint catalog
        /// addresses and the non-numeric rows get no range entry.
        /// </summary>
        private void AddValidationCommands()
        {
            PropertyValidationCommands.Add(new PropertyValidationCommand("ProzLaengs", 0, 100000));
            PropertyValidationCommands.Add(new PropertyValidationCommand("ConcreteCover_Innen", 0, 100000));
            PropertyValidationCommands.Add(new PropertyValidationCommand("FasxRequired_Innen", 0, 100000));
            PropertyValidationCommands.Add(new PropertyValidationCommand("FasyRequired_Innen", 0, 100000));
            PropertyValidationCommands.Add(new PropertyValidationCommand("ConcreteCover_Aussen", 0, 100000));
            PropertyValidationCommands.Add(new PropertyValidationCommand("FasxRequired_Aussen", 0, 100000));
            PropertyValidationCommands.Add(new PropertyValidationCommand("FasyRequired_Aussen", 0, 100000));
        }

        /// <summary>
        /// Swaps the resource ids of the four inner-face rows. Single mode uses the plain labels
        /// (for example IDS_BET_DECKUNG), and any other mode uses the _INNEN labels. The outer rows
        /// need no relabelling because they are hidden outside Double mode.
        /// </summary>
        private void Set_Attributes()
        {
            //Attributes für Bewehrung
            bool single = m_ReinfMode == IxsaVex.NmWaReinforceModeGUI.Single;
            // Descriptors are read from this instance and matched by their DisplayName against the
            // property-name strings below. A descriptor whose display name differs from those
            // strings is left unchanged.
            PropertyDescriptorCollection propertyDescriptors = TypeDescriptor.GetProperties(this, true);
            foreach (PropertyDescriptor propertyDescriptor in propertyDescriptors)
            {
                if (propertyDescriptor.DisplayName == "ConcreteCover_Innen")
                    GlobalizedPropertyAttribute.SetAttributes(propertyDescriptor.Attributes,
                                                        single ? "IDS_BET_DECKUNG" : "IDS_BET_DECKUNG_INNEN",
                                                        single ? "IDS_BET_DECKUNG_DESC" : "IDS_BET_DECKUNG_INNEN_DESC",
                                                        null);
                else if (propertyDescriptor.DisplayName == "ReinforcementTypeCatAddress_Innen")
                    GlobalizedPropertyAttribute.SetAttributes(propertyDescriptor.Attributes,
                                                        single ? "IDS_BET_TYP" : "IDS_BET_TYP_INNEN",
                                                        single ? "IDS_BET_TYP_DESC" : "IDS_BET_TYP_INNEN_DESC",
                                                        null);
                else if (propertyDescriptor.DisplayName == "FasxRequired_Innen")
                    GlobalizedPropertyAttribute.SetAttributes(propertyDescriptor.Attributes,
                                                        single ? "IDS_ASX" : "IDS_ASX_INNEN",
                                                        single ? "IDS_ASX_DESC" : "IDS_ASX_INNEN_DESC",
                                                        null);
                else if (propertyDescriptor.DisplayName == "FasyRequired_Innen")
                    GlobalizedPropertyAttribute.SetAttributes(propertyDescriptor.Attributes,
                                                        single ? "IDS_ASY" : "IDS_ASY_INNEN",
                                                        single ? "IDS_ASY_DESC" : "IDS_ASY_INNEN_DESC",
                                                        null);
            }
        }
    }

    /// <summary>
    /// Groups the manual opening reinforcement data for a solid wall panel and a sandwich wall
    /// panel. They appear as two grid rows in that order.
    /// </summary>
    [GlobalizedTypeAttribute(BaseName = "IxsaVexStringTable")]
    public class ManuAuswechs_Data
        : AllDataBaseClass
    {
        /// <summary>
        /// Data for the solid panel variant; it is created by both constructors.
        /// </summary>
        private IxsaVex.PG_OpeningReinf_Data m_Massiv_Data;
        [Browsable(true)]
        [Dormebex.PropertyGrid.Attribut.GlobalizedPropertyAttribute(DisplayNameId = "IDS_TREE_WANDTAFEL_MASSIV")]
        [Dormebex.PropertyGrid.Attribut.PropertySvg(ActiveSvgFile = "WANDTAFEL_MASSIV")] 
        [PropertyOrder(order: 1)] 
        public IxsaVex.PG_OpeningReinf_Data Massiv_Data
        {
            get { return m_Massiv_Data; }
            set { m_Massiv_Data = value; }
        }
        /// <summary>
        /// Data for the sandwich panel variant; it is created by both constructors.
        /// </summary>
        private Sandwich_ManuAuswechs_Data m_Sandwich_Data;
        [Browsable(true)]
        [Dormebex.PropertyGrid.Attribut.GlobalizedPropertyAttribute(DisplayNameId = "IDS_TREE_WANDTAFEL_SANDWICH")]
        [Dormebex.PropertyGrid.Attribut.PropertySvg(ActiveSvgFile = "WANDTAFEL_SANDWICH")] 
        [PropertyOrder(order: 2)] 
        public Sandwich_ManuAuswechs_Data Sandwich_Data
        {
            get { return m_Sandwich_Data; }
            set { m_Sandwich_Data = value; }
        }
        /// <summary>
        /// Fills both slots with freshly constructed default objects, so neither property starts
        /// out null.
        /// </summary>
        public ManuAuswechs_Data()
            : base()
        {
            m_Massiv_Data = new IxsaVex.PG_OpeningReinf_Data();
            m_Sandwich_Data = new Sandwich_ManuAuswechs_Data();
        }
        /// <summary>
        /// Builds new sub-objects with each type's constructor that takes the matching sub-object
        /// of orig. A null orig throws a NullReferenceException when its properties are read.
        /// </summary>
        public ManuAuswechs_Data(ManuAuswechs_Data orig)
            : base()
        {
            m_Massiv_Data = new IxsaVex.PG_OpeningReinf_Data(orig.Massiv_Data);
            m_Sandwich_Data = new Sandwich_ManuAuswechs_Data(orig.Sandwich_Data);
        }
    }
}
