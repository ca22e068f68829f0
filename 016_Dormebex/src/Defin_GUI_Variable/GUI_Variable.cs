/*
 * Holds the editor's working state — file paths and names, config file locations, view switches,
 * language and selected ids — and keeps it under HKEY_CURRENT_USER. The registry location is built
 * from a static base path shared by all instances, the application name, and the config file's
 * base name. LoadDataVonRegister needs ApplikationName, ConfigDName and the base path set first.
 * It creates missing keys, lets non-empty paths in memory override the stored ones, and reads
 * everything else back from the registry. SaveDataInRegister writes the current values to the same
 * two subkeys, Directories and Settings.
 */
using System;
using Dormebex.Defin_GUI_Variable;
using Microsoft.Win32;
using System.IO;

//****************************************************************************************

//================================
// Kernvariablen fuer xml-Datei
//================================

namespace Dormebex.Defin_GUI_Variable {
	public class GUI_Variable
	{
		//===============================================
		// external variable
		//===============================================

        private static string registerPathBase = null;

        /// <summary>
        /// The second segment of the registry path built by RegisterPathAll; LoadDataVonRegister
        /// returns -2 while this is an empty string.
        /// </summary>
        private string applikationName = null;
        /// <summary>
        /// Full path of the prototype config file. Its file name without .xml becomes the last
        /// registry segment, and the load method splits it into path_config and
        /// name_Prototyp_Konfigurationsdatei.
        /// </summary>
        private string configDName     = null;
        /// <summary>
        /// Full path of the local config file, split the same way into path_lokal_config and
        /// name_Prototyp_Lokal_Config.
        /// </summary>
        private string lokalConfigName = null;

        /// <summary>
        /// DateiName joins this with aktuellePath. "noname.xml" is also what the registry receives
        /// when this is empty.
        /// </summary>
        private string positionsName   = "noname.xml";

        private string aktuellePath     = null;
        /// <summary>
        /// File name stored as name_NOI_XML, where an empty value is replaced by "untitled.xml".
        /// </summary>
        private string noiDateiName     = null;
        private string aktuelleNOIPath  = null;
        private string aktuelleResDllPath = null;
        private string resDllName       = null;
        private string stringTabName    = null;
        private string aktuelleSVGPath  = null;
        private string aktuelleBCKPicturePath = null;

        /// <summary>
        /// Never written to or read from the registry; only the constructors set it.
        /// </summary>
        private bool dateiGeandert = false;

        // Eingabe xml-Datei 
        //   0 = aus noi-Datei, 1 auspositionsspeziel-_config-datei
        private int eingabeTyp        = 0;
        /// <summary>
        /// Stored as the integer value Settings\UC_AutoSave.
        /// </summary>
        private int autoSave          = 1;

        // hilfsgrafik
        private string    hilfsgrfen = null;

        // graphikaktiv = Graphikeingabe aktiv
        private bool goedit         = true;
        /// <summary>
        /// Stored as UC_Aktive_Graphik_Aktiv. Like the other bool settings, it is written as text
        /// and parsed back with Convert.ToBoolean.
        /// </summary>
        private bool graphikaktiv   = true;
        /// <summary>
        /// This height, treenodeanzahl and treevaktivHeight are never saved or loaded by the
        /// registry methods.
        /// </summary>
        private int graphaktivHeight = 0;

        // treeviewaktiv = Baumeingabe aktiv
        //   0 = inaktiv, 1 = aktiv
        private int treeviewaktiv   = 2;
        private int treenodeanzahl  = 0;
        private int treevaktivHeight = 200;

        // aktive Eingabe im Mute View
        //   0 = xml, 1 = Schnell, 2 = Baum
        private int aktiveEing      = 1;

        /// <summary>
        /// Language code. InterneVariableInitialisieren and LoadDataVonRegister both fall back to
        /// "de" when it is empty.
        /// </summary>
        private string aktsprache   = "de";
        private bool enteredit      = true;

        /// <summary>
        /// These three ids are never saved or loaded; only the constructors and the properties
        /// touch them.
        /// </summary>
        private string aktivecatid  = null;
        private string aktivepropid = null;
        private string aktivepropidEO = null;

