/*
 * Exposes one native function from BasisDimension2000.dll. It is bound by its C++ decorated entry
 * name with the Cdecl convention and takes an int DocID.
 */
using System.Runtime.InteropServices;

namespace Dormebex.Interfaces
{
    public class NemAll_BasisDimension2000
    {       			
        private const string NemAll_BasisDimension2000_DLL = "BasisDimension2000.dll";

        [DllImport(NemAll_BasisDimension2000_DLL, EntryPoint = "?InitBasisDimLineDlg@CBasisDimLineDlg@@SAHH@Z", CallingConvention = CallingConvention.Cdecl)]
        public static extern int InitBasisDimLineDlg(int DocID);
    }
}
