/*
 * Holds the wall-anchor settings for the lower and upper edge of an element beam and shows them in
 * a property grid through the DynamicTypeDescriptor base. Each edge uses either a concrete bar or
 * a concrete block, and SetVisibility shows only the rows that fit the chosen kind, the chosen
 * part and the chosen block spacing mode. The constructor sets defaults, registers one property
 * command per switchable row, computes visibility, adds range checks and then subscribes to the
 * four part objects. After that, every setter that changes a visibility input, and every
 * Itemchanged event from a part object, runs SetVisibility again, so the grid rows follow the
 * data.
 */
using Dormebex.PropertyGrid.Descriptor;
using Dormebex.FertigteileGUI.Input_Einbauteil;
using Dormebex.PropertyGrid.Attribut;
using System.ComponentModel;
using Dormebex.TypeConverters;
using System.Drawing.Design;
using Dormebex.UITypeEditors;
using Dormebex.PropertyGrid.Commands;

namespace Dormebex.FertigteileGUI.SteelProfileGUI
{
    /// <summary>
    /// wall anchors of elementbeam data
    /// </summary>
    [GlobalizedType(BaseName = "SteelProfileGUIStringTable")]
    public class PG_EBTWallAnchor_Data : DynamicTypeDescriptor
    {
        /// <summary>
        /// Sets every backing field before any command exists, then runs the setup steps in a fixed
        /// order and only then subscribes to the part objects, so no callback can reach
        /// SetVisibility before PropertyCommands holds its entries.
        /// </summary>
        public PG_EBTWallAnchor_Data()
        {
            // lower edge
            m_KindOfAnchorUpperEdge = NmFtWallAnchorType.NmFtWallAnchorType_Concretebar;
            // Both edges start with the concrete bar kind, so right after construction only the
            // bar rows can be shown on each edge; the block rows stay hidden until the kind is
            // switched.
            m_KindOfAnchorLowerEdge = NmFtWallAnchorType.NmFtWallAnchorType_Concretebar;
            // The part objects are stored straight into their fields rather than through the
            // property setters. The setters would subscribe and call SetVisibility before
            // AddPropertyCommands has run.
            m_ConcretebarLowerEdge = new Input_Einbauteil_Nr3(1, 1);
            m_fHeightOfConcretebarLowerEdge = 0;
            m_fWidthOfConcretebarLowerEdge = 0;
            m_ConcreteblockLowerEdge = new Input_Einbauteil_Nr4(1, 1);
            m_bAddBlocksBothsidesOfLowerOpenings = true;
            // Grid is the default spacing mode, so when a block part is chosen the grid row shows
            // and the divisor row stays hidden, until BlockDistanceLowerEdge is set to Divisor.
            m_nBlockDistanceLowerEdge = NmFtWallAnchorblockDistance.NmFtWallAnchorblockDistance_Grid;
            // Divisor and grid both start at 1, which lies inside the 0 to 100 pair that
            // AddValidationCommands registers for them.
            m_nBlockDistanceDivisorLowerEdge = 1;
            m_nBlockDistanceGridLowerEdge = 1;
            m_fMinDiffProfilesForBlockLowerEdge = 0.0;
            
            // upper edge
            m_ConcretebarUpperEdge = new Input_Einbauteil_Nr5(1, 1);
            m_fHeightOfConcretebarUpperEdge = 0;
            m_fWidthOfConcretebarUpperEdge = 0;
            m_ConcreteblockUpperEdge = new Input_Einbauteil_Nr6(1, 1);
            m_bAddBlocksBothsidesOfUpperOpenings = true;
            m_nBlockDistanceUpperEdge = NmFtWallAnchorblockDistance.NmFtWallAnchorblockDistance_Grid;
            m_nBlockDistanceDivisorUpperEdge = 1;
            m_nBlockDistanceGridUpperEdge = 1;
            m_fMinDiffProfilesForBlockUpperEdge = 0.0;

            // AddPropertyCommands must come first, since SetVisibility looks each row up by name
            // in PropertyCommands and sets its Visible flag.
            AddPropertyCommands();
            // Gives the starting visibility from the defaults above: with both kinds on concrete
            // bar, each edge shows its bar part row, and shows height and width only if that
            // part's Datei and Eintrag are both non-zero.
            SetVisibility();
            AddValidationCommands();

            // SetVisibility takes no arguments and is used as an Itemchanged handler here, so the
            // OnItemchanged delegate types take no parameters. When Datei or Eintrag of a part
            // changes inside the grid, SetVisibility runs again and the dependent rows appear or
            // disappear.
            ConcretebarLowerEdge.Itemchanged += new Input_Einbauteil_Nr3.OnItemchanged(SetVisibility);
            ConcreteblockLowerEdge.Itemchanged += new Input_Einbauteil_Nr4.OnItemchanged(SetVisibility);
            ConcretebarUpperEdge.Itemchanged += new Input_Einbauteil_Nr5.OnItemchanged(SetVisibility);
            ConcreteblockUpperEdge.Itemchanged += new Input_Einbauteil_Nr6.OnItemchanged(SetVisibility);
        }

