/*
 * Holds the labelling settings of a layout catalog entry and the resource helpers they use.
 * Resources reads catalog texts and a path from a native DLL. When the native call reports
 * nothing, it falls back to the caller's default text. It also keeps one shared string table,
 * built once in its static constructor. LayoutEntry groups four setting categories for a property
 * grid. DrawingText pairs each labelling flag with a text-format object and registers a visibility
 * command under each property's name, which its setters and OnChangeViewDirection later look up by
 * that same name.
 */
using System;
using System.Runtime.InteropServices;
using System.Resources;
using System.Reflection;
using System.ComponentModel;
using System.Text;
using System.Windows.Forms;
using System.Drawing.Design;

using Dormebex.UITypeEditors;
using Dormebex.TypeConverters;
using Dormebex.PropertyGrid.Commands;
using Dormebex.PropertyGrid.Attribut;

namespace Dormebex.PrecastUnits.Catalog.Layout
{
    #region Resources

    /// <summary>
    /// Exists only so the shared string table can be built from a LayoutResourceManager; it adds no
    /// members beyond the base constructor call.
    /// </summary>
    internal class LayoutStringTable : Dormebex.Resource.NemStringTable
    {
        public LayoutStringTable(LayoutResourceManager resourceManager) : base(resourceManager) { }
    }

    /// <summary>
    /// Static access point for localized strings. Texts come either from the native catalog
    /// functions or from the managed resource table created in the static constructor.
    /// </summary>
    public class Resources
    {
        /// <summary>
        /// Assigned once in the static constructor and shared by every caller in the process.
        /// </summary>
        private static LayoutResourceManager m_ResourceManager;
        /// <summary>
        /// Wraps m_ResourceManager and is created right after it; getString and StringTable both
        /// read through this instance.
        /// </summary>
        private static Dormebex.Resource.NemStringTable m_StringResource;

        /// <summary>
        /// Native catalog lookup, bound by its exact exported entry-point name with cdecl and ANSI
        /// marshalling. It fills lpString up to nMaxCount characters and returns an int that the
        /// managed wrappers treat as zero for "nothing found".
        /// </summary>
        [DllImport("LayoutSettingsVw.dll", EntryPoint = "?getCatalogText@@YAHHHPADHPBD@Z", CharSet = CharSet.Ansi, CallingConvention = CallingConvention.Cdecl)]
        private static extern int getCatalogText(int iTextNr, int iLineNr, StringBuilder lpString, int nMaxCount,
            [MarshalAs(UnmanagedType.LPStr)] string lpDefault);

        /// <summary>
        /// Same signature as getCatalogText, bound to a separate export. It is called only by
        /// getStringCatalogEx.
        /// </summary>
        [DllImport("LayoutSettingsVw.dll", EntryPoint = "?getCatalogTextEx@@YAHHHPADHPBD@Z", CharSet = CharSet.Ansi, CallingConvention = CallingConvention.Cdecl)]
        private static extern int getCatalogTextEx(int iTextNr, int iLineNr, StringBuilder lpString, int nMaxCount,
            [MarshalAs(UnmanagedType.LPStr)] string lpDefault);

        /// <summary>
        /// Fills lpString with a path of at most nMaxCount characters. PathETC treats a positive
        /// return value as success.
        /// </summary>
        [DllImport("LayoutSettingsVw.dll", EntryPoint = "?getPathETC@CLayoutSettingsVw_Resources@@SAHPADH@Z", CharSet = CharSet.Ansi, CallingConvention = CallingConvention.Cdecl)]
        private static extern int getPathETC(StringBuilder lpString, int nMaxCount);
        /// <summary>
        /// Looks up line iLineNr of catalog text iTextKey through getCatalogTextEx. If the native
        /// call returns zero, defaultText is returned unchanged; otherwise the buffer contents are
        /// returned. defaultText must not be null, because its Length sizes the buffer.
        /// </summary>
        public static string getStringCatalogEx(int iTextKey, string defaultText, int iLineNr)
        {
            StringBuilder str = new StringBuilder();
            // The buffer is at least 255 characters and grows to three times the default text's
            // length for long defaults. For example, "nein" (4 chars) gives max(255, 12) = 255,
            // while a 100-char default gives 300.
            str.Capacity = Math.Max(255, 3 * defaultText.Length);
            // The buffer's capacity is passed as nMaxCount, so the native side is told how much
            // room the StringBuilder has.
            if (getCatalogTextEx(iTextKey, iLineNr, str, str.Capacity, defaultText) == 0)
                return defaultText;
            else
                return str.ToString();
        }
        /// <summary>
        /// Same pattern as getStringCatalogEx but through getCatalogText. The enum converters below
        /// use it to label each enum value, passing a German fallback text for each line.
        /// </summary>
        public static string getStringCatalog(int iTextKey, string defaultText, int iLineNr)
        {
            StringBuilder str = new StringBuilder();
            str.Capacity = Math.Max(255, 3 * defaultText.Length);
            if (getCatalogText(iTextKey, iLineNr, str, str.Capacity, defaultText) == 0)
                return defaultText;
            else
                return str.ToString();
        }

