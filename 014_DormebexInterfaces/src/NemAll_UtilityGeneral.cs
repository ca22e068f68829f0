/*
 * Fetches a text by number from NemAll_UtilityGeneral10.dll, returning an empty string when
 * mallpl.IsDormerioStartDone() is false.
 */
using System.Runtime.InteropServices;
using System.Text;

namespace Dormebex.Interfaces
{
    public class NemAll_UtilityGeneral
    {
        private const string NemAll_UtilityGeneral_DLL = "NemAll_UtilityGeneral10.dll";

        [DllImport(NemAll_UtilityGeneral_DLL, CallingConvention = CallingConvention.StdCall)]
        static extern int ll_get_text(int txt_nr, int max_len, string data_str, StringBuilder erg_str, ref int erg_len);

        public static string LL_get_text(int txt_nr)
        {
            string result = string.Empty;
            if (mallpl.IsDormerioStartDone())
            {               
                StringBuilder sb = new StringBuilder();
                int len = 0;
                sb.Capacity = 255;
                // Capacity 255 matches max_len, so the native write fits. The empty result string
                // goes in as data_str, and the length written to len is not used.
                ll_get_text(txt_nr, 255, result, sb, ref len);
                result = sb.ToString();
            }
            return result;
        }      
    }
}
