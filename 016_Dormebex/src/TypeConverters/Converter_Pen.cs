/*
 * Offers the host's pens as a fixed drop-down whose values are 1-based positions in the pen list
 * and whose texts are the pen thicknesses. The constructor builds both parallel arrays once.
 * ConvertTo and ConvertFrom search them linearly and, without a context, pass to the base
 * converter.
 */
using System;
using System.ComponentModel;
using System.Globalization;
using Dormebex.PropertyGrid;
using Dormebex.PropertyGrid.DormerioResources;

namespace Dormebex.TypeConverters{
	/// <summary>
	/// Der Type Converter Pen definiert ein allgemeines Interface, um die casypen der Dormerio-Pens in der PropertyGrid zu nutzen. 
	/// Die Konvertierung über den PenTypeEditor nutzt die Pens aus der Dormerioension; die neuen Pens wurden exlizit aufgenommen.
	/// </summary>
    public class Converter_Pen: StringConverter
    {
		int CountOfItems;
		string[] m_str;
		int[] m_PenComboData;
		TypeConverter.StandardValuesCollection svc;

        public Converter_Pen()
        {
			CountOfItems = Dormebex.PropertyGrid.DormerioResources.DORMERIO_RES.GetCountOfDormerioPens();
    		m_str = new string[CountOfItems];
			m_PenComboData = new int[CountOfItems];
			for (int i=0;i<CountOfItems;i++)
            {
				DormerioPen ap = DORMERIO_RES.GetDormerioPen(i);
                if (ap != null)
                {
                    // Labels are made unique by appending a space for each existing label that
                    // contains the current one as a substring, and the check runs against the
                    // grown label. Example: for thicknesses 0.25, 0.25 and 0.25 the labels become
                    // "0.25", "0.25 " and "0.25  ", since the third one matches "0.25" and then
                    // "0.25 ".
                    string sTitel = ap.thickness.ToString();

                    for (int j=0; j<m_str.Length ; j++)
                    {
                        if (m_str[j] != null && m_str[j].IndexOf(sTitel) != -1)
                            sTitel = sTitel + " ";
                    }

                    m_str[i] = sTitel;
                    // The key is the position plus one, not a pen ID; a null pen leaves key 0 and
                    // a null label.
                    m_PenComboData[i] = (i+1);

                }
            }
			svc = new TypeConverter.StandardValuesCollection(m_PenComboData);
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
			if(destinationType == typeof(string) && value is int && context!=null){
				for(int i=0; i<CountOfItems ;i++){
					if(((int) value).CompareTo(m_PenComboData[i]) == 0){
						return m_str[i];
 					}	
 				}	
 			}	
 			return base.ConvertTo(context, culture, value, destinationType);
 		}
 		
 		public override object ConvertFrom(ITypeDescriptorContext context, CultureInfo culture, object value){
 			if(value is string && context!=null){
 				for(int i=0; i<CountOfItems ; i++){
					// The string lookup is exact, so the appended spaces are part of each label.
					if(((string) value).CompareTo(m_str[i]) == 0){
						return m_PenComboData[i];
 					}	
 				}	
 			}	
 			return base.ConvertFrom(context, culture, value); 	
 		}		
    }//public class Converter_Pen
}
