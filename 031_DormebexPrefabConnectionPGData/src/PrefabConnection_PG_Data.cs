/*
 * Provides the property-grid data for a prefab column connection: a foundation-connection item
 * holding bar geometry, the validation rule that checks its values, two-item tab-page containers,
 * several enums and the converters that give those enums localized display strings. The item's
 * constructor assigns default values, registers a property command for each visible property, and
 * then registers validation commands that copy those defaults. A validation command reads the
 * item's other fields at check time and compares the sum against the foundation height. The
 * connection-bar vertical overlap lives in a static field of PrefabConnection_Pages_CF_CF, so
 * every item and page instance shares it. That tab-page class seeds both static overlaps in its
 * constructor and pushes them into its items again after deserialization.
 */
using System;
using System.Text;
using System.ComponentModel;
using Dormebex.TypeConverters;
using Dormebex.TypeConverters.FertCatalog;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid;
using Dormebex.PropertyGrid.Editors.GeometryPick;
using Dormebex.PlanGrafic;
using Dormebex.PropertyGrid.Commands;

namespace Dormebex.PrefabConnection.PG_Data
{
    #region connection with foundation
    /// <summary>
    /// Column-to-foundation connection data shown in a property grid; every visible property is in
    /// category Item_CF_F.BarsGeometry with PropertyOrder 0 to 8, and FundamentHeight is the hidden
    /// upper limit that ValueValidation_CF_F checks covers and bending diameter against.
    /// </summary>
    [GlobalizedType(BaseName = "NP_PrefabConnection_StringTable", Properties_Sort = false)]
    
    public class PrefabConnection_Item_CF_F : DordaVik.PG_Data.PG_BaseClass
    {
        /// <summary>
        /// Hidden from the grid by Browsable(false), so it only changes from code; the constructor
        /// sets it to 500.
        /// </summary>
        double m_FundamentHeight;
        [Browsable(false)]
        public double FundamentHeight
        {
            get { return m_FundamentHeight; }
            set { m_FundamentHeight = value; }
        }