        #region data lower edge
        /// <summary>
        /// Backs KindOfAnchorUpperEdge even though it sits in the lower-edge region. Neither kind
        /// field has a property command, so SetVisibility never hides the two kind selectors.
        /// </summary>
        private NmFtWallAnchorType m_KindOfAnchorUpperEdge;
        /// <summary>
        /// kind of anchor on the wall
        /// </summary>
        [PropertyOrder(0)]
        [GlobalizedProperty(CategoryId = "IDS_VERANKERS_TYP",
                            DisplayNameId = "IDS_VERANKERS_TYP_UNTEN",
                            DescriptionId = "IDS_VERANKERS_TYP_UNTEN_DESC",
                            CategoryOrder = 1)]
        [TypeConverter(typeof(NmFtWallAnchorTypeStr))]
        public NmFtWallAnchorType KindOfAnchorLowerEdge
        {
            // The kind is the first test in SetVisibility for this edge. Concrete bar and concrete
            // block each open their own group of rows, and any other value leaves every row of
            // this edge hidden.
            get { return m_KindOfAnchorLowerEdge; }
            // Runs SetVisibility after storing, so switching from bar to block hides the bar rows
            // and shows the block rows at once. The hidden values stay stored and are not reset.
            set{ m_KindOfAnchorLowerEdge = value; SetVisibility();}
        }

        /// <summary>
        /// Backs KindOfAnchorLowerEdge, which is read by its getter above.
        /// </summary>
        private NmFtWallAnchorType m_KindOfAnchorLowerEdge;
        /// <summary>
        /// definition of the anchor bar on the lower edge
        /// </summary>
        [PropertyOrder(1)]
        [GlobalizedProperty(CategoryId = "IDS_VERANKERS_BALKEN_UNTEN", 
                            DisplayNameId = "IDS_EINBAUTEIL", 
                            DescriptionId = "IDS_EINBAUTEIL_PUNKT_DESC", 
                            CategoryOrder = 2)]
        [ReadOnly(true)]                            
        public Input_Einbauteil_Nr3 ConcretebarLowerEdge
        {
            // The grid marks this row ReadOnly, so the part is edited inside the object itself;
            // its Itemchanged event, not this setter, then triggers the visibility update.
            get { return m_ConcretebarLowerEdge; }
            set
            {
                // Unsubscribes the old part before replacing it, so a part that was swapped out
                // can no longer run SetVisibility on this object. A new delegate works with -=
                // because delegates with the same target and method compare equal.
                if (m_ConcretebarLowerEdge != null)
                    m_ConcretebarLowerEdge.Itemchanged -= new Input_Einbauteil_Nr3.OnItemchanged(SetVisibility);
                // The new part gets the same subscription as the old one, and SetVisibility runs
                // right away because its Datei and Eintrag decide whether height and width are
                // shown.
                m_ConcretebarLowerEdge = value;
                m_ConcretebarLowerEdge.Itemchanged += new Input_Einbauteil_Nr3.OnItemchanged(SetVisibility);
                SetVisibility();
            }
        }
        private Input_Einbauteil_Nr3 m_ConcretebarLowerEdge;

        
        /// <summary>
        /// heigt of the concret bar - lower edge
        /// </summary>
        [PropertyOrder(2)]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [TypeConverter(typeof(Converter_Dimension))]
        [GlobalizedProperty(CategoryId = "IDS_VERANKERS_BALKEN_UNTEN", 
                            DisplayNameId = "IDS_VERANKERS_HOEHE", 
                            DescriptionId = "IDS_VERANKERS_HOEHE_DESC", 
                            CategoryOrder = 2)]
        public double HeightOfConcretebarLowerEdge
        {
            // Shown only when the lower kind is concrete bar and the bar part has non-zero Datei
            // and Eintrag. It is checked against the pair 0 and 100000 from AddValidationCommands.
            get { return m_fHeightOfConcretebarLowerEdge; }
            // No visibility rule reads this value, so the setter only stores it and does not call
            // SetVisibility.
            set{ m_fHeightOfConcretebarLowerEdge = value;}
        }
        private double m_fHeightOfConcretebarLowerEdge;
        