        /// <summary>
        /// Read from Directories\path_TreeListView with the current value as the default, so an
        /// absent registry value keeps the constructor's empty string.
        /// </summary>
        private string m_strTreeListViewPath = null;

        /// <summary>
        /// Starts at -1 and keeps that value when the registry has no IdentificationNr. It is saved
        /// from an int, so the registry holds it as a DWORD.
        /// </summary>
        private int    m_iIdentificationNr = -1;

		/// <summary>
		/// Every path and name starts as an empty string, which LoadDataVonRegister treats as "take
		/// the stored value or a default".
		/// </summary>
		public GUI_Variable()
		{
            applikationName = string.Empty;
            configDName     = string.Empty;
            lokalConfigName = string.Empty;
            positionsName   = "noname.xml";
            aktuellePath    = string.Empty;
            aktuelleSVGPath = string.Empty;
            aktuelleNOIPath = string.Empty;
            noiDateiName    = string.Empty;
            aktuelleBCKPicturePath = string.Empty;

	    dateiGeandert   = false;

	    eingabeTyp      = 0;
            autoSave        = 1;

            hilfsgrfen      = string.Empty;

            graphikaktiv    = true;
            goedit          = true;
            graphaktivHeight = 0;

            treeviewaktiv    = 2;
            treenodeanzahl   = 0;
            treevaktivHeight = 200;

            aktiveEing        = 1;

            aktsprache        = "de";

            enteredit         = true;

            aktivecatid       = string.Empty;
            aktivepropid      = string.Empty;
            aktivepropidEO    = string.Empty;

            resDllName        = string.Empty;
            aktuelleResDllPath= string.Empty;
            stringTabName     = string.Empty;

            m_strTreeListViewPath = string.Empty;

            m_iIdentificationNr   = -1;
		}

        //==========================================================================================

        public GUI_Variable(GUI_Variable sv)
        {
            // Copies every instance field, the last two directly rather than through properties;
            // the static registerPathBase is not part of the copy. A new field needs its own line
            // here.
            applikationName = sv.ApplikationName;
            configDName     = sv.ConfigDName;
            lokalConfigName = sv.LokalConfigName;
            positionsName   = sv.PositionsName;
            aktuellePath    = sv.AktuellePath;
            aktuelleSVGPath = sv.AktuelleSVGPath;
            aktuelleNOIPath = sv.AktuelleNOIPath;
            noiDateiName    = sv.NOIDateiName;
            aktuelleBCKPicturePath = sv.AktuelleBCKPicturePath;

            dateiGeandert   = sv.DateiGeandert;

            eingabeTyp      = sv.EingabeTyp;
            autoSave        = sv.AutoSave;

            hilfsgrfen      = sv.Hilfsgrfen;

            goedit          = sv.GOedit;
            graphikaktiv    = sv.Graphikaktiv;
            treeviewaktiv   = sv.TreeViewaktiv;
            treenodeanzahl  = sv.TreeNodeAnzahl;
            graphaktivHeight= sv.GraphaktivHeight;
            treevaktivHeight= sv.TreevaktivHeight;

            aktiveEing      = sv.AktiveEing;
            aktsprache      = sv.Aktsprache;

            enteredit       = sv.Enteredit;

            aktivecatid     = sv.Aktivecatid;
            aktivepropid    = sv.Aktivepropid;
            aktivepropidEO  = sv.AktivepropidEO;

            resDllName      = sv.ResDllName;
            aktuelleResDllPath = sv.AktuelleResDllPath;
            stringTabName   = sv.StringTabName;

            m_strTreeListViewPath = sv.m_strTreeListViewPath;

            m_iIdentificationNr   = sv.m_iIdentificationNr;
        }

        //===============================================
        // Property Settings
        //===============================================

        public static string RegisterPathBase()
        {
            return (registerPathBase);
        }

        /// <summary>
        /// The value is static, so it is set once for every instance, and it must be set before any
        /// registry call. RegisterPathAll adds a backslash after it.
        /// </summary>
        public static void RegisterPathBase(string str)
        {
            registerPathBase = str;
        }

