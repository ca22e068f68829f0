/*
 * Holds the bar-length calculation and production settings of a spiral as a property-grid object,
 * with localized labels and combo or checkbox converters on each property. The constructor writes
 * defaults straight into the fields, then registers a PropertyCommand per property, locks the two
 * calculation properties and sets LengthFactor's visibility. The setters of LengthFactor and the
 * four production properties store the value and raise NotificationEvent with true. When the grid
 * selects an item with no previous selection, SetSvgFile stores a fixed SVG name and raises
 * SvgFileChanged, then SectionNameChange. Each event wraps a private field and is raised only when
 * it has subscribers.
 */
using System;
using System.ComponentModel;
using System.Drawing.Design;
using System.Windows.Forms;
using Dormebex.DordaVik.PG_Data;
using Dormebex.PropertyGrid.Commands;
using Dormebex.PropertyGrid.Attribut;
using System.Collections;
using Dormebex.TypeConverters;
using Dormebex.UITypeEditors;

namespace Dormebex.CircAreaReinf
{
    /// <summary>
    /// The flag tells subscribers whether geometry must be recalculated; each call in
    /// NP_SpiralExtendedData passes true.
    /// </summary>
    public delegate void NotificationHandler(bool RecalcGeo);

    /// <summary>
    /// Raised by SetSvgFile with the stored file name and an empty id value.
    /// </summary>
    public delegate void ActiveSvgFileChanged_Delegate(string SvgFileName, string SvgIDValue);
    public delegate void UpdateCheckBoxState_Delegate(string SvgFileName, Hashtable StateTable);
    public delegate void PlacementSvgChanged_Delegate();
    public delegate void ExtendedSvgChanged_Delegate();
    public delegate void CrossSectionSvgChanged_Delegate();
    
    /// <summary>
    /// The converter makes the object expand into its properties in a grid, with empty text on its
    /// own row.
    /// </summary>
    [TypeConverter(typeof(Expandable_SpiralExtendedDataConverter))]
    [GlobalizedTypeAttribute(BaseName = "NP_CircAreaPropStringTable")]
    public class NP_SpiralExtendedData : PG_BaseClass
    {
        /// <summary>
        /// Null until SetSvgFile or the ActiveSvgFile setter assigns it.
        /// </summary>
        private string m_SvgFile;
        private int m_BarlengthCalculation;
        private bool m_ContinuousCalculation;
        private double m_LengthFactor;
        private int m_ProductionLocation;
        private int m_ProductionManufacturer;
        private int m_ProductionSupplier;
        private int m_ProductionAvailability;

        #region Events-Definition
        public delegate void SectionNameChange_Delegate();
        /// <summary>
        /// Backing field for SectionNameChange_event; SetSvgFile raises it after SvgFileChanged, so
        /// its handlers already see the new file name.
        /// </summary>
        private event SectionNameChange_Delegate m_SectionNameChange;
        public event SectionNameChange_Delegate SectionNameChange_event
        {
            add { m_SectionNameChange += value; }
            remove { m_SectionNameChange -= value; }
        }

        /// <summary>
        /// Raised only through SendNotification, from the setters of LengthFactor and the
        /// production properties.
        /// </summary>
        private event NotificationHandler m_Notification;
        public event NotificationHandler NotificationEvent
        {
            add { m_Notification += value; }
            remove { m_Notification -= value; }
        }

        private event ActiveSvgFileChanged_Delegate m_SvgFileChanged;
        public event ActiveSvgFileChanged_Delegate SvgFileChanged
        {
            add { m_SvgFileChanged += value; }
            remove { m_SvgFileChanged -= value; }
        }

        // For the general extended tab

        public delegate void SetPropertyAttributesDelegate_Extended();
        /// <summary>
        /// A plain delegate field rather than an event; Set_Attributes invokes it.
        /// </summary>
        private SetPropertyAttributesDelegate_Extended m_SetPropertyAttributesExtended;
        public event SetPropertyAttributesDelegate_Extended SetPropertyAttributes_Extended
        {
            add { m_SetPropertyAttributesExtended += value; }
            remove { m_SetPropertyAttributesExtended -= value; }
        }

        # endregion

        #region Universal Propeties

        /// <summary>
        /// Hidden from the grid; assigning here stores the name without raising SvgFileChanged,
        /// unlike SetSvgFile.
        /// </summary>
        [Browsable(false)]
        public string ActiveSvgFile
        {
            get { return m_SvgFile; }
            set { m_SvgFile = value; }
        }
        #endregion

