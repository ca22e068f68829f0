/*
 * Declares static imports from Bew2000.dll, each bound by a C++ decorated entry name. The four
 * CBewInputUnitSettings calls take no arguments and return either an int or a double read from the
 * native side.
 */
using System.Runtime.InteropServices;

namespace Dormebex.Interfaces
{
    public class NemAll_Bew2000
    {       			
        private const string NemAll_Bew2000_DLL = "Bew2000.dll";

        /// <summary>
        /// No CallingConvention is given, so these imports use the platform default.
        /// </summary>
        [DllImport(NemAll_Bew2000_DLL, EntryPoint = "?InitBewEingVorDlg@CBewEingVorDlg@@SAHXZ")]
        public static extern int InitBewEingVorDlg();

        [DllImport(NemAll_Bew2000_DLL, EntryPoint = "?UnitFromDormerio@CBewInputUnitSettings@@SAHXZ")]
        public static extern int UnitFromDormerio();

        [DllImport(NemAll_Bew2000_DLL, EntryPoint = "?GetDimLength@CBewInputUnitSettings@@SANXZ")]
        public static extern double GetDimLength();

        [DllImport(NemAll_Bew2000_DLL, EntryPoint = "?GetDimConcreteCover@CBewInputUnitSettings@@SANXZ")]
        public static extern double GetDimConcreteCover();

        [DllImport(NemAll_Bew2000_DLL, EntryPoint = "?GetDimDistance@CBewInputUnitSettings@@SANXZ")]
        public static extern double GetDimDistance();
    }
}
