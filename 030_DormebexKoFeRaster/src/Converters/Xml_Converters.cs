/*
 * These are property-grid type converters for the raster and axis settings. The enum converters
 * pair each enum value with a display text read from KoFeRaster_StringTable. Converter_RegionIndex
 * shows a region as "index/count". The integer and font-height converters offer a drop-down of
 * suggested values that users may type past. Both suggestion lists are built lazily inside
 * ConvertTo, so GetStandardValues and ConvertFrom see the list only after the grid has asked for a
 * value's text at least once. The enums at the end supply the values that the enum converters map.
 */
using System;
using System.Text;
using System.ComponentModel;
using System.Globalization;
using System.ComponentModel.Design;
using System.ComponentModel.Design.Serialization;

using Dormebex.TypeConverters;
using Dormebex.PropertyGrid;
using Dormebex.PropertyGrid.Descriptor;
using static Dormebex.KoFeRaster.NP_KoFeRaster_UC;
using System.Windows.Forms;

namespace Dormebex.KoFeRaster.Converters
{
    /// <summary>
    /// Converter Enum 'eAxLine_Type'.
    /// </summary>
    /// 
    [TypeConverter(typeof(Converter_AxLineType))]
    class Converter_AxLineType : Converter_EnumString
    {
        public Converter_AxLineType()
            : base(typeof(eAxLine_Type))
        {
            addPair(eAxLine_Type.axLine_2D, KoFeRaster_StringTable.GetString("Converter_AxLineType.axLine_2D"));
            addPair(eAxLine_Type.axLine_3D, KoFeRaster_StringTable.GetString("Converter_AxLineType.axLine_3D"));
        }
    }		// Converter_AxLineType()

    #region Converter Beschriftung Fuers Raster + Ax

    /// <summary>
    /// Converter Enum 'eTextPos_Type'.
    /// </summary>
    /// 
    [TypeConverter(typeof(Converter_LabelingType))]
    class Converter_LabelingType : Converter_EnumString
    {
        public Converter_LabelingType()
            : base(typeof(eTextPos_Type))
        {
            addPair(eTextPos_Type.start, KoFeRaster_StringTable.GetString("Converter_LabelingType.start"));
            addPair(eTextPos_Type.end, KoFeRaster_StringTable.GetString("Converter_LabelingType.end"));
            addPair(eTextPos_Type.both, KoFeRaster_StringTable.GetString("Converter_LabelingType.both"));
        }
    }		// Converter_LabelingType()

    /// <summary>
    /// Converter Enum 'eLabeling_Format'.
    /// </summary>
    /// 
    [TypeConverter(typeof(Converter_LabelingFormat))]
    class Converter_LabelingFormat : Converter_EnumString
    {
        public Converter_LabelingFormat()
            : base(typeof(eLabeling_Format))
        {
            addPair(eLabeling_Format.numberAx, KoFeRaster_StringTable.GetString("Converter_LabelingFormat.numberAx"));
            addPair(eLabeling_Format.numberReg_numberAx, KoFeRaster_StringTable.GetString("Converter_LabelingFormat.numberReg_numberAx"));
            addPair(eLabeling_Format.numberReg_letterAx, KoFeRaster_StringTable.GetString("Converter_LabelingFormat.numberReg_letterAx"));
            addPair(eLabeling_Format.letterAx, KoFeRaster_StringTable.GetString("Converter_LabelingFormat.letterAx"));
            addPair(eLabeling_Format.letterReg_letterAx, KoFeRaster_StringTable.GetString("Converter_LabelingFormat.letterReg_letterAx"));
            addPair(eLabeling_Format.letterReg_numberAx, KoFeRaster_StringTable.GetString("Converter_LabelingFormat.letterAx_numberAx"));
        }
    }		// Converter_LabelingFormat()


