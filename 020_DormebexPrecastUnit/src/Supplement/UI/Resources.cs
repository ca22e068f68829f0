/*
 * Gives static access to localized text in two ways. A string table is built once, in the static
 * constructor, from this assembly's embedded table named "PeldaNix_StringTable", and is looked up
 * by string id. Separately, getStringAlplan asks the native layout library for a text by numeric
 * key and line, and returns the caller's default text when nothing comes back.
 */
using System;
using System.Text;
using NTL=Dormebex.Resource;
using System.Reflection;
using System.Runtime.InteropServices;

namespace Dormebex.PrecastUnit.Supplement.UI
{
    public class Resources
    {
        /// <summary>
        /// Native text lookup that fills lpString with at most nMaxCount characters;
        /// getStringAlplan treats a zero return as no text found.
        /// </summary>
        [DllImport("clLayout2000.dll", EntryPoint = "?getDormerioText@@YAHHHPADHPBD@Z", CallingConvention = CallingConvention.Cdecl)]
        static extern Int32 getDormerioText(Int32 iTextNr, Int32 iLineNr, StringBuilder lpString, Int32 nMaxCount, string lpDefault);

        static NTL.NemStringTable m_StringResource;
        
        static Resources()
        {
            m_StringResource = new NTL.NemStringTable(Assembly.GetExecutingAssembly(), "PeldaNix_StringTable");
        }

        public static string getString(string ids)
        {
            return m_StringResource.GetString(ids);
        }

        /// <summary>
        /// Liefert die Resource-Table-Instanz dieses Assemblies; für statische Klassen und Formulare, die neu
        /// gebunden werden.
        /// </summary>
        public static NTL.NemStringTable StringTable
        {
            get { return m_StringResource; }
        }

        public static string getStringAlplan(int iTextKey, string defaultText, int iLineNr)
        {
            StringBuilder str;

            str = new StringBuilder();
            // The buffer holds at least 255 characters, or three times the default's length if
            // that is longer: a 100-character default gets 300.
            str.Capacity = Math.Max(255, 3 * defaultText.Length);

            int iLen = getDormerioText(iTextKey, iLineNr, str, str.Capacity, defaultText);

            if (iLen == 0)
            {
                return defaultText;
            }

            return str.ToString();
        }
    }
}