        public virtual string RegisterPathAll()
        {
            string konfigName = string.Empty;
            // Keeps only the part after the last backslash; with no backslash the whole string is
            // used.
            int pos = configDName.LastIndexOf('\\');
            if (pos < 0)
                konfigName = configDName;
            else
                konfigName = configDName.Substring(pos+1, configDName.Length-pos-1);

            // ToLower makes only the search case-insensitive; the substring is taken from the
            // original and keeps its case. Example: "C:\cfg\Proj.XML" gives "Proj", so base
            // "Software\X" and application "App" give "Software\X\App\Proj".
            pos = konfigName.ToLower().LastIndexOf(".xml");
            if (pos >= 0)
                konfigName = konfigName.Substring(0, pos);

            // The path is relative to HKEY_CURRENT_USER, and the registry methods add \Directories
            // or \Settings to it.
            string regPath = RegisterPathBase() + "\\" + ApplikationName + "\\" + konfigName;

            return (regPath);
        }

        public virtual string ApplikationName
        {
            get { return applikationName; }
            set { applikationName = value; }
        }

        //=======================================================

        public virtual string DateiName()
        {
            // Always joins with a backslash. Example: aktuellePath "D:\data" and "noname.xml" give
            // "D:\data\noname.xml".
            string dateiname = aktuellePath + "\\" + positionsName;
            return (dateiname);
        }

        //=======================================================

        public virtual string ConfigDName
        {
            get { return configDName; }
            set { configDName = value; }
        }

        public virtual string LokalConfigName
        {
            get { return lokalConfigName; }
            set { lokalConfigName = value; }
        }

        public virtual string PositionsName
        {
            get
            {
                return positionsName;
            }
            set
            {
                positionsName = value;
            }
        }
 
        public virtual string AktuellePath
        {
            get
            {
                return aktuellePath;
            }
            set
            {
                aktuellePath = value;
            }
        }

        public virtual string AktuelleSVGPath
        {
            get
            {
                return aktuelleSVGPath;
            }
            set
            {
                aktuelleSVGPath = value;
            }
        }

        public virtual string AktuelleNOIPath
        {
            get
            {
                return aktuelleNOIPath;
            }
            set
            {
                aktuelleNOIPath = value;
            }
        }

        public virtual string NOIDateiName
        {
            get
            {
                return noiDateiName;
            }
            set
            {
                noiDateiName = value;
            }
        }

        public virtual string AktuelleBCKPicturePath
        {
            get
            {
                return aktuelleBCKPicturePath;
            }
            set
            {
                aktuelleBCKPicturePath = value;
            }
        }

        public virtual string ResDllName
        {
            get
            {
                return resDllName;
            }
            set
            {
                resDllName = value;
            }
        }
 
        public virtual string AktuelleResDllPath
        {
            get
            {
                return aktuelleResDllPath;
            }
            set
            {
                aktuelleResDllPath = value;
            }
        }
 
        public virtual string ResourceDLLName()
        {
            // Joined the same way as DateiName: directory, backslash, file name.
            string dllName = aktuelleResDllPath + "\\" + resDllName;
            return(dllName);
        }

        public virtual string StringTabName
        {
            get
            {
                return stringTabName;
            }
            set
            {
                stringTabName = value;
            }
        }
 
        //======================================================


        public virtual bool DateiGeandert
        {
            get
            {
                return dateiGeandert;
            }
            set
            {
                dateiGeandert = value;
            }
        }

        public virtual int EingabeTyp
        {
            get
            {
                return eingabeTyp;
            }
            set
            {
                eingabeTyp = value;
            }
        }

        public virtual int AutoSave
        {
            get
            {
                return autoSave;
            }
            set
            {
                autoSave = value;
            }
        }

        public virtual bool GOedit
        {
            get
            {
                return goedit;
            }
            set
            {
                goedit = value;
            }
        }

        public virtual bool Graphikaktiv
        {
            get
            {
                return graphikaktiv;
            }
            set
            {
                graphikaktiv = value;
            }
        }

        public virtual int GraphaktivHeight
        {
            get
            {
                return graphaktivHeight;
            }
            set
            {
                graphaktivHeight = value;
            }
        }

        public virtual int TreeViewaktiv
        {
            get
            {
                return treeviewaktiv;
            }
            set
            {
                treeviewaktiv = value;
            }
        }