    /// <summary>
    /// Converter Enum 'eLabelPos_Type'.
    /// </summary>
    /// 
    [TypeConverter(typeof(Converter_LabelPosType))]
    class Converter_LabelPosType : Converter_EnumString
    {
        public Converter_LabelPosType()
            : base(typeof(eLabelPos_Type))
        {
            addPair(eLabelPos_Type.firstAx, KoFeRaster_StringTable.GetString("Converter_LabelPosType.firstAx"));
            addPair(eLabelPos_Type.lastAx, KoFeRaster_StringTable.GetString("Converter_LabelPosType.lastAx"));
        }
    }		// Converter_LabelPosType()


    /// <summary>
    /// Converter Enum 'eTextFrame_Type'.
    /// </summary>
    /// 
    [TypeConverter(typeof(Converter_LabelingFrameType))]
    class Converter_LabelingFrameType : Converter_EnumString
    {
        public Converter_LabelingFrameType()
            : base(typeof(eTextFrame_Type))
        {
            addPair(eTextFrame_Type.square, KoFeRaster_StringTable.GetString("Converter_LabelingFrameType.square"));
            addPair(eTextFrame_Type.circle, KoFeRaster_StringTable.GetString("Converter_LabelingFrameType.circle"));
            addPair(eTextFrame_Type.round, KoFeRaster_StringTable.GetString("Converter_LabelingFrameType.round"));
            addPair(eTextFrame_Type.ellipse, KoFeRaster_StringTable.GetString("Converter_LabelingFrameType.ellipse"));
        }
    }		// Converter_LabelingFrameType()
    #endregion 

    #region GroupElements Converter

    /// <summary>
    /// Shows a CRegionProperty as text only when the grid's selected instance is a
    /// KoFeRaster_Item_Raster. The text is the region's RasterRegionIndex, a slash, and the
    /// raster's RasterRegionNumber, so index 2 on a raster with 5 regions reads "2/5". Every other
    /// case, including a null context, falls through to the expandable-object base conversion.
    /// </summary>
    public class Converter_RegionIndex : ExpandableObjectConverter
    {
        public Converter_RegionIndex() { }
        ////
        public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
        {
            if (destinationType == typeof(string) && value is PG_Data.CRegionProperty)
            {
                if (context != null)
                {
                    if (context.Instance is PG_Data.KoFeRaster_Item_Raster)
                    {
                        PG_Data.CRegionProperty mRegProp = (PG_Data.CRegionProperty)value;
                        return mRegProp.RasterRegionIndex.ToString() + "/" + (context.Instance as PG_Data.KoFeRaster_Item_Raster).RasterRegionNumber.ToString();
                    }
                }
            }
            return base.ConvertTo(context, culture, value, destinationType);
        }
    }

    #region Standard StringValue Converter

    /// <summary>
    /// class Converter_IntegerValue.
    /// 
    /// Converter StringConverter for Integer values
    /// </summary>	
    /// 
    public class Converter_IntegerValue : StringConverter
    {
        /// <summary>
        /// Suggested values for the drop-down. This stays null until StandardData_Init runs.
        /// </summary>
        private int[] m_StandardData;
        /// <summary>
        /// Set to 0 until the suggestion list is built and 1 afterwards; ConvertTo checks it so the
        /// list is built once.
        /// </summary>
        private int m_nInit;

        public Converter_IntegerValue()			// Converter_IntegerValue()
        {
            m_nInit = 0;
        }						// Converter_IntegerValue()

        public int[] StandardData
        {
            get { return (m_StandardData); }
        }

        /// <summary>
        /// Builds the list minv, minv+schritt, … up to maxv in two passes: one counts the entries
        /// and one fills them. For example, (1, 10, 3) gives 1, 4, 7, 10. When minv &lt;= maxv,
        /// schritt must be positive, because the loops advance only by schritt.
        /// </summary>
        public void StandardData_Init(int minv, int maxv, int schritt)
        {
            int i = 0;
            //
            int j;
            for(j=minv;  j<= maxv;  j += schritt)
            {
                i++;
            }
            // A count of zero means minv > maxv; the list then holds just minv, e.g. (5, 2, 1)
            // gives {5}.
            if (i == 0)
            {
                m_StandardData = new int[1];
                m_StandardData[0] = minv;
            }
            else
            {
                m_StandardData = new int[i];
                i = 0;
                for(j=minv;  j<= maxv;  j += schritt)
                {
                    m_StandardData[i] = j;
                    i++;
                }
            }
            m_nInit = 1;
        }						// StandardData_Init()