        /// <summary>
        /// width of the concrete bar - lower edge
        /// </summary>
        [PropertyOrder(3)]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [TypeConverter(typeof(Converter_Dimension))]
        [GlobalizedProperty(CategoryId = "IDS_VERANKERS_BALKEN_UNTEN", 
                            DisplayNameId = "IDS_VERANKERS_BREITE", 
                            DescriptionId = "IDS_VERANKERS_BREITE_DESC", 
                            CategoryOrder = 2)]
        public double WidthOfConcretebarLowerEdge
        {
            // Same visibility rule and validation pair as the height above: concrete bar kind, a
            // part with non-zero Datei and Eintrag, and 0 to 100000.
            get { return m_fWidthOfConcretebarLowerEdge; }
            set{ m_fWidthOfConcretebarLowerEdge = value; }
        }
        private double m_fWidthOfConcretebarLowerEdge;

        /// <summary>
        /// concrete block at the lower edge
        /// </summary>
        [PropertyOrder(4)]
        [GlobalizedProperty(CategoryId = "IDS_VERANKERS_BLOCKE_UNTEN",
                            DisplayNameId = "IDS_EINBAUTEIL",
                            DescriptionId = "IDS_EINBAUTEIL_PUNKT_DESC",
                            CategoryOrder = 3)]
        [ReadOnly(true)]                            
        public Input_Einbauteil_Nr4 ConcreteblockLowerEdge
        {
            // Shown only when the lower kind is concrete block. Its Datei and Eintrag both have to
            // be non-zero before any of the block spacing rows below appear.
            get{return m_ConcreteblockLowerEdge;}
            set
            {
                // Works like the bar setter: unsubscribe the old part, subscribe the new one and
                // recompute, so only the current block part drives visibility.
                if (m_ConcreteblockLowerEdge != null)
                    m_ConcreteblockLowerEdge.Itemchanged -= new Input_Einbauteil_Nr4.OnItemchanged(SetVisibility);
                m_ConcreteblockLowerEdge = value;
                m_ConcreteblockLowerEdge.Itemchanged += new Input_Einbauteil_Nr4.OnItemchanged(SetVisibility);
                SetVisibility();
            }
        }
        Input_Einbauteil_Nr4 m_ConcreteblockLowerEdge;
        
        /// <summary>
        /// Add concrete block on both sides of the opening
        /// </summary>
        [PropertyOrder(5)]
        [GlobalizedProperty(CategoryId = "IDS_VERANKERS_BLOCKE_UNTEN", 
                            DisplayNameId = "IDS_VERANKERS_BLOCK_BEISEITIG", 
                            DescriptionId = "IDS_VERANKERS_BLOCK_BEISEITIG_DESC", 
                            CategoryOrder = 3)]
        [Editor(typeof(Editor_CheckBox), typeof(UITypeEditor))]
        [TypeConverter(typeof(Converter_CheckBox))]                            
        public bool AddBlocksBothsidesOfLowerOpenings
        {
            // Visible under the same condition as the block spacing rows. SetVisibility never
            // reads the flag itself, so changing it does not affect other rows.
            get { return m_bAddBlocksBothsidesOfLowerOpenings; }
            set { m_bAddBlocksBothsidesOfLowerOpenings = value; }
        }
        private bool m_bAddBlocksBothsidesOfLowerOpenings;

        /// <summary>
        /// distance between concrete blocks at the lower edge
        /// </summary>
        [PropertyOrder(6)]
        [GlobalizedProperty(CategoryId = "IDS_VERANKERS_BLOCKE_UNTEN", 
                            DisplayNameId = "IDS_VERANKERS_ERZEUGEN", 
                            DescriptionId = "IDS_VERANKERS_ERZEUGEN_DESC", 
                            CategoryOrder = 3)]
        [TypeConverter(typeof(NmFtWallAnchorblockDistanceStr))]                            
        public NmFtWallAnchorblockDistance BlockDistanceLowerEdge
        {
            // Chooses which spacing row is shown. Divisor shows BlockDistanceDivisorLowerEdge,
            // Grid shows BlockDistanceGridLowerEdge, and any other value shows neither.
            get { return m_nBlockDistanceLowerEdge; }
            // Recomputes visibility so that switching between Divisor and Grid swaps the two rows
            // immediately, while the value of the row that goes hidden stays stored.
            set { m_nBlockDistanceLowerEdge = value; SetVisibility(); }
        }
        private NmFtWallAnchorblockDistance m_nBlockDistanceLowerEdge;