        /// <summary>
        /// Asks the native side for the path on every read, with nothing cached. A non-positive
        /// return gives string.Empty, so callers get an empty string rather than null.
        /// </summary>
        public static string PathETC
        {
            get
            {
                StringBuilder str = new StringBuilder();
                str.Capacity = 255;
                // A result of zero or below counts as failure here, whereas the catalog wrappers
                // test only for zero.
                if (getPathETC(str, str.Capacity) > 0)
                    return str.ToString();
                else
                    return string.Empty;
            }
        }

        /// <summary>
        /// Runs once, before the first use of any static member, so getString, StringTable and
        /// ResourceManager always see both fields set.
        /// </summary>
        static Resources()
        {
            // Resources are read from the base name "SettingsUC_StringTable" in the assembly
            // containing this code. The manager must exist before the string table that wraps it.
            m_ResourceManager = new LayoutResourceManager("SettingsUC_StringTable", Assembly.GetExecutingAssembly());
            m_StringResource = new LayoutStringTable(m_ResourceManager);
        }

        /// <summary>
        /// Forwards the id straight to the shared string table; what happens for an unknown id
        /// depends on NemStringTable.
        /// </summary>
        public static string getString(string ids)
        {
            return m_StringResource.GetString(ids);
        }

        /// <summary>
        /// Exposes the same shared table instance that getString uses, not a copy.
        /// </summary>
        public static Dormebex.Resource.NemStringTable StringTable
        {
            get
            {
                return m_StringResource;
            }
        }
        /// <summary>
        /// Returns the manager typed as the framework ResourceManager, for callers that need the
        /// standard API rather than the string table.
        /// </summary>
        public static ResourceManager ResourceManager
        {
            get
            {
                return m_ResourceManager;
            }
        }
    }

    #endregion

    /// <summary>
    /// Top-level object shown in the property grid for one layout. PropertyOrder 1–4 fixes the
    /// order of its four expandable groups, and GlobalizedProperty carries each group's
    /// display-name resource id.
    /// </summary>
    public class LayoutEntry : IdEntry
    {
        /// <summary>
        /// The three groups besides General are created in the constructor and stay the same
        /// instances for the object's lifetime, since their properties have no setters.
        /// </summary>
        private CatViews m_Views;
        private CatElementTypes m_ElementTypes;
        private CatVisibility m_Visibility;

        /// <summary>
        /// A new CatGeneral goes to the base class, and the General property reads it back from
        /// there instead of keeping its own field.
        /// </summary>
        public LayoutEntry()
            : base(new CatGeneral())
        {
            m_Views = new CatViews();
            m_ElementTypes = new CatElementTypes();
            m_Visibility = new CatVisibility();
        }
        [Browsable(true), PropertyOrder(1), GlobalizedProperty(DisplayNameId = "9700382_1")]
        public CatGeneral General { get { return (CatGeneral)(object)CellID; } }

        [Browsable(true), PropertyOrder(2), GlobalizedProperty(DisplayNameId = "9701437")]
        public CatViews Views { get { return m_Views; } }

        [Browsable(true), PropertyOrder(3), GlobalizedProperty(DisplayNameId = "9701486")]
        public CatElementTypes ElementTypes { get { return m_ElementTypes; } }

        [Browsable(true), PropertyOrder(4), GlobalizedProperty(DisplayNameId = "9701413")]
        public CatVisibility Visibility { get { return m_Visibility; } }
    }