        #region Calculation LFD

        /// <summary>
        /// Shown through NP_LengthCalculationCombo and made read-only in AddPropertyCommands; the
        /// constructor starts it at 4.
        /// </summary>
        [GlobalizedProperty(CategoryId = "IDSE_CALCULATION_CTG",
                            DisplayNameId = "IDSE_CALCULATION_BARLENGTH",
                            DescriptionId = "IDSE_CALCULATION_BARLENGTH_DESC",
                            CategoryOrder = 1)]
        [PropertyOrder(0)]
        [TypeConverter(typeof(NP_LengthCalculationCombo))]
        public int BarlengthCalculation
        {                       
            get { return m_BarlengthCalculation; }
            set { m_BarlengthCalculation = 4; }
        }
        
        /// <summary>
        /// Read-only in the grid; its value at the time SetVisibility runs decides whether
        /// LengthFactor is shown.
        /// </summary>
        [GlobalizedProperty(CategoryId = "IDSE_CALCULATION_CTG",
                            DisplayNameId = "IDSE_CALCULATION_LFDM",
                            DescriptionId =  "IDSE_CALCULATION_LFDM_DESC",
                            CategoryOrder = 1)]
        [PropertyOrder(1)]
        [TypeConverter(typeof(Converter_CheckBox))]
        [Editor(typeof(Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor))]
        public Boolean ContinuousCalculation
        {
            get { return m_ContinuousCalculation; }
            set { m_ContinuousCalculation = true; }
        }

        /// <summary>
        /// Converted through Converter_Round_Double with two decimal places; the constructor
        /// default is 1.10.
        /// </summary>
        [TypeConverter(typeof(Converter_Round_Double))]
        [PropertyDecPlaces(DecimalPlaces = 2)]
        [PropertyOrder(2)]
        [GlobalizedProperty(CategoryId = "IDSE_CALCULATION_CTG",
                            DisplayNameId = "IDSE_CALCULATION_LENGTHFAKTOR",
                            DescriptionId = "IDSE_CALCULATION_LENGTHFAKTOR_DESC",
                            CategoryOrder = 1)]
        public Double LengthFactor
        {
            get { return m_LengthFactor; }
            set 
            { 
                // The value is stored before notifying, so handlers that read LengthFactor get the
                // new factor.
                m_LengthFactor = value;
                SendNotification(true);
            }
        }
        #endregion

        #region Production
        /// <summary>
        /// CategoryOrder 2 puts the production group after the calculation group, and PropertyOrder
        /// continues from 3 to 6 across it.
        /// </summary>
        [GlobalizedProperty(CategoryId = "IDSE_PRODUCTION_CTG",
                            DisplayNameId = "IDSE_PRODUCTION_LOCATION",
                            DescriptionId = "IDSE_PRODUCTION_LOCATION_DESC",
                            CategoryOrder = 2)]
        [PropertyOrder(3)]
        [TypeConverter(typeof(NP_LocationCombo))]
        public int ProductionLocation
        {
            get { return m_ProductionLocation; }
            set 
            { 
                m_ProductionLocation = value;
                SendNotification(true);
            }
        }

        [GlobalizedProperty(CategoryId = "IDSE_PRODUCTION_CTG",
                           DisplayNameId = "IDSE_PRODUCTION_MANUFACTURER",
                           DescriptionId = "IDSE_PRODUCTION_MANUFACTURER_DESC",
                           CategoryOrder = 2)]
        [PropertyOrder(4)]
        [TypeConverter(typeof(NP_ManufacturerCombo))]
        public int ProductionManufacturer
        {
            get { return m_ProductionManufacturer; }
            set 
            { 
                m_ProductionManufacturer = value;
                SendNotification(true);
            }
        }

        [GlobalizedProperty(CategoryId = "IDSE_PRODUCTION_CTG",
                           DisplayNameId = "IDSE_PRODUCTION_SUPPLIER",
                           DescriptionId = "IDSE_PRODUCTION_SUPPLIER_DESC",
                           CategoryOrder = 2)]
        [PropertyOrder(5)]
        [TypeConverter(typeof(NP_SupplierCombo))]
        public int ProductionSupplier
        {
            get { return m_ProductionSupplier; }
            set 
            { 
                m_ProductionSupplier = value;
                SendNotification(true);
            }
        }

