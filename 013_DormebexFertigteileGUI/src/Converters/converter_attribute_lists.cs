/*
 * Supplies type converters for a property grid. Two of them map fixed enum values to localized
 * display texts and back, and one reloads a catalog dropdown when the edited layer's element type
 * changes. Thirty numbered converters each seed their entry list from a static table. The enum
 * converters fill parallel text and value arrays in the constructor from HelpStringTbl, and
 * ConvertTo turns each listed enum value into its text. Input_Einbauteil is an abstract dynamic
 * type descriptor holding a file index and an entry index, and its ToString asks the converters
 * attached to its Datei and Eintrag properties for display text. Its static m_htEintrag must hold
 * a uint under each numbered converter's class name before that converter is constructed.
 */
using System;
using System.Collections;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing.Design;
using System.Windows.Forms;
using System.Globalization;
using System.Resources;

using Dormebex.Interfaces;
using Dormebex.TypeConverters;
using Dormebex.TypeConverters.FertCatalog;

using Dormebex.FertigteileGUI.StringTables;

using Dormebex.FertigteileGUI.IxsaVex;

namespace Dormebex.FertigteileGUI.Converters
{
	// fuer die Eigenschaften:
	//		NmProdRichtungSwitch
	public class NmProdRichtArtStr:StringConverter
	{

		/// <summary>
		/// m_str and m_int are parallel arrays: index i holds a display text and the enum value it
		/// stands for, so both must be filled in the same order, and the loops below depend on
		/// their length of 3.
		/// </summary>
		string[] m_str=new string [3];
        NemNet_NmProdRichtArt[] m_int = new NemNet_NmProdRichtArt[3];
        /// <summary>
        /// The collection is built from the enum values, not the texts, so the property keeps the
        /// enum while the dropdown shows each entry through ConvertTo.
        /// </summary>
        TypeConverter.StandardValuesCollection svc;

		public NmProdRichtArtStr ()
		{
			// The first GetString call here creates the shared table in HelpStringTbl if no other
			// converter has done so yet.
			m_str[0] = HelpStringTbl.IxsaVex_StrTable.GetString("IDS_RICHTUNG_QUER");
			m_str[1] = HelpStringTbl.IxsaVex_StrTable.GetString("IDS_RICHTUNG_PARALLEL");
			m_str[2] = HelpStringTbl.IxsaVex_StrTable.GetString("IDS_RICHTUNG_AUTOMATISCH");
			m_int[0] = NemNet_NmProdRichtArt.QuerZurSpannrichtung;
			m_int[1] = NemNet_NmProdRichtArt.ParallelZurSpannrichtung;
			m_int[2] = NemNet_NmProdRichtArt.AutomatischBerechnet;
			svc=new TypeConverter.StandardValuesCollection (m_int);
		}

		public override bool GetStandardValuesSupported(ITypeDescriptorContext context)
		{
			return true;
		}

		public override TypeConverter.StandardValuesCollection GetStandardValues(ITypeDescriptorContext context)
		{
			return svc;
		}

		public override bool GetStandardValuesExclusive(ITypeDescriptorContext context)
		{
			// Exclusive means the grid offers a fixed dropdown of the three values rather than
			// free text entry.
			return true;
		}

		public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
		{
			// Only a string target with an enum value and a non-null context gets the lookup. With
			// a null context the base TypeConverter returns the enum's own ToString name instead
			// of the localized text.
			if (destinationType == typeof (string) && value is NemNet_NmProdRichtArt && context != null)
			{
				// This is a linear search over the parallel arrays; for ParallelZurSpannrichtung
				// the match is at i = 1, so m_str[1] is returned.
				for (int i=0; i < 3; i++)
				{
					if (((NemNet_NmProdRichtArt)value).CompareTo (m_int[i]) == 0)
						return m_str[i];
				}
			}
			// This line is reached for other target types, for a null context, or for an enum
			// value outside the three listed ones.
			return base.ConvertTo (context, culture, value, destinationType);
		}
		public override object ConvertFrom(ITypeDescriptorContext context, CultureInfo culture, object value)
		{
			if (value is string && context != null)
			{
				for (int i=0; i < 3; i++)
				{
					// String.CompareTo compares with the current culture and is case-sensitive, so
					// only text equal to a loaded string matches, and the matching index yields
					// the enum from m_int.
					if (((string)value).CompareTo (m_str[i]) == 0)
						return m_int[i];
				}
			}
			// StringConverter's ConvertFrom returns an unmatched or context-less string unchanged,
			// so the caller then receives a string rather than a NemNet_NmProdRichtArt value.
			return base.ConvertFrom (context, culture, value);
		}
	}

