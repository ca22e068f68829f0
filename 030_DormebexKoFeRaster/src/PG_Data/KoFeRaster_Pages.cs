/*
 * Property-grid data sources for the raster and axis settings, plus an editable raster region with
 * its value checks. KoFeRaster_Pages_Raster starts with an X and a Y item and KoFeRaster_Pages_Ax
 * with one item, all created in the constructors. CRegionProperty keeps a list of ItemUpRegio
 * records and a 1-based RasterRegionIndex. RasterRegionID, RasterPitchNumber and RasterPitchWidth
 * read and write the record that this index selects, and changes to the list or to the pitch count
 * or width raise OnUpdateModifiedRaster. ValueValidation_RegionProperty checks a value by property
 * name and reports a localized message through FailureArgs.
 */
using Dormebex.KoFeRaster.StringTables;
using Dormebex.DordaVik.PG_Data;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Commands;
using Dormebex.TypeConverters;
using Dormebex.UITypeEditors;
using System;
using System.Collections;
using System.Drawing.Design;

namespace Dormebex.KoFeRaster.PG_Data
{
    /// <summary>
    ///  Datenquelle für PropertyGrid
    /// </summary>
    /// 
    #region KoFeRaster_Pages_Raster
    [GlobalizedTypeAttribute(BaseName = "NP_KoFeRaster_StringTable")]
    public class KoFeRaster_Pages_Raster : PropertyTabPagesBaseClass
    {
        #region Variable
        private KoFeRaster_Item_Raster m_PagesItem_X;
        private KoFeRaster_Item_Raster m_PagesItem_Y;
        #endregion

        #region Properties
		[GlobalizedPropertyAttribute(DisplayNameId = "Pages_Raster.Raster_X")]
        [PropertySvgAttribute(ActiveSvgFile = "Connection_Raster_X")]
		[System.ComponentModel.Browsable(true)]
		[PropertyOrderAttribute(0)]
        public KoFeRaster_Item_Raster PagesItem_X
        {
            get { return m_PagesItem_X; }
            set { m_PagesItem_X = value; }

        }
		[GlobalizedPropertyAttribute(DisplayNameId = "Pages_Raster.Raster_Y")]
        [System.ComponentModel.Browsable(true)]
        [PropertySvgAttribute(ActiveSvgFile = "Connection_Raster_Y")]
		[PropertyOrderAttribute(1)]
		public KoFeRaster_Item_Raster PagesItem_Y
		{
            get { return m_PagesItem_Y; }
            set { m_PagesItem_Y = value; }
        }
        #endregion

        #region Konstruktor
        public KoFeRaster_Pages_Raster()
        {
            // Two separate instances are created, each given its own direction value.
            m_PagesItem_X = new KoFeRaster_Item_Raster(eAxDircet_Type.directionX);
            m_PagesItem_Y = new KoFeRaster_Item_Raster(eAxDircet_Type.directionY);
        }
        #endregion
    }
    #endregion

    #region KoFeRaster_Pages_Ax
    [GlobalizedTypeAttribute(BaseName = "NP_KoFeRaster_StringTable")]
    public class KoFeRaster_Pages_Ax : PropertyTabPagesBaseClass
    {
        #region Variable
        private KoFeRaster_Item_Ax m_PagesItem;
        #endregion

        #region Properties
        [System.ComponentModel.Browsable(true)]
        [PropertyOrderAttribute(0)]
        [PropertySvgAttribute(ActiveSvgFile = "Connection_Ax")]
        [GlobalizedPropertyAttribute(DisplayNameId = "Pages_Ax.Ax")]
        public KoFeRaster_Item_Ax PagesItem
        {
            get { return m_PagesItem; }
            set { m_PagesItem = value; }
        }
        #endregion
        #region Konstruktor
        public KoFeRaster_Pages_Ax()
        {
            m_PagesItem = new KoFeRaster_Item_Ax ();
        }
        #endregion
    }
    #endregion

    #region Region
    [GlobalizedTypeAttribute(BaseName = "NP_KoFeRaster_StringTable")]
    public class CRegionProperty : PG_BaseClass
    {
        public event EventHandler OnUpdateModifiedRaster;
        #region Variable
        /// <summary>
        /// The index is 1-based. The setter does no bounds check, so range checking is left to the
        /// "RasterRegionIndex" validation command. Example: 2 selects m_ItemsUpRegion[1].
        /// </summary>
        private int m_RasterRegionIndex;
        private ArrayList m_ItemsUpRegion;
        #endregion
        #region Properties

        [System.ComponentModel.Browsable(false)]

        public int RasterRegionIndex
        {
            get { return m_RasterRegionIndex; }
            set { m_RasterRegionIndex = value; }
        }

        [System.ComponentModel.Browsable(false)]
        [System.Xml.Serialization.XmlIgnore]
        public ItemUpRegio GetRasterRegionIndex
        {
            // Subtracts 1 to turn the 1-based index into a list position. An index of 0 or above
            // Count throws ArgumentOutOfRangeException, and so does any read while the list is
            // empty. An element that is not an ItemUpRegio throws InvalidCastException.
            get { return (ItemUpRegio)this.m_ItemsUpRegion[this.m_RasterRegionIndex - 1]; }
        }

