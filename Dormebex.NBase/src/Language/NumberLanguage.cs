using System.Globalization;

namespace Dormebex.NBase.Language
{
	/// <summary>
	/// The number format of the user's language, which the number converter writes and reads.
	/// </summary>
	public class NumberLanguage
	{
		public static CultureInfo Culture
		{
			get { return CultureInfo.CurrentCulture; }
		}

		public static string DecimalSeparator
		{
			get { return CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator; }
		}
	}
}