    /// <summary>
    /// Labelling options for drawing output, laid out in eight grid categories (CategoryOrder 1–8).
    /// Each category has a selector or check box at PropertyOrder 1 and a text-format object at
    /// PropertyOrder 2; the edge category has five entries. Visibility of every entry is driven by
    /// the PropertyCommand registered under its property name.
    /// </summary>
    public class DrawingText : LayoutCategory
    {
        #region converter classes

        class Converter_PanelLabel : Dormebex.TypeConverters.Converter_EnumString
        {
            public Converter_PanelLabel()
                : base(typeof(PanelLabelFlag))
            {
                // One catalog text number serves all three entries; only the line number changes,
                // so adding an enum value means adding the next line here.
                int n = 9701453;
                addPair(PanelLabelFlag.no, Resources.getStringCatalog(n, "nein", 1));
                addPair(PanelLabelFlag.bottom_left_as_placed, Resources.getStringCatalog(n, "lagerichtig links", 2));
                addPair(PanelLabelFlag.centrally_in_panel, Resources.getStringCatalog(n, "mittig in Platte", 3));
            }
        }

        class Converter_SmartSymbolLabel : Dormebex.TypeConverters.Converter_EnumString
        {
            public Converter_SmartSymbolLabel()
                : base(typeof(SmartSymbolLabelFlag))
            {
                int n = 9701539;
                addPair(SmartSymbolLabelFlag.no, Resources.getStringCatalog(n, "nein", 1));
                addPair(SmartSymbolLabelFlag.yes, Resources.getStringCatalog(n, "ja", 2));
                addPair(SmartSymbolLabelFlag.catalog_text, Resources.getStringCatalog(n, "lt. EBT-Katalog", 3));
            }
        }

        #endregion

        #region members

        /// <summary>
        /// The TypeConverter attribute makes the grid show the localized strings from
        /// Converter_PanelLabel instead of the raw member names.
        /// </summary>
        [TypeConverter(typeof(Converter_PanelLabel))]
        public enum PanelLabelFlag
        {
            no,
            bottom_left_as_placed,
            centrally_in_panel
        }
        /// <summary>
        /// Like every enum field here it starts at the zero member, so a new instance shows "no"
        /// until a value is set.
        /// </summary>
        private PanelLabelFlag m_PanelLabel;
        /// <summary>
        /// The text objects are created by field initializers, so they already exist when the
        /// constructor body passes them to resetSvgCommands.
        /// </summary>
        private GeneralText m_PanelLabelText = new GeneralText();

        [TypeConverter(typeof(Converter_SmartSymbolLabel))]
        public enum SmartSymbolLabelFlag
        {
            no,
            yes,
            catalog_text
        }
        private SmartSymbolLabelFlag m_SmartSymbolLabel;
        private GeneralText m_SmartSymbolLabelText = new GeneralText();

        /// <summary>
        /// The bool options start as false, and EdgeMinLength starts at 0.
        /// </summary>
        private bool m_ReinforcementMarkNumber;
        private PosNrText m_ReinforcementMarkNumberText = new PosNrText();

        private bool m_FixtureMarkNumber;
        private PosNrText m_FixtureMarkNumberText = new PosNrText();

        private bool m_BarOverlap;

        private bool m_SlopingEdgesLength;

        private double m_EdgeMinLength;
        private EdgesText m_EdgeText = new EdgesText();
        private UnitsShort m_EdgeUnit;
      
        private bool m_BarsBetweenGirders;
        private GeneralText m_BarsBetweenGirdersText = new GeneralText();

        private bool m_Miter;
        private GeneralText m_MiterText = new GeneralText();

        private bool m_NumerationHollowObjects;
        private GeneralText m_NumerationHollowObjectsText = new GeneralText();

        #endregion

