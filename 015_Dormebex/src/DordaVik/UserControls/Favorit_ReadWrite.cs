/*
 * Shows shared open and save dialogs for favorite files, writes objects to XML files and reads
 * them back, and keeps the last-used folder and a short list of recent favorite files under the
 * current user's registry key. The static constructor builds both dialogs and the base path
 * m_regPath, which every registry method below appends to. A read goes through XMLFileRead, and
 * the object's UpdateAfterDeserialize result then replaces the caller's reference. For a combo
 * box, FavoritComboInit loads the list from a per-extension subkey, AddFavoritFileToCombo caps it
 * at five entries, CheckTheFiles drops missing files, and CloseFavoritToRegister writes the list
 * back as "Favorit0", "Favorit1" and so on.
 */
using Microsoft.Win32;
using Dormebex.Interfaces;
using Dormebex.DordaVik.PG_Data;
using Dormebex.DordaVik.StringTables;
using System;
using System.Collections;
using System.IO;
using System.Windows.Forms;
using System.Xml;
using System.Xml.Serialization;

namespace Dormebex.DordaVik.UserControls
{
    /// <summary>
    /// All members are static, so the two dialogs keep their last FileName, Filter and
    /// InitialDirectory from one call to the next and across all callers.
    /// </summary>
    public class Favorit_ReadWrite
    {
        #region public members for FileDialog
        /// <summary>
        /// Used as the filter whenever null is passed, so the dialog lists every file.
        /// </summary>
        public const string DEFAULT_FILTERT = "(*.*)|*.*";
        /// <summary>
        /// A single shared instance; the file name picked on the previous call is still set and is
        /// examined again in OpenFavoritDlg.
        /// </summary>
        private static OpenFileDialog openFileDlg;
        private static SaveFileDialog saveFileDlg;

        /// <summary>
        /// Path under HKEY_CURRENT_USER, built once in the static constructor; per-extension
        /// subkeys are appended to it with a backslash.
        /// </summary>
        public static string m_regPath;

        public static OpenFileDialog OpenFileDlg
        {
            get { return openFileDlg; }
        }

        public static SaveFileDialog SaveFileDlg
        {
            get { return saveFileDlg; }
        }
        #endregion

        // Constructor -----------------
        static Favorit_ReadWrite()
        {
            // Read also the registry link.
            NemAll_UtilityLanguage.SetLanguageForThread();

            openFileDlg = new OpenFileDialog();
            saveFileDlg = new SaveFileDialog();

            openFileDlg.Title = NemAll_UtilityGeneral.LL_get_text(1501997);		// 1501997 Favorit aus Datei öffnen (.xml)
            saveFileDlg.Title = NemAll_UtilityGeneral.LL_get_text(1501998);		// 1501998 Favorit in Datei speichern (.xml)

            String resRegBaseStr = NemAll_Reg.NSYST_GetResRegBaseStr();
            // The dialogs store their last folder directly under this key, while favorite lists
            // and their folders live in subkeys named by the caller's filter or extension.
            m_regPath = resRegBaseStr + @"\DordaVik\FavoritFiles";
        }