        /// <summary>
        /// Divisor value for the lower block spacing. It is shown only with the concrete block
        /// kind, a block part with non-zero Datei and Eintrag, and BlockDistanceLowerEdge set to
        /// Divisor, and it is checked against the pair 0 and 100.
        /// </summary>
        [PropertyOrder(7)]
        [GlobalizedProperty(CategoryId = "IDS_VERANKERS_BLOCKE_UNTEN", 
                            DisplayNameId = "IDS_VERANKERS_PUNKT", 
                            DescriptionId = "IDS_VERANKERS_PUNKT_DESC", 
                            CategoryOrder = 3)]
        public int BlockDistanceDivisorLowerEdge
        {
            // Plain storage; nothing in this class reads the divisor, so changing it has no effect
            // on visibility.
            get { return m_nBlockDistanceDivisorLowerEdge; }
            set { m_nBlockDistanceDivisorLowerEdge = value; }
        }
        private int m_nBlockDistanceDivisorLowerEdge;

        /// <summary>
        /// Grid concrete block
        /// </summary>
        [PropertyOrder(8)]
        [GlobalizedProperty(CategoryId = "IDS_VERANKERS_BLOCKE_UNTEN", 
                            DisplayNameId = "IDS_VERANKERS_RASTER", 
                            DescriptionId = "IDS_VERANKERS_RASTER_DESC", 
                            CategoryOrder = 3)]
        public int BlockDistanceGridLowerEdge
        {
            // Shown only with BlockDistanceLowerEdge on Grid, the default, and a block part that
            // has non-zero Datei and Eintrag. It is checked against the pair 0 and 100.
            get { return m_nBlockDistanceGridLowerEdge; }
            set { m_nBlockDistanceGridLowerEdge = value; }
        }
        private int m_nBlockDistanceGridLowerEdge;
        
        /// <summary>
        /// min diff profiles for block
        /// </summary>
        [PropertyOrder(9)]
        [GlobalizedProperty(CategoryId = "IDS_VERANKERS_BLOCKE_UNTEN", 
                            DisplayNameId = "IDS_VERANKERS_BLOCKE_ABSTD", 
                            DescriptionId = "IDS_VERANKERS_BLOCKE_ABSTD_DESC", 
                            CategoryOrder = 3)]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [TypeConverter(typeof(Converter_Dimension))]
        public double MinDiffProfilesForBlockLowerEdge
        {
            // Shown with any spacing mode once the lower block part has non-zero Datei and
            // Eintrag, and it is checked against the pair 0 and 100000.
            get { return m_fMinDiffProfilesForBlockLowerEdge; }
            set { m_fMinDiffProfilesForBlockLowerEdge = value; }
        }
        private double m_fMinDiffProfilesForBlockLowerEdge;

        #endregion
        #region data upper edge

        /// <summary>
        /// kind of anchor on the wall
        /// </summary>
        [PropertyOrder(10)]
        [GlobalizedProperty(CategoryId = "IDS_VERANKERS_TYP",
                            DisplayNameId = "IDS_VERANKERS_TYP_OBEN",
                            DescriptionId = "IDS_VERANKERS_TYP_OBEN_DESC",
                            CategoryOrder = 1)]
        [TypeConverter(typeof(NmFtWallAnchorTypeStr))]
        public NmFtWallAnchorType KindOfAnchorUpperEdge
        {
            // Mirrors the lower-edge kind and is evaluated separately in SetVisibility, so each
            // edge can use a different anchor kind.
            get { return m_KindOfAnchorUpperEdge; }
            // Recomputes visibility for both edges, though only the upper-edge rows can change
            // from this value.
            set{ m_KindOfAnchorUpperEdge = value; SetVisibility();}
        }

