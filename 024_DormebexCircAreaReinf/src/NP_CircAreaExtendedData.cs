/*
 * Holds the production settings of the circular area reinforcement as four integer choices shown
 * in a property grid, each offered through its own combo converter and grouped under one
 * production category. Every setter stores the value and then raises NotificationEvent with
 * RecalcGeo set to false. The constructor zeroes the fields and registers one property command per
 * setting. On the grid's first selection, SelectedItemChanged calls SetSvgFile, which sets the
 * active SVG name and raises SvgFileChanged so a diagram can show it.
 */
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Commands;
using Dormebex.DordaVik.PG_Data;
using System.ComponentModel;
using NemAktiveGrafik.NemSvgImageControl;

namespace Dormebex.CircAreaReinf
{
    [GlobalizedType(BaseName = "NP_CircAreaPropStringTable")]
    [TypeConverter(typeof(Expandable_ExtendedDataConverter))]
    public class NP_CircAreaExtendedData : Dormebex.DordaVik.PG_Data.PG_BaseClass
    {
        #region Notification
        /// <summary>
        /// Raised after any production setting changes; its argument is the RecalcGeo flag, which
        /// every setter in this class passes as false.
        /// </summary>
        public event NotificationHandler NotificationEvent;

        /// <summary>
        /// Handlers run synchronously inside the calling setter, before it returns; with no
        /// subscriber the new value is still stored but nobody is told.
        /// </summary>
        private void SendNotification(bool RecalcGeo)
        {
            // indicate to anybody who cares 
            // that something has happened 
            if (NotificationEvent != null)
                NotificationEvent(RecalcGeo);
        }
        #endregion

        #region active SVG
        /// <summary>
        /// Raised only by SetSvgFile, with the SVG name and an empty second argument; assigning
        /// ActiveSvgFile directly does not raise it.
        /// </summary>
        public event ActiveSvgFileChanged_Delegate SvgFileChanged;
        #endregion


        #region ProductionLocation

        private int m_ProductionLocation;
        /// <summary>
        /// The combo converter decides which integers the grid offers, but the property itself
        /// accepts any int and starts at 0.
        /// </summary>
        [TypeConverter(typeof(NP_LocationCombo))]
        [PropertyOrder(3)]
        [GlobalizedPropertyAttribute(CategoryId = "IDSE_PRODUCTION_CTG",
                                     DisplayNameId = "IDSE_PRODUCTION_LOCATION",
                                     DescriptionId = "IDSE_PRODUCTION_LOCATION_DESC",
                                     CategoryOrder = 2)]//2..Production	

        public int ProductionLocation
        {
            get { return m_ProductionLocation; }
            set
            {
                m_ProductionLocation = value;
                // Notification comes after the store, so a handler reading ProductionLocation
                // already sees the new value; there is no old/new comparison, so assigning the
                // same value still notifies.
                SendNotification(false);
            }
        }
        #endregion

        #region ProductManufacturer

        private int m_ProductionManufacturer;
        [TypeConverter(typeof(NP_ManufacturerCombo))]
        [GlobalizedPropertyAttribute(CategoryId = "IDSE_PRODUCTION_CTG",
                                     DisplayNameId = "IDSE_PRODUCTION_MANUFACTURER",
                                     DescriptionId = "IDSE_PRODUCTION_MANUFACTURER_DESC",
                                     CategoryOrder = 2)]//2..Production	
        [PropertyOrder(4)]
        public int ProductionManufacturer
        {
            get { return m_ProductionManufacturer; }
            set
            {
                m_ProductionManufacturer = value;
                // Same pattern as ProductionLocation: store first, then notify with RecalcGeo
                // false.
                SendNotification(false);
            }
        }
        #endregion

        #region ProductionSupplier

        private int m_ProductionSupplier;
        [TypeConverter(typeof(NP_SupplierCombo))]
        [PropertyOrder(5)]
        [GlobalizedPropertyAttribute(CategoryId = "IDSE_PRODUCTION_CTG",
                                     DisplayNameId = "IDSE_PRODUCTION_SUPPLIER",
                                     DescriptionId = "IDSE_PRODUCTION_SUPPLIER_DESC",
                                     CategoryOrder = 2)]//2..Production	
        public int ProductionSupplier
        {
            get { return m_ProductionSupplier; }
            set
            {
                m_ProductionSupplier = value;
                SendNotification(false);
            }
        }
        #endregion

        #region ProductionAvailability

        private int m_ProductionAvailability;
        [TypeConverter(typeof(NP_AvailablilityCombo))]
        [PropertyOrder(6)]
        [GlobalizedPropertyAttribute(CategoryId = "IDSE_PRODUCTION_CTG",
                                     DisplayNameId = "IDSE_PRODUCTION_AVAILABILITY",
                                     DescriptionId = "IDSE_PRODUCTION_AVAILABILITY_DESC",
                                     CategoryOrder = 2)]//2..Production	
        public int ProductionAvailability
        {
            get { return m_ProductionAvailability; }
            set
            {
                m_ProductionAvailability = value;
                SendNotification(false);
            }
        }
        #endregion

        #region private SVG-file

        private string m_SvgFile;
        /// <summary>
        /// Hidden from the grid; writing it only replaces the stored name and raises no event,
        /// unlike SetSvgFile.
        /// </summary>
        [Browsable(false)]
        public string ActiveSvgFile
        {
            get { return m_SvgFile; }
            set { m_SvgFile = value; }
        }
        #endregion

        public NP_CircAreaExtendedData()
        {
            // All four settings begin at 0 until a combo or caller assigns another value; these
            // direct field writes send no notification.
            m_ProductionLocation = 0;
            m_ProductionManufacturer = 0;
            m_ProductionSupplier = 0;
            m_ProductionAvailability = 0;
            AddPropertyCommands();
            SetVisibility();
            AddValidationCommands();
        }

        #region SelectionChanged

        /// <summary>
        /// this eventhandler is called by NP_PropertyContainer when the PropertyGrid SelectionChanged-eventhandler is called
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        public override void SelectedItemChanged(object sender, System.Windows.Forms.SelectedGridItemChangedEventArgs e)
        {
            // The base handler runs first, before the SVG check below.
            base.SelectedItemChanged(sender, e);
            // OldSelection is null only when nothing was selected before, so the SVG is announced
            // on the first selection and not on each later move between grid items.
            if (e.OldSelection == null)
            {
                SetSvgFile();
            }
        }
        #endregion

        #region private Commands

        /// <summary>
        /// Each command string repeats a property name of this class, so renaming one of the four
        /// properties means updating its string here too.
        /// </summary>
        private void AddPropertyCommands()
        {
            PropertyCommands.Add(new PropertyCommand("ProductionLocation", true, false));
            PropertyCommands.Add(new PropertyCommand("ProductionManufacturer", true, false));
            PropertyCommands.Add(new PropertyCommand("ProductionSupplier", true, false));
            PropertyCommands.Add(new PropertyCommand("ProductionAvailability", true, false));
        }

        private void SetVisibility()
        {
        }

        #endregion

        private void AddValidationCommands()
        {
        }
        public void SetSvgFile()
        {
            // Always the same fixed name, regardless of the production values; the old name is
            // overwritten without comparison.
            m_SvgFile = "KB_Erweitert_01";

            // diagram
            if (SvgFileChanged != null)
                SvgFileChanged(m_SvgFile, string.Empty);
        }
    }
}