        #region public method's
        /// <summary>
        /// Returns the chosen file's full path, or an empty string on cancel; on success
        /// actual_path becomes that file's folder, which is also stored as "ActualPath" under
        /// m_regPath.
        /// </summary>
        public static string OpenFavoritDlg(string filter, ref string actual_path)
        {
            if (filter != null)
                openFileDlg.Filter = filter;
            else
                openFileDlg.Filter = DEFAULT_FILTERT;
            // An empty actual_path leaves the InitialDirectory from the previous call in place.
            if (actual_path != String.Empty)
                openFileDlg.InitialDirectory = actual_path;

            // Compares the extension of the previously picked name with the text after the
            // filter's last dot. For "C:\fav\a.xml" and filter "XML|*.xml", both give ".xml" and
            // the name is kept. With "(*.*)|*.*" the filter gives ".*", so the name is cleared. A
            // name with no dot keeps its full text, which then differs from the filter's part.
            Boolean filterNotValid = false;
            String extFileName = openFileDlg.FileName.TrimEnd();
            int x = extFileName.LastIndexOf(".");
            if (x >= 0)
                extFileName = extFileName.Substring(extFileName.LastIndexOf("."));
            String extFilter = openFileDlg.Filter.TrimEnd();
            x = extFilter.LastIndexOf(".");
            if (x >= 0)
                extFilter = extFilter.Substring(extFilter.LastIndexOf("."));
            if (extFileName != extFilter && extFileName.Length > 0)
                filterNotValid = true;
            // FileNames is empty when no name is left from an earlier call, so only a leftover
            // name can be cleared.
            int counter = openFileDlg.FileNames.Length;
            if (counter > 0)
            {
                if (filterNotValid)
                    openFileDlg.FileName = String.Empty;
            }
            // A cancelled dialog and an empty name both fall through to the empty-string return.
            if (openFileDlg.ShowDialog() == DialogResult.OK && openFileDlg.FileName != String.Empty)
            {
                string full_path = openFileDlg.FileName.TrimEnd();
                // actual_path keeps its trailing separator. "C:\fav\a.xml" gives "C:\fav\", Mono's
                // "/fav/a.xml" gives "/fav/".
                actual_path = full_path.Substring(0, full_path.LastIndexOfAny(new char[] { '\\', '/' }) + 1);

                // CreateSubKey opens the key if it exists and creates it otherwise, so SetValue
                // has a writable key.
                RegistryKey regKey = Registry.CurrentUser.CreateSubKey(m_regPath);
                if (regKey == null)
                    regKey = Registry.CurrentUser.CreateSubKey(m_regPath);
                regKey.SetValue("ActualPath", actual_path);

                return openFileDlg.FileName;
            }

            return String.Empty;
        }