        [GlobalizedProperty(CategoryId = "IDSE_PRODUCTION_CTG",
                           DisplayNameId = "IDSE_PRODUCTION_AVAILABILITY",
                           DescriptionId = "IDSE_PRODUCTION_AVAILABILITY_DESC",
                           CategoryOrder = 2)]
        [TypeConverter(typeof(NP_AvailablilityCombo))]
        [PropertyOrder(6)]
        public int ProductionAvailability
        {
            get { return m_ProductionAvailability; }
            set 
            { 
                m_ProductionAvailability = value;
                SendNotification(true);
            }
        }
        #endregion

        #region Constructor
        public NP_SpiralExtendedData()
            : base()
        {

            // Defaults go straight into the fields rather than through the setters, so
            // construction raises no NotificationEvent.
            m_BarlengthCalculation = 4;
            m_ContinuousCalculation = true;
            m_LengthFactor = 1.10;

            m_ProductionLocation = 0;
            m_ProductionManufacturer = 0;
            m_ProductionSupplier = 0;
            m_ProductionAvailability = 0;

            Set_Attributes();
            AddPropertyCommands();
            // AddPropertyCommands must run first, because SetVisibility looks up the LengthFactor
            // command by name and needs it registered.
            SetVisibility();
            AddValidationCommands();
        }
        #endregion

        #region Commands
        // Handling New Selection Item 
        public override void SelectedItemChanged(object sender, SelectedGridItemChangedEventArgs e)
        {
            // The base handling runs first; the SVG is set only when OldSelection is null, as on
            // the first selection in the grid.
            base.SelectedItemChanged(sender, e);

            if (e.OldSelection == null)
                SetSvgFile();
        }

        // For the extended tab
        private void Set_Attributes()
        {
            // Without subscribers the field is null, so the check keeps the call from throwing.
            if (m_SetPropertyAttributesExtended != null)
            {
                m_SetPropertyAttributesExtended();
            }
        }

        // To Signal Geometry Changes
        private void SendNotification(Boolean RecalcGeo)
        {
            // Same null guard: with no NotificationEvent subscribers a property change is stored
            // without any notice.
            if (m_Notification != null)
            {
                m_Notification(RecalcGeo);
            }
        }
        #endregion

        #region Property Commands
        private void AddPropertyCommands()
        {
            // The name strings must match the property names exactly, since PropertyCommands is
            // indexed by them below and in SetVisibility.
            PropertyCommands.Add(new PropertyCommand("BarlengthCalculation", true, false));
            PropertyCommands.Add(new PropertyCommand("ContinuousCalculation", true, false));
            PropertyCommands.Add(new PropertyCommand("LengthFactor", true, false));
            PropertyCommands.Add(new PropertyCommand("ProductionLocation", true, false));
            PropertyCommands.Add(new PropertyCommand("ProductionManufacturer", true, false));
            PropertyCommands.Add(new PropertyCommand("ProductionSupplier", true, false));
            PropertyCommands.Add(new PropertyCommand("ProductionAvailability", true, false));

            // Only the two calculation properties are set read-only here; the other five are left
            // as registered.
            PropertyCommands["BarlengthCalculation"].ReadOnly = true;
            PropertyCommands["ContinuousCalculation"].ReadOnly = true;            
        }

        private void SetVisibility()
        {
            // Runs only from the constructor, where ContinuousCalculation is true, so LengthFactor
            // starts visible; later changes do not re-evaluate it here.
            if (m_ContinuousCalculation)
                PropertyCommands["LengthFactor"].Visible = true;
            else
            {
                PropertyCommands["LengthFactor"].Visible = false;
            }
        }
        #endregion

        #region Validation Commands
        private void AddValidationCommands()
        { }
        #endregion

        #region UnivPropMethods
        /// <summary>
        /// Also reached from SelectedItemChanged; each event is raised only if subscribed,
        /// SvgFileChanged before SectionNameChange.
        /// </summary>
        public void SetSvgFile()
        {
            m_SvgFile = "WB_Erweitert_01";
            if (m_SvgFileChanged != null)
                m_SvgFileChanged(m_SvgFile, string.Empty);
            
            if (m_SectionNameChange != null)
                m_SectionNameChange();
        }
        #endregion
    }
}