        /// <summary>
        /// definition of the anchor bar on the upper edge
        /// </summary>
        [PropertyOrder(11)]
        [GlobalizedProperty(CategoryId = "IDS_VERANKERS_BALKEN_OBEN", 
                            DisplayNameId = "IDS_EINBAUTEIL", 
                            DescriptionId = "IDS_EINBAUTEIL_PUNKT_DESC", 
                            CategoryOrder = 4)]
        [ReadOnly(true)]                            
        public Input_Einbauteil_Nr5 ConcretebarUpperEdge
        {
            // Upper-edge counterpart of the lower bar part. Its Datei and Eintrag control whether
            // the upper height and width rows appear.
            get { return m_ConcretebarUpperEdge; }
            set
            {
                // Same swap as the lower setters: detach the old part's Itemchanged handler,
                // attach the new one and recompute, so exactly the current part triggers updates.
                if (m_ConcretebarUpperEdge != null)
                    m_ConcretebarUpperEdge.Itemchanged -= new Input_Einbauteil_Nr5.OnItemchanged(SetVisibility);
                m_ConcretebarUpperEdge = value;
                m_ConcretebarUpperEdge.Itemchanged += new Input_Einbauteil_Nr5.OnItemchanged(SetVisibility);
                SetVisibility();
            }
        }
        private Input_Einbauteil_Nr5 m_ConcretebarUpperEdge;

        
        /// <summary>
        /// heigt of the concret bar - upper edge
        /// </summary>
        [PropertyOrder(12)]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [TypeConverter(typeof(Converter_Dimension))]
        [GlobalizedProperty(CategoryId = "IDS_VERANKERS_BALKEN_OBEN", 
                            DisplayNameId = "IDS_VERANKERS_HOEHE", 
                            DescriptionId = "IDS_VERANKERS_HOEHE_DESC", 
                            CategoryOrder = 4)]
        public double HeightOfConcretebarUpperEdge
        {
            // Visible with the upper kind on concrete bar and a bar part that has non-zero Datei
            // and Eintrag, and it is checked against the pair 0 and 100000.
            get { return m_fHeightOfConcretebarUpperEdge; }
            set{ m_fHeightOfConcretebarUpperEdge = value;}
        }
        private double m_fHeightOfConcretebarUpperEdge;
        
        /// <summary>
        /// width of the concrete bar - upper edge
        /// </summary>
        [PropertyOrder(13)]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [TypeConverter(typeof(Converter_Dimension))]
        [GlobalizedProperty(CategoryId = "IDS_VERANKERS_BALKEN_OBEN", 
                            DisplayNameId = "IDS_VERANKERS_BREITE", 
                            DescriptionId = "IDS_VERANKERS_BREITE_DESC", 
                            CategoryOrder = 4)]
        public double WidthOfConcretebarUpperEdge
        {
            // Same rule and pair as the upper height. Storing it does not call SetVisibility
            // because no rule reads it.
            get { return m_fWidthOfConcretebarUpperEdge; }
            set{ m_fWidthOfConcretebarUpperEdge = value; }
        }
        private double m_fWidthOfConcretebarUpperEdge;

        /// <summary>
        /// concrete block at the upper edge
        /// </summary>
        [PropertyOrder(14)]
        [GlobalizedProperty(CategoryId = "IDS_VERANKERS_BLOCKE_OBEN",
                            DisplayNameId = "IDS_EINBAUTEIL",
                            DescriptionId = "IDS_EINBAUTEIL_PUNKT_DESC",
                            CategoryOrder = 5)]
        [ReadOnly(true)]                            
        public Input_Einbauteil_Nr6 ConcreteblockUpperEdge
        {
            // Shown only with the upper kind on concrete block, and it controls the upper spacing
            // rows through its Datei and Eintrag.
            get{return m_ConcreteblockUpperEdge;}
            set
            {
                // Keeps one subscription per slot: the replaced block part is detached before the
                // new one is attached, and SetVisibility runs again.
                if (m_ConcreteblockUpperEdge != null)
                    m_ConcreteblockUpperEdge.Itemchanged -= new Input_Einbauteil_Nr6.OnItemchanged(SetVisibility);
                m_ConcreteblockUpperEdge = value;
                m_ConcreteblockUpperEdge.Itemchanged += new Input_Einbauteil_Nr6.OnItemchanged(SetVisibility);
                SetVisibility();
            }
        }
        Input_Einbauteil_Nr6 m_ConcreteblockUpperEdge;
        
        /// <summary>
        /// Add concrete block on both sides of the opening
        /// </summary>
        [PropertyOrder(15)]
        [GlobalizedProperty(CategoryId = "IDS_VERANKERS_BLOCKE_OBEN", 
                            DisplayNameId = "IDS_VERANKERS_BLOCK_BEISEITIG", 
                            DescriptionId = "IDS_VERANKERS_BLOCK_BEISEITIG_DESC", 
                            CategoryOrder = 5)]
        [Editor(typeof(Editor_CheckBox), typeof(UITypeEditor))]
        [TypeConverter(typeof(Converter_CheckBox))]                            
        public bool AddBlocksBothsidesOfUpperOpenings
        {
            // Visible with the other upper block rows. Like the lower flag, it plays no part in
            // SetVisibility.
            get { return m_bAddBlocksBothsidesOfUpperOpenings; }
            set { m_bAddBlocksBothsidesOfUpperOpenings = value; }
        }
        private bool m_bAddBlocksBothsidesOfUpperOpenings;

