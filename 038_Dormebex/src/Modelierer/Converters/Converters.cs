/*
 * Type converters that let a property grid show and edit modeler data as text. The expandable
 * converters give their data objects an empty one-line summary while the grid still expands their
 * members. The string converters map stored codes or enum values to labels from the modeler string
 * table and back. Converter_Blickrichtung turns a view direction into three semicolon-separated
 * dimension strings through an embedded Converter_Dimension. Each converter works on its own, and
 * they share only the string table lookups.
 */
using System;
using System.Linq;
using System.Text;
using System.ComponentModel;
using System.ComponentModel.Design.Serialization;
using System.Globalization;
using Dormebex.GeoObject;
using Dormebex.NXCalculator;
using Dormebex.StringTables;
using Dormebex.TypeConverters;
using Dormebex.TypeEditors;
using Dormebex.UITypeEditors;
using Dormebex.FormElemente;

using Dormebex.Modelierer.PG_Data;
using Dormebex.Modelierer.StringTables;

using NP_Utilities;
using Dormebex.PropertyGrid.Utilities;
using Dormebex.GeoDataTypes;
using NemAxGraphic;

namespace Dormebex.Modelierer.Converters
{
	//----------------------------------------------------------
	class Expandable_StatusFortschrittAttribConverter : ExpandableObjectConverter
	{
		/// <summary>
		/// For FTWStatusFortschritt_Data the collapsed grid row shows an empty string, while the
		/// expandable base still lists the members; other values or target types go to the base
		/// converter.
		/// </summary>
		public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture,
			 object value, Type destinationType)
		{
			if (destinationType == typeof(string) && value is FTWStatusFortschritt_Data)
			{
				FTWStatusFortschritt_Data temp = (FTWStatusFortschritt_Data)value;
				string words = "";
				return words;
			}

