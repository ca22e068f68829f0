/*
 * Wraps two native reinforcement calculations from NemAll_BusinessBasics10.dll in managed methods
 * that cast enum arguments to int. Each wrapper returns 0 unless mallpl.IsDormerioStartDone()
 * reports true. MinHookLength is public and called directly, without that check.
 */
using System.Runtime.InteropServices;

namespace Dormebex.Interfaces
{
    public class NemAll_BusinessBasics
    {             
        private const string NemAll_BusinessBasics_DLL = "NemAll_BusinessBasics10.dll";

        [DllImport(NemAll_BusinessBasics_DLL, CallingConvention = CallingConvention.StdCall)]
        static extern double ReturnSteelStrength(int steel_index, double bar_diameter, int norm);

        [DllImport(NemAll_BusinessBasics_DLL, CallingConvention = CallingConvention.StdCall)]
        static extern double AnchorageLength(double concrete_strength, double steel_strength, double diameter, int verbund, int lb_or_lbd, int surface, double As_ratio, double concrete_cover, int norm);

        [DllImport(NemAll_BusinessBasics_DLL, CallingConvention = CallingConvention.StdCall)]
        public static extern double MinHookLength(double HookAngle, double diameter, string cbf, int SteelIndex);   
        
        /// <summary>
        /// Moves norm from the first parameter to the last for the native call, and widens the int
        /// bar diameter to double, so 12 is sent as 12.0.
        /// </summary>
        public static double getSteelStrength(REINFORCEMENT_STANDARD norm, int steel_index, int ibar_diameter)
        {            
            if (mallpl.IsDormerioStartDone())
            {
                return ReturnSteelStrength(steel_index, ibar_diameter, (int)norm);
            }
            return 0;
        }

        /// <summary>
        /// Passes norm last and sends verbund and lb_or_lbd as their int values; a result of 0 may
        /// come from the guard or from the native side.
        /// </summary>
        public static double AnchorageLengthNET(REINFORCEMENT_STANDARD norm, double concrete_strength, double steel_strength, double diameter, 
                                                ValVerbundbereich verbund, ValTyp lb_or_lbd, int surface, 
                                                double As_ratio, double concrete_cover)
        {
            if (mallpl.IsDormerioStartDone())
            {                
                return AnchorageLength(concrete_strength, steel_strength, diameter, (int)verbund, (int)lb_or_lbd, surface, As_ratio, concrete_cover, (int)norm);
            }
            return 0;
        }
    }
}