        /// <summary>
        /// Registers one PropertyCommand per displayed property, adds a range check for
        /// EdgeMinLength, and, when a drawing command is given, attaches it and resets the preview
        /// commands of each text object.
        /// </summary>
        public DrawingText(Dormebex.PropertyGrid.Commands.ISvgCommand drawing)
        {
            // These names must match the property names exactly, because the SlopingEdgesLength
            // setter and OnChangeViewDirection look commands up by these strings. All 19
            // registered names are used there.
            PropertyCommands.Add(new PropertyCommand("PanelLabel", true, false));
            PropertyCommands.Add(new PropertyCommand("PanelText", true, false));
            PropertyCommands.Add(new PropertyCommand("SmartSymbolLabel", true, false));
            PropertyCommands.Add(new PropertyCommand("SmartSymbolLabelText", true, false));
            PropertyCommands.Add(new PropertyCommand("ReinforcementMarkNumber", true, false));
            PropertyCommands.Add(new PropertyCommand("ReinforcementMarkNumberText", true, false));
            PropertyCommands.Add(new PropertyCommand("FixtureMarkNumber", true, false));
            PropertyCommands.Add(new PropertyCommand("FixtureMarkNumberText", true, false));

            PropertyCommands.Add(new PropertyCommand("BarOverlap", true, false));

            PropertyCommands.Add(new PropertyCommand("SlopingEdgesLength", true, false));
            PropertyCommands.Add(new PropertyCommand("EdgeMinLength", true, false));
            PropertyCommands.Add(new PropertyCommand("EdgeUnit", true, false));
            PropertyCommands.Add(new PropertyCommand("EdgeText", true, false));

            PropertyCommands.Add(new PropertyCommand("BarsBetweenGirders", true, false));
            PropertyCommands.Add(new PropertyCommand("BarsBetweenGirdersText", true, false));

            PropertyCommands.Add(new PropertyCommand("Miter", true, false));
            PropertyCommands.Add(new PropertyCommand("MiterText", true, false));

            PropertyCommands.Add(new PropertyCommand("NumerationHollowObjects", true, false));
            PropertyCommands.Add(new PropertyCommand("NumerationHollowObjectsText", true, false));

            // EdgeMinLength is the only property given a validation command.
            PropertyValidationCommands.Add(new PropertyValidationCommand("EdgeMinLength", true, 0d, false, 0d));

            // With a null drawing, nothing is added to SvgCommands and resetSvgCommands is not
            // called for the initial text objects. The property setters still call it whenever a
            // non-null text is assigned later.
            if (drawing != null)
            {
                SvgCommands.Add(drawing);

                // Each call comes after SvgCommands.Add, so it runs with the drawing already
                // registered. The fields are passed by ref, so resetSvgCommands can work on the
                // stored reference itself.
                resetSvgCommands(ref m_PanelLabelText);
                resetSvgCommands(ref m_SmartSymbolLabelText);
                resetSvgCommands(ref m_ReinforcementMarkNumberText);
                resetSvgCommands(ref m_FixtureMarkNumberText);
                resetSvgCommands(ref m_EdgeText);
                resetSvgCommands(ref m_BarsBetweenGirdersText);
                resetSvgCommands(ref m_MiterText);
                resetSvgCommands(ref m_NumerationHollowObjectsText);
            }
        }

        #region properties

        /// <summary>
        /// Selector for the panel label (category 1). The plain setter stores the value and changes
        /// no visibility.
        /// </summary>
        [PropertyOrder(1)]
        [GlobalizedProperty(CategoryId = "9700383", CategoryOrder = 1, DisplayNameId = "9700329", DescriptionId = "9700490")]
        public PanelLabelFlag PanelLabel
        {
            get
            {
                return m_PanelLabel;
            }
            set
            {
                m_PanelLabel = value;
            }
        }

        /// <summary>
        /// Assigning a new text object replaces the field and, if the object is non-null, re-runs
        /// resetSvgCommands on it, giving it the same treatment as the initial object. A null value
        /// is stored as is.
        /// </summary>
        [PropertyOrder(2)]
        [GlobalizedProperty(CategoryId = "9700383", CategoryOrder = 1, DisplayNameId = "9701593", DescriptionId = "0000000")]
        public GeneralText PanelText
        {
            get { return m_PanelLabelText; }
            set
            {
                m_PanelLabelText = value;
                if (m_PanelLabelText != null)
                    resetSvgCommands(ref m_PanelLabelText);
            }
        }
        /// <summary>
        /// This is the string form used for storage, hidden from the grid. It wraps the type
        /// converter output in the Dormerio string format. The setter goes through PanelText so that
        /// preview commands are reset again.
        /// </summary>
        [Browsable(false)]
        public string PanelTextAttr
        {
            get
            {
                // The default converter registered for GeneralText turns the object into a string,
                // which is then wrapped for storage.
                return Converter_Attribute.toDormerioString(TypeDescriptor.GetConverter(typeof(GeneralText)).ConvertToString(m_PanelLabelText));
            }
            set
            {
                // Assigning through PanelText instead of the field makes the null check and
                // resetSvgCommands run for values loaded from storage too.
                PanelText = (GeneralText)TypeDescriptor.GetConverter(typeof(GeneralText)).ConvertFromString(
                    Converter_Attribute.fromDormerioString(value));
            }
        }