        /// <summary>
        /// Each element is written as an ItemUpRegio element. The item-backed properties below are
        /// XmlIgnore, so their values are not written as separate elements.
        /// </summary>
        [System.ComponentModel.Browsable(false)]
        [System.Xml.Serialization.XmlElement("ItemUpRegio", typeof(ItemUpRegio))]
        public System.Collections.ArrayList ItemsUpRegion
        {
            get
            {
                return m_ItemsUpRegion;
            }
            set
            {
                // This is a reference comparison. Assigning the same list instance raises no event
                // even after its contents changed, while a new list raises it even if its contents
                // are equal.
                if (m_ItemsUpRegion != value)
                {
                    m_ItemsUpRegion = value;
                    // With no subscribers, the change is stored silently.
                    if (OnUpdateModifiedRaster != null)
                    {
                        OnUpdateModifiedRaster_EventArgs pE = new OnUpdateModifiedRaster_EventArgs();
                        OnUpdateModifiedRaster(this, pE);
                    }
                }
            }
        }

        /// <summary>
        ///  Raster ID
        /// </summary>
        /// 
        [System.Xml.Serialization.XmlIgnore]
		[System.ComponentModel.Browsable(false)]
        public int RasterRegionID
        {
            // Unlike the pitch properties, setting the ID raises no OnUpdateModifiedRaster.
            get { return this.GetRasterRegionIndex.m_RasterRegionID; }
            set { this.GetRasterRegionIndex.m_RasterRegionID = value; }
        }

