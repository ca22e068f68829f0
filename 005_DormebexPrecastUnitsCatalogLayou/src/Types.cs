/*
 * Defines the sheet page-size settings shown in a property grid, and the user control that hosts
 * the layout settings editor. SheetGeneral holds a SheetSize whose setters mark which fields were
 * assigned. When the grid hands back a new SheetSize, only the marked fields are copied into the
 * held instance, and then a data exchange is triggered. Converter_PageSize turns a SheetSize into
 * text of the form "<kind>, <orientation>" or "<width>x<height>" and back, and rebuilds instances
 * from the grid's sub-property values. SettingsEditor wraps a BaseDLG_Ctrl, shows it for
 * AllDataBaseClass objects, restores its layout from a current-user registry key on load, and
 * writes it back when closing.
 */
using System;
using System.Collections;
using System.Drawing;
using System.Globalization;
using Microsoft.Win32;
using System.ComponentModel;
using Dormebex.TypeConverters;
using Dormebex.NBase.NKonverter;
using Dormebex.BeltaNo.KonverterBase;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid;
using Dormebex.PropertyGrid.Commands;
using Dormebex.PropertyGrid.Descriptor;
using Dormebex.PropertyGrid.PGContainer;

namespace Dormebex.PrecastUnits.Catalog.Layout
{
    /// <summary>
    /// Page-size category of a sheet. The constructor creates its own SheetSize, so Size starts
    /// non-null, and points ResourceManager at the module's resources.
    /// </summary>
    public class SheetGeneral : CellID
    {
        private SheetSize m_Size;

        public SheetGeneral()
            : base()
        {
            m_Size = new SheetSize();
            ResourceManager = Resources.ResourceManager;
        }

        //property Size
        [TypeConverter(typeof(Converter_PageSize))]
        [PropertyOrder(3)]
        [GlobalizedProperty(CategoryId = "9700551", CategoryOrder = 1, DisplayNameId = "9700498_1", DescriptionId = "9700498_2")]
        public SheetSize Size
        {
            get { return m_Size; }
            set
            {
                // A SheetSize from Converter_PageSize.CreateInstance or ConvertFrom has flags set
                // only for the properties assigned there, so only those overwrite m_Size. Example:
                // switching from Custom to A3 in the grid sets Kind (and Orientation if present)
                // but not Width or Height, so the stored custom dimensions stay in m_Size. Kind is
                // copied through its setter, which also updates m_Size's row visibility.
                if (value.m_bKind) m_Size.Kind = value.Kind;
                if (value.m_bOrientation) m_Size.Orientation = value.Orientation;
                if (value.m_bWidth) m_Size.Width = value.Width;
                if (value.m_bHeight) m_Size.Height = value.Height;

                // Runs only after all flagged fields are copied, so the exchange sees the merged
                // size.
                LayoutCategory.doDataExchange(-1, 1);
            }
        }

        // internal class definition

        [TypeConverter(typeof(Converter_PageSize))]
        public class SheetSize : DynamicTypeDescriptor
        {
            #region Kind properties

            /// <summary>
            /// Kind picks a standard sheet or Custom. A4 is member 0, so it is also the value of
            /// any unassigned SheetKind, which GetStandardValues relies on.
            /// </summary>
            [TypeConverter(typeof(Converter_SheetKind))]
            public enum SheetKind
            {
                A4,
                A3,
                A2,
                A1,
                A0,
                Custom
            }

            [GlobalizedProperty(DisplayNameId = "9700498_1", DescriptionId = "9700498_2")]
            [PropertyOrder(0)]
            public SheetKind Kind
            {
                get { return m_Kind; }
                // Besides storing and flagging the kind, the setter switches which rows the grid
                // shows. A standard kind shows Orientation and hides Width and Height; Custom does
                // the reverse. The three PropertyCommands are looked up by name, so they must
                // already exist. The constructor adds them and sets m_Kind directly rather than
                // through this setter.
                set
                {
                    m_Kind = value;
                    m_bKind = true;
                    PropertyCommands["Orientation"].Visible = (m_Kind != SheetKind.Custom);
                    PropertyCommands["Width"].Visible = (m_Kind == SheetKind.Custom);
                    PropertyCommands["Height"].Visible = (m_Kind == SheetKind.Custom);
                }
            }
            
