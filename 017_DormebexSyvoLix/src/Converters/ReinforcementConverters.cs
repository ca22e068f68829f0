using System;
using System.Collections;
using System.ComponentModel;
using System.Globalization;

using Dormebex.DordaVik.PG_Data;
using Dormebex.Interfaces;
using Dormebex.PropertyGrid.Descriptor;
using Dormebex.SyvoLix.PG_Data;
using Dormebex.SyvoLix.StringTables;
using Dormebex.TypeConverters;

namespace Dormebex.SyvoLix.Converters
{
	/// <summary>
	/// Concrete cover: a length in the user's unit.
	/// </summary>
	public class BetondeckungConverter : Converter_Dimension
	{
	}

	/// <summary>
	/// Concrete cover that may also lie outside the component (negative).
	/// </summary>
	public class BetondeckungConverterPlusMinus : BetondeckungConverter
	{
	}

	/// <summary>
	/// Bar spacing: a length in the user's unit.
	/// </summary>
	public class EisenabstandConverter : Converter_Dimension
	{
	}

	/// <summary>
	/// Number of bars: a whole number of at least 0, for int and uint properties.
	/// </summary>
	public class EisenanzahlConverter : StringConverter
	{
		public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
		{
			if (destinationType == typeof(string) && (value is int || value is uint))
				return Convert.ToString(value, CultureInfo.CurrentCulture);
			return base.ConvertTo(context, culture, value, destinationType);
		}

		public override object ConvertFrom(ITypeDescriptorContext context, CultureInfo culture, object value)
		{
			if (value is string)
			{
				long anzahl;
				if (!long.TryParse(((string)value).Trim(), NumberStyles.Integer, CultureInfo.CurrentCulture, out anzahl) || anzahl < 0 || anzahl > uint.MaxValue)
					throw new ArgumentException(ValHlpStringTable.ValStrTable.GetString("IDS_ERR_EISENANZAHL", (string)value));
				object result = anzahl;
				if (context != null && context.PropertyDescriptor != null)
					result = Convert.ChangeType(anzahl, context.PropertyDescriptor.PropertyType);
				else
					result = (uint)anzahl;
				return DynamicPropertyDescriptor.Validate(result, context);
			}
			return base.ConvertFrom(context, culture, value);
		}
	}

	/// <summary>
	/// Bar diameter: one of the diameters of the steel catalogue, shown as a length.
	/// </summary>
	public class Converter_Diameter : StringConverter
	{
		public override bool GetStandardValuesSupported(ITypeDescriptorContext context)
		{
			return true;
		}

		public override bool GetStandardValuesExclusive(ITypeDescriptorContext context)
		{
			return true;
		}

		public override StandardValuesCollection GetStandardValues(ITypeDescriptorContext context)
		{
			return new StandardValuesCollection(AnchorageLength.Diameters());
		}

		public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
		{
			if (destinationType == typeof(string) && value is double)
				return ((double)value).ToString("0.###", CultureInfo.CurrentCulture);
			return base.ConvertTo(context, culture, value, destinationType);
		}

		/// <summary>
		/// A diameter that is not in the catalogue is refused.
		/// </summary>
		public override object ConvertFrom(ITypeDescriptorContext context, CultureInfo culture, object value)
		{
			if (value is string)
			{
				string s = ((string)value).Replace("Ø", "").Trim();
				double d;
				if (!double.TryParse(s, NumberStyles.Float, CultureInfo.CurrentCulture, out d) && !double.TryParse(s.Replace(",", "."), NumberStyles.Float, CultureInfo.InvariantCulture, out d))
					throw new ArgumentException(ValHlpStringTable.ValStrTable.GetString("IDS_ERR_DURCHMESSER", (string)value));
				foreach (double du in AnchorageLength.Diameters())
				{
					if (Math.Abs(du - d) < 0.001)
						return DynamicPropertyDescriptor.Validate(du, context);
				}
				throw new ArgumentException(ValHlpStringTable.ValStrTable.GetString("IDS_ERR_DURCHMESSER", (string)value));
			}
			return base.ConvertFrom(context, culture, value);
		}
	}

	/// <summary>
	/// A grade index shown by its name; names come from the norm (in the host) or the default
	/// table.
	/// </summary>
	public abstract class Converter_GradeIndex : StringConverter
	{
		protected abstract string[] Names();

		public override bool GetStandardValuesSupported(ITypeDescriptorContext context)
		{
			return true;
		}

		public override bool GetStandardValuesExclusive(ITypeDescriptorContext context)
		{
			return true;
		}

		public override StandardValuesCollection GetStandardValues(ITypeDescriptorContext context)
		{
			int[] idx = new int[Names().Length];
			for (int i = 0; i < idx.Length; i++)
				idx[i] = i;
			return new StandardValuesCollection(idx);
		}