        public virtual int TreeNodeAnzahl
        {
            get
            {
                return treenodeanzahl;
            }
            set
            {
                treenodeanzahl = value;
            }
        }

        public virtual int TreevaktivHeight
        {
            get
            {
                return treevaktivHeight;
            }
            set
            {
                treevaktivHeight = value;
            }
        }

        public virtual string Hilfsgrfen
        {
            get
            {
                return hilfsgrfen;
            }
            set
            {
                hilfsgrfen = value;
            }
        }

        public virtual int AktiveEing
        {
            get
            {
                return aktiveEing;
            }
            set
            {
                aktiveEing = value;
            }
        }

        public virtual string Aktsprache
        {
            get
            {
                return aktsprache;
            }
            set
            {
                aktsprache = value;
            }
        }

        public virtual bool Enteredit
        {
            get
            {
                return enteredit;
            }
            set
            {
                enteredit = value;
            }
        }

        public virtual string Aktivecatid
        {
            get
            {
                return aktivecatid;
            }
            set
            {
                aktivecatid = value;
            }
        }

        public virtual string Aktivepropid
        {
            get
            {
                return aktivepropid;
            }
            set
            {
                aktivepropid = value;
            }
        }

        public virtual string AktivepropidEO
        {
            get
            {
                return aktivepropidEO;
            }
            set
            {
                aktivepropidEO = value;
            }
        }

        public virtual string TreeListViewPath
        {
            get
            {
                return (m_strTreeListViewPath);
            }
            set
            {
                m_strTreeListViewPath = value;
            }
        }

        public virtual int IdentificationNr
        {
            get
            {
                return (m_iIdentificationNr);
            }
            set
            {
                m_iIdentificationNr = value;
            }
        }
        //===============================================
        // interne Methode
        //===============================================

        public virtual void InterneVariableInitialisieren()
        {
            // Only the empty string is replaced, not null. Any aktiveEing of 0 or below becomes 1.
            if (aktsprache == string.Empty)
                aktsprache = "de";
            if (aktiveEing <= 0)
              aktiveEing = 1;
        }

        //==============================================================================================

        ///<summary>
        /// read from Register
        ///</summary>
        