            /// <summary>
            /// Custom takes its display name from a plain string resource, while the standard kinds
            /// use the catalog.
            /// </summary>
            private class Converter_SheetKind : Converter_EnumString
            {
                public Converter_SheetKind()
                    : base(typeof(SheetKind))
                {
                    int nCatalogNr = 9701303;
                    addPair(SheetKind.A4, Resources.getStringCatalog(nCatalogNr, "A4", 1));
                    addPair(SheetKind.A3, Resources.getStringCatalog(nCatalogNr, "A3", 2));
                    addPair(SheetKind.A2, Resources.getStringCatalog(nCatalogNr, "A2", 3));
                    addPair(SheetKind.A1, Resources.getStringCatalog(nCatalogNr, "A1", 4));
                    addPair(SheetKind.A0, Resources.getStringCatalog(nCatalogNr, "A0", 5));
                    addPair(SheetKind.Custom, Resources.getString("IDS_CUSTOM"));
                }

                /// <summary>
                /// Builds the drop-down list once and caches it in Values. Only five entries are
                /// created. Index 0 is left at its default value, which is A4, and indexes 1 to 4
                /// get A3 to A0. Custom is therefore not offered in the list.
                /// </summary>
                public override TypeConverter.StandardValuesCollection
                    GetStandardValues(ITypeDescriptorContext context)
                {
                    if (Values == null)
                    {
                        SheetKind[] kinds = new SheetKind[5];
                        kinds[1] = SheetKind.A3;
                        kinds[2] = SheetKind.A2;
                        kinds[3] = SheetKind.A1;
                        kinds[4] = SheetKind.A0;
                        Values = new TypeConverter.StandardValuesCollection(kinds);
                    }

                    return Values;
                }
            }
            #endregion Kind properties

            #region Orientation properties

            [TypeConverter(typeof(Converter_SheetOrientation))]
            public enum SheetOrientation
            {
                
                Portrait,
                Landscape
            }

            [GlobalizedProperty(DisplayNameId = "9700499_1", DescriptionId = "9700499_2")]
            [PropertyOrder(1)]
            public SheetOrientation Orientation
            {
                get { return m_Orientation; }
                set
                {
                    // Orientation only matters for standard kinds: ConvertTo and CreateInstance
                    // ignore it when Kind is Custom.
                    m_Orientation = value;
                    m_bOrientation = true;
                } 
            }

            private class Converter_SheetOrientation : Converter_EnumString
            {
                public Converter_SheetOrientation()
                    : base(typeof(SheetOrientation))
                {
                    int nCatalogNr = 9701306;
                    addPair(SheetOrientation.Portrait, Resources.getStringCatalog(nCatalogNr, "Hoch", 1));
                    addPair(SheetOrientation.Landscape, Resources.getStringCatalog(nCatalogNr, "Quer", 2));
                }
            }
            #endregion Orientation properties

            #region global properties

            private SheetKind m_Kind;
            private SheetOrientation m_Orientation;
            private double m_Height;
            private double m_Width;

            /// <summary>
            /// Width is shown only for Custom, like Height. Setting either one raises its flag, and
            /// ConvertTo writes both with the current culture's default number format.
            /// </summary>
            [GlobalizedProperty(DisplayNameId = "9700497_1", DescriptionId = "9700497_2")]
            [TypeConverter(typeof(Fdouble))]
            [PropertyOrder(2)]
            public double Width
            {
                get { return m_Width; }
                set
                {
                    m_Width = value;
                    m_bWidth = true;
                }
            }

            [GlobalizedProperty(DisplayNameId = "9700496_1", DescriptionId = "9700496_2")]
            [TypeConverter(typeof(Fdouble))]
            [PropertyOrder(3)]
            public double Height
            {
                get { return m_Height; }
                set
                {
                    m_Height = value;
                    m_bHeight = true;
                }
            }

            #endregion global properties

            /// <summary>
            /// Change flags read by the SheetGeneral.Size setter. Each becomes true when its
            /// property setter runs. Nothing here resets them after construction, so the instance
            /// held as m_Size keeps any flag it has once raised.
            /// </summary>
            public bool m_bKind;
            public bool m_bOrientation;
            public bool m_bHeight;
            public bool m_bWidth;