		public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
		{
			if (destinationType == typeof(string) && (value is int || value is uint))
			{
				int i = Convert.ToInt32(value);
				string[] names = Names();
				if (i >= 0 && i < names.Length)
					return names[i];
				return i.ToString(CultureInfo.CurrentCulture);
			}
			return base.ConvertTo(context, culture, value, destinationType);
		}

		/// <summary>
		/// An unknown name is refused.
		/// </summary>
		public override object ConvertFrom(ITypeDescriptorContext context, CultureInfo culture, object value)
		{
			if (value is string)
			{
				string[] names = Names();
				for (int i = 0; i < names.Length; i++)
				{
					if (string.Compare(names[i], ((string)value).Trim(), true, CultureInfo.CurrentCulture) == 0)
					{
						if (context != null && context.PropertyDescriptor != null && context.PropertyDescriptor.PropertyType == typeof(uint))
							return (uint)i;
						return i;
					}
				}
				throw new ArgumentException(ValHlpStringTable.ValStrTable.GetString("IDS_ERR_GUETE", (string)value));
			}
			return base.ConvertFrom(context, culture, value);
		}
	}

	/// <summary>
	/// Concrete grade (index) of the engineering-construction reinforcement.
	/// </summary>
	public class Converter_IngBauBetonGuete : Converter_GradeIndex
	{
		protected override string[] Names()
		{
			return AnchorageLength.ConcreteNames();
		}
	}

	/// <summary>
	/// Steel grade (index) of the engineering-construction reinforcement.
	/// </summary>
	public class Converter_IngBauStahlGuete : Converter_GradeIndex
	{
		protected override string[] Names()
		{
			return AnchorageLength.SteelNames();
		}
	}

	/// <summary>
	/// A value chosen from the list its data object keeps under the property's name
	/// (AddItemToComboDynamicHT).
	/// </summary>
	public class ComboDynamicConverter : StringConverter
	{
		public override bool GetStandardValuesSupported(ITypeDescriptorContext context)
		{
			return true;
		}

		public override bool GetStandardValuesExclusive(ITypeDescriptorContext context)
		{
			return true;
		}

		public override StandardValuesCollection GetStandardValues(ITypeDescriptorContext context)
		{
			return new StandardValuesCollection(Items(context));
		}

		/// <summary>
		/// The list of the property, empty when the data object keeps none.
		/// </summary>
		public static ICollection Items(ITypeDescriptorContext context)
		{
			if (context == null || context.Instance == null || context.PropertyDescriptor == null)
				return new object[0];
			PG_BaseClass bc = PG_BaseClass_Service.Get_PG_BaseClass(context);
			if (bc == null)
				return new object[0];
			ICollection items = bc.GetItemFromComboDynamicHT(context.PropertyDescriptor.Name) as ICollection;
			return (items != null) ? items : new object[0];
		}

		public override object ConvertFrom(ITypeDescriptorContext context, CultureInfo culture, object value)
		{
			if (value is string && context != null && context.PropertyDescriptor != null && context.PropertyDescriptor.PropertyType != typeof(string))
				return Convert.ChangeType(value, context.PropertyDescriptor.PropertyType, CultureInfo.CurrentCulture);
			return base.ConvertFrom(context, culture, value);
		}
	}

	/// <summary>
	/// An anchorage or leg length (PG_AnchoringLength_Data, PG_VerAnkLanR_Data): shown and typed as
	/// its length, expandable to the calculated length.
	/// </summary>
	public class Converter_AnchoringLength : ExpandableObjectConverter
	{
		public override bool CanConvertFrom(ITypeDescriptorContext context, Type sourceType)
		{
			return sourceType == typeof(string) || base.CanConvertFrom(context, sourceType);
		}

		public override bool CanConvertTo(ITypeDescriptorContext context, Type destinationType)
		{
			return destinationType == typeof(string) || base.CanConvertTo(context, destinationType);
		}

		public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
		{
			if (destinationType == typeof(string))
			{
				if (value is PG_AnchoringLength_Data)
					return new Converter_Dimension().ConvertTo(context, culture, ((PG_AnchoringLength_Data)value).length, typeof(string));
				if (value is PG_VerAnkLanR_Data)
					return new Converter_Dimension().ConvertTo(context, culture, ((PG_VerAnkLanR_Data)value).lb_value, typeof(string));
			}
			return base.ConvertTo(context, culture, value, destinationType);
		}