	//--------------------------------------------------
	// fuer die Eigenschaften:
	//		BewKonfBew_Kenner
	public class NmGbewKonfBewKennerStr:StringConverter
	{

		/// <summary>
		/// This uses the same parallel-array scheme as NmProdRichtArtStr with two pairs, and the
		/// loop bound of 2 must track the array size.
		/// </summary>
		private string[] m_str=new string [2];
		private NemNet_NmGbewKonfBewKenner[] m_int=new NemNet_NmGbewKonfBewKenner [2];
		private TypeConverter.StandardValuesCollection svc;

		public NmGbewKonfBewKennerStr ()
		{
			m_str[0] = HelpStringTbl.IxsaVex_StrTable.GetString("IDS_BILDUNG_NACH_GRUNDBEW");
			m_str[1] = HelpStringTbl.IxsaVex_StrTable.GetString("IDS_BILDUNG_NACH_OPTIMA");
			m_int[0] = NemNet_NmGbewKonfBewKenner.Grundbewehrung;
			m_int[1] = NemNet_NmGbewKonfBewKenner.Optima;
			// The dropdown lists Grundbewehrung first and then Optima, which is the order in which
			// m_int is filled.
			svc=new TypeConverter.StandardValuesCollection (m_int);
		}

		public override bool GetStandardValuesSupported(ITypeDescriptorContext context)
		{
			return true;
		}

		public override TypeConverter.StandardValuesCollection GetStandardValues(ITypeDescriptorContext context)
		{
			return svc;
		}

		public override bool GetStandardValuesExclusive(ITypeDescriptorContext context)
		{
			return true;
		}

		public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
		{
			if (destinationType == typeof (string) && value is NemNet_NmGbewKonfBewKenner && context != null)
			{
				for (int i=0; i < 2; i++)
				{
					if (((NemNet_NmGbewKonfBewKenner)value).CompareTo (m_int[i]) == 0)
						return m_str[i];
				}
			}
			return base.ConvertTo (context, culture, value, destinationType);
		}
		public override object ConvertFrom(ITypeDescriptorContext context, CultureInfo culture, object value)
		{
			if (value is string && context != null)
			{
				for (int i=0; i < 2; i++)
				{
					if (((string)value).CompareTo (m_str[i]) == 0)
						return m_int[i];
				}
			}
			// As in the converter above, a string that matches neither text passes through
			// unchanged.
			return base.ConvertFrom (context, culture, value);
		}
	}

    // Achtung, bei AttributeKatalogRichtig muss wohl noch der Wert voher
    // geaendert werden, bevor die Listen neu initialisiert werden...
    public class Converter_WallPanelElementTypeCat : Converter_4_Kataloge
    {
        // attribute kataloge
        protected NmFtElementType m_uiInitailise;

        /// <summary>
        /// The combo data is reloaded only when the element type differs from the one last
        /// requested, so repeated conversions for the same layer skip the load.
        /// </summary>
        public void Refresh (NmFtElementType iFtElemType)
        {
            if (m_uiInitailise != iFtElemType)
            {
                // Both the static m_iElemType of Converter_4_Kataloge and the requested element
                // type are passed as int, and InitComboValues runs only if the load reports
                // success.
                if (NemAll_Fertigteile.LoadComboDataWallPanelElementTypeCat ((int)Converter_4_Kataloge.m_iElemType,
                    (int)iFtElemType))
                {
                    InitComboValues(false);
                }
                // FreeComboData runs after every load attempt, whether it succeeded or not, and
                // after InitComboValues.
                NemAll_Fertigteile.FreeComboData ();
                // The type is recorded even after a failed load, so the same type is not retried
                // until a different type has been requested in between.
                m_uiInitailise = iFtElemType;
            }
        }

