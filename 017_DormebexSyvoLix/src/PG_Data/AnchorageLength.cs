using System;
using System.Text;

using Dormebex.Interfaces;

namespace Dormebex.SyvoLix.PG_Data
{
	/// <summary>
	/// Anchorage and lap length of a bar from concrete grade, steel grade, diameter, cover and the
	/// kind of anchorage. Inside the host the reinforcement norm computes it; outside the host
	/// (mallpl.IsDormerioStartDone false) the basic rules of EN 1992-1-1, 8.4 and 8.7 are used with
	/// the default grade tables below.
	/// </summary>
	public static class AnchorageLength
	{
		/// <summary>
		/// Concrete grades offered when no host is running; the index is the grade index.
		/// </summary>
		public static readonly string[] DefaultConcreteNames = { "C12/15", "C16/20", "C20/25", "C25/30", "C30/37", "C35/45", "C40/50", "C45/55", "C50/60" };
		public static readonly double[] DefaultConcreteFck = { 12, 16, 20, 25, 30, 35, 40, 45, 50 };

		/// <summary>
		/// Steel grades offered when no host is running; the index is the grade index.
		/// </summary>
		public static readonly string[] DefaultSteelNames = { "B500A", "B500B" };
		public static readonly double[] DefaultSteelFyk = { 500, 500 };

		/// <summary>
		/// The length in mm, rounded up to whole mm; 0 when it cannot be computed (no diameter,
		/// unknown grade).
		/// </summary>
		public static double Calculate(int betonIndex, int stahlIndex, double durchmesser, double betondeckung, eAnchorageType anchorageType, double hookAngle, Val_LaengeTyp laengeTyp)
		{
			if (durchmesser <= 0.0)
				return 0.0;

			if (mallpl.IsDormerioStartDone())
			{
				int norm = NemAll_ReinfNorm.ReinfNorm_GetNormID();
				double fc = NemAll_ReinfNorm.ReinfNorm_GetConcreteStrength(betonIndex, norm);
				double fy = NemAll_ReinfNorm.ReinfNorm_SteelStrength(stahlIndex, durchmesser, norm);
				double l1 = 0.0, l2 = 0.0, l3 = 0.0, lu = 0.0;
				double lb = NemAll_ReinfNorm.ReinfNorm_CalculateLengths(fc, fy, betonIndex, stahlIndex, durchmesser, 0, 0, 1.0, betondeckung, 0.0, false,
					(int)anchorageType, hookAngle, false, 0.0, false, 0.0, 0.0, ref l1, ref l2, ref l3, ref lu, norm);
				return (laengeTyp == Val_LaengeTyp.UEBERGREIFUNG) ? lu : lb;
			}

			if (betonIndex < 0 || betonIndex >= DefaultConcreteFck.Length || stahlIndex < 0 || stahlIndex >= DefaultSteelFyk.Length)
				return 0.0;

			double fck = DefaultConcreteFck[betonIndex];
			double fctd = 0.7 * 0.30 * Math.Pow(fck, 2.0 / 3.0) / 1.5;
			double eta2 = (durchmesser <= 32.0) ? 1.0 : (132.0 - durchmesser) / 100.0;
			double fbd = 2.25 * eta2 * fctd;
			double fyd = DefaultSteelFyk[stahlIndex] / 1.15;
			double lbrqd = durchmesser / 4.0 * fyd / fbd;

			// A hook counts only with an angle; it is 0.7 when the cover is at least 3 diameters.
			bool haken = anchorageType == eAnchorageType.Hook && Math.Abs(hookAngle) > 0.01;
			double alpha1 = (haken && betondeckung >= 3.0 * durchmesser) ? 0.7 : 1.0;
			double cd = haken ? betondeckung - 3.0 * durchmesser : betondeckung - durchmesser;
			double alpha2 = Math.Min(1.0, Math.Max(0.7, 1.0 - 0.15 * cd / durchmesser));

			double laenge;
			if (laengeTyp == Val_LaengeTyp.UEBERGREIFUNG)
			{
				double alpha6 = 1.5;
				laenge = Math.Max(alpha1 * alpha2 * alpha6 * lbrqd, Math.Max(0.3 * alpha6 * lbrqd, Math.Max(15.0 * durchmesser, 200.0)));
			}
			else
			{
				laenge = Math.Max(alpha1 * alpha2 * lbrqd, Math.Max(0.3 * lbrqd, Math.Max(10.0 * durchmesser, 100.0)));
			}
			return Math.Ceiling(laenge - 1e-9);
		}

		/// <summary>
		/// Names of the concrete grades: from the norm in the host, else the default table.
		/// </summary>
		public static string[] ConcreteNames()
		{
			if (!mallpl.IsDormerioStartDone())
				return DefaultConcreteNames;
			int norm = NemAll_ReinfNorm.ReinfNorm_GetNormID();
			int count = NemAll_ReinfNorm.ReinfNorm_GetConcreteCount(norm);
			string[] names = new string[count];
			for (int i = 0; i < count; i++)
			{
				StringBuilder sb = new StringBuilder(256);
				NemAll_ReinfNorm.ReinfNorm_GetConcrete(i, sb, norm);
				names[i] = sb.ToString();
			}
			return names;
		}

		/// <summary>
		/// Names of the steel grades: the host's steel catalogues, else the default table.
		/// </summary>
		public static string[] SteelNames()
		{
			if (!mallpl.IsDormerioStartDone())
				return DefaultSteelNames;
			int count = NemAll_DataResource.CNEM_CrossSectionCatalogWrapper_GetTabAnzBst();
			string[] names = new string[count];
			for (int i = 0; i < count; i++)
			{
				StringBuilder sb = new StringBuilder(256);
				NemAll_DataResource.CNEM_CrossSectionCatalogWrapper_GetTabBst(i, sb);
				names[i] = sb.ToString();
			}
			return names;
		}

		/// <summary>
		/// Diameters of the current steel catalogue: from the host, else the usual bar diameters.
		/// </summary>
		public static double[] Diameters()
		{
			if (!mallpl.IsDormerioStartDone())
				return new double[] { 6, 8, 10, 12, 14, 16, 20, 25, 28, 32, 40 };
			int count = NemAll_DataResource.CNEM_CrossSectionCatalogWrapper_GetTabAnzDu();
			double[] du = new double[count];
			for (int i = 0; i < count; i++)
				du[i] = NemAll_DataResource.CNEM_CrossSectionCatalogWrapper_GetTabDu(i);
			return du;
		}
	}
}
