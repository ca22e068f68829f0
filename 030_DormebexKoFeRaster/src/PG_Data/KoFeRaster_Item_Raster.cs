/*
 * Holds the editable settings for one group of raster lines: axis angles, overhang, regions, axis
 * pen format, labeling and label font. It is a property-grid object derived from PG_BaseClass.
 * Most public setters store their field and, only when the value actually changes, raise
 * OnUpdateModifiedRaster so a listener can react. Setters of the switch-like flags also call
 * Set_Visibility, which shows, hides or locks grid rows by name through the PropertyCommands table
 * filled in the constructor. Label text is generated and checked outside the class through the
 * CreateLabelingString and InputStrgIsCorrect handlers. Several setters branch on the inherited
 * DialogUpdate flag, either applying the given value or reading the current layer through
 * NemAll_DataGeneral and NemAll_Fertigteile.
 */
using System;
using System.Text;
using System.ComponentModel;
using System.Xml.Serialization;
using System.Drawing;
using Dormebex.Interfaces;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.TypeConverters;
using Dormebex.UITypeEditors;
using Dormebex.KoFeRaster.Converters;

namespace Dormebex.KoFeRaster.PG_Data
{
    /// <summary>
    /// The CategoryId, DisplayNameId and DescriptionId keys on the properties below are looked up
    /// in the string table named here. The warning boxes and button captions read the same table
    /// directly through NP_KoFeRaster_UC.KoFeRaster_StringTable.
    /// </summary>
    [GlobalizedTypeAttribute(BaseName = "NP_KoFeRaster_StringTable")]
    public class KoFeRaster_Item_Raster : Dormebex.DordaVik.PG_Data.PG_BaseClass
    {
        #region Assign variables
        //-----------------------------Assign variables-------------------------------------------
        //-----------------------------------------------------------------------
        //--Event for checking the <LabelingStrg> - property
        //-----------------------------------------------------------------------
        CheckingInputs_Delegates m_InputStrgIsCorrect;

        /// <summary>
        /// Explicit accessors keep subscribers in the private field, so the class can invoke the
        /// combined delegate itself, test it against null, and read the verdict back from the
        /// shared event-args object after the call.
        /// </summary>
        public event CheckingInputs_Delegates InputStrgIsCorrect
        {
             // Combining with + appends the handler to the invocation list; subscribing the same
             // handler twice makes it run twice per check.
             add { m_InputStrgIsCorrect = m_InputStrgIsCorrect + value; }
             // Subtracting removes the last matching occurrence of the handler. Removing one that
             // was never added leaves the list unchanged, and removing the only one sets the field
             // back to null.
             remove { m_InputStrgIsCorrect = m_InputStrgIsCorrect - value; }               
        }
        //---------------------------------------------------------------------
        //--Event for Labeling String
        //---------------------------------------------------------------------
        CreateInptStrg_Delegates m_CreateLabelingString;

        /// <summary>
        /// Subscribers produce the label text. The LabelingFormat setter calls the stored delegate
        /// with a CreateLabelingString_EventArgs and copies its m_FinalStrg into the label string,
        /// so a handler has to fill that field.
        /// </summary>
        public event CreateInptStrg_Delegates CreateLabelingString
        {
            add { m_CreateLabelingString = m_CreateLabelingString + value; }
            remove { m_CreateLabelingString = m_CreateLabelingString - value; }
        }

        /// <summary>
        /// Raised by most property setters after a stored value changes, always with sender this
        /// and a fresh OnUpdateModifiedRaster_EventArgs. It is a field-like event, so the null test
        /// before each call keeps a setter from throwing when nobody listens.
        /// </summary>
        public event EventHandler OnUpdateModifiedRaster;

        //---------------------------------------------------------------------
        //--Axis type: x-axis, y-axis, none
        //---------------------------------------------------------------------
        private eAxDircet_Type m_AxDircetType;


        /// <summary>
        /// Master switch for the grid layout. When false, Set_Visibility hides every raster,
        /// format, labeling and font row except the Y angle row of a Y-direction axis.
        /// </summary>
        private bool m_RasterCreate;
        /// <summary>
        /// While raster creation is on, Set_Visibility sets the line-type row's ReadOnly to the
        /// negation of this flag.
        /// </summary>
        private bool m_AxLineTypeAccess;
        /// <summary>
        /// Same rule as the line-type access flag, applied to whichever angle row AxDircetType
        /// makes visible.
        /// </summary>
        private bool m_RasterAxAngleAccess;

        /// <summary>
        /// This field is static, so every instance reads and writes one shared line type, and each
        /// constructor call resets it to axLine_3D for all existing instances too.
        /// </summary>
        private static eAxLine_Type m_RasterAxLineType;
        private double m_RasterAxAngleX;
        private double m_RasterAxAngleY;
        private double m_RasterAxOverhang;
        /// <summary>
        /// When the dialog resizes the region list, this count is expected to equal
        /// RasterRegionProperty.ItemsUpRegion.Count. The grow branch indexes the list with it, so
        /// the two must agree before a resize.
        /// </summary>
        private int m_RasterRegionNumber;
        /// <summary>
        /// Owns the per-region items and the selected region index. It is created in the
        /// parameterless constructor and replaced in the parameter constructor.
        /// </summary>
        private CRegionProperty m_RasterRegionProperty;
        /// <summary>
        /// Filled from NemAll_DataGeneral.GetActualLayerNumber at construction and, outside a
        /// dialog update, on every assignment.
        /// </summary>
        private int m_AxFormatLayer;
        /// <summary>
        /// Shown read-only in the grid; filled from NemAll_Fertigteile.Get_ActualLayerName at
        /// construction and outside a dialog update.
        /// </summary>
        private string m_AxFormatLayerName;
        private int m_AxFormatPenThickness;
        private int m_AxFormatPenStyle;
        private int m_AxFormatPenColour;
        private bool m_LabelingCreate;
        private eTextPos_Type m_LabelingType;
        private double m_LabelingDistance;
        private double m_LabelingAngle;
        private eLabeling_Format m_LabelingFormat;
        /// <summary>
        /// Changed either through the validated LabelingStrg setter or overwritten directly by the
        /// LabelingFormat setter with the generator's output.
        /// </summary>
        private string m_LabelingStrg;
        private eLabelPos_Type m_LabelingStartPosition;
        private bool m_LabelingFrameCreate;
        private eTextFrame_Type m_LabelingFrameType;
        private int m_FontType;
        private double m_FontHeight;
        /// <summary>
        /// Height, width and ratio form one relation, width = height / ratio. Each setter of the
        /// trio recomputes one of the other two, and none of them changes the height indirectly.
        /// </summary>
        private double m_FontWidth;
        private double m_FontRatioHtoW;
        private double m_FontAngle;


        //-----------------------Property-Aktiv-Access-------------------------------
        [Browsable( false )]
        public eAxDircet_Type AxDircetType
        {
            get
            {
                return m_AxDircetType;
            }
            set
            {
                // Unlike most setters this one has no change check and raises no update event. It
                // only re-runs Set_Visibility, because the direction decides which of the two
                // angle rows is shown.
                m_AxDircetType = value;
                Set_Visibility();
            }
        }

        /// <summary>
        /// XmlIgnore keeps this access flag out of XML serialization, so a deserialized object
        /// keeps the constructor default true until a caller sets it.
        /// </summary>
        [XmlIgnoreAttribute]
        [Browsable(false)]
        public bool AxLineTypeAccess
        {
            get
            {
                return m_AxLineTypeAccess;
            }
            set
            {
                // Visibility is re-evaluated only on an actual change; no update event is raised
                // for access flags.
                if (m_AxLineTypeAccess != value)
                {
                    m_AxLineTypeAccess = value;
                    Set_Visibility();
                }
            }
        }