        // fuer die Eigenschaften:
        //		WPElementTypeCat
		public Converter_WallPanelElementTypeCat ()
		{
            // The cache starts at 0, so the first Refresh loads unless the requested element type
            // is itself 0.
            m_uiInitailise = 0;
		}

        public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
        {
            // The exact-type test means subclasses of PG_LayerAttrib_Data do not trigger a
            // refresh; for those, the base converter works with whatever was last loaded.
            if ((context != null) && (context.Instance != null) && (context.Instance.GetType() == typeof(PG_LayerAttrib_Data)))
            {
                Refresh(((PG_LayerAttrib_Data)context.Instance).FtElementType);
            }
            // Refresh runs before the base conversion so that the conversion sees the catalog for
            // the current layer's element type.
            return base.ConvertTo(context, culture, value, destinationType);
        }

        public override object ConvertFrom(ITypeDescriptorContext context, CultureInfo culture, object value)
        {
            if ((context != null) && (context.Instance != null) && (context.Instance.GetType() == typeof(PG_LayerAttrib_Data)))
            {
                Refresh(((PG_LayerAttrib_Data)context.Instance).FtElementType);
            }
            return base.ConvertFrom(context, culture, value);
        }
	}
}

namespace Dormebex.FertigteileGUI.Input_Einbauteil
{
	//**********************
	// Einbauteil-Controll
	//**********************
	public class Converter_EinbauteileEintrag_Nr1 : Converter_EinbauteileEintrag 
	{
		public Converter_EinbauteileEintrag_Nr1 ()
		{
			// Unboxing requires m_htEintrag to hold a boxed uint under this class's name before
			// construction. A missing key yields null and throws NullReferenceException, and any
			// other boxed type throws InvalidCastException.
			Refresh ((uint)Input_Einbauteil.m_htEintrag["Converter_EinbauteileEintrag_Nr1"]);
		}
	}

	public class Converter_EinbauteileEintrag_Nr2 : Converter_EinbauteileEintrag 
	{
		public Converter_EinbauteileEintrag_Nr2 ()
		{
			// Each numbered converter differs only in the key it reads, which is its own class
			// name, so each can be seeded with its own value from the table.
			Refresh ((uint)Input_Einbauteil.m_htEintrag["Converter_EinbauteileEintrag_Nr2"]);
		}
	}

	public class Converter_EinbauteileEintrag_Nr3 : Converter_EinbauteileEintrag 
	{
		public Converter_EinbauteileEintrag_Nr3 ()
		{
			Refresh ((uint)Input_Einbauteil.m_htEintrag["Converter_EinbauteileEintrag_Nr3"]);
		}
	}

	public class Converter_EinbauteileEintrag_Nr4 : Converter_EinbauteileEintrag 
	{
		public Converter_EinbauteileEintrag_Nr4 ()
		{
			Refresh ((uint)Input_Einbauteil.m_htEintrag["Converter_EinbauteileEintrag_Nr4"]);
		}
	}

	public class Converter_EinbauteileEintrag_Nr5 : Converter_EinbauteileEintrag 
	{
		public Converter_EinbauteileEintrag_Nr5 ()
		{
			Refresh ((uint)Input_Einbauteil.m_htEintrag["Converter_EinbauteileEintrag_Nr5"]);
		}
	}

	public class Converter_EinbauteileEintrag_Nr6 : Converter_EinbauteileEintrag 
	{
		public Converter_EinbauteileEintrag_Nr6 ()
		{
			Refresh ((uint)Input_Einbauteil.m_htEintrag["Converter_EinbauteileEintrag_Nr6"]);
		}
	}