        /// <summary>
        /// Selector for smart-symbol labelling (category 2); its values are shown through
        /// Converter_SmartSymbolLabel.
        /// </summary>
        [PropertyOrder(1)]
        [GlobalizedProperty(CategoryId = "9701534", CategoryOrder = 2, DisplayNameId = "9700329", DescriptionId = "9700491")]
        public SmartSymbolLabelFlag SmartSymbolLabel
        {
            get
            {
                return m_SmartSymbolLabel;
            }
            set
            {
                m_SmartSymbolLabel = value;
            }
        }

        /// <summary>
        /// Same replace-then-reset behaviour as PanelText; a null assignment skips the reset.
        /// </summary>
        [PropertyOrder(2)]
        [GlobalizedProperty(CategoryId = "9701534", CategoryOrder = 2, DisplayNameId = "9701593", DescriptionId = "0000000")]
        public GeneralText SmartSymbolLabelText
        {
            get { return m_SmartSymbolLabelText; }
            set
            {
                m_SmartSymbolLabelText = value;
                if (m_SmartSymbolLabelText != null)
                    resetSvgCommands(ref m_SmartSymbolLabelText);
            }
        }
        /// <summary>
        /// Hidden storage form of SmartSymbolLabelText. The setter goes through the public property
        /// so a loaded value gets its preview commands reset.
        /// </summary>
        [Browsable(false)]
        public string SmartSymbolLabelTextAttr
        {
            get
            {
                return Converter_Attribute.toDormerioString(TypeDescriptor.GetConverter(typeof(GeneralText)).ConvertToString(m_SmartSymbolLabelText));
            }
            set
            {
                SmartSymbolLabelText = (GeneralText)TypeDescriptor.GetConverter(typeof(GeneralText)).ConvertFromString(
                    Converter_Attribute.fromDormerioString(value));
            }
        }

        /// <summary>
        /// Check-box flag for category 3. Editor_CheckBox and Converter_CheckBox control how the
        /// bool is edited and shown in the grid.
        /// </summary>
        [PropertyOrder(1)]
        [Editor(typeof(Editor_CheckBox), typeof(UITypeEditor))]
        [GlobalizedProperty(CategoryId = "9700384", CategoryOrder = 3, DisplayNameId = "9700329", DescriptionId = "9700492")]
        [TypeConverter(typeof(Converter_CheckBox))]
        public bool ReinforcementMarkNumber
        {
            get
            {
                return m_ReinforcementMarkNumber;
            }
            set
            {
                m_ReinforcementMarkNumber = value;
            }
        }

        [PropertyOrder(2)]
        [GlobalizedProperty(CategoryId = "9700384", CategoryOrder = 3, DisplayNameId = "9701593", DescriptionId = "0000000")]
        public PosNrText ReinforcementMarkNumberText
        {
            get { return m_ReinforcementMarkNumberText; }
            set
            {
                m_ReinforcementMarkNumberText = value;
                if (m_ReinforcementMarkNumberText != null)
                    resetSvgCommands(ref m_ReinforcementMarkNumberText);
            }
        }
        /// <summary>
        /// Converts with the PosNrText converter, not the GeneralText one, so this storage string
        /// only fits a PosNrText.
        /// </summary>
        [Browsable(false)]
        public string ReinforcementMarkNumberTextAttr
        {
            get
            {
                return Converter_Attribute.toDormerioString(TypeDescriptor.GetConverter(typeof(PosNrText)).ConvertToString(m_ReinforcementMarkNumberText));
            }
            set
            {
                ReinforcementMarkNumberText = (PosNrText)TypeDescriptor.GetConverter(typeof(PosNrText)).ConvertFromString(
                    Converter_Attribute.fromDormerioString(value));
            }
        }