        /// <summary>
        ///  Anzahl der Raster
        /// </summary>
        ///
        [System.ComponentModel.TypeConverter(typeof(KoFeRaster.Converters.Converter_IntegerValue))]
        [System.ComponentModel.Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
        [PropertySvgAttribute(SvgId = "CB_1_O4")]
        [PropertyMinMaxIntegerAttribute(MinIntValueAtt = 1, MaxIntValueAtt = 10, StepIntValueAtt = 1)]
        [PropertyOrderAttribute(0)]
        [System.Xml.Serialization.XmlIgnore]
        [GlobalizedPropertyAttribute(CategoryId = "KoFeRaster_Item.Raster", DisplayNameId = "KoFeRaster_Item.RasterPitchNumber", DescriptionId = "KoFeRaster_Item.RasterPitchNumber.Help", CategoryOrder = 1)]
        public int RasterPitchNumber
        {
            get { return this.GetRasterRegionIndex.m_RasterPitchNumber; }
            set
            {
                // Writing an equal value changes nothing and raises no event.
                if (this.GetRasterRegionIndex.m_RasterPitchNumber != value)
                {
                    this.GetRasterRegionIndex.m_RasterPitchNumber = value;
                    if (OnUpdateModifiedRaster != null)
                    {
                        OnUpdateModifiedRaster_EventArgs pE = new OnUpdateModifiedRaster_EventArgs();
                        OnUpdateModifiedRaster(this, pE);
                    }
                }
            }
        }

        /// <summary>
        ///  Breite des Lichtrasters
        /// </summary>
        ///
        [System.Xml.Serialization.XmlIgnore]
        [System.ComponentModel.TypeConverter(typeof(Converter_Dimension))]
        [System.ComponentModel.Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
        [PropertyDecPlacesAttribute(DecimalPlaces = 3)]
        [GlobalizedPropertyAttribute(CategoryId = "KoFeRaster_Item.Raster", DisplayNameId = "KoFeRaster_Item.RasterPitchWidth", DescriptionId = "KoFeRaster_Item.RasterPitchWidth.Help", CategoryOrder = 1)]
        [PropertySvgAttribute(SvgId = "CB_1_O5")]
        [PropertyOrderAttribute(1)]
        public double RasterPitchWidth
        {
            get { return this.GetRasterRegionIndex.m_RasterPitchWidth; }
            set
            {
                // This is an exact double comparison: any difference, however small, counts as a
                // change and raises the event.
                if (this.GetRasterRegionIndex.m_RasterPitchWidth != value)
                {
                    this.GetRasterRegionIndex.m_RasterPitchWidth = value;
                    if (OnUpdateModifiedRaster != null)
                    {
                        OnUpdateModifiedRaster_EventArgs pE = new OnUpdateModifiedRaster_EventArgs();
                        OnUpdateModifiedRaster(this, pE);
                    }
                }
            }
        }
        #endregion
        #region Konstruktor

        /// <summary>
        /// Leaves the list empty, so the item-backed properties throw until an item is added.
        /// Commands are registered before Set_Visibility because it looks them up by name.
        /// </summary>
        public CRegionProperty()
            : base()
        {
            m_ItemsUpRegion = new ArrayList();
            m_RasterRegionIndex = 1;
            AddPropertyCommands();
            AddValidationCommands();
            this.Set_Visibility(true);
        }
        /// <summary>
        /// Chains to the default constructor first, then adds a single region with 1 pitch of width
        /// 2500. These values are written straight to the record's fields, bypassing the property
        /// setters.
        /// </summary>
        public CRegionProperty(bool isRaster)
            :this()
        {
            ItemUpRegio ItemUp = new ItemUpRegio();
            this.m_ItemsUpRegion.Add(ItemUp);
            this.GetRasterRegionIndex.m_RasterPitchNumber = 1;
            this.GetRasterRegionIndex.m_RasterPitchWidth = 2500;
            this.Set_Visibility(isRaster);
        }
        #endregion

        public void AddPropertyCommands()
        {
            // Registers the two grid rows that Set_Visibility toggles by name.
            PropertyCommands.Add(new PropertyCommand("RasterPitchNumber", true, false));
            PropertyCommands.Add(new PropertyCommand("RasterPitchWidth", true, false));
        }

        public void AddValidationCommands()
        {
            // The default values 1, 2500.0 and 1 match what the bool constructor sets up.
            this.PropertyValidationCommands.Add(new ValueValidation_RegionProperty("RasterPitchNumber", 1, this));
            this.PropertyValidationCommands.Add(new ValueValidation_RegionProperty("RasterPitchWidth", 2500.0, this));
            this.PropertyValidationCommands.Add(new ValueValidation_RegionProperty("RasterRegionIndex", 1, this));
        }


        /// <summary>
        /// Only the two pitch rows change, because RasterRegionIndex has no property command here.
        /// </summary>
        public void Set_Visibility(bool isRaster)
        {
            if (isRaster)
            {
                this.PropertyCommands["RasterPitchNumber"].Visible = true;
                this.PropertyCommands["RasterPitchWidth"].Visible = true;
            }
            else
            {
                this.PropertyCommands["RasterPitchNumber"].Visible = false;
                this.PropertyCommands["RasterPitchWidth"].Visible = false;
            }
        }
    }

    /// <summary>
    /// A validation command shared by three CRegionProperty properties. The name given at
    /// construction selects which rule isValid applies.
    /// </summary>
    internal class ValueValidation_RegionProperty : Dormebex.PropertyGrid.Commands.CValidationCommand, Dormebex.PropertyGrid.Commands.IValidationCommand
    {
        private object _defaultValue;
        private CRegionProperty _dataclass;

        /// <summary>
        /// Keeps the owning CRegionProperty so the index check can read the current list length.
        /// </summary>
        public ValueValidation_RegionProperty(string name, object defaultValue, CRegionProperty dataclass) : base(name)
        {
            _defaultValue = defaultValue;
            _dataclass = dataclass;
        }

        /// <summary>
        /// The copy made for clone points at the same CRegionProperty and the same default value
        /// object, not at duplicates.
        /// </summary>
        public ValueValidation_RegionProperty(ValueValidation_RegionProperty mvv)
            : base(mvv)
        {
            this._defaultValue = mvv._defaultValue;
            this._dataclass = mvv._dataclass;
        }

        public virtual bool isValid(object value, Dormebex.PropertyGrid.Commands.FailureArgs args)
        {
            bool ret_val = true;

            double fEps = 1E-6;
            double fMaxGrad = 360.0 + fEps;

            // Stays empty unless a rule fails, and is only looked up on failure.
            string res = "";
            // A name not listed below leaves ret_val true, so the value passes.
            switch (_name)
            {
                case "RasterRegionIndex":
                    {
                        // The index must lie in 1..Count. Example: with 3 regions, 0 and 4 fail
                        // and 1 to 3 pass; with an empty list every index fails. A null value
                        // converts to 0 and fails.
                        if (!(System.Convert.ToInt32(value) >= 1 && System.Convert.ToInt32(value) <= _dataclass.ItemsUpRegion.Count))
                        {
                            res = "ErrorMessage.10002";
                            ret_val = false;
                        }
                        break;
                    }
                case "RasterPitchNumber":
                    {
                        // Zero or negative counts fail, and null converts to 0 and fails too.
                        if (System.Convert.ToInt32(value) < 1)
                        {
                            res = "ErrorMessage.10002";
                            ret_val = false;
                        }
                        break;
                    }
                case "RasterPitchWidth":
                    {
                        // The width must reach 1E-6, so 0, negatives and 0.0000005 fail while
                        // 0.000001 passes.
                        if (System.Convert.ToDouble(value) < fEps)
                        {
                            res = "ErrorMessage.10001";
                            ret_val = false;
                        }
                        break;
                    }
            }

            // On success args is left untouched; only a failure sets Failure and the message.
            if (ret_val == false)
            {
                args.Failure = true;
                // Depends on NP_KoFeRaster_UC.KoFeRaster_StringTable, which is only set once an
                // NP_KoFeRaster_UC has been constructed.
                args.Message = NP_KoFeRaster_UC.KoFeRaster_StringTable.GetString(res);
            }

            return ret_val;
        }

        public virtual Dormebex.PropertyGrid.Commands.IValidationCommand clone()
        {
            return new ValueValidation_RegionProperty(this);
        }

        public virtual object DefaultValue
        {
            // Assignments are ignored, and the default fixed at construction is always returned.
            set { }
            get { return _defaultValue; }
        }
    }
    #endregion
}
