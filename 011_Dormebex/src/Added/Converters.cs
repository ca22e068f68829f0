// Converters the FEM slab palette names and no file holds. The enum converters follow the
// palette's own (16_Converter.cs): all pairs of the list, offered filtered by the current norm or
// masonry selection in CommonData.
using System;
using System.Collections;
using System.ComponentModel;
using System.Globalization;
using Dormebex.TypeConverters;

namespace Dormebex.NemAll_FemPlatte
{
    /// <summary>Base of the list-backed enum converters: pairs from a list, values from an index list.</summary>
    public abstract class NA_FP_FilteredEnum_Converter : Converter_EnumString
    {
        protected NA_FP_FilteredEnum_Converter(Type enumType, Hashtable list) : base(enumType)
        {
            IDictionaryEnumerator iEnum = list.GetEnumerator();
            while (iEnum.MoveNext())
                addPair(iEnum.Key, (string)iEnum.Value);
        }

        /// <summary>The values to offer now, or null for all.</summary>
        protected abstract int[] GetIndexList();

        public override StandardValuesCollection GetStandardValues(ITypeDescriptorContext context)
        {
            int[] index = GetIndexList();
            if (index == null)
                return base.GetStandardValues(context);
            Array values = Array.CreateInstance(EnumType, index.Length);
            for (int i = 0; i < index.Length; i++)
                values.SetValue(Enum.ToObject(EnumType, index[i]), i);
            return new StandardValuesCollection(values);
        }
    }

    public class NA_FP_Material_Beton_Converter : NA_FP_FilteredEnum_Converter
    {
        public NA_FP_Material_Beton_Converter() : base(typeof(NA_FP_Material_Beton_Enum), NA_FP_Material_Beton_List.GetList()) { }
        protected override int[] GetIndexList() { return NA_FP_Material_Beton_List.GetIndexList(CommonData.Actual_Norm); }
    }

    public class NA_FP_Material_Betonstahl_Converter : NA_FP_FilteredEnum_Converter
    {
        public NA_FP_Material_Betonstahl_Converter() : base(typeof(NA_FP_Material_Betonstahl_Enum), NA_FP_Material_Betonstahl_List.GetList()) { }
        protected override int[] GetIndexList() { return NA_FP_Material_Betonstahl_List.GetIndexList(CommonData.Actual_Norm); }
    }

    public class NA_FP_Material_HolzTyp_Converter : NA_FP_FilteredEnum_Converter
    {
        public NA_FP_Material_HolzTyp_Converter() : base(typeof(NA_FP_Material_HolzTyp_Enum), NA_FP_Material_HolzTyp_List.GetList()) { }
        protected override int[] GetIndexList() { return NA_FP_Material_HolzTyp_List.GetIndexList(CommonData.Actual_HolzNorm); }
    }

    public class NA_FP_Material_MwArt_Converter : NA_FP_FilteredEnum_Converter
    {
        public NA_FP_Material_MwArt_Converter() : base(typeof(NA_FP_Material_MwArt_Enum), NA_FP_Material_MwArt_List.GetList()) { }
        protected override int[] GetIndexList() { return NA_FP_Material_MwArt_List.GetIndexList(CommonData.Actual_MwTyp); }
    }

    public class NA_FP_Material_MwFestigkeit_Converter : NA_FP_FilteredEnum_Converter
    {
        public NA_FP_Material_MwFestigkeit_Converter() : base(typeof(NA_FP_Material_MwFestigkeit_Enum), NA_FP_Material_MwFestigkeit_List.GetList()) { }
        protected override int[] GetIndexList() { return NA_FP_Material_MwFestigkeit_List.GetIndexList(CommonData.Actual_MwArt); }
    }

    /// <summary>
    /// Rounded double for bearing springs: -1 stands for a rigid bearing and shows as the text of
    /// NA_FP_Lagerb_Count_Enum.Starr, which also reads back as -1.
    /// </summary>
    public class NA_FP_Round_Double_N1_Converter : Converter_Round_Double
    {
        public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
        {
            if (destinationType == typeof(string) && value is double && (double)value == -1.0)
                return CommonDataStrTable.GetString("Lagerb_Count_Starr");
            return base.ConvertTo(context, culture, value, destinationType);
        }

        public override object ConvertFrom(ITypeDescriptorContext context, CultureInfo culture, object value)
        {
            if (value is string && (string)value == CommonDataStrTable.GetString("Lagerb_Count_Starr"))
                return -1.0;
            return base.ConvertFrom(context, culture, value);
        }
    }

    /// <summary>Rounded double that shows 0 as an empty field (a value not given for this material).</summary>
    public class NA_FP_NoZeroValuesSeen_Converter : Converter_Round_Double
    {
        public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
        {
            if (destinationType == typeof(string) && value is double && (double)value == 0.0)
                return string.Empty;
            return base.ConvertTo(context, culture, value, destinationType);
        }

        public override object ConvertFrom(ITypeDescriptorContext context, CultureInfo culture, object value)
        {
            if (value is string && ((string)value).Trim().Length == 0)
                return 0.0;
            return base.ConvertFrom(context, culture, value);
        }
    }
}