        /// <summary>
        /// Check-box flag for category 4; it shares its description id with
        /// ReinforcementMarkNumber.
        /// </summary>
        [PropertyOrder(1)]
        [Editor(typeof(Editor_CheckBox), typeof(UITypeEditor))]
        [GlobalizedProperty(CategoryId = "9700385", CategoryOrder = 4, DisplayNameId = "9700329", DescriptionId = "9700492")]
        [TypeConverter(typeof(Converter_CheckBox))]
        public bool FixtureMarkNumber
        {
            get
            {
                return m_FixtureMarkNumber;
            }
            set
            {
                m_FixtureMarkNumber = value;
            }
        }

        [PropertyOrder(2)]
        [GlobalizedProperty(CategoryId = "9700385", CategoryOrder = 4, DisplayNameId = "9701593", DescriptionId = "0000000")]
        public PosNrText FixtureMarkNumberText
        {
            get { return m_FixtureMarkNumberText; }
            set
            {
                m_FixtureMarkNumberText = value;
                if (m_FixtureMarkNumberText != null)
                    resetSvgCommands(ref m_FixtureMarkNumberText);
            }
        }
        /// <summary>
        /// Storage form of FixtureMarkNumberText, built with the PosNrText converter as for the
        /// reinforcement mark number.
        /// </summary>
        [Browsable(false)]
        public string FixtureMarkNumberTextAttr
        {
            get
            {
                return Converter_Attribute.toDormerioString(TypeDescriptor.GetConverter(typeof(PosNrText)).ConvertToString(m_FixtureMarkNumberText));
            }
            set
            {
                FixtureMarkNumberText = (PosNrText)TypeDescriptor.GetConverter(typeof(PosNrText)).ConvertFromString(
                    Converter_Attribute.fromDormerioString(value));
            }
        }

        /// <summary>
        /// First of five entries in the edge category (CategoryOrder 5).
        /// </summary>
        [PropertyOrder(1)]
        [Editor(typeof(Editor_CheckBox), typeof(UITypeEditor))]
        [GlobalizedProperty(CategoryId = "9701500", CategoryOrder = 5, DisplayNameId = "9701597", DescriptionId = "9700482")]
        [TypeConverter(typeof(Converter_CheckBox))]
        public bool BarOverlap
        {
            get
            {
                return m_BarOverlap;
            }
            set
            {
                m_BarOverlap = value;
            }
        }

        [PropertyOrder(2)]
        [Editor(typeof(Editor_CheckBox), typeof(UITypeEditor))]
        [GlobalizedProperty(CategoryId = "9701500", CategoryOrder = 5, DisplayNameId = "9700330", DescriptionId = "9700482")]
        [TypeConverter(typeof(Converter_CheckBox))]
        public bool SlopingEdgesLength
        {
            get
            {
                return m_SlopingEdgesLength;
            }
            set
            {
                m_SlopingEdgesLength = value;
                // Shows EdgeMinLength exactly when this flag is on. The setter does not check the
                // view direction; OnChangeViewDirection combines both conditions.
                PropertyCommands["EdgeMinLength"].Visible = SlopingEdgesLength;
            }
        }

        /// <summary>
        /// Checked by the validation command registered in the constructor. It is visible only
        /// while SlopingEdgesLength is set, and in OnChangeViewDirection only with the main
        /// direction as well.
        /// </summary>
        [PropertyOrder(3)]
        [GlobalizedProperty(CategoryId = "9701500", CategoryOrder = 5, DisplayNameId = "9700728_1", DescriptionId = "9700728_2")]
        [TypeConverter(typeof(Converter_Length_m))]
        public double EdgeMinLength
        {
            get
            {
                return m_EdgeMinLength;
            }
            set
            {
                m_EdgeMinLength = value;
            }
        }

        [PropertyOrder(4)]
        [GlobalizedProperty(CategoryId = "9701500", CategoryOrder = 5, DisplayNameId = "9700823", DescriptionId = "9700464_2")]
        public UnitsShort EdgeUnit
        {
            get
            {
                return m_EdgeUnit;
            }
            set
            {
                m_EdgeUnit = value;
            }
        }