	public class Converter_EinbauteileEintrag_Nr7 : Converter_EinbauteileEintrag 
	{
		public Converter_EinbauteileEintrag_Nr7 ()
		{
			Refresh ((uint)Input_Einbauteil.m_htEintrag["Converter_EinbauteileEintrag_Nr7"]);
		}
	}

	public class Converter_EinbauteileEintrag_Nr8 : Converter_EinbauteileEintrag 
	{
		public Converter_EinbauteileEintrag_Nr8 ()
		{
			Refresh ((uint)Input_Einbauteil.m_htEintrag["Converter_EinbauteileEintrag_Nr8"]);
		}
	}

	public class Converter_EinbauteileEintrag_Nr9 : Converter_EinbauteileEintrag 
	{
		public Converter_EinbauteileEintrag_Nr9 ()
		{
			Refresh ((uint)Input_Einbauteil.m_htEintrag["Converter_EinbauteileEintrag_Nr9"]);
		}
	}

	public class Converter_EinbauteileEintrag_Nr10 : Converter_EinbauteileEintrag 
	{
		public Converter_EinbauteileEintrag_Nr10 ()
		{
			Refresh ((uint)Input_Einbauteil.m_htEintrag["Converter_EinbauteileEintrag_Nr10"]);
		}
	}

	public class Converter_EinbauteileEintrag_Nr11 : Converter_EinbauteileEintrag 
	{
		public Converter_EinbauteileEintrag_Nr11 ()
		{
			Refresh ((uint)Input_Einbauteil.m_htEintrag["Converter_EinbauteileEintrag_Nr11"]);
		}
	}

	public class Converter_EinbauteileEintrag_Nr12 : Converter_EinbauteileEintrag 
	{
		public Converter_EinbauteileEintrag_Nr12 ()
		{
			Refresh ((uint)Input_Einbauteil.m_htEintrag["Converter_EinbauteileEintrag_Nr12"]);
		}
	}

	public class Converter_EinbauteileEintrag_Nr13 : Converter_EinbauteileEintrag 
	{
		public Converter_EinbauteileEintrag_Nr13 ()
		{
			Refresh ((uint)Input_Einbauteil.m_htEintrag["Converter_EinbauteileEintrag_Nr13"]);
		}
	}

	public class Converter_EinbauteileEintrag_Nr14 : Converter_EinbauteileEintrag 
	{
		public Converter_EinbauteileEintrag_Nr14 ()
		{
			Refresh ((uint)Input_Einbauteil.m_htEintrag["Converter_EinbauteileEintrag_Nr14"]);
		}
	}

	public class Converter_EinbauteileEintrag_Nr15 : Converter_EinbauteileEintrag 
	{
		public Converter_EinbauteileEintrag_Nr15 ()
		{
			Refresh ((uint)Input_Einbauteil.m_htEintrag["Converter_EinbauteileEintrag_Nr15"]);
		}
	}

	public class Converter_EinbauteileEintrag_Nr16 : Converter_EinbauteileEintrag 
	{
		public Converter_EinbauteileEintrag_Nr16 ()
		{
			Refresh ((uint)Input_Einbauteil.m_htEintrag["Converter_EinbauteileEintrag_Nr16"]);
		}
	}

	public class Converter_EinbauteileEintrag_Nr17 : Converter_EinbauteileEintrag 
	{
		public Converter_EinbauteileEintrag_Nr17 ()
		{
			Refresh ((uint)Input_Einbauteil.m_htEintrag["Converter_EinbauteileEintrag_Nr17"]);
		}
	}

	public class Converter_EinbauteileEintrag_Nr18 : Converter_EinbauteileEintrag 
	{
		public Converter_EinbauteileEintrag_Nr18 ()
		{
			Refresh ((uint)Input_Einbauteil.m_htEintrag["Converter_EinbauteileEintrag_Nr18"]);
		}
	}