        /// <summary>
        /// distance between concrete blocks at the upper edge
        /// </summary>
        [PropertyOrder(16)]
        [GlobalizedProperty(CategoryId = "IDS_VERANKERS_BLOCKE_OBEN", 
                            DisplayNameId = "IDS_VERANKERS_ERZEUGEN", 
                            DescriptionId = "IDS_VERANKERS_ERZEUGEN_DESC", 
                            CategoryOrder = 5)]
        [TypeConverter(typeof(NmFtWallAnchorblockDistanceStr))]                            
        public NmFtWallAnchorblockDistance BlockDistanceUpperEdge
        {
            get { return m_nBlockDistanceUpperEdge; }
            // Recomputes visibility so the upper Divisor and Grid rows swap at once. Any value
            // other than those two leaves both hidden, while MinDiffProfilesForBlockUpperEdge
            // stays shown.
            set { m_nBlockDistanceUpperEdge = value; SetVisibility(); }
        }
        private NmFtWallAnchorblockDistance m_nBlockDistanceUpperEdge;

        /// <summary>
        /// Divisor for the upper block spacing. It is shown only with the concrete block kind, a
        /// block part with non-zero Datei and Eintrag, and BlockDistanceUpperEdge on Divisor, and
        /// it is checked against the pair 0 and 100.
        /// </summary>
        [PropertyOrder(17)]
        [GlobalizedProperty(CategoryId = "IDS_VERANKERS_BLOCKE_OBEN", 
                            DisplayNameId = "IDS_VERANKERS_PUNKT", 
                            DescriptionId = "IDS_VERANKERS_PUNKT_DESC", 
                            CategoryOrder = 5)]
        public int BlockDistanceDivisorUpperEdge
        {
            get { return m_nBlockDistanceDivisorUpperEdge; }
            set { m_nBlockDistanceDivisorUpperEdge = value; }
        }
        private int m_nBlockDistanceDivisorUpperEdge;

        /// <summary>
        /// Grid concrete block
        /// </summary>
        [PropertyOrder(18)]
        [GlobalizedProperty(CategoryId = "IDS_VERANKERS_BLOCKE_OBEN", 
                            DisplayNameId = "IDS_VERANKERS_RASTER", 
                            DescriptionId = "IDS_VERANKERS_RASTER_DESC", 
                            CategoryOrder = 5)]
        public int BlockDistanceGridUpperEdge
        {
            // Shown in place of the divisor when BlockDistanceUpperEdge is Grid, the constructor
            // default. It is checked against the pair 0 and 100.
            get { return m_nBlockDistanceGridUpperEdge; }
            set { m_nBlockDistanceGridUpperEdge = value; }
        }
        private int m_nBlockDistanceGridUpperEdge;
        
        /// <summary>
        /// min diff profiles for block
        /// </summary>
        [PropertyOrder(19)]
        [GlobalizedProperty(CategoryId = "IDS_VERANKERS_BLOCKE_OBEN", 
                            DisplayNameId = "IDS_VERANKERS_BLOCKE_ABSTD", 
                            DescriptionId = "IDS_VERANKERS_BLOCKE_ABSTD_DESC", 
                            CategoryOrder = 5)]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [TypeConverter(typeof(Converter_Dimension))]
        public double MinDiffProfilesForBlockUpperEdge
        {
            // Shown whenever the upper block part is set, whatever the spacing mode, and it is
            // checked against the pair 0 and 100000.
            get { return m_fMinDiffProfilesForBlockUpperEdge; }
            set { m_fMinDiffProfilesForBlockUpperEdge = value; }
        }
        private double m_fMinDiffProfilesForBlockUpperEdge;

        #endregion
        //**********************************************************
        // private functions

