using System;
using System.Globalization;

using Dormebex.NBase.Language;

namespace Dormebex.NBase.NKonverter
{
	/// <summary>
	/// Number texts as the property grids show and read them. Numbers are written in the current
	/// culture; a typed number may use '.' or ',' as its decimal mark, whichever the culture uses.
	/// </summary>
	public class NBaseKonverter
	{
		/// <summary>
		/// Rounds dwert to stellen decimal places and writes it in the current culture.
		/// A positive count shows exactly that many places ("2.50" for 2.5 with 2); zero shows a
		/// whole number; a negative count rounds to -stellen places and drops trailing zeros
		/// ("2.5" for 2.5 with -5).
		/// </summary>
		public static string DoubleStelleUmrandung(double dwert, int stellen)
		{
			int anzahl = Math.Abs(stellen);
			if (anzahl > 15)
				anzahl = 15;
			double gerundet = Math.Round(dwert, anzahl, MidpointRounding.AwayFromZero);
			// -0 is shown as 0.
			if (gerundet == 0)
				gerundet = 0;
			if (stellen >= 0)
				return gerundet.ToString("F" + anzahl.ToString(), NumberLanguage.Culture);
			string format = "0." + new string('#', anzahl);
			return gerundet.ToString(format, NumberLanguage.Culture);
		}

		/// <summary>
		/// Puts the current culture's decimal separator in place of every '.' and ',' and trims
		/// the text, so that "2,5" and "2.5" both read as two and a half.
		/// </summary>
		public static string DoubleStringToString(string dstring)
		{
			string sep = NumberLanguage.DecimalSeparator;
			string s = dstring.Trim();
			s = s.Replace(".", sep);
			s = s.Replace(",", sep);
			return s;
		}

		/// <summary>
		/// Reads a number written with '.' or ','. Throws FormatException for a text that is no
		/// number, ArgumentNullException for null.
		/// </summary>
		public static double DoubleStringToDouble(string dstring)
		{
			string s = DoubleStringToString(dstring);
			return Double.Parse(s, NumberStyles.Float, NumberLanguage.Culture);
		}

		/// <summary>
		/// The name 005 calls DoubleStringToDouble by.
		/// </summary>
		public static double doubleStringToDouble(string dstring)
		{
			return DoubleStringToDouble(dstring);
		}
	}
}