	public class Converter_EinbauteileEintrag_Nr19 : Converter_EinbauteileEintrag 
	{
		public Converter_EinbauteileEintrag_Nr19 ()
		{
			Refresh ((uint)Input_Einbauteil.m_htEintrag["Converter_EinbauteileEintrag_Nr19"]);
		}
	}

	public class Converter_EinbauteileEintrag_Nr20 : Converter_EinbauteileEintrag 
	{
		public Converter_EinbauteileEintrag_Nr20 ()
		{
			Refresh ((uint)Input_Einbauteil.m_htEintrag["Converter_EinbauteileEintrag_Nr20"]);
		}
	}

	public class Converter_EinbauteileEintrag_Nr21 : Converter_EinbauteileEintrag 
	{
		public Converter_EinbauteileEintrag_Nr21 ()
		{
			Refresh ((uint)Input_Einbauteil.m_htEintrag["Converter_EinbauteileEintrag_Nr21"]);
		}
	}

	public class Converter_EinbauteileEintrag_Nr22 : Converter_EinbauteileEintrag 
	{
		public Converter_EinbauteileEintrag_Nr22 ()
		{
			Refresh ((uint)Input_Einbauteil.m_htEintrag["Converter_EinbauteileEintrag_Nr22"]);
		}
	}

	public class Converter_EinbauteileEintrag_Nr23 : Converter_EinbauteileEintrag 
	{
		public Converter_EinbauteileEintrag_Nr23 ()
		{
			Refresh ((uint)Input_Einbauteil.m_htEintrag["Converter_EinbauteileEintrag_Nr23"]);
		}
	}

	public class Converter_EinbauteileEintrag_Nr24 : Converter_EinbauteileEintrag 
	{
		public Converter_EinbauteileEintrag_Nr24 ()
		{
			Refresh ((uint)Input_Einbauteil.m_htEintrag["Converter_EinbauteileEintrag_Nr24"]);
		}
	}

	public class Converter_EinbauteileEintrag_Nr25 : Converter_EinbauteileEintrag 
	{
		public Converter_EinbauteileEintrag_Nr25 ()
		{
			Refresh ((uint)Input_Einbauteil.m_htEintrag["Converter_EinbauteileEintrag_Nr25"]);
		}
	}

	public class Converter_EinbauteileEintrag_Nr26 : Converter_EinbauteileEintrag 
	{
		public Converter_EinbauteileEintrag_Nr26 ()
		{
			Refresh ((uint)Input_Einbauteil.m_htEintrag["Converter_EinbauteileEintrag_Nr26"]);
		}
	}

	public class Converter_EinbauteileEintrag_Nr27 : Converter_EinbauteileEintrag 
	{
		public Converter_EinbauteileEintrag_Nr27 ()
		{
			Refresh ((uint)Input_Einbauteil.m_htEintrag["Converter_EinbauteileEintrag_Nr27"]);
		}
	}

	public class Converter_EinbauteileEintrag_Nr28 : Converter_EinbauteileEintrag 
	{
		public Converter_EinbauteileEintrag_Nr28 ()
		{
			Refresh ((uint)Input_Einbauteil.m_htEintrag["Converter_EinbauteileEintrag_Nr28"]);
		}
	}

	public class Converter_EinbauteileEintrag_Nr29 : Converter_EinbauteileEintrag 
	{
		public Converter_EinbauteileEintrag_Nr29 ()
		{
			Refresh ((uint)Input_Einbauteil.m_htEintrag["Converter_EinbauteileEintrag_Nr29"]);
		}
	}

	public class Converter_EinbauteileEintrag_Nr30 : Converter_EinbauteileEintrag 
	{
		public Converter_EinbauteileEintrag_Nr30 ()
		{
			// This is the last of thirty numbered variants; adding another one needs both a new
			// class and a matching key in m_htEintrag.
			Refresh ((uint)Input_Einbauteil.m_htEintrag["Converter_EinbauteileEintrag_Nr30"]);
		}
	}

