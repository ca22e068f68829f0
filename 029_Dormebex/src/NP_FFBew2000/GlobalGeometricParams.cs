using System;
using Dormebex.Interfaces;
using Dormebex.SyvoLix;

namespace Dormebex.NP_FFBew2000
{
	/// <summary>
	/// Which bending roller of the property set is asked for: the bending class of stirrups or the
	/// bending roller of other bars.
	/// </summary>
	public enum constIdSet
	{
		BEND_ROLLER = 0,
		BEND_CLASS
	}

	/// <summary>
	/// The host's global geometric parameters of a bar: its bending roller and its hook lengths.
	/// </summary>
	public interface IAllNemAll_GlobalGeometricParams
	{
		/// <summary>Bending roller diameter in mm; value gets the same diameter, faktor the multiple of the bar diameter.</summary>
		double GetDimOfBarfromPropertySet(double durchmesser, int stahlGuete, constIdSet idSet, ref double value, ref double faktor);

		/// <summary>Hook length in mm (bend and straight end); hookAdditionalLength gets the straight end.</summary>
		double GetHookLength(double hookAngle, double durchmesser, int betonGuete, int stahlGuete, HookType hookType, string steelShortName, ref double hookAdditionalLength);
	}

	/// <summary>
	/// The parameters as the palette gets them: inside the host the reinforcement norm computes them;
	/// outside the host (mallpl.IsDormerioStartDone false) the rules of EN 1992-1-1 apply: mandrel
	/// diameter 4 ds up to ds 16, 7 ds above (table 8.1N), hook end 10 ds below 150 degrees and 5 ds
	/// from 150 degrees on (figure 8.1), the bend measured on the bar's axis.
	/// </summary>
	public class AllNemAll_GlobalGeometricParams : IAllNemAll_GlobalGeometricParams
	{
		public IAllNemAll_GlobalGeometricParams GetIAllNemAllGlobalGeometricParams()
		{
			return this;
		}

		public double GetDimOfBarfromPropertySet(double durchmesser, int stahlGuete, constIdSet idSet, ref double value, ref double faktor)
		{
			if (durchmesser <= 0.0)
				return 0.0;
			if (mallpl.IsDormerioStartDone())
			{
				double minAnker = 0.0;
				value = NemAll_ReinfNorm.ReinfNorm_BendingRollerDiameter(idSet == constIdSet.BEND_CLASS ? 4 : 1, stahlGuete, String.Empty, durchmesser, ref minAnker, -1);
			}
			else
				value = (durchmesser <= 16.0 ? 4.0 : 7.0) * durchmesser;
			faktor = value / durchmesser;
			return value;
		}

		public double GetHookLength(double hookAngle, double durchmesser, int betonGuete, int stahlGuete, HookType hookType, string steelShortName, ref double hookAdditionalLength)
		{
			if (mallpl.IsDormerioStartDone())
				return NemAll_ReinfNorm.ReinfNorm_HookLength(hookAngle, durchmesser, betonGuete, stahlGuete, steelShortName ?? String.Empty, (int)hookType, ref hookAdditionalLength, -1);
			double faktor = 0.0, rolle = 0.0;
			GetDimOfBarfromPropertySet(durchmesser, stahlGuete, constIdSet.BEND_ROLLER, ref rolle, ref faktor);
			hookAdditionalLength = (Math.Abs(hookAngle) >= 150.0 ? 5.0 : 10.0) * durchmesser;
			double bogen = (rolle + durchmesser) / 2.0 * Math.Abs(hookAngle) * Math.PI / 180.0;
			return Math.Ceiling(bogen + hookAdditionalLength);
		}
	}
}