        #region methodes
        /// <summary>
        /// On the first call, the min, max and step come from the property's
        /// DynamicPropertyDescriptor and build the suggestion list. Any exception in the body makes
        /// the method return null. Such exceptions include a null context on that first call or a
        /// descriptor of another type.
        /// </summary>
        public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
        { 
            try
            {
                if (m_nInit == 0)
                {
                    DynamicPropertyDescriptor mDPD_User = null;
                    PropertyDescriptor mDPD_Currency = (PropertyDescriptor)context.PropertyDescriptor;
                    // With several objects selected, context.Instance is an array. The matching
                    // descriptor is then looked up by display name among the child properties of
                    // the first selected object.
                    if (context.Instance is Array)
                    {
                        System.ComponentModel.PropertyDescriptorCollection mDPD_Collection = mDPD_Currency.GetChildProperties((context.Instance as Array).GetValue(0));
                        for (int i = 0; i < mDPD_Collection.Count; i++)
                        {
                            if (mDPD_Collection[i].DisplayName == mDPD_Currency.DisplayName)
                            {
                                mDPD_User = (DynamicPropertyDescriptor)mDPD_Collection[i];
                                break;
                            }
                        }
                    }
                    else
                        mDPD_User = (DynamicPropertyDescriptor)mDPD_Currency;

                    // If no descriptor matched, m_nInit stays 0 and the next call tries again.
                    if (mDPD_User != null)
                    {
                        int minv = mDPD_User.MinIntValue;
                        int maxv = mDPD_User.MaxIntValue;
                        int schritt = mDPD_User.StepIntValue;
                        StandardData_Init(minv, maxv, schritt);
                    }
                }

                // Integers are shown with plain ToString. Other values or targets go to the
                // StringConverter base.
                if (destinationType == typeof(string) && value is int)
                {
                    string strg = value.ToString();	
					return (strg);
				}
				return (base.ConvertTo(context, culture, value, destinationType));
				}
			catch {return(null);} 
			}
			
			public override object ConvertFrom(ITypeDescriptorContext context, CultureInfo culture, object value)
			{  
				if (value is string)
				{
					int retValue = (int)System.Convert.ToDouble(value);
					// The loop returns the same value whether or not it finds a match, so values
					// outside the list are still accepted. This fits GetStandardValuesExclusive
					// returning false. If ConvertTo has not run yet, m_StandardData is null and
					// the loop is skipped.
					for (int i=0; m_StandardData != null && i<m_StandardData.Length; ++i) 
					{
						int item = m_StandardData[i]; 
						if (item==retValue)  return (retValue);
					}
					return (retValue);
				}
				return (base.ConvertFrom(context, culture, value));
			}
						
			public override bool GetStandardValuesSupported(ITypeDescriptorContext context) 
			{  
				// Turning standard values on makes the grid show a drop-down built from
				// GetStandardValues.
				return(true); 
			} 
		 
			public override bool GetStandardValuesExclusive(ITypeDescriptorContext context) 
			{  
				// Returning false keeps the grid's field editable, so values outside the list can
				// be typed in.
				return (false);  
			} 
			
			/// <summary>
			/// Returns the lazily built list from ConvertTo.
			/// </summary>
			public override TypeConverter.StandardValuesCollection  GetStandardValues(ITypeDescriptorContext context)
			{
				return (new System.ComponentModel.TypeConverter.StandardValuesCollection(m_StandardData));     
			}

        #endregion
    } // Converter_IntegerValue
    #endregion

    #region Converter FontHeight

    /// <summary>
    /// 
    /// Converter StringConverter for double values
    /// </summary>	
    /// 
    public class Converter_FontHeight : StringConverter
    {
        /// <summary>
        /// Number of entries copied from staticField, set to 17 in the constructor, the same as
        /// that array's length.
        /// </summary>
        private int maxAnzahl;
        private double[] m_StandardData;
        private int m_nInit;