        private void AddPropertyCommands()
        {
            // Registers 18 rows, nine per edge, all with the same two flag arguments. The names
            // must match the property names exactly, because SetVisibility looks each one up by
            // these strings.
            PropertyCommands.Add(new PropertyCommand("ConcretebarLowerEdge", true, false));
            PropertyCommands.Add(new PropertyCommand("HeightOfConcretebarLowerEdge", true, false));
            PropertyCommands.Add(new PropertyCommand("WidthOfConcretebarLowerEdge", true, false));
            PropertyCommands.Add(new PropertyCommand("ConcreteblockLowerEdge", true, false));
            PropertyCommands.Add(new PropertyCommand("AddBlocksBothsidesOfLowerOpenings", true, false));
            PropertyCommands.Add(new PropertyCommand("BlockDistanceLowerEdge", true, false));
            PropertyCommands.Add(new PropertyCommand("BlockDistanceDivisorLowerEdge", true, false));
            PropertyCommands.Add(new PropertyCommand("BlockDistanceGridLowerEdge", true, false));
            PropertyCommands.Add(new PropertyCommand("MinDiffProfilesForBlockLowerEdge", true, false));

            PropertyCommands.Add(new PropertyCommand("ConcretebarUpperEdge", true, false));
            PropertyCommands.Add(new PropertyCommand("HeightOfConcretebarUpperEdge", true, false));
            PropertyCommands.Add(new PropertyCommand("WidthOfConcretebarUpperEdge", true, false));
            PropertyCommands.Add(new PropertyCommand("ConcreteblockUpperEdge", true, false));
            PropertyCommands.Add(new PropertyCommand("AddBlocksBothsidesOfUpperOpenings", true, false));
            PropertyCommands.Add(new PropertyCommand("BlockDistanceUpperEdge", true, false));
            PropertyCommands.Add(new PropertyCommand("BlockDistanceDivisorUpperEdge", true, false));
            PropertyCommands.Add(new PropertyCommand("BlockDistanceGridUpperEdge", true, false));
            PropertyCommands.Add(new PropertyCommand("MinDiffProfilesForBlockUpperEdge", true, false));
        }

        /// <summary>
        /// Starts by hiding all 18 registered rows and then shows only those whose conditions hold,
        /// so the result depends only on the current values and not on the earlier state. Example:
        /// lower kind concrete block, block part Datei 2 and Eintrag 5, spacing Divisor. The lower
        /// rows shown are the block part, AddBlocksBothsides, BlockDistance, the divisor and
        /// MinDiff, and the grid row stays hidden.
        /// </summary>
        private void SetVisibility()
        {
            PropertyCommands["ConcretebarLowerEdge"].Visible = false;
            PropertyCommands["HeightOfConcretebarLowerEdge"].Visible = false;
            PropertyCommands["WidthOfConcretebarLowerEdge"].Visible = false;
            PropertyCommands["ConcreteblockLowerEdge"].Visible = false;
            PropertyCommands["AddBlocksBothsidesOfLowerOpenings"].Visible = false;
            PropertyCommands["BlockDistanceLowerEdge"].Visible = false;
            PropertyCommands["BlockDistanceDivisorLowerEdge"].Visible = false;
            PropertyCommands["BlockDistanceGridLowerEdge"].Visible = false;
            PropertyCommands["MinDiffProfilesForBlockLowerEdge"].Visible = false;

            PropertyCommands["ConcretebarUpperEdge"].Visible = false;
            PropertyCommands["HeightOfConcretebarUpperEdge"].Visible = false;
            PropertyCommands["WidthOfConcretebarUpperEdge"].Visible = false;
            PropertyCommands["ConcreteblockUpperEdge"].Visible = false;
            PropertyCommands["AddBlocksBothsidesOfUpperOpenings"].Visible = false;
            PropertyCommands["BlockDistanceUpperEdge"].Visible = false;
            PropertyCommands["BlockDistanceDivisorUpperEdge"].Visible = false;
            PropertyCommands["BlockDistanceGridUpperEdge"].Visible = false;
            PropertyCommands["MinDiffProfilesForBlockUpperEdge"].Visible = false;

            // The bar part row is shown as soon as the kind is concrete bar. Height and width wait
            // until both Datei and Eintrag are non-zero, so a part with Datei 3 and Eintrag 0
            // shows just the part row.
            if (KindOfAnchorLowerEdge == NmFtWallAnchorType.NmFtWallAnchorType_Concretebar)
            {
                PropertyCommands["ConcretebarLowerEdge"].Visible = true;
                if (ConcretebarLowerEdge.Datei != 0 && ConcretebarLowerEdge.Eintrag != 0)
                {
                    PropertyCommands["HeightOfConcretebarLowerEdge"].Visible = true;
                    PropertyCommands["WidthOfConcretebarLowerEdge"].Visible = true;
                }
            }
            else if (KindOfAnchorLowerEdge == NmFtWallAnchorType.NmFtWallAnchorType_Concreteblock)
            {
                PropertyCommands["ConcreteblockLowerEdge"].Visible = true;
                // Both numbers have to be non-zero before any spacing row appears. If either is 0,
                // only the block part row is visible for this edge.
                if (ConcreteblockLowerEdge.Datei != 0 && ConcreteblockLowerEdge.Eintrag != 0)
                {
                    PropertyCommands["AddBlocksBothsidesOfLowerOpenings"].Visible = true;
                    PropertyCommands["BlockDistanceLowerEdge"].Visible = true;
                    // At most one of divisor and grid is shown, chosen by the spacing mode. The
                    // mode row and MinDiff appear regardless of which branch is taken.
                    if (BlockDistanceLowerEdge == NmFtWallAnchorblockDistance.NmFtWallAnchorblockDistance_Divisor)
                    {
                        PropertyCommands["BlockDistanceDivisorLowerEdge"].Visible = true;
                    }
                    else if (BlockDistanceLowerEdge == NmFtWallAnchorblockDistance.NmFtWallAnchorblockDistance_Grid)
                    {
                        PropertyCommands["BlockDistanceGridLowerEdge"].Visible = true;
                    }
                    PropertyCommands["MinDiffProfilesForBlockLowerEdge"].Visible = true;
                }
            }

            // The upper edge is evaluated separately with the same rules, so its rows do not
            // depend on any lower-edge value.
            if (KindOfAnchorUpperEdge == NmFtWallAnchorType.NmFtWallAnchorType_Concretebar)
            {
                PropertyCommands["ConcretebarUpperEdge"].Visible = true;
                if (ConcretebarUpperEdge.Datei != 0 && ConcretebarUpperEdge.Eintrag != 0)
                {
                    PropertyCommands["HeightOfConcretebarUpperEdge"].Visible = true;
                    PropertyCommands["WidthOfConcretebarUpperEdge"].Visible = true;
                }
            }
            else if (KindOfAnchorUpperEdge == NmFtWallAnchorType.NmFtWallAnchorType_Concreteblock)
            {
                PropertyCommands["ConcreteblockUpperEdge"].Visible = true;
                // Same gate as the lower block: both Datei and Eintrag of the upper block part
                // must be non-zero before the spacing rows show.
                if (ConcreteblockUpperEdge.Datei != 0 && ConcreteblockUpperEdge.Eintrag != 0)
                {
                    PropertyCommands["AddBlocksBothsidesOfUpperOpenings"].Visible = true;
                    PropertyCommands["BlockDistanceUpperEdge"].Visible = true;
                    if (BlockDistanceUpperEdge == NmFtWallAnchorblockDistance.NmFtWallAnchorblockDistance_Divisor)
                    {
                        PropertyCommands["BlockDistanceDivisorUpperEdge"].Visible = true;
                    }
                    else if (BlockDistanceUpperEdge == NmFtWallAnchorblockDistance.NmFtWallAnchorblockDistance_Grid)
                    {
                        PropertyCommands["BlockDistanceGridUpperEdge"].Visible = true;
                    }
                    PropertyCommands["MinDiffProfilesForBlockUpperEdge"].Visible = true;
                }
            }
        }