            /// <summary>
            /// Defaults are A4 portrait, 210 by 297. The fields are assigned directly, bypassing
            /// the setters, so every flag starts false. The commands are registered here because
            /// the Kind setter looks them up by name on every later assignment.
            /// </summary>
            public SheetSize()
                : base()
            {
                m_Kind = SheetKind.A4;
                m_Orientation = SheetOrientation.Portrait;
                m_Height = 297.0;
                m_Width = 210.0;

                PropertyCommands.Add(new PropertyCommand("Orientation", true, false));
                PropertyCommands.Add(new PropertyCommand("Height", false, false));
                PropertyCommands.Add(new PropertyCommand("Width", false, false));
                
                m_bKind = false;
                m_bOrientation = false;
                m_bHeight = false;
                m_bWidth = false;
                
                ResourceManager = Resources.ResourceManager;
            }

            // Methods needed for SheetSize
            public override string ToString()
            {
                // Formats through the converter registered on the type by its attribute,
                // Converter_PageSize, so the text matches what the grid shows.
                return TypeDescriptor.GetConverter(typeof(SheetSize)).ConvertToString(this);
            }
        }

        // internal class Converter

        class Converter_PageSize : ExpandableObjectConverter
        {
            /// <summary>
            /// Returning true makes the property grid rebuild the whole SheetSize through
            /// CreateInstance whenever a sub-property row is edited.
            /// </summary>
            public override bool GetCreateInstanceSupported(ITypeDescriptorContext context)
            {
                return true;
            }

            public Converter_PageSize()
                : base()
            {
            }

            /// <summary>
            /// propertyValues holds the sub-property values by name. Kind is read and applied
            /// first, which also sets the row visibility. Then only the rows belonging to that kind
            /// are copied: Height and Width for Custom (Width is read whenever Height is present),
            /// Orientation otherwise. Properties not copied stay unflagged, so the
            /// SheetGeneral.Size setter leaves those values in its held instance unchanged.
            /// </summary>
            public override object CreateInstance(
                ITypeDescriptorContext context, IDictionary propertyValues)
            {
                SheetSize sheetSize = new SheetSize();
                sheetSize.Kind = (SheetSize.SheetKind)propertyValues["Kind"];
                
                if (sheetSize.Kind == SheetSize.SheetKind.Custom)
                {
                    if (propertyValues.Contains("Height"))
                    {
                        sheetSize.Height = (double)propertyValues["Height"];
                        sheetSize.Width = (double)propertyValues["Width"];
                    }
                }
                else // standard paper size
                {
                    if (propertyValues.Contains("Orientation"))
                    {
                        sheetSize.Orientation = (SheetSize.SheetOrientation)propertyValues["Orientation"];
                    }
                }

                return sheetSize;
            }

            /// <summary>
            /// Only conversion from string is offered, just as CanConvertTo below offers only
            /// conversion to string; every other type returns false.
            /// </summary>
            public override bool CanConvertFrom(ITypeDescriptorContext context, Type sourceType)
            {
                if (sourceType == typeof(string))
                {
                    return true;
                }

                return false;
            }

            public override bool CanConvertTo(ITypeDescriptorContext context, Type destinationType)
            {
                if (destinationType == typeof(string))
                {

                    return true;
                }
                return false;
            }

            /// <summary>
            /// Parses the two text forms written by ConvertTo. A comma is searched for first, so
            /// any text containing one takes the kind/orientation path. There, each part is trimmed
            /// and matched against its enum converter's display names. Without a comma, an 'x'
            /// splits width and height: " 420 x 297 " gives Width 420, Height 297 and Kind Custom.
            /// </summary>
            public override object ConvertFrom(ITypeDescriptorContext context,
                CultureInfo culture, object value)
            {
                if (value is string)
                {
                    string kind;
                    string orientation;
                    SheetSize size = new SheetSize();

                    string buffer = (string)value;
                    int numOfSubStr = buffer.IndexOf(",");

                    if (numOfSubStr == -1)
                    {
                        numOfSubStr = buffer.IndexOf("x");	// 'x' is delimiter
                        if (numOfSubStr != -1)
                        {
                            double width = 0, height = 0;
                            string token = buffer.Substring(0, numOfSubStr).Trim();

                            // Both sides are trimmed and converted by
                            // NBaseKonverter.DoubleStringToDouble. The result has Width, Height
                            // and Kind flagged, but not Orientation.
                            width = NBaseKonverter.DoubleStringToDouble(token);
                            token = buffer.Substring(numOfSubStr + 1).Trim();
                            height = NBaseKonverter.DoubleStringToDouble(token);


                            size.Width = width;
                            size.Height = height;

                            size.Kind = SheetSize.SheetKind.Custom;
                            return size;
                        }
                    }

                    else
                    {
                        kind = buffer.Substring(0, numOfSubStr).Trim();
                        size.Kind = (SheetSize.SheetKind)TypeDescriptor.GetConverter(
                            typeof(SheetSize.SheetKind)).ConvertFromString(kind);
                        orientation = buffer.Substring(numOfSubStr + 1).Trim();
                        size.Orientation = (SheetSize.SheetOrientation)TypeDescriptor.GetConverter(
                            typeof(SheetSize.SheetOrientation)).ConvertFromString(orientation);
                        return size;
                    }
                }
                // Reached for non-string values and for strings containing neither ',' nor 'x'.
                return base.ConvertFrom(context, culture, value);
            }