        public virtual int LoadDataVonRegister()
        {
            // Returns -1, -2 or -3 before touching the registry when the config name, the
            // application name or the base path is an empty string. A return of 0 means the whole
            // load ran.
            if (configDName == string.Empty)
                return (-1);
            if (applikationName == string.Empty)
                return (-2);
            if (registerPathBase == string.Empty)
                return (-3);

            // Reset first; it becomes 1 only if the file named by DateiName exists.
            EingabeTyp = 0;

            //==============
            // Directories
            //==============

            string  dirsubKeyName1 = RegisterPathAll() + "\\Directories";

            // Opened writable because values are set on this key throughout the method.
            RegistryKey dirsubKey1 = Registry.CurrentUser.OpenSubKey(dirsubKeyName1, true);
            // First run for this application and config: the Directories key is created and seeded
            // from the current fields. The working directory or a default file name is used
            // wherever a field is empty.
            if (dirsubKey1 == null)
            {
                string curdir;
                RegistryKey dirkey;

                curdir = System.Environment.CurrentDirectory;

                dirkey = Registry.CurrentUser.CreateSubKey(dirsubKeyName1);

                if (aktuellePath == string.Empty)
                    dirkey.SetValue("path_datei", curdir);
                else
                    dirkey.SetValue("path_datei", aktuellePath);

                if (positionsName == string.Empty)
                    dirkey.SetValue("name_datei", "noname.xml");
                else
                    dirkey.SetValue("name_datei", positionsName);

                if (aktuelleSVGPath == string.Empty)
                    dirkey.SetValue("path_SVG", curdir);
                else
                    dirkey.SetValue("path_SVG", aktuelleSVGPath);

                if (aktuelleNOIPath == string.Empty)
                    dirkey.SetValue("path_NOI", curdir);
                else
                    dirkey.SetValue("path_NOI", aktuelleNOIPath);
    
                if (noiDateiName == string.Empty)
                    dirkey.SetValue("name_NOI_XML", "untitled.xml");
                else
                    dirkey.SetValue("name_NOI_XML", noiDateiName);

                if (aktuelleResDllPath == string.Empty)
                    dirkey.SetValue("path_resource", curdir);
                else
                    dirkey.SetValue("path_resource", aktuelleResDllPath);

                if (aktuelleBCKPicturePath == string.Empty)
                    dirkey.SetValue("path_BCKPicture", curdir);
                else
                    dirkey.SetValue("path_BCKPicture", aktuelleBCKPicturePath);

                string prototName = string.Empty;
                // Splits the config path at its last backslash. Example: "C:\cfg\Proj.xml" stores
                // path_config "C:\cfg" and the name "Proj.xml". A bare "Proj.xml" stores the
                // working directory as the path.
                int pos = configDName.LastIndexOf('\\');
                if (pos < 0)
                {
                    prototName = configDName;
                    dirkey.SetValue("path_config", curdir);
                }
                else
                {
                    prototName = configDName.Substring(pos+1, configDName.Length-pos-1);
                    dirkey.SetValue("path_config", ConfigDName.Substring(0, pos));
                }

                dirkey.SetValue("name_Prototyp_Konfigurationsdatei", prototName);

                string lokalName = string.Empty;
                // The same split for the local config. An empty lokalConfigName stores an empty
                // name, so the "_lokal.xml" default further down does not apply on this path.
                pos = lokalConfigName.LastIndexOf('\\');
                if (pos < 0)
                {
                    lokalName = lokalConfigName;
                    dirkey.SetValue("path_lokal_config", curdir);
                }
                else
                {
                    lokalName = lokalConfigName.Substring(pos+1, lokalConfigName.Length-pos-1);
                    dirkey.SetValue("path_lokal_config", LokalConfigName.Substring(0, pos));
                }

                dirkey.SetValue("name_Prototyp_Lokal_Config", lokalName);

                // The key is closed and reopened so dirsubKey1 is a writable handle for the steps
                // below. Flush writes the new key to disk at once.
                dirkey.Close();
                Registry.CurrentUser.Flush();
                dirsubKey1 = Registry.CurrentUser.OpenSubKey(dirsubKeyName1, true);
            }

            //==============
            // Settings
            //==============

            string  dirsubKeyName2 = RegisterPathAll() + "\\Settings";
            // Unlike Directories, a newly created Settings key is kept as CreateSubKey returns it,
            // which is already writable.
            RegistryKey dirsubKey2 = Registry.CurrentUser.OpenSubKey(dirsubKeyName2, true);
            if (dirsubKey2 == null) 
            {
                dirsubKey2 = Registry.CurrentUser.CreateSubKey(dirsubKeyName2);
                // Seeds Settings from the current fields, so constructor defaults such as
                // TreeViewaktiv 2 and AutoSave 1 become the stored values.
                dirsubKey2.SetValue("GroupObject_Editieren", GOedit);
                dirsubKey2.SetValue("UC_Aktive_Graphik_Aktiv", Graphikaktiv);
                dirsubKey2.SetValue("UC_TreeView_Aktiv", TreeViewaktiv);
                dirsubKey2.SetValue("UC_AutoSave", AutoSave);

                dirsubKey2.SetValue("PropertyGrid_mit_ENTER_Editieren", Enteredit);
                dirsubKey2.SetValue("Language", Aktsprache);

                dirsubKey2.SetValue("Aktive_Eingabe_Gruppe", AktiveEing);

                Registry.CurrentUser.Flush();
            }

            //=============================================
            //Aufteilung der Eingabe-Typen
            //=============================================

            if (DateiName() != string.Empty)
              if (File.Exists(DateiName()) == true)
              {
                // The existing file's directory is stored, and EingabeTyp 1 records that the file
                // named by DateiName was found.
                dirsubKey1.SetValue("path_datei", aktuellePath);
                EingabeTyp = 1;
              }

            //=============================================
            //Eintraege neu setzen
            //=============================================

            if ((dirsubKey1.GetValue("path_datei") == null) || (aktuellePath != string.Empty))
            {
                // The same rule holds for each path and name below. A non-empty field overrides
                // the registry and is written back. An empty field takes the stored value, and
                // only when nothing is stored is the working directory or a default name written.
                // Example: an empty aktuellePath with a stored "D:\data" leaves the registry
                // unchanged and sets AktuellePath to "D:\data".
                if (aktuellePath == string.Empty)
                  dirsubKey1.SetValue("path_datei", System.Environment.CurrentDirectory);
                else
                  dirsubKey1.SetValue("path_datei", aktuellePath);
            } 
            // The value exists at this point, either stored earlier or written just above.
            AktuellePath = dirsubKey1.GetValue("path_datei").ToString();


            if ((dirsubKey1.GetValue("name_datei") == null) || (positionsName != string.Empty)) 
            {
                if (positionsName == string.Empty)
                    dirsubKey1.SetValue("name_datei", "noname.xml");
                else
                    dirsubKey1.SetValue("name_datei", positionsName);
            }
            PositionsName = dirsubKey1.GetValue("name_datei").ToString();


            if ((dirsubKey1.GetValue("path_resource") == null) || (aktuelleResDllPath != string.Empty))
            {
                if (aktuelleResDllPath == string.Empty)
                  dirsubKey1.SetValue("path_resource", System.Environment.CurrentDirectory);
                else
                  dirsubKey1.SetValue("path_resource", aktuelleResDllPath);
            } 
            AktuelleResDllPath = dirsubKey1.GetValue("path_resource").ToString();

            if ((dirsubKey1.GetValue("path_SVG") == null) || (aktuelleSVGPath != string.Empty))
            {
                if (aktuelleSVGPath == string.Empty)
                  dirsubKey1.SetValue("path_SVG", System.Environment.CurrentDirectory);
                else
                  dirsubKey1.SetValue("path_SVG", aktuelleSVGPath);
            } 
            AktuelleSVGPath = dirsubKey1.GetValue("path_SVG").ToString();
            

            if ((dirsubKey1.GetValue("path_NOI") == null) || (aktuelleNOIPath != string.Empty))
            {
                if (aktuelleNOIPath == string.Empty)
                  dirsubKey1.SetValue("path_NOI", System.Environment.CurrentDirectory);
                else
                  dirsubKey1.SetValue("path_NOI", aktuelleNOIPath);
            } 
            AktuelleNOIPath = dirsubKey1.GetValue("path_NOI").ToString();


            if ((dirsubKey1.GetValue("name_NOI_XML") == null) || (noiDateiName != string.Empty)) 
            {
                if (noiDateiName == string.Empty)
                    dirsubKey1.SetValue("name_NOI_XML", "untitled.xml");
                else
                    dirsubKey1.SetValue("name_NOI_XML", noiDateiName);
            }
            NOIDateiName = dirsubKey1.GetValue("name_NOI_XML").ToString();

            if ((dirsubKey1.GetValue("path_BCKPicture") == null) || (aktuelleBCKPicturePath != string.Empty))
            {
                if (aktuelleBCKPicturePath == string.Empty)
                  dirsubKey1.SetValue("path_BCKPicture", System.Environment.CurrentDirectory);
                else
                  dirsubKey1.SetValue("path_BCKPicture", aktuelleBCKPicturePath);
            } 
            AktuelleBCKPicturePath = dirsubKey1.GetValue("path_BCKPicture").ToString();

            // GetValue with a default returns the current field when the value is absent. The cast
            // expects a string, which is how SaveDataInRegister writes it.
            m_strTreeListViewPath = (string)dirsubKey1.GetValue("path_TreeListView", m_strTreeListViewPath);

            // Unboxes to int, which matches the DWORD that SaveDataInRegister writes from an int.
            m_iIdentificationNr   = (int)dirsubKey1.GetValue("IdentificationNr", m_iIdentificationNr);

            // The config name and path are filled in only when missing. Unlike the paths above, a
            // stored value here wins over ConfigDName.
            if (dirsubKey1.GetValue("name_Prototyp_Konfigurationsdatei") == null)
            {
                string prototName = string.Empty;
                int pos = configDName.LastIndexOf('\\');
                if (pos < 0)
                {
                    prototName = configDName;
                }
                else
                {
                    prototName = configDName.Substring(pos+1, configDName.Length-pos-1);
                }

                dirsubKey1.SetValue("name_Prototyp_Konfigurationsdatei", prototName);
            }
            string konfigName = dirsubKey1.GetValue("name_Prototyp_Konfigurationsdatei").ToString();

            if (dirsubKey1.GetValue("path_config") == null)
            {
                string pathn = string.Empty;
                int pos = configDName.LastIndexOf('\\');
                if (pos < 0)
                {
                    pathn = System.Environment.CurrentDirectory;
                }
                else
                {
                    pathn = configDName.Substring(0, pos);
                }

                dirsubKey1.SetValue("path_config", pathn);
            }
            // ConfigDName is rebuilt from the stored path and name, so after loading it reflects
            // the registry. Example: "C:\cfg" plus "\" plus "Proj.xml".
            ConfigDName = dirsubKey1.GetValue("path_config").ToString() + "\\" + konfigName;

            if (dirsubKey1.GetValue("name_Prototyp_Lokal_Config") == null)
            {
                string prototName = string.Empty;
                int pos = lokalConfigName.LastIndexOf('\\');
                if (pos < 0)
                {
                    prototName = lokalConfigName;
                    // With no local config given, the name comes from the config name: "Proj.xml"
                    // becomes "Proj_lokal.xml". This search is case-sensitive, so "Proj.XML"
                    // leaves the name empty.
                    if (prototName == string.Empty)
                    {
                        pos = konfigName.LastIndexOf(".xml");
                        if (pos >= 0)
                            prototName = konfigName.Substring(0, pos) + "_lokal.xml";
                    }
                }
                else
                {
                    prototName = lokalConfigName.Substring(pos+1, lokalConfigName.Length-pos-1);
                }

                dirsubKey1.SetValue("name_Prototyp_Lokal_Config", prototName);
            }
            string lokName = dirsubKey1.GetValue("name_Prototyp_Lokal_Config").ToString();


            if (dirsubKey1.GetValue("path_lokal_config") == null)
            {
                string pathn = string.Empty;
                int pos = lokalConfigName.LastIndexOf('\\');
                if (pos < 0)
                {
                    // Without a directory in lokalConfigName, the local config is placed in the
                    // same directory as the prototype config.
                    pathn = dirsubKey1.GetValue("path_config").ToString();
                }
                else
                {
                    pathn = lokalConfigName.Substring(0, pos);
                }

                dirsubKey1.SetValue("path_lokal_config", pathn);
            }
            // Rebuilt, like ConfigDName, from the stored directory and name.
            LokalConfigName = dirsubKey1.GetValue("path_lokal_config").ToString() + "\\" + lokName;

            if (dirsubKey2.GetValue("GroupObject_Editieren") == null)
                dirsubKey2.SetValue("GroupObject_Editieren", GOedit);
            // Each setting is written from the field if it is missing, then read back. SetValue
            // stored the bools as the text "True" or "False", which Convert.ToBoolean parses.
            GOedit = Convert.ToBoolean(dirsubKey2.GetValue("GroupObject_Editieren"));

            if (dirsubKey2.GetValue("PropertyGrid_mit_ENTER_Editieren") == null)
                dirsubKey2.SetValue("PropertyGrid_mit_ENTER_Editieren", Enteredit);
            Enteredit = Convert.ToBoolean(dirsubKey2.GetValue("PropertyGrid_mit_ENTER_Editieren"));

            if (dirsubKey2.GetValue("UC_Aktive_Graphik_Aktiv") == null)
                dirsubKey2.SetValue("UC_Aktive_Graphik_Aktiv", Graphikaktiv);
            Graphikaktiv = Convert.ToBoolean(dirsubKey2.GetValue("UC_Aktive_Graphik_Aktiv"));

            if (dirsubKey2.GetValue("UC_TreeView_Aktiv") == null)
                dirsubKey2.SetValue("UC_TreeView_Aktiv", TreeViewaktiv);
            // The integers were stored as DWORD values. Convert.ToInt32 also accepts one that was
            // written as text.
            TreeViewaktiv = Convert.ToInt32(dirsubKey2.GetValue("UC_TreeView_Aktiv"));

            if (dirsubKey2.GetValue("UC_AutoSave") == null)
                dirsubKey2.SetValue("UC_AutoSave", AutoSave);
            AutoSave = Convert.ToInt32(dirsubKey2.GetValue("UC_AutoSave"));

            if (dirsubKey2.GetValue("Language") == null)
            {
                // An empty language is stored as "de", never as an empty string.
                if (Aktsprache == string.Empty)
                  dirsubKey2.SetValue("Language", "de");
                else
                  dirsubKey2.SetValue("Language", Aktsprache);
            }
            Aktsprache = dirsubKey2.GetValue("Language").ToString();

            if (dirsubKey2.GetValue("Aktive_Eingabe_Gruppe") == null)
                dirsubKey2.SetValue("Aktive_Eingabe_Gruppe", AktiveEing);
            AktiveEing = Convert.ToInt32(dirsubKey2.GetValue("Aktive_Eingabe_Gruppe"));

            // Both handles are closed here, so the method leaves no registry key open.
            dirsubKey1.Close();
            dirsubKey2.Close();

            return(0);
        }