        [XmlIgnoreAttribute]
        [Browsable(false)]
        public bool RasterAxAngleAccess
        {
            get
            {
                return m_RasterAxAngleAccess;
            }
            set
            {
                if (m_RasterAxAngleAccess != value)
                {
                    m_RasterAxAngleAccess = value;
                    Set_Visibility();
                }
            }
        }

        //-----------------------Property-when-element-open-and-close-----------------
        [Browsable( false )]
        public int AxFormatLayer
        {
            get
            {
                return m_AxFormatLayer;
            }
            set
            {
                // Outside a dialog update the passed value is ignored and the active layer number
                // is read instead. Assigning any number while DialogUpdate is false therefore just
                // refreshes the field to the current layer.
                if( DialogUpdate == false)
                {    
                    m_AxFormatLayer = NemAll_DataGeneral.GetActualLayerNumber();
                }
                else
                {
                    if( m_AxFormatLayer != value)
                    {    
                        m_AxFormatLayer = value;
                    }
                }
            }
        }

        #endregion
        #region Properties of <Raster>
        //-----------------------------------------------------------------------
        //--Creation of lines and labels as fixed (true) or optional (false)
        //-----------------------------------------------------------------------
        [Editor(typeof(Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor)), TypeConverter(typeof(Converter_CheckBox))]
        [GlobalizedPropertyAttribute(CategoryId = "KoFeRaster_Item.Raster", DisplayNameId = "KoFeRaster_Item.RasterCreate", DescriptionId = "KoFeRaster_Item.RasterCreate.Help", CategoryOrder = 1)]
        [PropertyOrderAttribute(0)]
        public bool RasterCreate
        {
            get
            {
                return m_RasterCreate;
            }
            set
            {
                if (m_RasterCreate != value)
                {
                    m_RasterCreate = value;
                    // Visibility is updated before listeners are notified, so a handler that
                    // inspects PropertyCommands already sees rows matching the new switch.
                    Set_Visibility();
                    if (OnUpdateModifiedRaster != null)
                    {
                        OnUpdateModifiedRaster_EventArgs e = new OnUpdateModifiedRaster_EventArgs();
                        OnUpdateModifiedRaster(this, e);
                    }


                }
            }
        }