            /// <summary>
            /// Custom sizes are written as width, 'x', height with default double formatting: 210
            /// and 297 give "210x297". Standard kinds are written as the kind's display name, ", ",
            /// then the orientation's display name. ConvertFrom reads both forms back, trimming the
            /// space after the comma.
            /// </summary>
            public override object ConvertTo(ITypeDescriptorContext context,
               CultureInfo culture, object value, Type destType)
            {
                if (destType == typeof(string) && value is SheetSize)
                {
                    SheetSize size = (SheetSize)value;
                    string buffer = string.Empty;

                    if (size.Kind == SheetSize.SheetKind.Custom)
                    {
                        buffer += size.Width.ToString();
                        buffer += "x";
                        buffer += size.Height.ToString();
                    }

                    else
                    {
                        buffer += TypeDescriptor.GetConverter(
                            (typeof(SheetSize.SheetKind))).ConvertToString(size.Kind);
                        buffer += ", ";
                        buffer += TypeDescriptor.GetConverter(
                            (typeof(SheetSize.SheetOrientation))).ConvertToString(size.Orientation);
                    }
                    return buffer;
                }

                return base.ConvertTo(context, culture, value, destType);
            }
        }
    }

    /// <summary>
    /// Sheet entry built around a new SheetGeneral, which is passed to the base class. General
    /// returns the base's CellID cast back to SheetGeneral.
    /// </summary>
    public class SheetEntry : IdEntry
    {
        //constructor        
        public SheetEntry()
            : base(new SheetGeneral())
        { 
        }

        #region attributes

        [PropertyOrder(1)]
        [Browsable(true)]
        [GlobalizedProperty(DisplayNameId = "9700382_2")]
        public SheetGeneral General
        {
            get { return (SheetGeneral)CellID; }
        }

        #endregion
    }	// SheetEntry

    /// <summary>
    /// Hosts the layout settings in a BaseDLG_Ctrl. It keeps the control's layout in the
    /// current-user registry key named by m_strRegPath. It passes the control's record, restore and
    /// active-graphic events to the shown LayoutSettingsObject.
    /// </summary>
    public class SettingsEditor : System.Windows.Forms.UserControl
    {
        private string m_strRegPath;
        private Dormebex.DordaVik.UserControls.BaseDLG_Ctrl baseDLG_Ctrl1;
        private System.Windows.Forms.Label label1;

        #region Construction

        /// <summary>
        /// Native cdecl export from LayoutSettingsVw.dll. The default constructor uses it to fill
        /// lpString with the registry path, allowing at most nMaxCount characters.
        /// </summary>
        [System.Runtime.InteropServices.DllImport("LayoutSettingsVw.dll", EntryPoint = "?getSettingsEditorRegistryPath@@YAHPADH@Z", CallingConvention = System.Runtime.InteropServices.CallingConvention.Cdecl)]
        private static extern int getSettingsEditorRegistryPath(
            System.Text.StringBuilder lpString, int nMaxCount);

        /// <summary>
        /// The buffer's capacity is set to 255 first, and that capacity is then passed as the size
        /// limit, so the native call has room to write into.
        /// </summary>
        public SettingsEditor()
        {
            System.Text.StringBuilder path = new System.Text.StringBuilder();
            path.Capacity = 255;
            getSettingsEditorRegistryPath(path, path.Capacity);
            initialize(path.ToString());
        }

        /// <summary>
        /// Used when the caller already knows the registry path. Both constructors finish in
        /// initialize.
        /// </summary>
        public SettingsEditor(string strRegPath)
        {
            initialize(strRegPath);
        }