        ///<summary>
        /// Speichert Einstellungen in Register
        ///</summary>

        public virtual void SaveDataInRegister()
        {
            string subKeyName1 = "Directories";
            // OpenSubKey creates Directories and Settings if they are absent, so saving also works
            // before any load.
            RegistryKey subKey1 = OpenSubKey(subKeyName1);

            // Expects ConfigDName to contain a backslash, as LoadDataVonRegister leaves it. The
            // part before the last backslash becomes path_config and the part after it the name.
            int pos = ConfigDName.LastIndexOf('\\');
            string prototName = ConfigDName.Substring(pos+1, ConfigDName.Length-pos-1);
            subKey1.SetValue("path_config", ConfigDName.Substring(0, pos));

            // LokalConfigName is split the same way into path_lokal_config and its name.
            pos = LokalConfigName.LastIndexOf('\\');
            string lockName = LokalConfigName.Substring(pos+1, LokalConfigName.Length-pos-1);
            subKey1.SetValue("path_lokal_config", LokalConfigName.Substring(0, pos));

            subKey1.SetValue("path_datei", AktuellePath);
            subKey1.SetValue("name_datei", PositionsName);
            subKey1.SetValue("path_SVG", AktuelleSVGPath);
            subKey1.SetValue("path_resource", AktuelleResDllPath);
            subKey1.SetValue("path_NOI", AktuelleNOIPath);
            subKey1.SetValue("name_NOI_XML", NOIDateiName);
            subKey1.SetValue("path_BCKPicture", AktuelleBCKPicturePath);
            subKey1.SetValue("name_Prototyp_Konfigurationsdatei", prototName);
            subKey1.SetValue("name_Prototyp_Lokal_Config", lockName);

            // path_TreeListView and IdentificationNr are written only here; the load method only
            // reads them.
            subKey1.SetValue("path_TreeListView", m_strTreeListViewPath);

            subKey1.SetValue("IdentificationNr", m_iIdentificationNr);

            subKey1.Close();


            string subKeyName2 = "Settings";
            RegistryKey subKey2 = OpenSubKey(subKeyName2);

            // Each value overwrites the stored one. TreeNodeAnzahl, the heights, the active ids,
            // Hilfsgrfen, EingabeTyp and the resource names are not saved.
            subKey2.SetValue("GroupObject_Editieren", GOedit);
            subKey2.SetValue("PropertyGrid_mit_ENTER_Editieren", Enteredit);
            subKey2.SetValue("UC_Aktive_Graphik_Aktiv", Graphikaktiv);
            subKey2.SetValue("UC_TreeView_Aktiv", TreeViewaktiv);
            subKey2.SetValue("UC_AutoSave", AutoSave);
            subKey2.SetValue("Language", Aktsprache);
            subKey2.SetValue("Aktive_Eingabe_Gruppe", AktiveEing);

            subKey2.Close();
        }

        //================================================

		public RegistryKey OpenSubKey(string subKeyName)
        {
            // Opens the subkey below RegisterPathAll for writing and creates it if it does not
            // exist. The caller must close the returned key.
            string dirsubKeyName1 = RegisterPathAll() + "\\" + subKeyName;
			RegistryKey temp_key;
	 		temp_key = Registry.CurrentUser.OpenSubKey(dirsubKeyName1, true);
			if (temp_key==null)
			{
				temp_key=Registry.CurrentUser.CreateSubKey(dirsubKeyName1);
			}
			return temp_key;
		}

    }
}