		/// <summary>
		/// Sets the typed length into a copy of the current object, so the property setter runs;
		/// without a current object a new one of the property's type takes it.
		/// </summary>
		public override object ConvertFrom(ITypeDescriptorContext context, CultureInfo culture, object value)
		{
			if (value is string)
			{
				double laenge = (double)new Converter_Dimension().ConvertFrom(null, culture, value);
				if (laenge < 0.0)
					throw new ArgumentException(ValHlpStringTable.ValStrTable.GetString("IDS_ERR_LAENGE", (string)value));
				object current = null;
				if (context != null && context.PropertyDescriptor != null && context.Instance != null && !(context.Instance is Array))
					current = context.PropertyDescriptor.GetValue(context.Instance);
				Type type = (context != null && context.PropertyDescriptor != null) ? context.PropertyDescriptor.PropertyType : typeof(PG_IngBauAnchoringLength_Data);

				if (current is PG_VerAnkLanR_Data || typeof(PG_VerAnkLanR_Data).IsAssignableFrom(type))
				{
					PG_VerAnkLanR_Data v = (PG_VerAnkLanR_Data)((current is PG_VerAnkLanR_Data) ? Activator.CreateInstance(current.GetType(), new object[] { current }) : Activator.CreateInstance(type));
					v.lb_value = laenge;
					return v;
				}
				PG_AnchoringLength_Data a = (current is PG_AnchoringLength_Data)
					? (PG_AnchoringLength_Data)Activator.CreateInstance(current.GetType(), new object[] { current })
					: (PG_AnchoringLength_Data)Activator.CreateInstance(type);
				a.length = laenge;
				a.LengthIsModify = !laenge.Equals(a.calculate_length);
				return a;
			}
			return base.ConvertFrom(context, culture, value);
		}
	}

	/// <summary>
	/// Lap length (PG_UeberGreifLanR_Data).
	/// </summary>
	public class Converter_UeberGreif : Converter_AnchoringLength
	{
	}

	/// <summary>
	/// A bending shape shown by the name of its type.
	/// </summary>
	public class NmBwBiegeformTypStr : ExpandableObjectConverter
	{
		public static string GetName(NmBwBiegeformTyp typ)
		{
			return BendingHlpStringTable.BendingStrTable.GetString("IDS_BENDING_TYP_" + ((int)typ).ToString(CultureInfo.InvariantCulture));
		}

		public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
		{
			if (destinationType == typeof(string) && value is PG_Bending_Data)
				return GetName(((PG_Bending_Data)value).Typ);
			if (destinationType == typeof(string) && value is NmBwBiegeformTyp)
				return GetName((NmBwBiegeformTyp)value);
			return base.ConvertTo(context, culture, value, destinationType);
		}
	}

	/// <summary>
	/// The bending type as a list of its names.
	/// </summary>
	public class Converter_BiegeFormTyp : EnumConverter
	{
		public Converter_BiegeFormTyp() : base(typeof(NmBwBiegeformTyp))
		{
		}

		public override StandardValuesCollection GetStandardValues(ITypeDescriptorContext context)
		{
			NmBwBiegeformTyp[] typen = new NmBwBiegeformTyp[9];
			for (int i = 0; i < 9; i++)
				typen[i] = (NmBwBiegeformTyp)i;
			return new StandardValuesCollection(typen);
		}

		public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
		{
			if (destinationType == typeof(string) && value is NmBwBiegeformTyp)
				return NmBwBiegeformTypStr.GetName((NmBwBiegeformTyp)value);
			return base.ConvertTo(context, culture, value, destinationType);
		}

		public override object ConvertFrom(ITypeDescriptorContext context, CultureInfo culture, object value)
		{
			if (value is string)
			{
				for (int i = 0; i < 9; i++)
				{
					if (NmBwBiegeformTypStr.GetName((NmBwBiegeformTyp)i) == (string)value)
						return (NmBwBiegeformTyp)i;
				}
			}
			return base.ConvertFrom(context, culture, value);
		}
	}

	/// <summary>
	/// Height reference shown as "top / bottom" reference names.
	/// </summary>
	public class Hoehenbezug_Converter : ExpandableObjectConverter
	{
		public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
		{
			if (destinationType == typeof(string) && value is Hoehenbezug_Data)
			{
				Hoehenbezug_Data hb = (Hoehenbezug_Data)value;
				return new Converter_Ober_Typ().ConvertToString(hb.Ober_Typ) + " / " + new Converter_Unter_Typ().ConvertToString(hb.Unter_Typ);
			}
			return base.ConvertTo(context, culture, value, destinationType);
		}
	}

	/// <summary>
	/// A reference point shown as its box position, or as its coordinates.
	/// </summary>
	public class RefPoint_Converter : ExpandableObjectConverter
	{
		public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
		{
			if (destinationType == typeof(string) && value is RefPoint_Data)
			{
				RefPoint_Data rp = (RefPoint_Data)value;
				if (rp.m_Type != RefPointType.RefPointType_ByCoordinates)
					return ValHlpStringTable.ValStrTable.GetString("IDS_RP_" + rp.m_Type.ToString());
				Converter_Dimension dim = new Converter_Dimension();
				return dim.ConvertToString(rp.Coord_X) + " / " + dim.ConvertToString(rp.Coord_Y);
			}
			return base.ConvertTo(context, culture, value, destinationType);
		}
	}
}