        /// <summary>
        /// InitializeComponent must run before the event hookups below, because it creates
        /// baseDLG_Ctrl1. The path is stored first so the handlers and the Load event can use it.
        /// </summary>
        private void initialize(string strRegPath)
        {
            m_strRegPath = strRegPath;

            InitializeComponent();

            if (Dormebex.Interfaces.mallpl.IsDormerioStartDone())
            {
                Converter_Pattern pc = new Converter_Pattern();
            }

            baseDLG_Ctrl1.BaseDLG_RecordLayout += RecordLayout;
            baseDLG_Ctrl1.BaseDLG_RestoreLayout += RestoreLayout;
            baseDLG_Ctrl1.ActiveGraphicControl.AktivierenGewSatzInPG += OnChangeActiveGraphic;
        }

        #endregion

        #region AreaDriver_initializer
      
        /// <summary>
        /// Runs once, before the first instance is created or a static member is used. It affects
        /// only the thread that triggers it, setting that thread's UI culture to German when
        /// SetLanguageForThread returns false.
        /// </summary>
        static SettingsEditor()
        {
            if (!Dormebex.Interfaces.NemAll_UtilityLanguage.SetLanguageForThread())
            {
                System.Threading.Thread.CurrentThread.CurrentUICulture = new System.Globalization.CultureInfo("de");
            }
        }

        #endregion AreaDriver_initializer

        protected override void Dispose(bool disposing)
        {
            base.Dispose(disposing);
        }

        #region Component Designer generated code