        //-----------------------------------------------------------------------
        //--Line type (3D,2D)
        //-----------------------------------------------------------------------
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor)), TypeConverter(typeof(Converter_AxLineType))]
        [GlobalizedPropertyAttribute(CategoryId = "KoFeRaster_Item.Raster", DisplayNameId = "KoFeRaster_Item.RasterAxLineType", DescriptionId = "KoFeRaster_Item.RasterAxLineType.Help", CategoryOrder = 1)]
        [PropertySvgAttribute(SvgId = "CB_1_O6")]
        [PropertyOrderAttribute(1)]
        public eAxLine_Type RasterAxLineType
        {
            get
            {
                return m_RasterAxLineType;
            }
            set
            {
                // The comparison and write go to the static field. Setting a value through one
                // instance changes it for all of them, and setting the same value later through
                // another instance raises no event.
                if (m_RasterAxLineType != value)
                {
                    m_RasterAxLineType = value;
                    if (OnUpdateModifiedRaster != null)
                    {
                        OnUpdateModifiedRaster_EventArgs e = new OnUpdateModifiedRaster_EventArgs();
                        OnUpdateModifiedRaster(this, e);
                    }
                }
            }
        }
        //-----------------------------------------------------------------------
        //--Angle between x,y-axis
        //-----------------------------------------------------------------------
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor)), TypeConverter(typeof(Converter_Angle))]
        [GlobalizedPropertyAttribute(CategoryId = "KoFeRaster_Item.Raster", DisplayNameId = "KoFeRaster_Item.RasterAxAngle_X", DescriptionId = "KoFeRaster_Item.RasterAxAngle_X.Help", CategoryOrder = 1)]
        [PropertyDecPlacesAttribute(DecimalPlaces = 3)]
        [PropertySvgAttribute(SvgId = "CB_1_O6")]
        [PropertyOrderAttribute(2)]
        public double RasterAxAngleX
        {
            get
            {
                return m_RasterAxAngleX;
            }
            set
            {
                // Exact double comparison: any difference, even one from rounding, counts as a
                // change and raises the event.
                if (m_RasterAxAngleX != value)
                {
                    m_RasterAxAngleX = value;
                    if (OnUpdateModifiedRaster != null)
                    {
                        OnUpdateModifiedRaster_EventArgs e = new OnUpdateModifiedRaster_EventArgs();
                        OnUpdateModifiedRaster(this, e);
                    }
                }
            }
        }

        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor)), TypeConverter(typeof(Converter_Angle))]
        [GlobalizedPropertyAttribute(CategoryId = "KoFeRaster_Item.Raster", DisplayNameId = "KoFeRaster_Item.RasterAxAngle_Y", DescriptionId = "KoFeRaster_Item.RasterAxAngle_Y.Help", CategoryOrder = 1)]
        [PropertyDecPlacesAttribute(DecimalPlaces = 3)]
        [PropertySvgAttribute(SvgId = "CB_1_O6")]
        [PropertyOrderAttribute(3)]
        public double RasterAxAngleY
        {
            get
            {
                return m_RasterAxAngleY;
            }
            set
            {
                if (m_RasterAxAngleY != value)
                {
                    m_RasterAxAngleY = value;
                    if (OnUpdateModifiedRaster != null)
                    {
                        OnUpdateModifiedRaster_EventArgs e = new OnUpdateModifiedRaster_EventArgs();
                        OnUpdateModifiedRaster(this, e);
                    }
                }
            }
        }
        //-----------------------------------------------------------------------
        //--Positive overhang of the axis
        //-----------------------------------------------------------------------
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor)), TypeConverter(typeof(Converter_Dimension))]
        [GlobalizedPropertyAttribute(CategoryId = "KoFeRaster_Item.Raster", DisplayNameId = "KoFeRaster_Item.RasterAxOverhang", DescriptionId = "KoFeRaster_Item.RasterAxOverhang.Help", CategoryOrder = 1)]
        [PropertyDecPlacesAttribute(DecimalPlaces = 3)]
        [PropertySvgAttribute(SvgId = "CB_1_O6")]
        [PropertyOrderAttribute(4)]
        public double RasterAxOverhang
        {
            get
            {
                return m_RasterAxOverhang;
            }
            set
            {
                if (m_RasterAxOverhang != value)
                {
                    m_RasterAxOverhang = value;
                    if (OnUpdateModifiedRaster != null)
                    {
                        OnUpdateModifiedRaster_EventArgs e = new OnUpdateModifiedRaster_EventArgs();
                        OnUpdateModifiedRaster(this, e);
                    }
                }
            }
        }

        //-----------------------------------------------------------------------
        // Number of Raster-Regions
        //-----------------------------------------------------------------------
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor)), TypeConverter(typeof(Converter_IntegerValue))]
        [GlobalizedPropertyAttribute(CategoryId = "KoFeRaster_Item.Raster", DisplayNameId = "KoFeRaster_Item.RegionNumber", DescriptionId = "KoFeRaster_Item.RegionNumber.Help", CategoryOrder = 1)]
        [PropertyMinMaxIntegerAttribute(MinIntValueAtt = 1, MaxIntValueAtt = 5, StepIntValueAtt = 1)]
        [PropertySvgAttribute(SvgId = "CB_1_O2")]
        [PropertyOrderAttribute(5)]
        public int RasterRegionNumber
        {
            get
            {
                return m_RasterRegionNumber;
            }
            set
            {
                // The region list inside RasterRegionProperty is resized only during a dialog
                // update. Otherwise just the count field and the event below are affected.
                if (DialogUpdate == true)
                {
                    // An empty list gets value fresh default items instead of copies, since there
                    // is no previous item to copy from.
                    if (RasterRegionProperty.ItemsUpRegion.Count == 0)
                    {
                        for (int i = 0; i < value; ++i)
                        {
                            // Add new object
                            ItemUpRegio item = new ItemUpRegio();

                            RasterRegionProperty.ItemsUpRegion.Add(item);
                        }
                        // For any positive value the count now equals value, so the change test
                        // below finds nothing and this path raises no update event.
                        m_RasterRegionNumber = RasterRegionProperty.ItemsUpRegion.Count;
                    }
                    else
                    {
                        // Growing copies from the item just before each new slot, starting at old
                        // count − 1. Going from 2 to 4 regions, item 2 is built from item 1 and
                        // item 3 from the new item 2. The IDs continue as last ID + 1 and + 2, and
                        // the last old region's pitch number and width repeat.
                        if (value > m_RasterRegionNumber)
                        {
                            //  Copy existing object
                            for (int i = m_RasterRegionNumber; i < value; ++i)
                            {
                                // Add new object
                                ItemUpRegio item = new ItemUpRegio();

                                // The cast expects every list entry to be an ItemUpRegio. Index i
                                // − 1 requires the list to hold at least m_RasterRegionNumber
                                // entries at this point.
                                item.m_RasterRegionID = ((ItemUpRegio)RasterRegionProperty.ItemsUpRegion[i - 1]).m_RasterRegionID + 1;
                                item.m_RasterPitchNumber = ((ItemUpRegio)RasterRegionProperty.ItemsUpRegion[i - 1]).m_RasterPitchNumber;
                                item.m_RasterPitchWidth = ((ItemUpRegio)RasterRegionProperty.ItemsUpRegion[i - 1]).m_RasterPitchWidth;

                                RasterRegionProperty.ItemsUpRegion.Add(item);
                            }
                        }

                        if (value < m_RasterRegionNumber)
                        {
                            // Shrinking drops trailing entries only. Going from 5 to 2 removes
                            // indexes 2, 3 and 4, a count of 5 − 2 = 3.
                            RasterRegionProperty.ItemsUpRegion.RemoveRange(value, m_RasterRegionNumber - value);
                            // The selected index is set to the new count, the last remaining
                            // region, whatever it was before. The index buttons keep it within 1
                            // to RasterRegionNumber.
                            RasterRegionProperty.RasterRegionIndex = value;
                        }
                    }
                }
                // The field update and the event come after the list work, so listeners see list
                // and count already consistent. When value equals the old count, nothing is
                // resized and nothing is raised.
                if (m_RasterRegionNumber != value)
                {
                    m_RasterRegionNumber = value;                    
                    if (OnUpdateModifiedRaster != null)
                    {
                        OnUpdateModifiedRaster_EventArgs e = new OnUpdateModifiedRaster_EventArgs();
                        OnUpdateModifiedRaster(this, e);
                    }
                }
            }

        }

        //-----------------------------------------------------------------------
        // Select the current index of class < RasterRegion >
        //-----------------------------------------------------------------------
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor)), TypeConverter(typeof(Converter_RegionIndex))]
        [GlobalizedPropertyAttribute(CategoryId = "KoFeRaster_Item.Raster", DisplayNameId = "KoFeRaster_Item.RegionIndex", DescriptionId = "KoFeRaster_Item.RegionIndex.Help", CategoryOrder = 1)]
        [PropertySvgAttribute(SvgId = "CB_1_O3")]
        [PropertyOrderAttribute(6)]
        public CRegionProperty RasterRegionProperty
        {
            get
            {
                return m_RasterRegionProperty;
            }
            set
            {
                // Plain replacement: the new object's command rows, validations and visibility are
                // not set up here.
                m_RasterRegionProperty = value;
            }
        }

        //-----------------------------------------------------------------------
        // Axis format layer
        //-----------------------------------------------------------------------
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        [GlobalizedPropertyAttribute(CategoryId = "KoFeRaster_Item.AxFormat", DisplayNameId = "KoFeRaster_Item.AxFormatLayer", DescriptionId = "KoFeRaster_Item.AxFormatLayer.Help", CategoryOrder = 2)]
        [PropertySvgAttribute(SvgId = "CB_1_O7")]
        [PropertyOrderAttribute(7)]
        public string AxFormatLayerName
        {
            get
            {
                return m_AxFormatLayerName;
            }
            set
            {
                // Outside a dialog update the incoming text is discarded and the active layer name
                // is fetched instead.
                if (DialogUpdate == false)
                {
                    // The row is unlocked for the write and locked again afterwards. It ends
                    // read-only, matching Set_Visibility, which locks this row whenever raster
                    // creation is on.
                    PropertyCommands["AxFormatLayerName"].ReadOnly = false;
                    m_AxFormatLayerName = NemAll_Fertigteile.Get_ActualLayerName();
                    PropertyCommands["AxFormatLayerName"].ReadOnly = true;


                }
                else
                {
                    // The dialog path stores the text as given. Neither path raises an update
                    // event.
                    if (m_AxFormatLayerName != value)
                    {
                        m_AxFormatLayerName = value;
                    }
                }
            }
        }

        //-----------------------------------------------------------------------
        //-- Pen thickness
        //-----------------------------------------------------------------------
        [Editor(typeof(Editor_Pen), typeof(System.Drawing.Design.UITypeEditor)), TypeConverter(typeof(Converter_Pen))]
        [GlobalizedPropertyAttribute(CategoryId = "KoFeRaster_Item.AxFormat", DisplayNameId = "KoFeRaster_Item.AxFormatPenThickness", DescriptionId = "KoFeRaster_Item.AxFormatPenThickness.Help", CategoryOrder = 2)]
        [PropertySvgAttribute(SvgId = "CB_1_O8")]
        [PropertyOrderAttribute(8)]
        public int AxFormatPenThickness
        {
            get
            {
                return m_AxFormatPenThickness;
            }
            set
            {
                if (m_AxFormatPenThickness != value)
                {
                    m_AxFormatPenThickness = value;
                    if (OnUpdateModifiedRaster != null)
                    {
                        OnUpdateModifiedRaster_EventArgs e = new OnUpdateModifiedRaster_EventArgs();
                        OnUpdateModifiedRaster(this, e);
                    }
                }
            }
        }

        //-----------------------------------------------------------------------
        //-- Pen style
        //-----------------------------------------------------------------------
        [Editor(typeof(Editor_Stroke), typeof(System.Drawing.Design.UITypeEditor)), TypeConverter(typeof(Converter_Stroke))]
        [GlobalizedPropertyAttribute(CategoryId = "KoFeRaster_Item.AxFormat", DisplayNameId = "KoFeRaster_Item.AxFormatPenStyle", DescriptionId = "KoFeRaster_Item.AxFormatPenStyle.Help", CategoryOrder = 2)]
        [PropertySvgAttribute(SvgId = "CB_1_O9")]
        [PropertyOrderAttribute(9)]
        public int AxFormatPenStyle
        {
            get
            {
                return m_AxFormatPenStyle;
            }
            set
            {
                if (m_AxFormatPenStyle != value)
                {
                    m_AxFormatPenStyle = value;
                    if (OnUpdateModifiedRaster != null)
                    {
                        OnUpdateModifiedRaster_EventArgs e = new OnUpdateModifiedRaster_EventArgs();
                        OnUpdateModifiedRaster(this, e);
                    }
                }
            }
        }

        //-----------------------------------------------------------------------
        //-- Pen colour
        //-----------------------------------------------------------------------
        [Editor(typeof(Editor_Color), typeof(System.Drawing.Design.UITypeEditor)), TypeConverter(typeof(Converter_Color))]
        [GlobalizedPropertyAttribute(CategoryId = "KoFeRaster_Item.AxFormat", DisplayNameId = "KoFeRaster_Item.AxFormatPenColour", DescriptionId = "KoFeRaster_Item.AxFormatPenColour.Help", CategoryOrder = 2)]
        [PropertySvgAttribute(SvgId = "CB_1_O25")]
        [PropertyOrderAttribute(10)]
        public int AxFormatPenColour
        {
            get
            {
                return m_AxFormatPenColour;
            }
            set
            {
                if (m_AxFormatPenColour != value)
                {
                    m_AxFormatPenColour = value;
                    if (OnUpdateModifiedRaster != null)
                    {
                        OnUpdateModifiedRaster_EventArgs e = new OnUpdateModifiedRaster_EventArgs();
                        OnUpdateModifiedRaster(this, e);
                    }
                }
            }
        }

        //-----------------------------------------------------------------------
        //-- Creation of text as fixed (true) or optional (false)
        //-----------------------------------------------------------------------
        [Editor(typeof(Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor)), TypeConverter(typeof(Converter_CheckBox))]
        [GlobalizedPropertyAttribute(CategoryId = "KoFeRaster_Item.Labeling", DisplayNameId = "KoFeRaster_Item.LabelingCreate", DescriptionId = "KoFeRaster_Item.LabelingCreate.Help", CategoryOrder = 3)]
        [PropertyOrderAttribute(11)]
        public bool LabelingCreate
        {
            get
            {
                return m_LabelingCreate;
            }
            set
            {
                if (m_LabelingCreate != value)
                {
                    m_LabelingCreate = value;
                    // Toggling labels shows or hides all labeling and font rows, so visibility is
                    // refreshed before listeners are notified.
                    Set_Visibility();
                    if (OnUpdateModifiedRaster != null)
                    {
                        OnUpdateModifiedRaster_EventArgs e = new OnUpdateModifiedRaster_EventArgs();
                        OnUpdateModifiedRaster(this, e);
                    }
                }
            }
        }

        //-----------------------------------------------------------------------
        //-- Type (right/left/start/end)
        //-----------------------------------------------------------------------
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor)), TypeConverter(typeof(Converter_LabelingType))]
        [GlobalizedPropertyAttribute(CategoryId = "KoFeRaster_Item.Labeling", DisplayNameId = "KoFeRaster_Item.LabelingType", DescriptionId = "KoFeRaster_Item.LabelingType.Help", CategoryOrder = 3)]
        [PropertySvgAttribute(SvgId = "CB_1_O9")]
        [PropertyOrderAttribute(12)]
        public eTextPos_Type LabelingType
        {
            get
            {
                return m_LabelingType;
            }
            set
            {
                if (m_LabelingType != value)
                {
                    m_LabelingType = value;
                    if (OnUpdateModifiedRaster != null)
                    {
                        OnUpdateModifiedRaster_EventArgs e = new OnUpdateModifiedRaster_EventArgs();
                        OnUpdateModifiedRaster(this, e);
                    }
                }
            }
        }

        //-----------------------------------------------------------------------
        //-- Distance between line and label
        //-----------------------------------------------------------------------
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor)), TypeConverter(typeof(Converter_Dimension))]
        [GlobalizedPropertyAttribute(CategoryId = "KoFeRaster_Item.Labeling", DisplayNameId = "KoFeRaster_Item.LabelingDistance", DescriptionId = "KoFeRaster_Item.LabelingDistance.Help", CategoryOrder = 3)]
        [PropertyDecPlacesAttribute(DecimalPlaces = 3)]
        [PropertySvgAttribute(SvgId = "CB_1_O10")]
        [PropertyOrderAttribute(13)]
        public double LabelingDistance
        {
            get
            {
                return m_LabelingDistance;
            }
            set
            {
                if (m_LabelingDistance != value)
                {
                    m_LabelingDistance = value;
                    if (OnUpdateModifiedRaster != null)
                    {
                        OnUpdateModifiedRaster_EventArgs e = new OnUpdateModifiedRaster_EventArgs();
                        OnUpdateModifiedRaster(this, e);
                    }
                }
            }
        }

        //-----------------------------------------------------------------------
        //-- Angle by which the label is rotated towards the line
        //-----------------------------------------------------------------------
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor)), TypeConverter(typeof(Converter_LabelingAngle))]
        [GlobalizedPropertyAttribute(CategoryId = "KoFeRaster_Item.Labeling", DisplayNameId = "KoFeRaster_Item.LabelingAngle", DescriptionId = "KoFeRaster_Item.LabelingAngle.Help", CategoryOrder = 3)]
        [PropertyDecPlacesAttribute(DecimalPlaces = 3)]
        [PropertySvgAttribute(SvgId = "CB_1_O11")]
        [PropertyOrderAttribute(14)]
        public double LabelingAngle
        {
            get
            {
                return m_LabelingAngle;
            }
            set
            {
                if (m_LabelingAngle != value)
                {
                    m_LabelingAngle = value;
                    if (OnUpdateModifiedRaster != null)
                    {
                        OnUpdateModifiedRaster_EventArgs e = new OnUpdateModifiedRaster_EventArgs();
                        OnUpdateModifiedRaster(this, e);
                    }
                }
            }
        }


        //-----------------------------------------------------------------------
        //-- Choose your axis labels selection (numberAx, alphabetAx)
        //-----------------------------------------------------------------------
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor)), TypeConverter(typeof(Converter_LabelingFormat))]
        [GlobalizedPropertyAttribute(CategoryId = "KoFeRaster_Item.Labeling", DisplayNameId = "KoFeRaster_Item.LabelingFormat", DescriptionId = "KoFeRaster_Item.LabelingFormat.Help", CategoryOrder = 3)]
        [PropertyOrderAttribute(15)]
        public eLabeling_Format LabelingFormat
        {
            get
            {
                return m_LabelingFormat;
            }
            set
            {
                // On a change the label string is regenerated for the new format before listeners
                // are notified, so they see format and text together.
                if (m_LabelingFormat != value)
                {
                    m_LabelingFormat = value;

                    // Without a generator the new format is still stored, but the label string
                    // keeps its previous text.
                    if(m_CreateLabelingString != null)
                    {
                        // The format handed to the generator is the value just stored, read back
                        // through the property.
                        CreateLabelingString_EventArgs e = new CreateLabelingString_EventArgs(LabelingFormat, 0, 0, -1);
                        m_CreateLabelingString(this, e);
                        // The result goes straight into the field and bypasses the LabelingStrg
                        // setter. InputStrgIsCorrect is not consulted for generated text, and
                        // whatever m_FinalStrg holds, null included, is stored as is.
                        m_LabelingStrg = e.m_FinalStrg;
                    }
                    else
                    {
                        // Error-Mesage "No control event form <CreateLabelingString_EventArgs>!"
                        if (DialogUpdate == true)
                        {
                            // The warning appears only during a dialog update; outside one, a
                            // missing generator passes silently.
                            string sCaption = NP_KoFeRaster_UC.KoFeRaster_StringTable.GetString("Warning.Caption");
                            string sMsg = NP_KoFeRaster_UC.KoFeRaster_StringTable.GetString("WarningMessage.10002");
                            System.Windows.Forms.MessageBox.Show(sMsg, sCaption, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning);
                        }
                    }

                    // Raised for every format change, with or without a generator.
                    if (OnUpdateModifiedRaster != null)
                    {
                        OnUpdateModifiedRaster_EventArgs e = new OnUpdateModifiedRaster_EventArgs();
                        OnUpdateModifiedRaster(this, e);
                    }
                }
            }
        }

        //-----------------------------------------------------------------------
        //-- Label string
        //-----------------------------------------------------------------------
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        [GlobalizedPropertyAttribute(CategoryId = "KoFeRaster_Item.Labeling", DisplayNameId = "KoFeRaster_Item.LabelingStrg", DescriptionId = "KoFeRaster_Item.LabelingStrg.Help", CategoryOrder = 3)]
        [PropertySvgAttribute(SvgId = "CB_1_O13")]
        [PropertyOrderAttribute(16)]
        public string LabelingStrg
        {
            get
            {
                return m_LabelingStrg;
            }
            set
            {
                // Only a stored change triggers the update event. Rejected or unchanged strings
                // leave this flag false.
                bool bMustRefresh = false;

                if (m_InputStrgIsCorrect != null)
                {
                    // The checker receives both the candidate text and the current format, so its
                    // verdict can take the format into account.
                    CheckingInputs_EventArgs e = new CheckingInputs_EventArgs(value, LabelingFormat);
                    m_InputStrgIsCorrect(this, e);
                    // With several subscribers they all share this one args object, so the verdict
                    // read here is whatever m_IsOK holds after the last handler ran. A refused
                    // value is dropped without a message and the old string stays.
                    if (e.m_IsOK == true)
                    {
                        if (m_LabelingStrg != value)
                        {
                            m_LabelingStrg = value;
                            bMustRefresh = true;
                        }
                    }
                }
                else
                {
                    // Error-Mesage "No Event-Control for <LabelingStrg>!"
                    if (DialogUpdate == true)
                    {
                        // Without a checker, the dialog path warns and then stores the value
                        // unchecked. Outside a dialog update the value is discarded and nothing is
                        // raised.
                        string sCaption = NP_KoFeRaster_UC.KoFeRaster_StringTable.GetString("Warning.Caption");
                        string sMsg = NP_KoFeRaster_UC.KoFeRaster_StringTable.GetString("WarningMessage.10001");
                        System.Windows.Forms.MessageBox.Show(sMsg, sCaption, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning);

                        // The difference is tested before the assignment, because afterwards field
                        // and value would always match.
                        if (m_LabelingStrg != value) bMustRefresh = true;
                        m_LabelingStrg = value;
                    }
                }

                if (bMustRefresh == true)
                {
                    if (OnUpdateModifiedRaster != null)
                    {
                        OnUpdateModifiedRaster_EventArgs e = new OnUpdateModifiedRaster_EventArgs();
                        OnUpdateModifiedRaster(this, e);
                    }
                }
            }
        }

        //-----------------------------------------------------------------------
        //-- Start position of the labeling
        //-----------------------------------------------------------------------
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor)), TypeConverter(typeof(Converter_LabelPosType))]
        [GlobalizedPropertyAttribute(CategoryId = "KoFeRaster_Item.Labeling", DisplayNameId = "KoFeRaster_Item.LabelingStartPosition", DescriptionId = "KoFeRaster_Item.LabelingStartPosition.Help", CategoryOrder = 3)]
        [PropertySvgAttribute(SvgId = "CB_1_O14")]
        [PropertyOrderAttribute(17)]
        public eLabelPos_Type LabelingStartPosition
        {
            get
            {
                return m_LabelingStartPosition;
            }
            set
            {
                if (m_LabelingStartPosition != value)
                {
                    m_LabelingStartPosition = value;
                    if (OnUpdateModifiedRaster != null)
                    {
                        OnUpdateModifiedRaster_EventArgs e = new OnUpdateModifiedRaster_EventArgs();
                        OnUpdateModifiedRaster(this, e);
                    }
                }
            }
        }



        //-----------------------------------------------------------------------
        //-- Creation of text frame as fixed (true) or optional (false)
        //-----------------------------------------------------------------------
        [Editor(typeof(Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor)), TypeConverter(typeof(Converter_CheckBox))]
        [GlobalizedPropertyAttribute(CategoryId = "KoFeRaster_Item.Labeling", DisplayNameId = "KoFeRaster_Item.LabelingFrameCreate", DescriptionId = "KoFeRaster_Item.LabelingFrameCreate.Help", CategoryOrder = 3)]
        [PropertyOrderAttribute(18)]
        public bool LabelingFrameCreate
        {
            get
            {
                return m_LabelingFrameCreate;
            }
            set
            {
                if (m_LabelingFrameCreate != value)
                {
                    m_LabelingFrameCreate = value;
                    // Frame creation decides whether the frame type row is visible, so the layout
                    // is refreshed before notifying.
                    Set_Visibility();
                    if (OnUpdateModifiedRaster != null)
                    {
                        OnUpdateModifiedRaster_EventArgs e = new OnUpdateModifiedRaster_EventArgs();
                        OnUpdateModifiedRaster(this, e);
                    }
                }
            }
        }

        //-----------------------------------------------------------------------
        //-- Type of the text frame
        //-----------------------------------------------------------------------
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor)), TypeConverter(typeof(Converter_LabelingFrameType))]
        [GlobalizedPropertyAttribute(CategoryId = "KoFeRaster_Item.Labeling", DisplayNameId = "KoFeRaster_Item.LabelingFrameType", DescriptionId = "KoFeRaster_Item.LabelingFrameType.Help", CategoryOrder = 3)]
        [PropertySvgAttribute(SvgId = "CB_1_O16")]
        [PropertyOrderAttribute(19)]
        public eTextFrame_Type LabelingFrameType
        {
            get
            {
                return m_LabelingFrameType;
            }
            set
            {
                if (m_LabelingFrameType != value)
                {
                    m_LabelingFrameType = value;
                    if (OnUpdateModifiedRaster != null)
                    {
                        OnUpdateModifiedRaster_EventArgs e = new OnUpdateModifiedRaster_EventArgs();
                        OnUpdateModifiedRaster(this, e);
                    }
                }
            }
        }

        #endregion
        #region Properties of <Font>
        //-----------------------------------------------------------------------
        //-- set the fonttyp
        //-----------------------------------------------------------------------
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor)), TypeConverter(typeof(Converter_DormerioFont))]
        [GlobalizedPropertyAttribute(CategoryId = "KoFeRaster_Item.FontParameter", DisplayNameId = "KoFeRaster_Item.FontType", DescriptionId = "KoFeRaster_Item.FontType.Help", CategoryOrder = 4)]
        [PropertySvgAttribute(SvgId = "CB_1_O16")]
        [PropertyOrderAttribute(20)]
        public int FontType
        {
            get { return m_FontType; }
            set
            {
                if (m_FontType != value)
                {
                    m_FontType = value;
                    if (OnUpdateModifiedRaster != null)
                    {
                        OnUpdateModifiedRaster_EventArgs e = new OnUpdateModifiedRaster_EventArgs();
                        OnUpdateModifiedRaster(this, e);
                    }
                }
            }
        }

        //---------------------Height--------------------------
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor)), TypeConverter(typeof(Converter_FontHeight))]
        [GlobalizedPropertyAttribute(CategoryId = "KoFeRaster_Item.FontParameter", DisplayNameId = "KoFeRaster_Item.FontHeight", DescriptionId = "KoFeRaster_Item.FontHeight.Help", CategoryOrder = 4)]
        [PropertyDecPlacesAttribute(DecimalPlaces = 3)]
        [PropertySvgAttribute(SvgId = "CB_1_O16")]
        [PropertyOrderAttribute(21)]
        public double FontHeight
        {
            get { return m_FontHeight; }
            set
            {
                if (m_FontHeight != value)
                {
                    m_FontHeight = value;
                    // Height drives width through the stored ratio: height 11 with ratio 2 gives
                    // width 5.5. Double division never throws; a ratio of 0 yields an infinite
                    // width, and 0 / 0 yields NaN.
                    m_FontWidth = m_FontHeight / m_FontRatioHtoW;

                    if (OnUpdateModifiedRaster != null)
                    {
                        OnUpdateModifiedRaster_EventArgs e = new OnUpdateModifiedRaster_EventArgs();
                        OnUpdateModifiedRaster(this, e);
                    }
                }
            }
        }

        //---------------------Width--------------------------
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        [GlobalizedPropertyAttribute(CategoryId = "KoFeRaster_Item.FontParameter", DisplayNameId = "KoFeRaster_Item.FontWidth", DescriptionId = "KoFeRaster_Item.FontWidth.Help", CategoryOrder = 4)]
        [PropertyDecPlacesAttribute(DecimalPlaces = 3)]
        [PropertySvgAttribute(SvgId = "CB_1_O16")]
        [PropertyOrderAttribute(22)]
        public double FontWidth
        {
            get { return m_FontWidth; }
            set
            {
                if (m_FontWidth != value)
                {
                    m_FontWidth = value;
                    // A width change keeps the height and recomputes the ratio instead: height 5.5
                    // with width 2.75 gives ratio 2. A width of 0 makes the ratio infinite.
                    m_FontRatioHtoW = m_FontHeight / m_FontWidth;

                    if (OnUpdateModifiedRaster != null)
                    {
                        OnUpdateModifiedRaster_EventArgs e = new OnUpdateModifiedRaster_EventArgs();
                        OnUpdateModifiedRaster(this, e);
                    }
                }
            }
        }

        //---------------------Ratio height to width--------------------------
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor)), TypeConverter(typeof(Converter_Round_Double))]
        [GlobalizedPropertyAttribute(CategoryId = "KoFeRaster_Item.FontParameter", DisplayNameId = "KoFeRaster_Item.FontRatioHtoW", DescriptionId = "KoFeRaster_Item.FontRatioHtoW.Help", CategoryOrder = 4)]
        [PropertyDecPlacesAttribute(DecimalPlaces = 3)]
        [PropertySvgAttribute(SvgId = "CB_1_O16")]
        [PropertyOrderAttribute(23)]
        public double FontRatioHtoW
        {
            get { return m_FontRatioHtoW; }
            set
            {
                if (m_FontRatioHtoW != value)
                {
                    m_FontRatioHtoW = value;
                    // A ratio change keeps the height and recomputes the width: height 5.5 with
                    // ratio 0.5 gives width 11.
                    m_FontWidth = m_FontHeight / m_FontRatioHtoW;

                    if (OnUpdateModifiedRaster != null)
                    {
                        OnUpdateModifiedRaster_EventArgs e = new OnUpdateModifiedRaster_EventArgs();
                        OnUpdateModifiedRaster(this, e);
                    }
                }
            }
        }

        //---------------------Angle--------------------------
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor)), TypeConverter(typeof(Converter_Angle))]
        [GlobalizedPropertyAttribute(CategoryId = "KoFeRaster_Item.FontParameter", DisplayNameId = "KoFeRaster_Item.FontAngle", DescriptionId = "KoFeRaster_Item.FontAngle.Help", CategoryOrder = 4)]
        [PropertyDecPlacesAttribute(DecimalPlaces = 3)]
        [PropertySvgAttribute(SvgId = "CB_1_O19")]
        [PropertyOrderAttribute(24)]
        public double FontAngle
        {
            get { return m_FontAngle; }
            set
            {
                if (m_FontAngle != value)
                {
                    m_FontAngle = value;
                    if (OnUpdateModifiedRaster != null)
                    {
                        OnUpdateModifiedRaster_EventArgs e = new OnUpdateModifiedRaster_EventArgs();
                        OnUpdateModifiedRaster(this, e);
                    }
                }
            }
        }
        #endregion
        #region Konstruktoren

        //-----------------------------Konstruktoren-------------------------------

        //---------------------------------------------------------------------
        //-- Constructor
        //---------------------------------------------------------------------
        public KoFeRaster_Item_Raster()
        {
            // Default-Assignment
            //---------------------------------------------------------------------
            m_AxLineTypeAccess = true                                                                     ;
            // Fields are assigned directly, not through the setters. No events fire, no
            // DialogUpdate branch runs, and the two layer fields are read through
            // NemAll_DataGeneral and NemAll_Fertigteile regardless of DialogUpdate.
            m_RasterAxAngleAccess = true;
            //-- Default assignment of Raster
            //---------------------------------------------------------------------
            m_RasterAxLineType = eAxLine_Type.axLine_3D                                                             ; 
            m_RasterCreate = true;
            m_RasterRegionNumber = 1                                                                                                ;
            // The region object must exist before AddPropertyCommands and AddValidationCommands
            // below, which forward to it.
            m_RasterRegionProperty = new CRegionProperty();
            // Layer number and name are read separately, once each, at construction.
            m_AxFormatLayer = NemAll_DataGeneral.GetActualLayerNumber()                                ;
            m_AxFormatLayerName = NemAll_Fertigteile.Get_ActualLayerName();
            m_AxFormatPenThickness = 1                                                                                       ; 
            m_AxFormatPenStyle = 1                                                                                              ; 
            m_AxFormatPenColour = 1                                                                                             ; 
            m_RasterAxAngleX = 90                                                                                             ;
            m_RasterAxAngleY = 0                                                                                               ;
            m_RasterAxOverhang = 500                                                                                         ;
            //---------------------------------------------------------------------
            //-- Default assignment of Labeling
            //---------------------------------------------------------------------
            m_LabelingCreate = true                                                                                           ;
            m_LabelingType = eTextPos_Type.start                                                                            ;
            m_LabelingDistance = 20                                                                                           ;
            m_LabelingAngle = 0                                                                                                 ; 
            m_LabelingFormat = eLabeling_Format.numberAx                                                                    ;
            // Convert.ToString on a string returns the same string.
            m_LabelingStrg = Convert.ToString("1")                                                                       ;
            m_LabelingStartPosition = eLabelPos_Type.firstAx                                                                ;
            m_LabelingFrameCreate = true                                                                                     ;
            m_LabelingFrameType = eTextFrame_Type.square;
            //---------------------------------------------------------------------
            //-- Default assignment of Font
            //---------------------------------------------------------------------
            m_FontType = 1                                                                                                         ; 
            m_FontHeight = 5.5                                                                                                     ; 
            m_FontWidth = 5.5                                                                                                       ; 
            m_FontRatioHtoW = 1                                                                                                    ; 
            // The defaults satisfy width = height / ratio, since 5.5 / 1 = 5.5. The following
            // steps must run in this order: rows are registered first because AddBtnForProperty,
            // AddValidationCommands and Set_Visibility reach PropertyCommands by name, and
            // validation reads the default values set above.
            m_FontAngle = 90                                                                                                         ;


            //-----------------------------------------------------------------
            //-- Add all PropertyCommands for PropertyGrid
            //------------------------------------------------------------------
            AddPropertyCommands();

            //-----------------------------------------------------------------
            //-- Add all buttons for property
            //------------------------------------------------------------------
            AddBtnForProperty();

            //------------------------------------------------------------------
            //-- Add all PropertyValidationCommands for PropertyGrid
            //-- pre-setting of tooltip if attention to value setting
            //------------------------------------------------------------------
            AddValidationCommands();

            //-------------------------------------------------------------------
            //-- Preset visibility for page names
            //-------------------------------------------------------------------
            Set_Visibility();
        }

        //---------------------------------------------------------------
        //-- Parameter-Konstruktor;
        //---------------------------------------------------------------
        public KoFeRaster_Item_Raster(eAxDircet_Type axType)
            :this()
        {
            // The chained parameterless constructor has already set all defaults and registered
            // all commands before the direction is stored.
            m_AxDircetType = axType;
            // The region object is replaced by one built with the raster creation flag, which is
            // true at this point. The object created by the chained constructor is no longer
            // referenced by this field.
            m_RasterRegionProperty = new CRegionProperty(m_RasterCreate);
            // Visibility is recomputed because the first pass ran with the default direction and
            // the previous region object.
            Set_Visibility();
        }

        //---------------------------------------------------------------------
        //-- Add Buttons for property
        //---------------------------------------------------------------------
        private void AddBtnForProperty()
        {
            PropertyCommands.Add(new PropertyGrid.Commands.PropertyCommand("RasterRegionProperty", true, false));

            // Extends the RasterRegionProperty row with two buttons bound to the increase and
            // decrease handlers at the end of the class; their captions come from the string
            // table.
            PropertyGrid.Commands.UITypeEditorExCommand uitCmd_RasterRegionProperty = new PropertyGrid.Commands.UITypeEditorExCommand("RasterRegionProperty");
            uitCmd_RasterRegionProperty.AddButton(5, RasterRegionIndexIncreas, NP_KoFeRaster_UC.KoFeRaster_StringTable.GetString("KoFeRaster_Item.RegionIndexIncreas"));
            uitCmd_RasterRegionProperty.AddButton(4, RasterRegionIndexDecreas, NP_KoFeRaster_UC.KoFeRaster_StringTable.GetString("KoFeRaster_Item.RegionIndexDecreas"));
            UITypeEditorExCommands.Add(uitCmd_RasterRegionProperty);
        }
        //---------------------------------------------------------------------
        //-- Add PropertyCommands for PropertyGrid
        //---------------------------------------------------------------------
        private void AddPropertyCommands()
        {
            // Each name must match a public property exactly, because Set_Visibility and some
            // setters index PropertyCommands by these strings. A property added later needs an
            // entry here before it is accessed there.
            this.PropertyCommands.Add(new PropertyGrid.Commands.PropertyCommand("RasterCreate", true, false));
            this.PropertyCommands.Add(new PropertyGrid.Commands.PropertyCommand("RasterRegionNumber", true, false));
            this.PropertyCommands.Add(new PropertyGrid.Commands.PropertyCommand("RasterRegionProperty", true, false));
            this.PropertyCommands.Add(new PropertyGrid.Commands.PropertyCommand("RasterAxOverhang", true, false));
            this.PropertyCommands.Add(new PropertyGrid.Commands.PropertyCommand("RasterAxAngleX", true, false));
            this.PropertyCommands.Add(new PropertyGrid.Commands.PropertyCommand("RasterAxAngleY", true, false));
            this.PropertyCommands.Add(new PropertyGrid.Commands.PropertyCommand("RasterAxLineType", true, false));
            this.PropertyCommands.Add(new PropertyGrid.Commands.PropertyCommand("AxFormatLayerName", true, false));
            this.PropertyCommands.Add(new PropertyGrid.Commands.PropertyCommand("AxFormatPenThickness", true, false));
            this.PropertyCommands.Add(new PropertyGrid.Commands.PropertyCommand("AxFormatPenStyle", true, false));
            this.PropertyCommands.Add(new PropertyGrid.Commands.PropertyCommand("AxFormatPenColour", true, false));
            this.PropertyCommands.Add(new PropertyGrid.Commands.PropertyCommand("LabelingCreate", true, false));
            this.PropertyCommands.Add(new PropertyGrid.Commands.PropertyCommand("LabelingType", true, false));
            this.PropertyCommands.Add(new PropertyGrid.Commands.PropertyCommand("LabelingDistance", true, false));
            this.PropertyCommands.Add(new PropertyGrid.Commands.PropertyCommand("LabelingAngle", true, false));
            this.PropertyCommands.Add(new PropertyGrid.Commands.PropertyCommand("LabelingFormat", true, false));
            this.PropertyCommands.Add(new PropertyGrid.Commands.PropertyCommand("LabelingStrg", true, false));
            this.PropertyCommands.Add(new PropertyGrid.Commands.PropertyCommand("LabelingStartPosition", true, false));
            this.PropertyCommands.Add(new PropertyGrid.Commands.PropertyCommand("LabelingFrameCreate", true, false));
            this.PropertyCommands.Add(new PropertyGrid.Commands.PropertyCommand("LabelingFrameType", true, false));
            this.PropertyCommands.Add(new PropertyGrid.Commands.PropertyCommand("FontType", true, false));
            this.PropertyCommands.Add(new PropertyGrid.Commands.PropertyCommand("FontHeight", true, false));
            this.PropertyCommands.Add(new PropertyGrid.Commands.PropertyCommand("FontWidth", true, false));
            this.PropertyCommands.Add(new PropertyGrid.Commands.PropertyCommand("FontRatioHtoW", true, false));
            this.PropertyCommands.Add(new PropertyGrid.Commands.PropertyCommand("FontAngle", true, false));

            // The region object registers its own rows, so it must be created before this call.
            this.RasterRegionProperty.AddPropertyCommands();
        }

        //---------------------------------------------------------------------
        //-- Add validation commands for property grid
        //---------------------------------------------------------------------
        private void AddValidationCommands()
        {
            // Each validation command gets a property name and the value currently in the field.
            // Ints and doubles are passed by value, so later property changes do not alter what is
            // handed over here. Only these nine numeric properties get an entry.
            PropertyValidationCommands.Add(new ValueValidation_Raster("RasterRegionNumber", m_RasterRegionNumber, this));
            PropertyValidationCommands.Add(new ValueValidation_Raster("RasterAxOverhang", m_RasterAxOverhang, this));
            PropertyValidationCommands.Add(new ValueValidation_Raster("RasterAxAngleX", m_RasterAxAngleX, this));             
            PropertyValidationCommands.Add(new ValueValidation_Raster("LabelingDistance", m_LabelingDistance, this));
            PropertyValidationCommands.Add(new ValueValidation_Raster("LabelingAngle", m_LabelingAngle, this));
            PropertyValidationCommands.Add(new ValueValidation_Raster("FontHeight", m_FontHeight, this));
            PropertyValidationCommands.Add(new ValueValidation_Raster("FontWidth", m_FontWidth, this));
            PropertyValidationCommands.Add(new ValueValidation_Raster("FontRatioHtoW", m_FontRatioHtoW, this));
            PropertyValidationCommands.Add(new ValueValidation_Raster("FontAngle", m_FontAngle, this));

            // Region-level validations are delegated to the region object.
            this.RasterRegionProperty.AddValidationCommands();
        }
        //---------------------------------------------------------------------
        //-- Wich property is visibility
        //---------------------------------------------------------------------
        private void Set_Visibility()
        {
            // Recomputes Visible and, for some rows, ReadOnly of each registered row from the
            // switches and the axis direction. It runs from the constructors and the switch
            // setters. With raster creation on, rows follow the nested labeling and frame
            // switches; with it off, they are hidden regardless of those switches.
            if (m_RasterCreate == true)
            {
                this.PropertyCommands["RasterRegionNumber"].Visible = true;
                this.PropertyCommands["RasterRegionProperty"].Visible = true;
                this.PropertyCommands["RasterAxOverhang"].Visible = true;

                // If <RasterAxAngle> is visible
                if (AxDircetType == eAxDircet_Type.directionX)
                {
                    // An X-direction axis shows only the X angle row, editable when
                    // RasterAxAngleAccess is true. A direction that is neither X nor Y leaves both
                    // angle rows as they were.
                    PropertyCommands["RasterAxAngleX"].Visible = true;
                    PropertyCommands["RasterAxAngleY"].Visible = false;

                    if (m_RasterAxAngleAccess == true)
                        PropertyCommands["RasterAxAngleX"].ReadOnly = false;
                    else
                        PropertyCommands["RasterAxAngleX"].ReadOnly = true;
                }
                else if (AxDircetType == eAxDircet_Type.directionY)
                {
                    // Mirror of the X case for a Y-direction axis.
                    PropertyCommands["RasterAxAngleX"].Visible = false;
                    PropertyCommands["RasterAxAngleY"].Visible = true;

                    if (m_RasterAxAngleAccess == true)
                        PropertyCommands["RasterAxAngleY"].ReadOnly = false;
                    else
                        PropertyCommands["RasterAxAngleY"].ReadOnly = true;
                }

                // Is <AxLineType> editable
                this.PropertyCommands["RasterAxLineType"].Visible = true;
                // The line-type row is always visible here; its ReadOnly is the negation of the
                // access flag.
                if(m_AxLineTypeAccess == true)
                    this.PropertyCommands["RasterAxLineType"].ReadOnly = false;
                else
                    this.PropertyCommands["RasterAxLineType"].ReadOnly = true;

                this.PropertyCommands["AxFormatLayerName"].Visible = true;
                // The layer name row is always locked here and changes only through its setter.
                this.PropertyCommands["AxFormatLayerName"].ReadOnly = true;
                this.PropertyCommands["AxFormatPenThickness"].Visible = true;
                this.PropertyCommands["AxFormatPenStyle"].Visible = true;
                this.PropertyCommands["AxFormatPenColour"].Visible = true;
                this.PropertyCommands["LabelingCreate"].Visible = true;

                // Labeling and font rows depend on LabelingCreate, and the frame type row also
                // depends on LabelingFrameCreate. With labels on and the frame off, every labeling
                // and font row is shown except LabelingFrameType.
                if (m_LabelingCreate == true)
                {
                    this.PropertyCommands["LabelingType"].Visible = true;
                    this.PropertyCommands["LabelingDistance"].Visible = true;
                    this.PropertyCommands["LabelingAngle"].Visible = true;
                    this.PropertyCommands["LabelingFormat"].Visible = true;
                    this.PropertyCommands["LabelingStrg"].Visible = true;
                    this.PropertyCommands["LabelingStartPosition"].Visible = true;
                    this.PropertyCommands["LabelingFrameCreate"].Visible = true;

                    if (this.LabelingFrameCreate == true)
                        this.PropertyCommands["LabelingFrameType"].Visible = true;
                    else
                        this.PropertyCommands["LabelingFrameType"].Visible = false;

                    //--Properties of Font- Page

                    this.PropertyCommands["FontType"].Visible = true;
                    this.PropertyCommands["FontHeight"].Visible = true;
                    this.PropertyCommands["FontWidth"].Visible = true;
                    this.PropertyCommands["FontRatioHtoW"].Visible = true;
                    this.PropertyCommands["FontAngle"].Visible = true;
                }
                else
                {
                    // Labels off hides every labeling and font row, including the frame type,
                    // whatever LabelingFrameCreate holds.
                    this.PropertyCommands["LabelingType"].Visible = false;
                    this.PropertyCommands["LabelingDistance"].Visible = false;
                    this.PropertyCommands["LabelingAngle"].Visible = false;
                    this.PropertyCommands["LabelingFormat"].Visible = false;
                    this.PropertyCommands["LabelingStrg"].Visible = false;
                    this.PropertyCommands["LabelingStartPosition"].Visible = false;
                    this.PropertyCommands["LabelingFrameCreate"].Visible = false;
                    this.PropertyCommands["LabelingFrameType"].Visible = false;

                    //--Properties of Font- Page

                    this.PropertyCommands["FontType"].Visible = false;
                    this.PropertyCommands["FontHeight"].Visible = false;
                    this.PropertyCommands["FontWidth"].Visible = false;
                    this.PropertyCommands["FontRatioHtoW"].Visible = false;
                    this.PropertyCommands["FontAngle"].Visible = false;
                }
            }
            else
            {
                // Raster off hides the region, overhang, line type, format, labeling and font
                // rows.
                this.PropertyCommands["RasterRegionNumber"].Visible = false;
                this.PropertyCommands["RasterRegionProperty"].Visible = false;
                this.PropertyCommands["RasterAxOverhang"].Visible = false;

                // If <RasterAxAngle> is visible
                if (AxDircetType == eAxDircet_Type.directionY)
                {
                    // A Y-direction axis keeps its Y angle row visible even with raster creation
                    // off, with ReadOnly taken from RasterAxAngleAccess. An X-direction axis hides
                    // both angle rows.
                    PropertyCommands["RasterAxAngleX"].Visible = false;
                    PropertyCommands["RasterAxAngleY"].Visible = true;

                    if (m_RasterAxAngleAccess == true)
                        PropertyCommands["RasterAxAngleY"].ReadOnly = false;
                    else
                        PropertyCommands["RasterAxAngleY"].ReadOnly = true;
                }
                else if (AxDircetType == eAxDircet_Type.directionX)
                {
                    PropertyCommands["RasterAxAngleX"].Visible = false;
                    PropertyCommands["RasterAxAngleY"].Visible = false;
                }

                this.PropertyCommands["RasterAxLineType"].Visible = false;
                this.PropertyCommands["AxFormatLayerName"].Visible = false;
                this.PropertyCommands["AxFormatPenThickness"].Visible = false;
                this.PropertyCommands["AxFormatPenStyle"].Visible = false;
                this.PropertyCommands["AxFormatPenColour"].Visible = false;

                this.PropertyCommands["LabelingCreate"].Visible = false;
                this.PropertyCommands["LabelingType"].Visible = false;
                this.PropertyCommands["LabelingDistance"].Visible = false;
                this.PropertyCommands["LabelingAngle"].Visible = false;
                this.PropertyCommands["LabelingFormat"].Visible = false;
                this.PropertyCommands["LabelingStrg"].Visible = false;
                this.PropertyCommands["LabelingStartPosition"].Visible = false;
                this.PropertyCommands["LabelingFrameCreate"].Visible = false;
                this.PropertyCommands["LabelingFrameType"].Visible = false;

                //--Properties of Font- Page

                this.PropertyCommands["FontType"].Visible = false;
                this.PropertyCommands["FontHeight"].Visible = false;
                this.PropertyCommands["FontWidth"].Visible = false;
                this.PropertyCommands["FontRatioHtoW"].Visible = false;
                this.PropertyCommands["FontAngle"].Visible = false;
            }

            // The region object updates its own rows last, using the same raster flag.
            RasterRegionProperty.Set_Visibility(m_RasterCreate);
        }
       
        //---------------------------------------------------------------------
        //-- Click to Button <RasterRegionIndexDecreas>
        //---------------------------------------------------------------------
        private void RasterRegionIndexDecreas(object sender, Dormebex.Delegates.Property_Edit_EventArgs e)
        {
            // Lower bound is 1: at index 1 the click does nothing.
            if (RasterRegionProperty.RasterRegionIndex > 1)
                RasterRegionProperty.RasterRegionIndex -= 1;
        }
        //---------------------------------------------------------------------
        //-- Click to Button <RasterRegionIndexIncreas>
        //---------------------------------------------------------------------
        private void RasterRegionIndexIncreas(object sender, Dormebex.Delegates.Property_Edit_EventArgs e)
        {
            // Upper bound is the current region count: with 3 regions and index 3, the click does
            // nothing. Shrinking the count also sets the index to the new count, so the index
            // never starts above it.
            if (RasterRegionProperty.RasterRegionIndex < RasterRegionNumber)
                RasterRegionProperty.RasterRegionIndex += 1;
        }

        #endregion
    }
}