        /// <summary>
        /// Stored as uint and displayed through Converter_Durchmesser rather than
        /// Converter_Dimension; no validation command is registered for it.
        /// </summary>
        uint m_DiameterOfConnectionBar;
        [TypeConverter(typeof(Converter_Durchmesser))]
        [Editor(typeof(Dormebex.UITypeEditors.Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        [PropertyOrder(0)]
        [GlobalizedProperty(CategoryId = "Item_CF_F.BarsGeometry", DisplayNameId = "Item_CF_F.DiameterOfConnectionBar", DescriptionId = "Item_CF_F.DiameterOfConnectionBar.Help", CategoryOrder = 1)]
        [PropertySvg(SvgId = "CF_F1")]
        public uint DiameterOfConnectionBar
        {
            get { return m_DiameterOfConnectionBar; }
            set { m_DiameterOfConnectionBar = value; }
        }

        /// <summary>
        /// Has a property command but no validation command, so any double is accepted.
        /// </summary>
        double m_HorizontalArmLength;
        [PropertyOrder(1)]
        [Editor(typeof(Dormebex.UITypeEditors.Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        [GlobalizedProperty(CategoryId = "Item_CF_F.BarsGeometry", DisplayNameId = "Item_CF_F.HorizontalArmLength", DescriptionId = "Item_CF_F.HorizontalArmLength.Help", CategoryOrder = 1)]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [PropertySvg(SvgId = "CF_F2")]
        [TypeConverter(typeof(Converter_Dimension))]
        public double HorizontalArmLength
        {
            get { return m_HorizontalArmLength; }
            set { m_HorizontalArmLength = value; }
        }

        /// <summary>
        /// Only half of this value enters the height check in ValueValidation_CF_F, together with
        /// both covers.
        /// </summary>
        double m_BendingDiameter;
        [Editor(typeof(Dormebex.UITypeEditors.Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        [TypeConverter(typeof(Converter_Dimension))]
        [PropertySvg(SvgId = "CF_F3")]
        [GlobalizedProperty(CategoryId = "Item_CF_F.BarsGeometry", DisplayNameId = "Item_CF_F.BendingDiameter", DescriptionId = "Item_CF_F.BendingDiameter.Help", CategoryOrder = 1)]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [PropertyOrder(2)]
        public double BendingDiameter
        {
            get { return m_BendingDiameter; }
            set { m_BendingDiameter = value; }
        }

        /// <summary>
        /// Must be at least EPSILON when validated, so zero is rejected, unlike BendingDiameter.
        /// </summary>
        double m_BottomConcreteCoverOfConnectionBar;
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [PropertyOrder(3)]
        [Editor(typeof(Dormebex.UITypeEditors.Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        [GlobalizedProperty(CategoryId = "Item_CF_F.BarsGeometry", DisplayNameId = "Item_CF_F.BottomConcreteCoverOfConnectionBar", DescriptionId = "Item_CF_F.BottomConcreteCoverOfConnectionBar.Help", CategoryOrder = 1)]
        [PropertySvg(SvgId = "CF_F4")]
        [TypeConverter(typeof(Converter_Dimension))]
        public double BottomConcreteCoverOfConnectionBar
        {
            get { return m_BottomConcreteCoverOfConnectionBar; }
            set { m_BottomConcreteCoverOfConnectionBar = value; }
        }

        /// <summary>
        /// Like DiameterOfConnectionBar, a uint through Converter_Durchmesser with no validation
        /// command.
        /// </summary>
        uint m_DiameterOfStirrup;
        [PropertySvg(SvgId = "CF_F5")]
        [PropertyOrder(4)]
        [GlobalizedProperty(CategoryId = "Item_CF_F.BarsGeometry", DisplayNameId = "Item_CF_F.DiameterOfStirrup", DescriptionId = "Item_CF_F.DiameterOfStirrup.Help", CategoryOrder = 1)]
        [TypeConverter(typeof(Converter_Durchmesser))]
        [Editor(typeof(Dormebex.UITypeEditors.Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        public uint DiameterOfStirrup
        {
            get { return m_DiameterOfStirrup; }
            set { m_DiameterOfStirrup = value; }
        }

        /// <summary>
        /// Added to the bottom cover and half the bending diameter in the height check.
        /// </summary>
        double m_TopConcreteCoverStirrup;
        [PropertyOrder(5)]
        [Editor(typeof(Dormebex.UITypeEditors.Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        [GlobalizedProperty(CategoryId = "Item_CF_F.BarsGeometry", DisplayNameId = "Item_CF_F.TopConcreteCoverStirrup", DescriptionId = "Item_CF_F.TopConcreteCoverStirrup.Help", CategoryOrder = 1)]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [PropertySvg(SvgId = "CF_F6")]
        [TypeConverter(typeof(Converter_Dimension))]
        public double TopConcreteCoverStirrup
        {
            get { return m_TopConcreteCoverStirrup; }
            set { m_TopConcreteCoverStirrup = value; }
        }

        /// <summary>
        /// The only property registered with the third PropertyCommand argument set to true; it has
        /// no validation command.
        /// </summary>
        double m_ColumnFoundationGap;
        [PropertySvg(SvgId = "CF_F7")]
        [GlobalizedProperty(CategoryId = "Item_CF_F.BarsGeometry", DisplayNameId = "Item_CF_F.ColumnFoundationGap", DescriptionId = "Item_CF_F.ColumnFoundationGap.Help", CategoryOrder = 1)]
        [TypeConverter(typeof(Converter_Dimension))]
        [Editor(typeof(Dormebex.UITypeEditors.Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [PropertyOrder(6)]
        public double ColumnFoundationGap
        {
            get { return m_ColumnFoundationGap; }
            set { m_ColumnFoundationGap = value; }
        }

        /// <summary>
        /// The grid label and help text come from the Item_CF_C.Canal_VertikalOverlap keys, so this
        /// field shows the same text as the canal overlap.
        /// </summary>
        double m_ConnectionBar_VertikalOverlap;
        [PropertySvg(SvgId = "CF_F8")]
        [TypeConverter(typeof(Converter_Dimension))]
        [Editor(typeof(Dormebex.UITypeEditors.Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        [GlobalizedProperty(CategoryId = "Item_CF_F.BarsGeometry", DisplayNameId = "Item_CF_C.Canal_VertikalOverlap", DescriptionId = "Item_CF_C.Canal_VertikalOverlap.Help", CategoryOrder = 1)]
        [PropertyOrder(7)]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        public double ConnectionBar_VertikalOverlap
        {
            // The getter first overwrites the instance field with the shared static value, so the
            // instance field only mirrors it and a value set through any other item is what every
            // item reads.
            get { m_ConnectionBar_VertikalOverlap = PrefabConnection_Pages_CF_CF.GlobalParam_ConnectionBar_VertikalOverlap; 
                return m_ConnectionBar_VertikalOverlap; }
            // The setter writes straight through to the static, so setting it on one item changes
            // it for all items and for the page class.
            set { m_ConnectionBar_VertikalOverlap = value; 
                PrefabConnection_Pages_CF_CF.GlobalParam_ConnectionBar_VertikalOverlap = m_ConnectionBar_VertikalOverlap; }

        }

        /// <summary>
        /// Default is Long_Side; its display text comes from Converter_ConnectionBarDirection via
        /// the enum's TypeConverter.
        /// </summary>
        eConnectionBarDirection m_ConnectionBarDirection;
        [GlobalizedProperty(CategoryId = "Item_CF_F.BarsGeometry", DisplayNameId = "Item_CF_F.ConnectionBarDirection", DescriptionId = "Item_CF_F.ConnectionBarDirection.Help", CategoryOrder = 1)]
        [Editor(typeof(Dormebex.UITypeEditors.Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        [PropertyOrder(8)]
        public eConnectionBarDirection ConnectionBarDirection
        {
            get { return m_ConnectionBarDirection; }
            set { m_ConnectionBarDirection = value; }
        }


        /// <summary>
        /// Fields must be assigned before AddValidationCommands, because each validation command
        /// copies the field's value at that moment as its default.
        /// </summary>
        public PrefabConnection_Item_CF_F()
        {
            m_FundamentHeight = 500.0;
            m_DiameterOfConnectionBar = 1;
            m_HorizontalArmLength = 200.0;
            m_BendingDiameter = 200.0;
            m_BottomConcreteCoverOfConnectionBar = 25.0;
            m_DiameterOfStirrup = 1;
            m_TopConcreteCoverStirrup = 25.0;
            m_ColumnFoundationGap = 0.0;
            // Assigned to the field directly, not through the setter, so the shared static is left
            // untouched here; PrefabConnection_Pages_CF_CF sets it.
            m_ConnectionBar_VertikalOverlap = 300.0;
            m_ConnectionBarDirection = eConnectionBarDirection.Long_Side;
            AddPropertyCommands();
            AddValidationCommands();
            Set_Visibility();
        }

        

       
        /// <summary>
        /// Registers one command per visible property by its name string; a name here must match a
        /// property name exactly, since nothing checks it at compile time.
        /// </summary>
        private void AddPropertyCommands()
        {
            PropertyCommands.Add(new PropertyCommand("DiameterOfConnectionBar", true, false));
            PropertyCommands.Add(new PropertyCommand("HorizontalArmLength", true, false));
            PropertyCommands.Add(new PropertyCommand("BendingDiameter", true, false));
            PropertyCommands.Add(new PropertyCommand("BottomConcreteCoverOfConnectionBar", true, false));
            PropertyCommands.Add(new PropertyCommand("DiameterOfStirrup", true, false));
            PropertyCommands.Add(new PropertyCommand("ColumnFoundationGap", true, true));
            PropertyCommands.Add(new PropertyCommand("ConnectionBar_VertikalOverlap", true, false));
            PropertyCommands.Add(new PropertyCommand("TopConcreteCoverStirrup", true, false));
            PropertyCommands.Add(new PropertyCommand("ConnectionBarDirection", true, false));
        }
        /// <summary>
        /// Only four properties get range checks; the doubles are value types, so each command
        /// keeps a copy (200, 25, 25 and 300 with the constructor defaults) that later edits do not
        /// change.
        /// </summary>
        private void AddValidationCommands()
        {
            PropertyValidationCommands.Add(new ValueValidation_CF_F("BendingDiameter", m_BendingDiameter, this));
            PropertyValidationCommands.Add(new ValueValidation_CF_F("BottomConcreteCoverOfConnectionBar", m_BottomConcreteCoverOfConnectionBar, this));
            PropertyValidationCommands.Add(new ValueValidation_CF_F("TopConcreteCoverStirrup", m_TopConcreteCoverStirrup, this));
            PropertyValidationCommands.Add(new ValueValidation_CF_F("ConnectionBar_VertikalOverlap", m_ConnectionBar_VertikalOverlap, this));
        }
        private void Set_Visibility()
        {
        }
    }
    #endregion connection with foundation

    #region Validations for "connection with foundation"
    /// <summary>
    /// Checks one named double property of a PrefabConnection_Item_CF_F; isValid picks the rule by
    /// the inherited _name, and any name without a case passes.
    /// </summary>
    class ValueValidation_CF_F : CValidationCommand, IValidationCommand
    {
        /// <summary>
        /// Returned by DefaultValue; it is fixed at construction because the DefaultValue setter
        /// ignores assignments.
        /// </summary>
        private double _defaultValue;

        /// <summary>
        /// The item whose other fields are read when isValid runs, so the check uses their current
        /// values, not those from construction.
        /// </summary>
        private PrefabConnection_Item_CF_F _dataclass;

        public ValueValidation_CF_F(string name, double defaultValue, PrefabConnection_Item_CF_F dataclass)
            : base(name)
        {
            _defaultValue = defaultValue;
            _dataclass = dataclass;
        }

        /// <summary>
        /// Used by clone; the copy points to the same item, since only the reference is copied.
        /// </summary>
        public ValueValidation_CF_F(ValueValidation_CF_F mvv)
            : base(mvv)
        {
            _defaultValue = mvv._defaultValue;
            _dataclass = mvv._dataclass;
        }

        #region IValidationCommand Member

        /// <summary>
        /// Returns true when the value passes; on failure it sets args.Failure and puts the
        /// localized error text in args.Message before returning false.
        /// </summary>
        public virtual bool isValid(object value, FailureArgs args)
        {
            bool valid = true;
            // Tolerance for floating-point comparisons in every check below.
            double EPSILON = 1e-6;
            string ErrorText = "";

            // The type test is exact, so a boxed int or uint, for example, is rejected with this
            // message before any name-specific rule runs.
            if (value.GetType() != typeof(double))
            {
                args.Failure = true;
                args.Message = "value is not Double";
                return false;
            }

            switch (_name)
            {
                // A bending diameter of exactly zero passes the first test, because only values
                // below -EPSILON give ErrorMessage.10000.
                case "BendingDiameter":
                    if ((double)value < -EPSILON)
                    {
                        ErrorText = "ErrorMessage.10000";
                        valid = false;
                    }
                    else if (((double)value / 2 + _dataclass.BottomConcreteCoverOfConnectionBar + _dataclass.TopConcreteCoverStirrup) > (_dataclass.FundamentHeight + EPSILON))
                    {
                        ErrorText = "ErrorMessage.10003";
                        valid = false;
                    }
                    break;
                case "BottomConcreteCoverOfConnectionBar":
                    // Covers must be at least EPSILON, so zero and negative values give
                    // ErrorMessage.10001.
                    if ((double)value < EPSILON)
                    {
                        ErrorText = "ErrorMessage.10001";
                        valid = false;
                    }
                    else if (((double)value + _dataclass.BendingDiameter / 2 + _dataclass.TopConcreteCoverStirrup) > (_dataclass.FundamentHeight + EPSILON))
                    {
                        ErrorText = "ErrorMessage.10003";
                        valid = false;
                    }

                    break;
                case "TopConcreteCoverStirrup":
                    if ((double)value < EPSILON)
                    {
                        ErrorText = "ErrorMessage.10001";
                        valid = false;
                    }
                    else if (((double)value + _dataclass.BottomConcreteCoverOfConnectionBar + _dataclass.BendingDiameter / 2) > (_dataclass.FundamentHeight + EPSILON))
                    {
                        ErrorText = "ErrorMessage.10003";
                        valid = false;
                    }
                    break;
                // The connection-bar overlap must be positive and may not exceed the shared canal
                // overlap.
                case "ConnectionBar_VertikalOverlap":
                    if ((double)value < EPSILON)
                    {
                        ErrorText = "ErrorMessage.10001";
                        valid = false;
                    }
                    else if ((double)value > (PrefabConnection_Pages_CF_CF.GlobalParam_Canal_VertikalOverlap + EPSILON))
                    {
                        ErrorText = "ErrorMessage.10005";
                        valid = false;
                    }
                    break;
                default:
                    break;
            }

            if (valid == true)
                return true; // no failure

            // Reached only when a rule set valid to false, so ErrorText then holds a string-table
            // key.
            args.Failure = true; // there is a failure

            // The key is turned into localized text from the prefab connection string table.
            args.Message = TalmeNex.PrefabConnection_StringTable.GetString(ErrorText);
            return false;
        }

        /// <summary>
        /// Returns a new command through the copy constructor, with the same name, default and
        /// item.
        /// </summary>
        public virtual IValidationCommand clone()
        {
            return new ValueValidation_CF_F(this);
        }

        /// <summary>
        /// Boxes the default captured at construction; assignments to the setter have no effect.
        /// </summary>
        public virtual object DefaultValue
        {
            get
            {
                return _defaultValue;
            }
            set
            {
                // do nothing
            }
        }

        #endregion IValidationCommand Member
    }

    #endregion Validations for foundation with connection

   
    #region ColumnEnums

    /// <summary>
    /// Each enum below is bound to a converter of the same name, which pairs every member with a
    /// localized string for the grid.
    /// </summary>
    [TypeConverter(typeof(Converter_CountOfCanals))]
    public enum eCountOfCanals
    {
        no,
        one,
        two
    }

    [TypeConverter(typeof(Converter_SupportGradient))]
    public enum eSupportGradient
    {
        horizontal,
        gradient,
        horizontal_custom
    }

    [TypeConverter(typeof(Converter_ColumnCanalCount))]
    public enum eColumnCanalCount
    {
        Canals_4,
        Canals_6_short_Side,
        Canals_6_long_Side
    }

    [TypeConverter(typeof(Converter_ColumnCanalDirection))]
    public enum eColumnCanalDirection
    {
        short_Distance,
        long_Distance
    }

    [TypeConverter(typeof(Converter_ConnectionBarDirection))]
    public enum eConnectionBarDirection
    {
        Long_Side,
        Short_Side
    }

    #endregion ColumnEnums



    #region TabPages of connection with beam


    /// <summary>
    /// Two tab pages, each with its own PrefabConnection_Item_CB_1; PagesItem2 carries
    /// PropertyOrder 0 and PagesItem1 carries 1.
    /// </summary>
    [GlobalizedType(BaseName = "NP_PrefabConnection_StringTable")]
    public class PrefabConnection_Pages_CB_1_inner : DordaVik.PG_Data.PropertyTabPagesBaseClass
    {
        PrefabConnection_Item_CB_1 m_PagesItem1;
        PrefabConnection_Item_CB_1 m_PagesItem2;

        [Browsable(true)]
        [GlobalizedProperty(DisplayNameId = "Pages_CB_1_inner.Page2")]
        [PropertySvg(ActiveSvgFile = "Connection_CB_1_innerB")]
        [PropertyOrder(0)]
        public PrefabConnection_Item_CB_1 PagesItem2
        {
            get { return m_PagesItem2; }
            set { m_PagesItem2 = value; }
        }

        [GlobalizedProperty(DisplayNameId = "Pages_CB_1_inner.Page1")]
        [PropertyOrder(1)]
        [PropertySvg(ActiveSvgFile = "Connection_CB_1_innerA")]
        [Browsable(true)]
        public PrefabConnection_Item_CB_1 PagesItem1
        {
            get { return m_PagesItem1; }
            set { m_PagesItem1 = value; }
        }

        /// <summary>
        /// Both items are created here, so neither page property is null after construction unless
        /// a caller assigns null.
        /// </summary>
        public PrefabConnection_Pages_CB_1_inner()
        {
            m_PagesItem1 = new PrefabConnection_Item_CB_1();
            m_PagesItem2 = new PrefabConnection_Item_CB_1();
        }
    }

    /// <summary>
    /// The same layout as PrefabConnection_Pages_CB_1_inner, with PrefabConnection_Item_CB_2 items
    /// and their own SVG files.
    /// </summary>
    [GlobalizedType(BaseName = "NP_PrefabConnection_StringTable")]
    public class PrefabConnection_Pages_CB_2_inner : DordaVik.PG_Data.PropertyTabPagesBaseClass
    {
        PrefabConnection_Item_CB_2 m_PagesItem1;
        PrefabConnection_Item_CB_2 m_PagesItem2;

        [Browsable(true)]
        [PropertySvg(ActiveSvgFile = "Connection_CB_2_innerB")]
        [PropertyOrder(0)]
        [GlobalizedProperty(DisplayNameId = "Pages_CB_2_inner.Page2")]
        public PrefabConnection_Item_CB_2 PagesItem2
        {
            get { return m_PagesItem2; }
            set { m_PagesItem2 = value; }
        }

        [Browsable(true)]
        [PropertySvg(ActiveSvgFile = "Connection_CB_2_innerA")]
        [PropertyOrder(1)]
        [GlobalizedProperty(DisplayNameId = "Pages_CB_2_inner.Page1")]
        public PrefabConnection_Item_CB_2 PagesItem1
        {
            get { return m_PagesItem1; }
            set { m_PagesItem1 = value; }
        }

        public PrefabConnection_Pages_CB_2_inner()
        {
            m_PagesItem1 = new PrefabConnection_Item_CB_2();
            m_PagesItem2 = new PrefabConnection_Item_CB_2();
        }
    }
    #endregion TabPages of connection with beam

    #region TabPages of connection with column and foundation


    /// <summary>
    /// Pairs the column-side item with the foundation-side item and owns the two static overlap
    /// values that link them.
    /// </summary>
    [GlobalizedType(BaseName = "NP_PrefabConnection_StringTable")]
    public class PrefabConnection_Pages_CF_CF : DordaVik.PG_Data.PropertyTabPagesBaseClass
    {
        PrefabConnection_Item_CF_C m_PagesItem1;
        [Browsable(true)]
        [PropertyOrder(0)]
        [GlobalizedProperty(DisplayNameId = "Pages_CF_CF.Page1")]
        [PropertySvg(ActiveSvgFile = "Connection_CF_C")]
        public PrefabConnection_Item_CF_C PagesItem1
        {
            get { return m_PagesItem1; }
            set { m_PagesItem1 = value; }
        }

        PrefabConnection_Item_CF_F m_PagesItem2;
        [Browsable(true)]
        [PropertyOrder(1)]
        [PropertySvg(ActiveSvgFile = "Connection_CF_F")]
        [GlobalizedProperty(DisplayNameId = "Pages_CF_CF.Page2")]
        public PrefabConnection_Item_CF_F PagesItem2
        {
            get { return m_PagesItem2; }
            set { m_PagesItem2 = value; }
        }

        /// <summary>
        /// Static, so one value is shared by every instance; ValueValidation_CF_F uses it as the
        /// upper limit for the connection-bar overlap.
        /// </summary>
        static private double m_GlobalParam_Canal_VertikalOverlap;
        [Browsable(false)]
        [TypeConverter(typeof(Converter_Dimension))]
        static public double GlobalParam_Canal_VertikalOverlap
        {
            get { return m_GlobalParam_Canal_VertikalOverlap; }
            set { m_GlobalParam_Canal_VertikalOverlap = value; }
        }

        /// <summary>
        /// Static backing store mirrored by
        /// PrefabConnection_Item_CF_F.ConnectionBar_VertikalOverlap, which reads it on every get
        /// and writes it on every set.
        /// </summary>
        static private double m_GlobalParam_ConnectionBar_VertikalOverlap;
        [Browsable(false)]
        [TypeConverter(typeof(Converter_Dimension))]
        static public double GlobalParam_ConnectionBar_VertikalOverlap
        {
            get { return m_GlobalParam_ConnectionBar_VertikalOverlap; }
            set { m_GlobalParam_ConnectionBar_VertikalOverlap = value; }
        }

        /// <summary>
        /// Creating any instance resets both shared statics to 300, which also changes what
        /// existing items read.
        /// </summary>
        public PrefabConnection_Pages_CF_CF()
        {
            m_PagesItem1 = new PrefabConnection_Item_CF_C();
            m_PagesItem2 = new PrefabConnection_Item_CF_F();

            m_PagesItem1.SelectedTyp = "CF_1";
            m_GlobalParam_Canal_VertikalOverlap = 300.0;
            m_GlobalParam_ConnectionBar_VertikalOverlap = 300.0;
            // Pushes the statics into the items through their property setters, so the foundation
            // item's setter writes the same value back to its static.
            SetTheGlobalTabPagesData(m_GlobalParam_Canal_VertikalOverlap, m_GlobalParam_ConnectionBar_VertikalOverlap);
        }
        
        /// <summary>
        /// The first value goes to the column item's canal overlap and the second to the foundation
        /// item's connection-bar overlap, so callers must keep that order.
        /// </summary>
        public void SetTheGlobalTabPagesData(double global_data1, double global_data2)
        {
            m_PagesItem1.Canal_VertikalOverlap = global_data1;
            m_PagesItem2.ConnectionBar_VertikalOverlap= global_data2;
        }

        /// <summary>
        /// After deserialization the items receive whatever the statics hold at that moment, and
        /// SelectedTyp is set again before the base class runs its own update.
        /// </summary>
        public override DordaVik.PG_Data.PropertyTabPagesBaseClass UpdateAfterDeserialize()
        {
            SetTheGlobalTabPagesData(m_GlobalParam_Canal_VertikalOverlap, m_GlobalParam_ConnectionBar_VertikalOverlap);
            m_PagesItem1.SelectedTyp = "CF_1";
            return base.UpdateAfterDeserialize();
        }
    }
    #endregion TabPages of connection with column and foundation

    #region Converters
    /// <summary>
    /// Maps each eCountOfCanals member to its localized text through addPair.
    /// </summary>
    class Converter_CountOfCanals : Dormebex.TypeConverters.Converter_EnumString
    {
        public Converter_CountOfCanals()
            : base(typeof(eCountOfCanals))
        {
            addPair(eCountOfCanals.no, TalmeNex.PrefabConnection_StringTable.GetString("Converter_CountOfCanals.no"));
            addPair(eCountOfCanals.one, TalmeNex.PrefabConnection_StringTable.GetString("Converter_CountOfCanals.one"));
            addPair(eCountOfCanals.two, TalmeNex.PrefabConnection_StringTable.GetString("Converter_CountOfCanals.two"));
        }
    }

    /// <summary>
    /// Maps the three eSupportGradient members to localized text.
    /// </summary>
    class Converter_SupportGradient : Dormebex.TypeConverters.Converter_EnumString
    {
        public Converter_SupportGradient()
            : base(typeof(eSupportGradient))
        {
            addPair(eSupportGradient.horizontal, TalmeNex.PrefabConnection_StringTable.GetString("Converter_SupportGradient.horizontal"));
            addPair(eSupportGradient.gradient, TalmeNex.PrefabConnection_StringTable.GetString("Converter_SupportGradient.gradient"));
            addPair(eSupportGradient.horizontal_custom, TalmeNex.PrefabConnection_StringTable.GetString("Converter_SupportGradient.horizontal_custom"));
        }
    }

    /// <summary>
    /// Maps the three eColumnCanalCount members to localized text.
    /// </summary>
    class Converter_ColumnCanalCount : Dormebex.TypeConverters.Converter_EnumString
    {
        public Converter_ColumnCanalCount()
            : base(typeof(eColumnCanalCount))
        {
            addPair(eColumnCanalCount.Canals_4, TalmeNex.PrefabConnection_StringTable.GetString("Converter_ColumnCanalCount.Canals_4"));
            addPair(eColumnCanalCount.Canals_6_short_Side, TalmeNex.PrefabConnection_StringTable.GetString("Converter_ColumnCanalCount.Canals_6_short_Side"));
            addPair(eColumnCanalCount.Canals_6_long_Side, TalmeNex.PrefabConnection_StringTable.GetString("Converter_ColumnCanalCount.Canals_6_long_Side"));
        }
    }

    /// <summary>
    /// Maps both eColumnCanalDirection members to localized text.
    /// </summary>
    class Converter_ColumnCanalDirection : Dormebex.TypeConverters.Converter_EnumString
    {
        public Converter_ColumnCanalDirection()
            : base(typeof(eColumnCanalDirection))
        {
            addPair(eColumnCanalDirection.short_Distance, TalmeNex.PrefabConnection_StringTable.GetString("Converter_ColumnCanalDirection.short_Distance"));
            addPair(eColumnCanalDirection.long_Distance, TalmeNex.PrefabConnection_StringTable.GetString("Converter_ColumnCanalDirection.long_Distance"));
        }
    }

    /// <summary>
    /// Maps both eConnectionBarDirection members to localized text; used by
    /// PrefabConnection_Item_CF_F.ConnectionBarDirection through the enum's TypeConverter.
    /// </summary>
    class Converter_ConnectionBarDirection : Dormebex.TypeConverters.Converter_EnumString
    {
        public Converter_ConnectionBarDirection()
            : base(typeof(eConnectionBarDirection))
        {
            addPair(eConnectionBarDirection.Long_Side, TalmeNex.PrefabConnection_StringTable.GetString("Converter_ConnectionBarDirection.Long_Side"));
            addPair(eConnectionBarDirection.Short_Side, TalmeNex.PrefabConnection_StringTable.GetString("Converter_ConnectionBarDirection.Short_Side"));
        }
    }

    #endregion Converters
}