        /// <summary>
        /// Edge text object, replaced and reset the same way as the other text properties.
        /// </summary>
        [PropertyOrder(5)]
        [GlobalizedProperty(CategoryId = "9701500", CategoryOrder = 5, DisplayNameId = "9701593", DescriptionId = "0000000")]
        public EdgesText EdgeText
        {
            get { return m_EdgeText; }
            set
            {
                m_EdgeText = value;
                if (m_EdgeText != null)
                    resetSvgCommands(ref m_EdgeText);
            }
        }
        /// <summary>
        /// Storage form of EdgeText, using the EdgesText converter in both directions.
        /// </summary>
        [Browsable(false)]
        public string EdgeTextAttr
        {
            get
            {
                return Converter_Attribute.toDormerioString(TypeDescriptor.GetConverter(typeof(EdgesText)).ConvertToString(m_EdgeText));
            }
            set
            {
                EdgeText = (EdgesText)TypeDescriptor.GetConverter(typeof(EdgesText)).ConvertFromString(
                    Converter_Attribute.fromDormerioString(value));
            }
        }

        /// <summary>
        /// Check-box flag for category 6, shown only when the main direction is selected.
        /// </summary>
        [PropertyOrder(1)]
        [Editor(typeof(Editor_CheckBox), typeof(UITypeEditor))]
        [GlobalizedProperty(CategoryId = "9701451", CategoryOrder = 6, DisplayNameId = "9700329", DescriptionId = "9700493")]
        [TypeConverter(typeof(Converter_CheckBox))]
        public bool BarsBetweenGirders
        {
            get
            {
                return m_BarsBetweenGirders;
            }
            set
            {
                m_BarsBetweenGirders = value;
            }
        }

        [PropertyOrder(2)]
        [GlobalizedProperty(CategoryId = "9701451", CategoryOrder = 6, DisplayNameId = "9701593", DescriptionId = "0000000")]
        public GeneralText BarsBetweenGirdersText
        {
            get { return m_BarsBetweenGirdersText; }
            set
            {
                m_BarsBetweenGirdersText = value;
                if (m_BarsBetweenGirdersText != null)
                    resetSvgCommands(ref m_BarsBetweenGirdersText);
            }
        }
        /// <summary>
        /// Hidden storage form of BarsBetweenGirdersText, routed through the public setter on load.
        /// </summary>
        [Browsable(false)]
        public string BarsBetweenGirdersTextAttr
        {
            get
            {
                return Converter_Attribute.toDormerioString(TypeDescriptor.GetConverter(typeof(GeneralText)).ConvertToString(m_BarsBetweenGirdersText));
            }
            set
            {
                BarsBetweenGirdersText = (GeneralText)TypeDescriptor.GetConverter(typeof(GeneralText)).ConvertFromString(
                    Converter_Attribute.fromDormerioString(value));
            }
        }

        /// <summary>
        /// Check-box flag for category 7. Unlike the earlier categories, it is visible only when
        /// the main direction is not selected.
        /// </summary>
        [PropertyOrder(1)]
        [Editor(typeof(Editor_CheckBox), typeof(UITypeEditor))]
        [GlobalizedProperty(CategoryId = "9700386", CategoryOrder = 7, DisplayNameId = "9700329", DescriptionId = "9700494")]
        [TypeConverter(typeof(Converter_CheckBox))]
        public bool Miter
        {
            get
            {
                return m_Miter;
            }
            set
            {
                m_Miter = value;
            }
        }

        [PropertyOrder(2)]
        [GlobalizedProperty(CategoryId = "9700386", CategoryOrder = 7, DisplayNameId = "9701593", DescriptionId = "0000000")]
        public GeneralText MiterText
        {
            get { return m_MiterText; }
            set
            {
                m_MiterText = value;
                if (m_MiterText != null)
                    resetSvgCommands(ref m_MiterText);
            }
        }
        /// <summary>
        /// Storage form of MiterText, converted with the GeneralText converter.
        /// </summary>
        [Browsable(false)]
        public string MiterTextAttr
        {
            get
            {
                return Converter_Attribute.toDormerioString(TypeDescriptor.GetConverter(typeof(GeneralText)).ConvertToString(m_MiterText));
            }
            set
            {
                MiterText = (GeneralText)TypeDescriptor.GetConverter(typeof(GeneralText)).ConvertFromString(
                    Converter_Attribute.fromDormerioString(value));
            }
        }