			return base.ConvertTo(context, culture, value, destinationType);
		}
	}
	//----------------------------------------------------------
	public class ComputationUnitConverter : StringConverter
	{
		/// <summary>
		/// Stored codes "0" to "4"; a code's index is the index of its label in m_str, so both
		/// arrays must keep the same order and a length of 5, which the loops below assume.
		/// </summary>
		string[] m_StandardData;
		string[] m_str;

		public ComputationUnitConverter()
			: base()
		{

			m_str = new string[5];
			m_str[0] = ModeliererStringTbl.Modelierer_StrTable.GetString("IDS_ABRECH_NONE");
			m_str[1] = ModeliererStringTbl.Modelierer_StrTable.GetString("IDS_ABRECH_UNIT");
			m_str[2] = ModeliererStringTbl.Modelierer_StrTable.GetString("IDS_ABRECH_LENGTH");
			m_str[3] = ModeliererStringTbl.Modelierer_StrTable.GetString("IDS_ABRECH_AREA"); ;
			m_str[4] = ModeliererStringTbl.Modelierer_StrTable.GetString("IDS_ABRECH_VOLUME");
			m_StandardData = new string[5];
			m_StandardData[0] = "0";
			m_StandardData[1] = "1";
			m_StandardData[2] = "2";
			m_StandardData[3] = "3";
			m_StandardData[4] = "4";

		}
		public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture,
			   object value, Type destinationType)
		{
			// Only runs with a grid context and maps a stored code to its label, e.g. "2" becomes
			// the IDS_ABRECH_LENGTH text; an empty string shows the first label, and any other
			// string is shown as it is.
			if (destinationType == typeof(string) && value is string && context != null)
			{
				for (int i = 0; i < 5; ++i)
				{
					if (value.Equals(m_StandardData[i]))
						return (m_str[i]);
				}
				if (value.Equals(string.Empty))
					return m_str[0];
				else
					return value;
			}
			return base.ConvertTo(context, culture, value, destinationType);
		}

		public override object ConvertFrom(ITypeDescriptorContext context, CultureInfo culture, object value)
		{
			// Reverse lookup from label to code, e.g. the IDS_ABRECH_AREA text gives "3"; a string
			// that matches no label goes to StringConverter, which hands back the string itself.
			if (value is string && context != null)
			{
				for (int i = 0; i < 5; ++i)
				{
					if (value.Equals(m_str[i]))
						return (m_StandardData[i]);
				}
			}
			// else handle it by base type converter
			return base.ConvertFrom(context, culture, value);
		}

		public override bool GetStandardValuesSupported(ITypeDescriptorContext context)
		{
			return true;
		}

		/// <summary>
		/// Exclusive standard values restrict the grid to the dropdown list, so the user cannot
		/// type free text.
		/// </summary>
		public override bool GetStandardValuesExclusive(ITypeDescriptorContext context)
		{
			return true;
		}

		public override TypeConverter.StandardValuesCollection GetStandardValues(ITypeDescriptorContext context)
		{
			// The list holds the codes, not the labels; the grid shows each entry through
			// ConvertTo, so the user sees labels while the property stores codes.
			return new TypeConverter.StandardValuesCollection(m_StandardData);
		}
	}
	//----------------------------------------------------------
	class Expandable_AbrechnungAttribConverter : ExpandableObjectConverter
	{
		public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture,
			 object value, Type destinationType)
		{
			// Same empty summary as the other expandable converters, here for FTWAbrechnung_Data.
			if (destinationType == typeof(string) && value is FTWAbrechnung_Data)
			{
				FTWAbrechnung_Data temp = (FTWAbrechnung_Data)value;
				string words = "";
				return words;
			}

			return base.ConvertTo(context, culture, value, destinationType);
		}
	}
	//----------------------------------------------------------
	class Expandable_AbrechWerk_DataConverter : ExpandableObjectConverter
	{
		public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture,
			 object value, Type destinationType)
		{
			// Empty summary for AbrechWerk_Data; its members stay expandable.
			if (destinationType == typeof(string) && value is AbrechWerk_Data)
			{
				AbrechWerk_Data temp = (AbrechWerk_Data)value;
				string words = "";
				return words;
			}

			return base.ConvertTo(context, culture, value, destinationType);
		}
	}
	//----------------------------------------------------------
	class Expandable_MasseConverter : ExpandableObjectConverter
	{
		public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture,
			 object value, Type destinationType)
		{
			// Empty summary for Masse; its members stay expandable.
			if (destinationType == typeof(string) && value is Masse)
			{
				Masse temp = (Masse)value;
				string words = "";
				return words;
			}

			return base.ConvertTo(context, culture, value, destinationType);
		}
	}
	//----------------------------------------------------------
	public class Converter_Blickrichtung : StringConverter
	{
		/// <summary>
		/// Used for both directions, so each vector component is parsed and formatted the same way
		/// as a single dimension value.
		/// </summary>
		Converter_Dimension converter_Dimension;

		#region Konstrukteur
		public Converter_Blickrichtung()
			: base()
		{
			converter_Dimension = new Converter_Dimension();
			converter_Dimension.DimFactor = 1;
		}
		#endregion

		#region Methoden

		public override object ConvertFrom(ITypeDescriptorContext context, CultureInfo culture, object value)
		{
			if (value is string && context != null)
			{
				string valString = value as string;
				string[] list = valString.Split(';');
				// The text must split on ';' into exactly three parts, e.g. "1;0;0" gives x=1, y=0
				// and z=0 through Converter_Dimension; any other part count goes to
				// StringConverter, which returns the raw string instead of a Blickrichtung.
				if (list.Length == 3)
				{
					Blickrichtung returnval = new Blickrichtung();
					double x = (double)converter_Dimension.ConvertFrom(list[0]);
					double y = (double)converter_Dimension.ConvertFrom(list[1]);
					double z = (double)converter_Dimension.ConvertFrom(list[2]);
					returnval.SetVector(x, y, z);
					return returnval;
				}
			}
			return base.ConvertFrom(context, culture, value);
		}

		public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture,
		  object value, Type destinationType)
		{
			if (destinationType == typeof(string) && value is Blickrichtung && context != null)
			{
				Blickrichtung blickrichtung = (Blickrichtung)value;

				double x = 0.0; double y = 0.0; double z = 0.0;
				// GetVector fills the components through ref arguments, which is why they are set
				// to 0.0 first; the output joins them with "; ", which ConvertFrom splits on ';'.
				blickrichtung.GetVector(ref x, ref y, ref z);
				return string.Concat((string)converter_Dimension.ConvertTo(x, typeof(string)),
												 "; ",
												 (string)converter_Dimension.ConvertTo(y, typeof(string)),
												 "; ",
												 (string)converter_Dimension.ConvertTo(z, typeof(string)));
			}

			return base.ConvertTo(context, culture, value, destinationType);
		}

		#endregion
	}
		
	public class Converter_Position : Dormebex.TypeConverters.Converter_EnumString
	{
		#region Konstrukteur
		public Converter_Position()
			: base(typeof(Positions))
		{
			// Links each Positions value to its label from the modeler string table; the four
			// calls cover Front, Right, Behind and Left.
			this.addPair(Positions.Front, ModeliererStringTbl.Modelierer_StrTable.GetString("IDS_POSITION_FRONT"));
			this.addPair(Positions.Right, ModeliererStringTbl.Modelierer_StrTable.GetString("IDS_POSITION_RIGHT"));
			this.addPair(Positions.Behind, ModeliererStringTbl.Modelierer_StrTable.GetString("IDS_POSITION_BEHIND"));
			this.addPair(Positions.Left, ModeliererStringTbl.Modelierer_StrTable.GetString("IDS_POSITION_LEFT"));
		}
		#endregion
	}

	public class InputOptionConverter : StringConverter
	{
		#region Konstrukteur

		public InputOptionConverter() : base() { }
 

		#endregion

		#region Methoden

		public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
		{
			if (destinationType == typeof(string) && value is InputOption)
			{
				string retString = string.Empty;

				// Only the one-point and two-point options have labels; any other InputOption
				// value is shown as an empty string.
				switch ((InputOption)value)
				{
					case InputOption.NP_OnePoint_Input:
						retString = ModeliererStringTbl.Modelierer_StrTable.GetString("IDS_GEOM_1PUNKT");
						break;
					case InputOption.NP_TwoPoints_Input:
						retString = ModeliererStringTbl.Modelierer_StrTable.GetString("IDS_GEOM_2PUNKT");
						break;
				}

				return retString;
			}

			return base.ConvertTo(context, culture, value, destinationType);
		}

		#endregion
	}
	//----------------------------------------------------------
	public class Converter_Pfahltyp : Dormebex.TypeConverters.Converter_EnumString
	{
		#region Konstrukteur
		public Converter_Pfahltyp()
			: base(typeof(Pfahltyp))
		{
			// Zug and Druck are the two Pfahltyp values given labels here.
			this.addPair(Pfahltyp.Zug, ModeliererStringTbl.Modelierer_StrTable.GetString("IDS_PFAHLTYP_ZUG"));
			this.addPair(Pfahltyp.Druck, ModeliererStringTbl.Modelierer_StrTable.GetString("IDS_PFAHLTYP_DRUCK"));
		}
		#endregion
	}





}
