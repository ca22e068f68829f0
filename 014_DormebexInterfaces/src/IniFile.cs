/*
 * Reads INI values through the Win32 private-profile calls, using the path set by the constructor
 * for every read.
 */
using System.Runtime.InteropServices;
using System.Text;

namespace Dormebex.Interfaces
{
    public class IniFile
    {
        /// <summary>
        /// Passed unchanged as the file name to both Win32 calls, so changing it redirects every
        /// later read.
        /// </summary>
        public string path;
        
        [DllImport("KERNEL32.DLL", CharSet = CharSet.Ansi)]
        static extern int GetPrivateProfileString(string section, string key, string def, StringBuilder retVal, int size, string filePath);

        [DllImport("KERNEL32.DLL", CharSet = CharSet.Ansi)]
        static extern int GetPrivateProfileInt(string section, string key, int def, string filePath);

        public IniFile(string INIPath)
        {
            path = INIPath;
        }
        public string IniReadValueStr(string Section, string Key)
        {
            StringBuilder temp = new StringBuilder(255);
            // A missing key gives the empty default, and a longer value is cut to 254 characters
            // so it fits the 255-character buffer.
            GetPrivateProfileString(Section, Key, "", temp, 255, path);
            return temp.ToString();
        }
        public int IniReadValueInt(string Section, string Key)
        {
            // Returns 0 when the key is missing.
            int i = GetPrivateProfileInt(Section, Key, 0, path);
            return i;
        }
    }
}
