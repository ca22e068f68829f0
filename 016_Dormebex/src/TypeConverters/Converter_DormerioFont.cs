/*
 * Offers the host's annotation fonts as a fixed drop-down of font IDs whose text is the font name.
 * The constructor copies names and IDs from DORMERIO_RES into two parallel arrays that share the
 * same index, and both conversions search those arrays linearly.
 */
using System;
using System.ComponentModel;
using System.Globalization;
using Dormebex.PropertyGrid;
using Dormebex.PropertyGrid.DormerioResources;

namespace Dormebex.TypeConverters{
	/// <summary>
	/// Die Klasse Converter_DormerioFont definiert ein Interface, um die in Dormerio geladenden AnnotationFonts innerhalb
	/// der PropertyGrid als int Auschwahl zu nutzen. 
	/// </summary>
    public class Converter_DormerioFont: StringConverter
    {
		int CountOfItems;
		string[] m_str;
		int[] m_FontComboData;
		TypeConverter.StandardValuesCollection svc;

        public Converter_DormerioFont(){
			CountOfItems = Dormebex.PropertyGrid.DormerioResources.DORMERIO_RES.GetCountOfDormerioFonts();
    		m_str = new string[CountOfItems];
			m_FontComboData = new int[CountOfItems];
			
			for (int i=0;i<CountOfItems;i++){
				DormerioFont ap = DORMERIO_RES.GetDormerioFontByIndex(i);
				// A null font leaves its slot with a null name and ID 0.
				if (ap != null){ 
				   	m_str[i] = ap.Name;
    		       	m_FontComboData[i] = ap.ID;
                }
            }
			// The drop-down lists IDs, not names; each ID is shown through ConvertTo.
			svc = new TypeConverter.StandardValuesCollection(m_FontComboData);
		}

		//Den Converter anzeigen	
		public override bool GetStandardValuesSupported(ITypeDescriptorContext context){
			return true;
		}
		
		public override TypeConverter.StandardValuesCollection GetStandardValues(ITypeDescriptorContext context){
			return svc;
		}
		
		public override bool GetStandardValuesExclusive(ITypeDescriptorContext context){
			return true;
		}

 		public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType){
			// This needs a context. Without one, or for an ID not in the list, the base converter
			// handles the value. With duplicate IDs the first name wins.
			if(destinationType == typeof(string) && value is int && context!=null){
				for(int i=0; i<CountOfItems ;i++){
					if(((int) value).CompareTo(m_FontComboData[i]) == 0){
						return m_str[i];
 					}	
 				}	
 			}	
 			return base.ConvertTo(context, culture, value, destinationType);
 		}
 		
 		public override object ConvertFrom(ITypeDescriptorContext context, CultureInfo culture, object value){
 			// The name must match exactly by CompareTo; otherwise the base StringConverter handles
 			// the value.
 			if(value is string && context!=null){
 				for(int i=0; i<CountOfItems ; i++){
					if(((string) value).CompareTo(m_str[i]) == 0){
						return m_FontComboData[i];
 					}	
 				}	
 			}	
 			return base.ConvertFrom(context, culture, value); 	
 		}		
    }//public class Converter_DormerioFont
}
