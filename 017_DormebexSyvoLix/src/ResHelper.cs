using System.Drawing;
using System.IO;
using System.Reflection;

namespace Dormebex.SyvoLix
{
	/// <summary>
	/// Pictures embedded in this library (res.*.bmp).
	/// </summary>
	public class ResHelper
	{
		private static Image GetImage(string name)
		{
			Stream s = Assembly.GetExecutingAssembly().GetManifestResourceStream("res." + name + ".bmp");
			return Image.FromStream(s);
		}

		/// <summary>
		/// Picture of the lower edge reinforcement shape 0 (A) to 8 (I).
		/// </summary>
		public static Image GetEraUntereBewForms_Img(int index)
		{
			return GetImage("EraUntereBewForm_" + index.ToString());
		}

		/// <summary>
		/// Picture of the bending type 0 to 8 (NmBwBiegeformTyp).
		/// </summary>
		public static Image GetBendingType_Img(int index)
		{
			return GetImage("BendingType_" + index.ToString());
		}
	}
}