        /// <summary>
        /// Category 8 flag, which follows the same visibility as Miter: shown only outside the main
        /// direction.
        /// </summary>
        [PropertyOrder(1)]
        [Editor(typeof(Editor_CheckBox), typeof(UITypeEditor))]
        [GlobalizedProperty(CategoryId = "9700803", CategoryOrder = 8, DisplayNameId = "9700331", DescriptionId = "9700495")]
        [TypeConverter(typeof(Converter_CheckBox))]
        public bool NumerationHollowObjects
        {
            get
            {
                return m_NumerationHollowObjects;
            }
            set
            {
                m_NumerationHollowObjects = value;
            }
        }

        [PropertyOrder(2)]
        [GlobalizedProperty(CategoryId = "9700803", CategoryOrder = 8, DisplayNameId = "9701593", DescriptionId = "0000000")]
        public GeneralText NumerationHollowObjectsText
        {
            get { return m_NumerationHollowObjectsText; }
            set
            {
                m_NumerationHollowObjectsText = value;
                if (m_NumerationHollowObjectsText != null)
                    resetSvgCommands(ref m_NumerationHollowObjectsText);
            }
        }
        /// <summary>
        /// Hidden storage form of NumerationHollowObjectsText, routed through the public setter so
        /// a non-null loaded value is reset.
        /// </summary>
        [Browsable(false)]
        public string NumerationHollowObjectsTextAttr
        {
            get
            {
                return Converter_Attribute.toDormerioString(TypeDescriptor.GetConverter(typeof(GeneralText)).ConvertToString(m_NumerationHollowObjectsText));
            }
            set
            {
                NumerationHollowObjectsText = (GeneralText)TypeDescriptor.GetConverter(typeof(GeneralText)).ConvertFromString(
                    Converter_Attribute.fromDormerioString(value));
            }
        }

        #endregion

        #region methodes

        /// <summary>
        /// Sets the visibility of all 19 registered commands for the chosen view direction. True
        /// shows categories 1–6 and hides the miter and hollow-object entries; false does the
        /// reverse. The stored values are left unchanged.
        /// </summary>
        internal void OnChangeViewDirection(bool bMainDirectionSelected)
        {
            PropertyCommands["PanelLabel"].Visible = bMainDirectionSelected;
            PropertyCommands["PanelText"].Visible = bMainDirectionSelected;
            PropertyCommands["SmartSymbolLabel"].Visible = bMainDirectionSelected;
            PropertyCommands["SmartSymbolLabelText"].Visible = bMainDirectionSelected;
            PropertyCommands["ReinforcementMarkNumber"].Visible = bMainDirectionSelected;
            PropertyCommands["ReinforcementMarkNumberText"].Visible = bMainDirectionSelected;
            PropertyCommands["FixtureMarkNumber"].Visible = bMainDirectionSelected;
            PropertyCommands["FixtureMarkNumberText"].Visible = bMainDirectionSelected;
            
            PropertyCommands["BarOverlap"].Visible = bMainDirectionSelected;
            
            PropertyCommands["SlopingEdgesLength"].Visible = bMainDirectionSelected;
            // Needs both conditions. For example, with the main direction selected but
            // SlopingEdgesLength false, the minimum length stays hidden.
            PropertyCommands["EdgeMinLength"].Visible = bMainDirectionSelected && SlopingEdgesLength;
            PropertyCommands["EdgeUnit"].Visible = bMainDirectionSelected;
            PropertyCommands["EdgeText"].Visible = bMainDirectionSelected;
            
            PropertyCommands["BarsBetweenGirders"].Visible = bMainDirectionSelected;
            PropertyCommands["BarsBetweenGirdersText"].Visible = bMainDirectionSelected;
            
            // These four use the negated flag, so exactly one of the two sets of categories is
            // visible after each call.
            PropertyCommands["Miter"].Visible = !bMainDirectionSelected;
            PropertyCommands["MiterText"].Visible = !bMainDirectionSelected;
            PropertyCommands["NumerationHollowObjects"].Visible = !bMainDirectionSelected;
            PropertyCommands["NumerationHollowObjectsText"].Visible = !bMainDirectionSelected;
        }

        #endregion
    
    }
}
