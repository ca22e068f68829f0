/*
 * Supplies TypeConverters for property-grid editing: Fdouble formats doubles through
 * NBaseKonverter and reads text back as a FormulaParser expression, FNameConverter offers a fixed
 * string list as a closed drop-down, and FErweiterbareObjektConverterBase renders the entries of
 * an AllgErwObjekt as one summary string. The number formatting itself is done by NBaseKonverter
 * and Converter_Dimension.
 */
#region [ using ]
using System;
using System.Globalization;
using System.ComponentModel;
using Dormebex;
using Dormebex.BeltaNo;
using Dormebex.BeltaNo.ErwObjekte;
using Dormebex.BeltaNo.NEigenschaftenBase;
using Dormebex.Resource;
using Dormebex.NBase.NKonverter;
using Dormebex.TypeConverters;
using Dormebex.Tools;
using Dormebex.PropertyGrid.Descriptor;
#endregion

namespace Dormebex.BeltaNo.KonverterBase
{
    // double mit 'x' umrandung
    public class Fdouble : DoubleConverter 
	{
		private int umrandungstelle;

		public int UmrandungStelle
		{
			get{ return this.umrandungstelle; }
			set{ this.umrandungstelle = value; }
		}

		public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
		{
			// With UmrandungStelle at 0 the standard DoubleConverter output is used; any other
			// value requires value to be a boxed double, since the cast below throws
			// InvalidCastException otherwise.
			if (this.umrandungstelle != 0)
			{
				double dval = (double)value;
				string dstr = NBaseKonverter.DoubleStelleUmrandung(dval, this.umrandungstelle);
				return dstr;
			}
			else 
				return base.ConvertTo(context, culture, value, destinationType);
		}

		public override object ConvertFrom(ITypeDescriptorContext context, CultureInfo culture, object value)
		{
			// The text is first passed through DoubleStringToString and then evaluated as an
			// expression, and the resulting number goes to DynamicPropertyDescriptor.Validate with
			// the grid context; Validate's result is the converted value.
			string txt = value.ToString();
			txt = NBaseKonverter.DoubleStringToString(txt);
			FormulaParser formelp = new FormulaParser();
			double fval = formelp.performCalculation(txt);
			return DynamicPropertyDescriptor.Validate(fval, context);
		}
	
	} // ending class Fdouble

	//Converter für String zum Anzeigen in einer Combobox
	public class FNameConverter : StringConverter
	{
		private string[] m_str; 
		private StandardValuesCollection svk;

		public void InitString(string[] str)
		{
			// An empty array leaves m_str untouched, so the collection is rebuilt from the
			// previous list, or from null if no entries were ever stored.
			if (str.Length > 0)
			{
				this.m_str = new string[str.Length];
				for (int i = 0; i != str.Length; i++)
				{
					this.m_str[i] = str[i];
				}
			}
			this.svk = new StandardValuesCollection(this.m_str);
		}

		public int SuchenString(string str)
		{
			int ind = -1;
			// Precondition: InitString must have stored a non-empty array, because m_str is read
			// here without a null check. Returns the first exact match, or -1.
			for (int i = 0; i != this.m_str.Length; i++)
			{
				if (this.m_str[i] == str)
				{
					ind = i;
					break;
				}
			}
			return ind;
		}

		public string GetString(int ind)
		{
			string txt = "";
			// Out-of-range positions, including -1 from SuchenString, give an empty string.
			if ((ind >= 0) && (ind < this.m_str.Length))
				txt = this.m_str[ind];
			return txt;
		}

		public string[] M_str
		{
			get{ return this.m_str; }
		}

		/// <summary>
		/// Returning true here and from GetStandardValuesExclusive makes the property grid edit the
		/// value through a drop-down limited to the svk entries.
		/// </summary>
		public override bool GetStandardValuesSupported(ITypeDescriptorContext context)
		{
			return true;
		}
		
		public override StandardValuesCollection GetStandardValues(ITypeDescriptorContext context)
		{//Auswahlwerte
			return this.svk;
		}
		
		public override bool GetStandardValuesExclusive(ITypeDescriptorContext context)
		{//Werte sind exklusiv (nur die Auswahlwerte sind zulässig)
			return true;
		}
	
	} // ending class FNameConverter 

	//-------------------------------------------------------
	public class FErweiterbareObjektConverterBase : ExpandableObjectConverter
	{
		private AllgErwObjekt m_erwobjdefin;