        /// <summary>
        /// Works like OpenFavoritDlg, but with the save dialog: it returns the chosen path or an
        /// empty string and records the file's folder as "ActualPath".
        /// </summary>
        public static string StoreFavoritDlg(string filter, ref string actual_path)
        {
            if (filter != null)
                saveFileDlg.Filter = filter;
            else
                saveFileDlg.Filter = DEFAULT_FILTERT;
            if (actual_path != String.Empty)
                saveFileDlg.InitialDirectory = actual_path;

            // Cuts the extension off the name kept from the last save. The dot only counts if it
            // lies after the last backslash: "C:\fav\b.xml" becomes "C:\fav\b", while
            // "C:\my.dir\file" (dot at 5, backslash at 9) is left as it is.
            int x = saveFileDlg.FileName.LastIndexOf(".");
            if (x > saveFileDlg.FileName.LastIndexOf(@"\"))
                saveFileDlg.FileName = saveFileDlg.FileName.Substring(0, x);    // extention abschneiden

            if (saveFileDlg.ShowDialog() == DialogResult.OK && saveFileDlg.FileName != String.Empty)
            {
                string full_path = saveFileDlg.FileName.TrimEnd();
                // The folder keeps its trailing separator, the same as in OpenFavoritDlg.
                actual_path = full_path.Substring(0, full_path.LastIndexOfAny(new char[] { '\\', '/' }) + 1);

                RegistryKey regKey = Registry.CurrentUser.CreateSubKey(m_regPath);
                if (regKey == null)
                    regKey = Registry.CurrentUser.CreateSubKey(m_regPath);
                regKey.SetValue("ActualPath", actual_path);

                return saveFileDlg.FileName;
            }

            return String.Empty;
        }

        ///<summary>	
        ///FavoritFileRead with PropertyTabPages.
        /// </summary> 
        public static bool FavoritFileRead(ref PropertyTabPagesBaseClass classForXML, string filename)
        {
            object temp = null;
            // classForXML is used only for its runtime type; the object it refers to is not filled
            // in.
            temp = XMLFileRead(classForXML, filename);
            // On success the caller's reference is replaced by the UpdateAfterDeserialize result,
            // not by the raw deserialized object. On failure the reference is left unchanged and
            // false is returned.
            if (temp != null)
            {
                // for PropertyTabPagesBaseClass
                classForXML = ((PropertyTabPagesBaseClass)temp).UpdateAfterDeserialize();
                return true;
            }
            return false;
        }


        ///<summary>	
        ///FavoritFileRead with PG_BaseClass (special Neu_PropertyTabPages_SIA_12000).
        /// </summary> 
        public static bool FavoritFileRead(ref PG_BaseClass classForXML, string filename)
        {
            object temp = null;
            temp = XMLFileRead(classForXML, filename);
            // Same pattern as the PropertyTabPagesBaseClass overload, with the cast to
            // PG_BaseClass.
            if (temp != null)
            {
                // for PG_BaseClass
                classForXML = ((PG_BaseClass)temp).UpdateAfterDeserialize();
                return true;
            }
            return false;
        }

        ///<summary>	
        ///FavoritFileRead with AllDataBaseClass. (here is all (not the values for the display of the pages)
        /// </summary> 
        public static bool FavoritFileRead(ref AllDataBaseClass classForXML, string filename)
        {
            object temp = null;
            temp = XMLFileRead(classForXML, filename);
            // Same pattern again, casting to AllDataBaseClass before UpdateAfterDeserialize.
            if (temp != null)
            {
                // for AllDataBaseClass
                classForXML = ((AllDataBaseClass)temp).UpdateAfterDeserialize();
                return true;
            }
            return false;
        }

        /// <summary>
        /// Serializes using the object's runtime type, so a later XMLFileRead has to be given an
        /// object of that same type. Any exception, whether from creating the folder, opening the
        /// file or serializing, shows the serialization error box and returns false.
        /// </summary>
        public static bool FavoritFileWrite(object classForXML, string filename)
        {
            //  The object to be serialized.			
            try
            {
                //Create a new XmlSerializer instance with the type of the test class
                XmlSerializer SerializerObj = new XmlSerializer(classForXML.GetType());

                //If directory doesn't exist, create it.
                string directoryStr = Path.GetDirectoryName(filename);
                if (!Directory.Exists(directoryStr))
                    Directory.CreateDirectory(directoryStr);

                // Create the TextWriter for the serializer to use
                TextWriter WriteFileStream = new StreamWriter(filename);
                // Serialize the Test Class data
                SerializerObj.Serialize(WriteFileStream, classForXML);
                // Cleanup
                WriteFileStream.Close();
                return true;
            }
            catch
            {
                ShowMessageBox();
            }
            return false;
        }



        // read's the path for the last */t_FCT_file from Windows-Registry
        public static string GetPathFromRegistry(string filter)
        {
            // Stays empty when m_regPath is empty or the value is absent, because the empty string
            // is also the default passed to GetValue.
            string actual_path = string.Empty;

            if (m_regPath != string.Empty)
            {
                string regPath = m_regPath + @"\" + filter;
                // Because CreateSubKey is used, even this read creates the filter's subkey if it
                // is missing.
                RegistryKey regKey = Registry.CurrentUser.CreateSubKey(regPath);
                if (regKey != null)
                    actual_path = (string)regKey.GetValue("ActualPath", actual_path);
            }

            return actual_path;
        }

        // puts the path's for the last *.t_FCT_file's into Windows-Registry
        public static void PutPathToRegistry(string filter, string actual_path)
        {
            // Uses the same key layout as GetPathFromRegistry, so a path stored here is returned
            // there for the same filter.
            if (m_regPath != String.Empty)
            {
                string regPath = m_regPath + @"\" + filter;
                RegistryKey regKey = Registry.CurrentUser.CreateSubKey(regPath);
                if (regKey != null)
                    regKey.SetValue("ActualPath", actual_path);
            }
        }
        #endregion
        #region public static method's for Neu_Palette_UC_2006 (as"Favorites")
        /// <summary>
        /// Assumes favorit_files and the combo items are aligned index for index, as
        /// AddFavoritFileToCombo keeps them. Each entry whose file no longer exists is removed from
        /// both lists.
        /// </summary>
        public static void CheckTheFiles(ref ComboBox AktComboFavorit, ref ArrayList favorit_files)
        {
            if (favorit_files.Count > 0)
            {
                // check if the filesnames are correct... (for network-path's)
                for (int x = 0; x < favorit_files.Count; x++)
                {
                    if (!File.Exists((string)favorit_files[x]))
                    {
                        favorit_files.RemoveAt(x);
                        AktComboFavorit.Items.RemoveAt(x);
                        // Stepping x back makes the loop test the entry that moved into the freed
                        // index; without it, the entry after each removed one would be skipped.
                        x--;
                    }
                }
            }
        }

        /// <summary>
        /// favorit_files holds full paths, and the combo holds the matching short names at the same
        /// indexes. A path already in the list is only selected, and only if select is true. A new
        /// path is appended, and at five entries the oldest is dropped first.
        /// </summary>
        public static void AddFavoritFileToCombo(ref ArrayList favorit_files, ref ComboBox AktComboFavorit, ref ToolTip aktToolTip, string file, bool select)
        {
            if (file != String.Empty)
            {
                string filename = string.Empty;
                // The combo shows only the bare file name, without folder or extension. For
                // "C:\fav\b.xml", the last '\' (or Mono's '/') is at 6 and the '.' at 8, so look is 7
                // and the length is 1, giving "b".
                int look = file.LastIndexOf(".") - 1;
                int slash = file.LastIndexOfAny(new char[] { '\\', '/' });
                filename = file.Substring(slash + 1, look - slash);
                if (filename != String.Empty)
                {
                    // File nicht vorhanden? und hinzufügen...
                    bool inside = false;
                    for (int i = 0; i < favorit_files.Count; i++)
                    {
                        // Paths are compared as exact, case-sensitive strings.
                        if ((string)favorit_files[i] == file)
                        {
                            inside = true;
                            if (!select)
                                break;
                            AktComboFavorit.SelectedIndex = i;
                            aktToolTip.SetToolTip(AktComboFavorit, file);
                            break;
                        }
                    }
                    if (!inside)
                    {
                        // Removing index 0 from both lists keeps them aligned. For example, a
                        // sixth file drops entry 0, and the other four shift down before the new
                        // one goes at index 4.
                        if (favorit_files.Count == 5)
                        {
                            favorit_files.RemoveAt(0);
                            AktComboFavorit.Items.RemoveAt(0);
                        }
                        favorit_files.Add(file);
                        AktComboFavorit.Items.Add(filename);
                        if (select)
                        {
                            // The new entry is always the last item, so it is the one selected.
                            AktComboFavorit.SelectedIndex = AktComboFavorit.Items.Count - 1;
                            aktToolTip.SetToolTip(AktComboFavorit, file);
                        }
                    }
                }
            }
        }
        // default pages
        public static void FavoritComboInit(ref string actual_path, string file_extension, ref ComboBox AktComboFavorit, ref ToolTip aktToolTip, ref ArrayList favorit_files)
        {
            // Rebuilds both lists from scratch, so only what the registry holds comes back.
            favorit_files.Clear();
            AktComboFavorit.Items.Clear();
            // Any exception while loading is swallowed, which keeps the entries added up to that
            // point.
            try
            {
                // With no folder given, it is taken from "ActualPath" under m_regPath. If that
                // value is absent, the standard path plus a localized folder name is used and
                // stored there. The folder is created if it is missing.
                if (actual_path == String.Empty)
                {
                    actual_path = NemAll_FileAccess.GetSTDPath() + NemAll_UtilityGeneral.LL_get_text(1501989);

                    RegistryKey regKey = Registry.CurrentUser.CreateSubKey(m_regPath);
                    if (regKey != null)
                    {
                        if (regKey.GetValue("ActualPath") == null)
                        {
                            regKey.SetValue("ActualPath", actual_path);
                        }
                        else
                        {
                            actual_path = regKey.GetValue("ActualPath").ToString();
                        }
                    }
                    else
                    {
                        regKey = Registry.CurrentUser.CreateSubKey(m_regPath);
                        regKey.SetValue("ActualPath", actual_path);
                    }

                    if (!Directory.Exists(actual_path))
                        Directory.CreateDirectory(actual_path);
                }

                // The per-extension subkey holds that extension's own "ActualPath" and the
                // "Favorit<n>" values written by CloseFavoritToRegister. OpenSubKey returns null
                // when the subkey is missing, and then nothing is loaded.
                if (file_extension != String.Empty)
                {
                    string regPath = m_regPath + @"\" + file_extension;
                    RegistryKey regKey = Registry.CurrentUser.OpenSubKey(regPath);
                    if (regKey != null)
                    {
                        actual_path = (string)regKey.GetValue("ActualPath", actual_path);
                        if (actual_path == String.Empty)
                            actual_path = NemAll_FileAccess.GetSTDPath() + NemAll_UtilityGeneral.LL_get_text(1501989);
                        if (!Directory.Exists(actual_path))
                            Directory.CreateDirectory(actual_path);

                        // ValueCount also counts "ActualPath", so more than one value means there
                        // is at least one favorite. With only "ActualPath" and Favorit0 to
                        // Favorit2 present, ValueCount is 4, and the loop tries Favorit0 to
                        // Favorit3, skipping the absent Favorit3.
                        if (regKey.ValueCount > 1)
                        {
                            for (int i = 0; i < regKey.ValueCount; i++)
                            {
                                string value_name = ("Favorit" + i.ToString());
                                if (regKey.GetValue(value_name) != null)
                                    AddFavoritFileToCombo(ref favorit_files, ref AktComboFavorit, ref aktToolTip, (string)regKey.GetValue(value_name), false);
                            }
                        }
                    }
                }

                // Drops entries whose files are gone, for example on a network path that can no
                // longer be reached.
                CheckTheFiles(ref AktComboFavorit, ref favorit_files);

                // The combo starts with no selection after loading.
                AktComboFavorit.SelectedIndex = -1;
                AktComboFavorit.SelectedItem = null;
            }
            catch (System.Exception)
            {
            }
        }

        /// <summary>
        /// Prunes missing files first, so only existing paths are written. It then stores
        /// actual_path and each remaining path as "Favorit0", "Favorit1" and so on, in list order,
        /// under the extension's subkey that FavoritComboInit reads.
        /// </summary>
        public static void CloseFavoritToRegister(ref string actual_path, string file_extension, ref ComboBox AktComboFavorit, ref ArrayList favorit_files)
        {
            CheckTheFiles(ref AktComboFavorit, ref favorit_files);
            if (file_extension != String.Empty)
            {
                string regPath = m_regPath + @"\" + file_extension;
                RegistryKey regKey = Registry.CurrentUser.CreateSubKey(regPath);
                if (regKey != null)
                {
                    regKey.SetValue("ActualPath", actual_path);    // aktuellen Pfad merken...
                    if (favorit_files.Count > 0)
                    {
                        for (int i = 0; i < favorit_files.Count; i++)
                        {
                            string value_name = ("Favorit" + i.ToString());
                            regKey.SetValue(value_name, (string)favorit_files[i]);
                        }

                    }
                }
            }
        }
        #endregion

        #region private methods
        /// <summary>
        /// Deserializes the file into an object of classForXML's runtime type. On any failure, such
        /// as a missing file, malformed XML or a different root type, it shows the error box and
        /// returns null.
        /// </summary>
        private static object XMLFileRead(object classForXML, string filename)
        {
            try
            {
                // Create a new XmlSerializer instance
                XmlSerializer serializer = new System.Xml.Serialization.XmlSerializer(classForXML.GetType());

                // Create the TextReader for the serializer to open the file
                TextReader ReadFileStream = new StreamReader(filename);

                XmlReaderSettings settings = new XmlReaderSettings();
                // With DTD processing prohibited, a document that contains a DTD raises an
                // XmlException, which ends in the catch below. The null resolver means no external
                // resources are fetched.
                settings.DtdProcessing = DtdProcessing.Prohibit;
                settings.XmlResolver = null;
                XmlReader xmlReader = XmlReader.Create(ReadFileStream, settings);

                object temp = null;
                // and deserialize the saved file contents.
                temp = serializer.Deserialize(xmlReader);

                // get's the object with the values
                // cleanup the TextReader object
                // calling Close also closes the FileStream that is held open for us by
                // the TextReader
                xmlReader.Close();
                ReadFileStream.Close();

                return temp;
            }
            catch (System.Exception)
            {
                ShowMessageBox();
            }
            return null;
        }

        /// <summary>
        /// One message box is shared by read and write failures; its title and text come from the
        /// DordaVik string table.
        /// </summary>
        private static void ShowMessageBox()
        {
            string message = HelpStringTbl.DordaVik_StrTable.GetString("ErrorMsg.Serialization.Caption");
            string caption = HelpStringTbl.DordaVik_StrTable.GetString("ErrorMsg.Serialization.Loading");
            MessageBox.Show(caption, message, MessageBoxButtons.OK, MessageBoxIcon.Error);
        }
        #endregion

    }
}