	// ------------------------------------------------
	// die eigentliche Eingabe
	[TypeConverter(typeof(Input_EinbauteilConverter))] 
	abstract public class Input_Einbauteil : Dormebex.PropertyGrid.Descriptor.DynamicTypeDescriptor
	{
		//----------
		// Alle Member benutzen fuer Datei und Eintrag den Positionsindex
		// des Katalogs (ListTable) des Typs uint
        protected uint m_uiEinbauteilDatei;
        protected uint m_uiEinbauteilEintrag;

        /// <summary>
        /// The constructor stores both indexes as given, and nothing checks them against the
        /// catalog here.
        /// </summary>
        public Input_Einbauteil(uint uiEinbauteilDatei, uint uiEinbauteilEintrag)
        {
            m_uiEinbauteilDatei = uiEinbauteilDatei;
			m_uiEinbauteilEintrag = uiEinbauteilEintrag;
		}

		public override string ToString()
		{
			// The text is the file part, a slash and the entry part; with neither converter found,
			// file 3 and entry 12 give "3 / 12".
			return Get_Datei+" / "+Get_Eintrag;
		}

		[Browsable (false)]
		public Converter_EinbauteileDatei conv_EinbauteileDatei
		{
			get
			{
				// GetProperties comes from the dynamic descriptor base. Find with false matches
				// the name case-sensitively, and a converter of another type attached to Datei
				// makes the cast throw InvalidCastException.
				PropertyDescriptor change_prop=GetProperties().Find("Datei",false);
				if (change_prop!=null)
					return (Converter_EinbauteileDatei)change_prop.Converter;
				return null;
			}
		}

		[Browsable (false)]
		public Converter_EinbauteileEintrag conv_EinbauteileEintrag
		{
			get
			{
				PropertyDescriptor change_prop=GetProperties().Find("Eintrag",false);
				if (change_prop!=null)
					return (Converter_EinbauteileEintrag)change_prop.Converter;
				return null;
			}
		}

		private string Get_Datei
		{
			get
			{
                // The number is the fallback, and catalog text replaces it when a converter
                // exists. The getter is read twice here, so the property lookup runs twice per
                // call.
                string ret_val = Datei.ToString();
                if (conv_EinbauteileDatei != null)
                    ret_val = GetCleanString(((Converter_4_Kataloge)conv_EinbauteileDatei).GetString(Datei));
				return ret_val;
			}
		}

		private string Get_Eintrag
		{
			get
			{
				// This follows the same rule as Get_Datei for the entry index, but returns
				// directly instead of keeping a fallback variable.
				if (conv_EinbauteileEintrag != null)
					return GetCleanString(((Converter_4_Kataloge)conv_EinbauteileEintrag).GetString(Eintrag));
				return Eintrag.ToString();
			}
		}

		private string GetCleanString(string source)
		{
            // The first four characters are dropped, then trailing blanks, so "abcdWand  " becomes
            // "Wand". A source shorter than four characters throws ArgumentOutOfRangeException,
            // and a null source throws NullReferenceException.
            string ret_val = source.Substring(4, source.Length - 4);
			ret_val=ret_val.TrimEnd(new char[] {' '});
			return ret_val;
		}

		//-----------------
		// es muessen die folgenden Properties in den
		// abgeleiteten Klassen (exemplarisch) gemappt werden:
		//		uint Datei
		//		uint Eintrag
		virtual public uint Datei
		{
			set {m_uiEinbauteilDatei=value;}
			get {return m_uiEinbauteilDatei;}
		}

		virtual public uint Eintrag
		{
			set {m_uiEinbauteilEintrag=value;}
			get {return m_uiEinbauteilEintrag;}
		}

		/// <summary>
		/// The table is static and shared by every Input_Einbauteil and every numbered converter;
		/// its keys are converter class names, and its values must be boxed uint because they are
		/// read when a converter is constructed.
		/// </summary>
		public static Hashtable m_htEintrag=new Hashtable ();

	}

}