        /// <summary>
        /// Fixed font heights offered in the drop-down, in ascending order.
        /// </summary>
        private double[] staticField = new double[]{1.5, 1.8, 
                            2.0, 2.5, 
                            3.0, 3.5,
                            4.0, 4.5,
                            5.0, 5.5,
                            6.0, 7.0,
                            8.0, 9.0, 
                            10.0, 11.0, 12.0 };

        public Converter_FontHeight()			// Converter_FontHeight()
        {
            m_nInit = 0;
            maxAnzahl = 17;
        }						// Converter_FontHeight()

        public double[] StandardData
        {
            get { return (m_StandardData); }
        }

        /// <summary>
        /// Copies the maxAnzahl entries of staticField into a fresh 17-element array and marks the
        /// list as built.
        /// </summary>
        public void StandardData_Init()
        {
            m_StandardData = new double[17];
            //
            for (int i = 0; i < maxAnzahl; i++)
            {
                double aa = System.Convert.ToDouble(staticField.GetValue(i));
                m_StandardData.SetValue(Convert.ToDouble(aa), Convert.ToInt64(i));
            }
            m_nInit = 1;
        }						// StandardData_Init()

        #region methodes
        /// <summary>
        /// Unlike the integer converter, the list here does not depend on the context, so the first
        /// call with any arguments builds it. Any exception makes the method return null.
        /// </summary>
        public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
        {
            try
            {
                if (m_nInit == 0)
                {
                    StandardData_Init();
                }
                if (destinationType == typeof(string) && value is double)
                {
                    // The number is formatted in the current culture, so a comma may appear as the
                    // decimal separator.
                    string strg = value.ToString();
                    return (strg);
                }
                return (base.ConvertTo(context, culture, value, destinationType));
            }
            catch { return (null); }
        }

        /// <summary>
        /// Returns the parsed double whether or not it is in the list. A typed 2.2 is accepted just
        /// like 2.5. The parse uses the current culture.
        /// </summary>
        public override object ConvertFrom(ITypeDescriptorContext context, CultureInfo culture, object value)
        {
            if (value is string)
            {
                double retValue = (double)System.Convert.ToDouble(value);
                for (int i = 0; i < m_StandardData.Length; ++i)
                {
                    double item = m_StandardData[i];
                    if (item == retValue) return (retValue);
                }
                return (retValue);
            }
            return (base.ConvertFrom(context, culture, value));
        }

        public override bool GetStandardValuesSupported(ITypeDescriptorContext context)
        {
            return (true);
        }

        public override bool GetStandardValuesExclusive(ITypeDescriptorContext context)
        {
            // Returning false lets heights not in staticField be entered.
            return (false);
        }

        public override TypeConverter.StandardValuesCollection GetStandardValues(ITypeDescriptorContext context)
        {
            return (new System.ComponentModel.TypeConverter.StandardValuesCollection(m_StandardData));
        }

        #endregion
    }
    #endregion

    #endregion

    #region Enums

    /// <summary>
    /// Enum values start at 1, so 0, the default of an unset field, matches no named member. The
    /// same holds for the enums that follow.
    /// </summary>
    public enum eAxLine_Type
    {
        axLine_2D = 1,
        axLine_3D = 2
    }

    public enum eLabelPos_Type
    {
        firstAx = 1,
        lastAx = 2
    }

    public enum eLabeling_Format
    {
        numberAx = 1,
        numberReg_numberAx = 2,
        numberReg_letterAx = 3,
        letterAx = 4,
        letterReg_letterAx = 5,
        letterReg_numberAx = 6
    }

    public enum eTextFrame_Type
    {
        square = 1,
        circle = 2,
        round = 3,
        ellipse = 4
    }

    public enum eTextPos_Type
    {
        start = 1,
        end = 2,
        both = 3
    }

    #endregion


}   //End of namespace Dormebex.KoFeRaster.Converters