		public FErweiterbareObjektConverterBase(AllgErwObjekt mbw)
		{
			this.m_erwobjdefin = new AllgErwObjekt();
			this.m_erwobjdefin = mbw;
		}

		// Erwobjdefin
		public AllgErwObjekt Erwobjdefin
		{
			get{ return this.m_erwobjdefin; }
			set{ this.m_erwobjdefin = value; }
		}
		//-------------------------------------------------------
		//-------------------------------------------------------
		public override bool CanConvertTo(ITypeDescriptorContext context, Type destinationType)
		{
			if (destinationType == typeof(AllgErwObjekt))
				return true;
			return base.CanConvertTo (context, destinationType);
		}
		//-------------------------------------------------------
		public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
		{
			// Works in two passes. The first counts the entries that have TextBefore or TextBehind
			// (inddet), and if the first of these has AttName "xxx", it starts str with that
			// decorated value and sets indxxx. The second pass appends the other decorated
			// entries.
			if (destinationType == typeof(string) && (value is AllgErwObjekt)) 
			{
				string str = string.Empty;
				AllgErwObjekt erwobj = (AllgErwObjekt)value;
				// attname = xxx
				int inddet = 0;
				int indxxx = 0;
				for(int i=0; i<erwobj.AnzahlEintrage(); i++)
				{
					ErwObjEintrag eoe = (ErwObjEintrag)erwobj[i];
					string erwstr = eoe.EOWstring;
					if (eoe.EintrTyp == "double")
						erwstr = NBaseKonverter.DoubleStelleUmrandung(eoe.EOWdouble, eoe.UmrandZahl);
					if (eoe.EintrTyp == "double_a")
					{
						Converter_Dimension erwkondouble = new Converter_Dimension();
						erwstr = erwkondouble.WertMitEinheiten(eoe.EOWdouble, eoe.UmrandZahl);
					}
					if ((eoe.TextBefore != string.Empty) || (eoe.TextBehind != string.Empty))
					{
						if ((eoe.AttName == "xxx") && (inddet == 0))
						{
							str = eoe.TextBefore + erwstr + eoe.TextBehind;
							indxxx++;
						}
						inddet++;
					}
				}
				for(int i=0; i<erwobj.AnzahlEintrage(); i++)
				{
					ErwObjEintrag eoe = (ErwObjEintrag)erwobj[i];
					string erwstr = eoe.EOWstring;
					if (eoe.EintrTyp == "double")
						erwstr = NBaseKonverter.DoubleStelleUmrandung(eoe.EOWdouble, eoe.UmrandZahl);
					if (eoe.EintrTyp == "double_a")
					{
						Converter_Dimension erwkondouble = new Converter_Dimension();
						erwstr = erwkondouble.WertMitEinheiten(eoe.EOWdouble, eoe.UmrandZahl);
					}
					// If no decorated "xxx" entry came first (indxxx 0), the first "xxx" entry
					// reached replaces everything built so far and ends the loop. Example: A
					// (TextBefore "B=", value 2) followed by X ("xxx", EintrName "Breite", value
					// 5) gives "B=2" and then "Breite = 5".
					if (eoe.AttName == "xxx")
					{
						if (indxxx == 0)
						{
							str = eoe.EintrName + " = " + erwstr;
							break;
						}
					}
					else
					{
						if ((eoe.TextBefore != string.Empty) || (eoe.TextBehind != string.Empty))
						{
							// The first pass already counted this entry in inddet, so the
							// separator depends only on str being non-empty: a leading "[5]" from
							// an "xxx" entry followed by "B=" and 2 gives "[5]; B=2".
							if ((inddet > 0) && (str != string.Empty))
								str = str + "; ";
							str = str + eoe.TextBefore + erwstr + eoe.TextBehind;
							inddet++;
						}
					}
				}	
				return str;
			}
			return base.ConvertTo(context, culture, value, destinationType);
		}
		//-------------------------------------------------------
		public override bool CanConvertFrom(ITypeDescriptorContext context, Type sourceType)
		{
			if (sourceType == typeof(string))
				return true;
			return base.CanConvertFrom (context, sourceType);
		}
		//-------------------------------------------------------
		public override object ConvertFrom(ITypeDescriptorContext context, CultureInfo culture, object value)
		{
			return base.ConvertFrom(context, culture, value);
		}
		//-------------------------------------------------------
	} // ending class FErweiterbareObjektConverterBase
} // ending namespace KonverterBase
