/*
 * Two masonry enum converters that narrow their drop-down to the values allowed by the current
 * masonry settings in CommonData. Construction registers all key and text pairs from the list
 * class, as the other enum converters do. GetStandardValues asks the list class for the permitted
 * indices. When there are none it falls back to the full base list.
 */
using System.Collections;
using System.ComponentModel;
using Dormebex.TypeConverters;

namespace Dormebex.NemAll_FemPlatte
{
	public class NA_FP_Material_MwRohdichte_Converter : Converter_EnumString {
        public NA_FP_Material_MwRohdichte_Converter() : base(typeof(NA_FP_Material_MwRohdichte_Enum))
        {
            Hashtable hashList = NA_FP_Material_MwRohdichte_List.GetList();
            IDictionaryEnumerator iEnum = hashList.GetEnumerator();

            while(iEnum.MoveNext())
            {
                this.addPair(iEnum.Key, (string)iEnum.Value);
            }
        }

        public override StandardValuesCollection GetStandardValues(ITypeDescriptorContext context)
        {
            // The allowed indices depend on CommonData.Actual_MwTyp and Actual_MwSorte, and are
            // read again on every call.
            int[] tempIndex = NA_FP_Material_MwRohdichte_List.GetIndexList(CommonData.Actual_MwTyp, CommonData.Actual_MwSorte);

            if(tempIndex != null)
            {
                NA_FP_Material_MwRohdichte_Enum[] tempEnum = new NA_FP_Material_MwRohdichte_Enum[tempIndex.Length];
                for(int i = 0; i < tempIndex.Length; i++)
                {
                    // Each index becomes the enum value with that number. Example: indices {2, 5}
                    // give a two-entry list holding the values 2 and 5.
                    tempEnum[i] = (NA_FP_Material_MwRohdichte_Enum)tempIndex[i];
                }
                return new StandardValuesCollection(tempEnum); 
            }

            // A null index list means no narrowing, so all registered values are offered.
            return base.GetStandardValues(context);
        }
    }

	public class NA_FP_Material_MwMoertel_Converter : Converter_EnumString {
        public NA_FP_Material_MwMoertel_Converter() : base(typeof(NA_FP_Material_MwMoertel_Enum))
        {
            Hashtable hashList = NA_FP_Material_MwMoertel_List.GetList();
            IDictionaryEnumerator iEnum = hashList.GetEnumerator();

            while(iEnum.MoveNext())
            {
                this.addPair(iEnum.Key, (string)iEnum.Value);
            }
        }

        public override StandardValuesCollection GetStandardValues(ITypeDescriptorContext context)
        {
            // The same narrowing as above, keyed on Actual_MwTyp and Actual_MwStFk.
            int[] tempIndex = NA_FP_Material_MwMoertel_List.GetIndexList(CommonData.Actual_MwTyp, CommonData.Actual_MwStFk);

            if(tempIndex != null)
            {
                NA_FP_Material_MwMoertel_Enum[] tempEnum = new NA_FP_Material_MwMoertel_Enum[tempIndex.Length];
                for(int i = 0; i < tempIndex.Length; i++)
                {
                    tempEnum[i] = (NA_FP_Material_MwMoertel_Enum)tempIndex[i];
                }
                return new StandardValuesCollection(tempEnum); 
            }

            return base.GetStandardValues (context);
        }
    }
}
