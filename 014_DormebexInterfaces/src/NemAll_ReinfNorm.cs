/*
 * Binds reinforcement-norm queries in NemAll_ReinfNorm.Dll by C++ decorated entry names. Every
 * import except ReinfNorm_GetNormID takes NormID as its last argument. GetReinfNorm_Condition
 * turns the native int result into a bool. The public ReinfNorm_HookLength supplies the
 * exact-length flag from NemAll_DataResource and may round the native result up to a whole number.
 * Several imports return extra results through StringBuilder or ref double parameters.
 */
using System;
using System.Runtime.InteropServices;
using System.Text;

namespace Dormebex.Interfaces
{
    public class NemAll_ReinfNorm
    {       			
        private const string NemAll_ReinfNorm_DLL = "NemAll_ReinfNorm.Dll";

        [DllImport(NemAll_ReinfNorm_DLL, EntryPoint = "?ReinfNorm_GetConcreteCount@@YAHH@Z", CallingConvention = CallingConvention.Cdecl)]
        public static extern int ReinfNorm_GetConcreteCount(int NormID);

        /// <summary>
        /// No buffer length is passed, so beton must already have enough capacity for what the
        /// native side writes. The bool return is marshalled from a single byte.
        /// </summary>
        [DllImport(NemAll_ReinfNorm_DLL, EntryPoint = "?ReinfNorm_GetConcrete@@YA_NHPADH@Z", CallingConvention = CallingConvention.Cdecl)]
        [return: MarshalAs(UnmanagedType.I1)]
        public static extern bool ReinfNorm_GetConcrete(int index, StringBuilder beton, int NormID);

        [DllImport(NemAll_ReinfNorm_DLL, EntryPoint = "?ReinfNorm_GetBendingFactorCount@@YAHH@Z", CallingConvention = CallingConvention.Cdecl)]
        public static extern int ReinfNorm_GetBendingFactorCount(int NormID);

        [DllImport(NemAll_ReinfNorm_DLL, EntryPoint = "?ReinfNorm_GetBendingFactor@@YANHH@Z", CallingConvention = CallingConvention.Cdecl)]
        public static extern double ReinfNorm_GetBendingFactor(int index, int NormID);

        [DllImport(NemAll_ReinfNorm_DLL, EntryPoint = "?ReinfNorm_GetLengthName@@YA_NHPADH@Z", CallingConvention = CallingConvention.Cdecl)]
        [return: MarshalAs(UnmanagedType.I1)]
        public static extern bool ReinfNorm_GetLengthName(int index, StringBuilder name, int NormID);

        [DllImport(NemAll_ReinfNorm_DLL, EntryPoint = "?ReinfNorm_Condition@@YAHHH@Z", CallingConvention = CallingConvention.Cdecl)]
        public static extern int ReinfNorm_Condition(int condition, int NormID);

        /// <summary>
        /// Besides the returned diameter, the native call writes faktor back through ref.
        /// </summary>
        [DllImport(NemAll_ReinfNorm_DLL, EntryPoint = "?ReinfNorm_BendingRollerDiameter@@YANHHPBDNPANH@Z", CallingConvention = CallingConvention.Cdecl)]
        public static extern double ReinfNorm_BendingRollerDiameter(int Typ, int SteelIndex, string SteelShortName, double bar_diameter, ref double faktor, int NormID);

        /// <summary>
        /// Private, so callers use the managed overload below, which supplies bExactLength itself.
        /// </summary>
        [DllImport(NemAll_ReinfNorm_DLL, EntryPoint = "?ReinfNorm_HookLength@@YANNNHHPBDH_NPANH@Z", CallingConvention = CallingConvention.Cdecl)]
        private static extern double ReinfNorm_HookLength(double hook_angle, double bar_diameter, int ConcreteIndex, int SteelIndex, string SteelShortName, int HookType, bool bExactLength, ref double hook_additional_length, int NormID);

        /// <summary>
        /// Besides the return value, the native call writes L1, L2, L3 and LU back through the ref
        /// parameters.
        /// </summary>
        [DllImport(NemAll_ReinfNorm_DLL, EntryPoint = "?ReinfNorm_CalculateLengths@@YANNNHHNHHNNN_NHN0N0NNPAN111H@Z", CallingConvention = CallingConvention.Cdecl)]
        public static extern double ReinfNorm_CalculateLengths(double ConcreteStrength, double SteelStrength, int ConcreteIndex, int SteelIndex, double bar_diameter, int Verbundbereich, int surface, double As_ratio, double concrete_cover, double BarDistance, bool DoppelStab, int AnchorageType, double HookAngle, bool DruckStab, double LaengsVersatz, bool Matte, double AsMatte, double StabAbstand, ref double L1, ref double L2, ref double L3, ref double LU, int NormID);

        [DllImport(NemAll_ReinfNorm_DLL, EntryPoint = "?ReinfNorm_GetConcreteStrength@@YANHH@Z", CallingConvention = CallingConvention.Cdecl)]
        public static extern double ReinfNorm_GetConcreteStrength(int ConcreteIndex, int NormID);

        [DllImport(NemAll_ReinfNorm_DLL, EntryPoint = "?ReinfNorm_SteelStrength@@YANHNH@Z", CallingConvention = CallingConvention.Cdecl)]
        public static extern double ReinfNorm_SteelStrength(int SteelIndex, double bar_diameter, int NormID);

        [DllImport(NemAll_ReinfNorm_DLL, EntryPoint = "?ReinfNorm_GetNormID@@YAHXZ", CallingConvention = CallingConvention.StdCall)]
        public static extern int ReinfNorm_GetNormID();

        public static bool GetReinfNorm_Condition(REINFNORM_CONDITION condition, int NormID)
        {
            bool result = false;
            // Any non-zero native value counts as true; for example, 2 and -1 both give true.
            if (ReinfNorm_Condition((int)condition, NormID) != 0)
                result = true;
            return result;
        }
	
		public static double ReinfNorm_HookLength(double hook_angle, double bar_diameter, int ConcreteIndex, int SteelIndex, string SteelShortName, int HookType, ref double hook_additional_length, int NormID)
		{
			// Exact length is requested whenever irstwg_C_(156) is non-zero.
			bool bExactLength = !(NemAll_DataResource.irstwg_C_(156) == 0);
			double lhk = ReinfNorm_HookLength(hook_angle, bar_diameter, ConcreteIndex, SteelIndex, SteelShortName, HookType, bExactLength, ref hook_additional_length, NormID);
            // Convert.ToInt32 rounds the double to the nearest integer with ties to even, so 0.4
            // gives 0 and disables rounding, while 0.6 gives 1 and enables it.
            int iRound = Convert.ToInt32(NemAll_DataResource.rrstwg_C_(49));
			if ( iRound > 0)
			{
				// Adding 0.5 minus a tiny epsilon makes Math.Round act as a ceiling for
				// non-integers while leaving whole numbers alone. For example, 12.3 becomes
				// 12.79999999999 and rounds to 13, but 12.0 becomes 12.49999999999 and stays 12.
				lhk = Math.Round(lhk + 0.5 - 0.00000000001);         
			}

			return lhk;
		}		
    }
}
