using System;
using System.ComponentModel;
using System.Collections;
using System.Globalization;
using System.Windows.Forms;

namespace Dormebex.TypeConverters{

	/// <summary>
	///	Konvertierung zwischen int und string Darstellung
	/// Frontend für die PropertyGrid um einen Converter zu verwenden
	/// </summary>
    public class Converter_Int32String : TypeConverter
    {
        private Hashtable m_Int32String;
        private int[] m_SVC;

        public Converter_Int32String()
        {
            m_Int32String = new Hashtable();
			m_SVC = null;
        }


		/// <summary>
		/// m_SVC keeps the insertion order for the drop-down. A duplicate key throws in Add after
		/// m_SVC has already grown, which leaves the two containers out of step.
		/// </summary>
		protected void addPair(int key, string value)
		{
			int length = m_Int32String.Count;	

			// The count comes from the hashtable, so m_SVC must always match it. resetPairs keeps
			// that true by clearing both.
			int[] backup = new int[length+1];	//Array wächst immer mit neuem Eintrag	
			for(int i=0; i < length; i++)		//übertrage die vorhanden Keys		
				backup[i] = m_SVC[i];
			backup[length] = key;	//und füge den neuen Key ans Ende
			m_SVC = backup;		//übertrage den Key-Container

			m_Int32String.Add(key, value);
		}

		
       public override object ConvertFrom(ITypeDescriptorContext context, CultureInfo culture, object value)
        {   
            // Text is matched by a linear search over the values. When two keys share a text, the
            // hashtable order decides which key is returned.
            if (value is string && m_Int32String.ContainsValue((string)value))
            {
                IDictionaryEnumerator enumerator = m_Int32String.GetEnumerator();
                while (enumerator.MoveNext())
                    if ((string)enumerator.Value == (string)value)
                        return (int)enumerator.Key;
            }

            return base.ConvertFrom(context, culture, value);
        }

        public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destType)
        {
            if (destType == typeof(string) && m_Int32String.ContainsKey(value))
                return m_Int32String[value];


            return base.ConvertTo(context, culture, value, destType);
        }

        public override bool CanConvertFrom(ITypeDescriptorContext context, Type sourceType)
        {
            return sourceType == typeof(string);
        }

        public override bool CanConvertTo(ITypeDescriptorContext context, Type destinationType)
        {
            return destinationType == typeof(string);
        }


		public override TypeConverter.StandardValuesCollection GetStandardValues(ITypeDescriptorContext context)
		{
			// Before the first addPair, m_SVC is null and the collection has no values.
			TypeConverter.StandardValuesCollection manuellerIntTyp = new TypeConverter.StandardValuesCollection(m_SVC);
			return manuellerIntTyp;
		}

		public override bool GetStandardValuesSupported(ITypeDescriptorContext context)
		{	//StanValues sind die Dropdown-Einträge für die PropertyGrid
			return true;
		}

        public override bool IsValid(ITypeDescriptorContext context,object value)
        {
            // Only registered int keys are valid. A boxed long or short with the same number fails
            // this check.
            return (value is int && m_Int32String.ContainsKey(value));
		}

		public override bool GetStandardValuesExclusive(ITypeDescriptorContext context)
		{	//StanValue-Einträge sind die einzig erlaubten Einträge
			return true;
		}


		protected void resetPairs()
		{	//setze den Key- und Value-Container zurück z.B. nach einem Editvorgang
			m_Int32String = new Hashtable();
			m_SVC = null;
		}


    }
}