        /// <summary>
        /// Attaches a pair of numbers to each numeric property. The dimension values get 0 and
        /// 100000, and the integer spacing values get 0 and 100. The kinds, the parts, the spacing
        /// modes and the two flags get no entry.
        /// </summary>
        private void AddValidationCommands()
        {
            // The lower and upper edges use the same pair for height, width and minimum profile
            // difference.
            PropertyValidationCommands.Add(new PropertyValidationCommand("HeightOfConcretebarLowerEdge", 0, 100000));
            PropertyValidationCommands.Add(new PropertyValidationCommand("WidthOfConcretebarLowerEdge", 0, 100000));
            PropertyValidationCommands.Add(new PropertyValidationCommand("MinDiffProfilesForBlockLowerEdge", 0, 100000));

            PropertyValidationCommands.Add(new PropertyValidationCommand("HeightOfConcretebarUpperEdge", 0, 100000));
            PropertyValidationCommands.Add(new PropertyValidationCommand("WidthOfConcretebarUpperEdge", 0, 100000));
            PropertyValidationCommands.Add(new PropertyValidationCommand("MinDiffProfilesForBlockUpperEdge", 0, 100000));

            // Divisor and grid get the pair 0 and 100, so 0 is inside the registered pair even
            // though the constructor starts them at 1.
            PropertyValidationCommands.Add(new PropertyValidationCommand("BlockDistanceDivisorLowerEdge", 0, 100));
            PropertyValidationCommands.Add(new PropertyValidationCommand("BlockDistanceGridLowerEdge", 0, 100));

            PropertyValidationCommands.Add(new PropertyValidationCommand("BlockDistanceDivisorUpperEdge", 0, 100));
            PropertyValidationCommands.Add(new PropertyValidationCommand("BlockDistanceGridUpperEdge", 0, 100));

        }
    }
}