        /// <summary>
        /// Designer layout. baseDLG_Ctrl1 fills the 200 x 447 area, and label1 ("no item property")
        /// starts hidden; setObject swaps which of the two is visible. Load is wired to
        /// SettingsEditor_Load here.
        /// </summary>
        private void InitializeComponent()
        {
            this.baseDLG_Ctrl1 = new Dormebex.DordaVik.UserControls.BaseDLG_Ctrl();
            this.label1 = new System.Windows.Forms.Label();

            this.SuspendLayout();

            this.baseDLG_Ctrl1.CancelButtonVisible = false;
            this.baseDLG_Ctrl1.DesignOfTopSelection = Dormebex.DordaVik.UserControls.DesignOfSelection.Dropdown;
            this.baseDLG_Ctrl1.DesignOfTreeItems = Dormebex.DordaVik.UserControls.DesignOfTree.Word;
            this.baseDLG_Ctrl1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.baseDLG_Ctrl1.FavoritVisible = false;
            this.baseDLG_Ctrl1.GrafikVisible = false;
            this.baseDLG_Ctrl1.LabelVisible = true;
            this.baseDLG_Ctrl1.Location = new System.Drawing.Point(0, 0);
            this.baseDLG_Ctrl1.Name = "baseDLG_Ctrl1";
            this.baseDLG_Ctrl1.OKButtonVisible = false;
            this.baseDLG_Ctrl1.SelectedItemTreeCtrl = ((short)(0));
            this.baseDLG_Ctrl1.SelectedTabItemIndex = 0;
            this.baseDLG_Ctrl1.Size = new System.Drawing.Size(200, 447);
            this.baseDLG_Ctrl1.TabButtons_Side = Dormebex.DordaVik.UserControls.ButtonSide.Right;
            this.baseDLG_Ctrl1.TabIndex = 3;
            this.baseDLG_Ctrl1.TreeMinCountOfItems = ((short)(1));
            this.baseDLG_Ctrl1.TreeVisible = true;

            this.label1.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top
                | System.Windows.Forms.AnchorStyles.Left)
                | System.Windows.Forms.AnchorStyles.Right)));
            this.label1.Location = new System.Drawing.Point(3, 19);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(192, 21);
            this.label1.TabIndex = 2;
            this.label1.Text = "no item property";
            this.label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.label1.Visible = false;

            this.Controls.Add(this.baseDLG_Ctrl1);
            this.Controls.Add(this.label1);
            this.Name = "SettingsEditor";
            this.Size = new System.Drawing.Size(200, 447);
            this.Load += new System.EventHandler(this.SettingsEditor_Load);
            this.ResumeLayout(false);
        }

        #endregion

        protected override void WndProc(ref System.Windows.Forms.Message m)
        {
            base.WndProc(ref m);
        }

        /// <summary>
        /// Only AllDataBaseClass objects are shown. For them, the label is hidden, the control is
        /// made visible, and FillPrivateArray runs before SetDataClass so the data is prepared when
        /// the control takes it. Any other value, including null, clears the control's data class
        /// and shows the label instead.
        /// </summary>
        public void setObject(object pObj)
        {
            if (pObj is Dormebex.DordaVik.PG_Data.AllDataBaseClass)
            {
                if (label1.Visible == true)
                {
                    label1.Visible = false;
                }
                if (baseDLG_Ctrl1.Visible == false)
                {
                    baseDLG_Ctrl1.Visible = true;
                }

                Dormebex.DordaVik.PG_Data.AllDataBaseClass clsData =
                    (Dormebex.DordaVik.PG_Data.AllDataBaseClass)pObj;

                clsData.FillPrivateArray();

                this.baseDLG_Ctrl1.SetDataClass(clsData, Resources.StringTable);
            }
            else
            {
                this.baseDLG_Ctrl1.SetDataClass(null, Resources.StringTable);

                if (label1.Visible == false)
                {
                    label1.Visible = true;
                }

                if (baseDLG_Ctrl1.Visible == true)
                {
                    baseDLG_Ctrl1.Visible = false;
                }
            }
        }

        /// <summary>
        /// Restores the saved layout only if the key exists under HKEY_CURRENT_USER. OpenSubKey
        /// opens it read-only and returns null when it is missing.
        /// </summary>
        private void SettingsEditor_Load(object sender, System.EventArgs e)
        {
            RegistryKey view = Registry.CurrentUser.OpenSubKey(m_strRegPath);
            if (view != null)
            {
                this.baseDLG_Ctrl1.restoreMode(view);
            }
        }

        /// <summary>
        /// Saves the layout on close. No event in this class calls it, so the host must. The data
        /// class is detached from the control first.
        /// </summary>
        public void SettingsEditor_Closing()
        {
            this.baseDLG_Ctrl1.SetDataClass(null, Resources.StringTable);

            // CreateSubKey opens the key writable, or creates it. All existing values are then
            // deleted, so after recordMode only freshly written values remain.
            RegistryKey view = Registry.CurrentUser.CreateSubKey(m_strRegPath);
            if (view != null)
            {
                string[] valueNames = view.GetValueNames();
                for (int i = 0; i < valueNames.Length; i++)
                {
                    view.DeleteValue(valueNames[i]);
                }
                this.baseDLG_Ctrl1.recordMode(view);
            }

            // Runs last, after the layout has been written.
            PropertyGrid.DormerioResources.DORMERIO_RES.Clean();
        }
        
        /// <summary>
        /// Acts only when the event comes from this editor's own control and carries a
        /// LayoutSettingsObject; the 'is' test also excludes null. That object then records its own
        /// layout under the same registry path, and RestoreLayout below reads it back the same way.
        /// </summary>
        protected void RecordLayout(object sender,
            Dormebex.DordaVik.PG_Data.AllDataBaseClass value)
        {
            if (sender == baseDLG_Ctrl1 && value != null &&
                value is LayoutSettingsObject)
            {
                ((LayoutSettingsObject)value).recordLayout(baseDLG_Ctrl1, m_strRegPath);
            }
        }

        protected void RestoreLayout(object sender,
            Dormebex.DordaVik.PG_Data.AllDataBaseClass value)
        {
            if (sender == baseDLG_Ctrl1 && value != null &&
                value is LayoutSettingsObject)
            {
                ((LayoutSettingsObject)value).restoreLayout(baseDLG_Ctrl1, m_strRegPath);
            }
        }
    
        /// <summary>
        /// Receives a string by reference. If the shown data class is a LayoutSettingsObject and
        /// its OnChangeActiveGraphic returns true, the selected property grid is refreshed.
        /// </summary>
        private void OnChangeActiveGraphic(ref string value)
        {
            if (baseDLG_Ctrl1.DataClass is LayoutSettingsObject)
            {
                if (((LayoutSettingsObject)baseDLG_Ctrl1.DataClass).OnChangeActiveGraphic(ref value))
                {
                    baseDLG_Ctrl1.PGTab_Panel.SelectedPGCtrl().PropGrid.Refresh();
                }
            }
            // Cleared in every case, so the caller always gets an empty string back.
            value = String.Empty;
        }
    }	// SettingsEditor
}
