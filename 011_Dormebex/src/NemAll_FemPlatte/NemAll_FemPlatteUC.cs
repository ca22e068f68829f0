/*
 * Palette user control that turns a numeric menu code from the host into an element data object,
 * shows it in the property grid and starts host input functions, each sent as 1024 plus a function
 * number through StartInputFunction. SetActualSelectedItemToUC stores the code in m_aktUC.
 * SetRegistryKey, SetStringTableName, the last-state methods, the take-over handler and
 * LoadFavoritToPalette all switch on that field, so it must be set before any of them run. The
 * host then reads and writes the current object through flat methods: getters read element 0,
 * setters write every element and refresh the grid, and geometry methods pass an element index
 * through. Materials and load cases live in the shared CommonData and Lastfalls collections, which
 * the common-data methods expose. General settings are read from a last-state file in the
 * constructor and written only when Closing is called.
 */
using System;
using System.Data;
using System.Windows.Forms;
using System.Reflection;
using System.IO;

using Dormebex.Resource;
using Dormebex.Interfaces;
using NemAll_Favorit;
using NemAll_FemPlatte_ValTO;
using NemAll_FemPlatte_ValTOEnum;

using Dormebex.DordaVik.UserControls;
using Dormebex.DordaVik.GUIAllg2000;
using Dormebex.DordaVik.PG_GUI;
using Dormebex.DordaVik.PG_Data;
using Dormebex.Collection;


namespace Dormebex.NemAll_FemPlatte
{
	/// <summary>
	/// Overrides hooks defined by Palette_UserControl and returns fixed names or names chosen by
	/// m_aktUC. The typed element fields stay null until their kind is selected. Every Get, Set and
	/// geometry method for a kind dereferences its field without a null check, so the host must
	/// select that kind first.
	/// </summary>
	public  class NemAll_FemPlatteUC : Palette_UserControl
    {
        /// <summary>
        /// Current menu code. Base codes open a kind's main dialog. Codes 41 to 57 are the base
        /// code plus 40, e.g. 44 for 4, and set up the same data object without starting that
        /// dialog. The field is 0 until the first selection, and SetRegistryKey and
        /// SetStringTableName treat 0 as their default case.
        /// </summary>
        private int m_aktUC;

        /// <summary>
        /// Registry base string, fetched once in the constructor.
        /// </summary>
        private string m_regbase;

        //alle belegbare Daten
        private Allgemein_Data m_allgemein;
        /// <summary>
        /// Typed views of the data objects, one per element kind. Each is replaced by a new object
        /// whenever its code is selected, read from a last state or loaded from a favourite. The
        /// same object is then also held as the base class's DataClass.
        /// </summary>
        private Platte_Data m_platte;
        private Wand_Data m_wand;
        private Stuetze_Data m_stuetze;
        private Unterzug_Data m_unterzug;
        private Bruestung_Data m_bruestung;
        private Aussparung_Data m_aussparung;
        private Dickenbereich_Data m_dickenbereich;
        private Bettungsbereich_Data m_bettungsbereich;
        private Tragrichtungbereich_Data m_tragrichtung;
        private Bewehrung_Data m_bewehrung;
        private Punktlast_Data m_punktlast;
        private Linienlast_Data m_linienlast;
        private Flaechenlast_Data m_flaechenlast;
        private Templast_Data m_templast;
        /// <summary>
        /// The mesh data has a single Allgemein object instead of an element array, so its methods
        /// take no element index.
        /// </summary>
        private FENetz_Data m_fenetz;

        //alle nicht belegbare Daten
        private CommonData m_commondata;

        /// <summary>
        /// Exposes the CommonData instance created in the constructor; the methods below work
        /// through the static CommonData members.
        /// </summary>
        public CommonData Common_Data
        {
            get { return m_commondata; }
        }

        /// <summary>
        /// Returns whatever object m_allgemein holds now. LoadAllgemeinLastState may swap it for
        /// the object read from file, so an earlier reference can be stale.
        /// </summary>
        public Allgemein_Data AllgemeinData
        {
            get { return m_allgemein; }
        }

		/// <summary>
		/// Builds the control in a fixed order: hide the palette, hook the take-over button, read
		/// the registry base, then create the data objects and restore the general settings.
		/// </summary>
		public NemAll_FemPlatteUC()
		{
			// This call is required by the Windows.Forms Designer.
			InitializeComponent();
            // The palette and toolbar stay hidden until SetActualSelectedItemToUC shows them;
            // layout is suspended so that hiding both causes one layout pass.
            SuspendLayout();
            Palette_Ctrl.Hide();
            ToolBarFunctionsControl.Hide();
            ResumeLayout(true);

            // The control name is set here at runtime because InitializeComponent is empty.
            Name = "NemAll_FemPlatteUC";

            //Handler für OvertakeButton
            TakeOverButtonPush += new System.EventHandler(OvertakeButtonPush);

            m_regbase = Dormebex.Interfaces.NemAll_Reg.NSYST_GetResRegBaseStr();

            // Both objects are created before LoadAllgemeinLastState, which builds its file name
            // from m_allgemein and may replace it with the object read from disk.
            m_commondata = new CommonData();
            m_allgemein = new Allgemein_Data();

            //Allgemeine Daten wieder laden!
            LoadAllgemeinLastState();
		}

        // *********************************************************
        //          UserControl Konfig Fuktionen
        // *********************************************************

        #region UserControl Konfig Fuktionen


        // Konfiguration des User-Controls
        // 1.Welches  Bilddatei wird geladen
        // Diese Datei wird im Netzwerk im 
        // \net\Systemverzeichnis\GraphicsXML\
        // 2. Unterverzeichnis setzen
        // Gibt es ein Unterverzeichnis in dem die Svg-Dateien gespeichert sind. Im allgemeinen 
        // \net\Systemverzeichnis\GraphicsXML\NemAll_FemPlatte Grafiken_x oder falls kein 
        // Standardsystem so etwas wie 
        // \NemAll_FemPlatten\
        // 3. Welches Verzeichnis mit den Iniaten
        // 4. StringTable...
        // 5.  OnUpdate Funktion wird von der GUI-Base
        // aus der Klasse Palette_USerControl aufgerufen
        #region Config Control

        protected override string SetConfigurationXMLFile()
        {
            // Fixed for every menu code, unlike the registry key and string table below.
            return "Svg_Config.xml";
        }

        protected override string SetConfigurationPath()
        {
            // Subdirectory name, also the same for every menu code.
            return "NemAll_FemPlatte";
        }

        protected override string SetIniFilesPath()
        {
            // Empty: no separate ini subdirectory is named.
            return "";
        }

        /// <summary>
        /// Picks the registry subkey from m_aktUC so each element kind keeps its own settings. A
        /// base code and its insert code share one key, e.g. 4 and 44 both give FemPlatte\Unterzug.
        /// </summary>
        protected override string SetRegistryKey()
        {
            switch (m_aktUC)
            {
                case 1:  // Platte
                case 41:
                    return "FemPlatte\\Platte";
                case 2:  // Wand
                case 42:
                    return "FemPlatte\\Wand";
                case 3:  // Stuetze
                case 43:
                    return "FemPlatte\\Stuetze";
                case 4:  // Unterzug
                case 44:
                    return "FemPlatte\\Unterzug";
                case 5:  // Brustung
                case 45:
                    return "FemPlatte\\Bruestung";
                case 6:  // Aussparung
                case 46:
                    return "FemPlatte\\Aussparung";
                case 7:  // Dickenb
                case 47:
                    return "FemPlatte\\Dickenb";
                case 8:  // Bettungsb
                case 48:
                    return "FemPlatte\\Bettungsb";
                case 9:  // Bewehrung
                case 49:
                    return "FemPlatte\\Bewehrung";
                case 10:  // Tragrichtung
                case 50:
                    return "FemPlatte\\Tragrichtung";
                case 14:  // Punktlast
                case 54:
                    return "FemPlatte\\Punktlast";
                case 15:  // Linienlast
                case 55:
                    return "FemPlatte\\Linienlast";
                case 16:  // Flaechenlast
                case 56:
                    return "FemPlatte\\Flaechenlast";
                case 17:  // Templast
                case 57:
                    return "FemPlatte\\Templast";
                // The mesh has no insert twin, so only 12 maps here.
                case 12:
                    return "FemPlatte\\Netz";
                // Codes 0, 11, 13, 18 and any other value fall back to the general key.
                default: // Alles andere
                    return "FemPlatte\\Allgemein";
            }
        }

        protected override Assembly SetAssemblyWithStringTable()
        {
            // String tables are looked up in the assembly that holds this control, so the resource
            // names below must exist in it.
            return Assembly.GetExecutingAssembly();
        }

        /// <summary>
        /// Mirrors SetRegistryKey with resource names. Each name has to match an embedded table
        /// exactly, including spellings that differ from the registry keys, such as
        /// FemPlatte_Stutze, FemPlatte_Brustung and FemPlatte_Bewehr.
        /// </summary>
        protected override string SetStringTableName()
        {
            // String Dateien leegen
            switch (m_aktUC)
            {
                case 1:  // Platte
                case 41:
                    return "FemPlatte_Platte";
                case 2:  // Wand
                case 42:
                    return "FemPlatte_Wand";
                case 3:  // Stuetze
                case 43:
                    return "FemPlatte_Stutze";
                case 4:  // Unterzug
                case 44:
                    return "FemPlatte_Unterzug";
                case 5:  // Brustung
                case 45:
                    return "FemPlatte_Brustung";
                case 6:  // Aussparung
                case 46:
                    return "FemPlatte_Aussparung";
                case 7:  // Dickenb
                case 47:
                    return "FemPlatte_Dickenb";
                case 8:  // Bettungsb
                case 48:
                    return "FemPlatte_Bettungsb";
                case 9:  // Bewehrung
                case 49:
                    return "FemPlatte_Bewehr";
                case 10:  // Tragrichtung
                case 50:
                    return "FemPlatte_Tragrichtung";
                case 14:  // Punktlast
                case 54:
                    return "FemPlatte_Punktlast";
                case 15:  // Linienlast
                case 55:
                    return "FemPlatte_Linienlast";
                case 16:  // Flaechenlast
                case 56:
                    return "FemPlatte_Flaechenlast";
                case 17:  // Templast
                case 57:
                    return "FemPlatte_Templast";
                case 12:
                    return "FemPlatte_Netz";
                default: // Alles andere
                    // Same fallback as the registry key: unlisted codes, including 0, 13 and 18,
                    // use the general table.
                    return "FemPlatte_Allgemein";
            }
        }

        #endregion

        // Ueberschreibende Funktionen

        #region Ueberschreibende Funktionen

        // Vom Hautpcontroler wird diese Funktion aufgerufen 
        // und die ist gerufen um mitzuteilen welche Menuept 
        // selektiert worden ist, anhand der Nr. soll dann 
        // die entsprechende Dialogtafel angezeigt werden
        // die Nr. steht im SelectedListItem 
        // Funktion ist eigentlich zur Listenbox des Usercontrols
        // zu gehoeren siehe entaEntaWand

        public override void SetActualSelectedItemToUC()
        {   
            // Element index 0. Here only the first element of a freshly built object gets the
            // change handler, whereas LoadFavoritToPalette subscribes every element.
            int ielem = 0;
            // An empty selection is treated as code 1 (Platte).
            if (m_selectedListItem == string.Empty)
            {
                m_aktUC = 1; // Platte
            }
            else
            {
                // Convert.ToInt32 throws FormatException for text that is not an integer, so the
                // selected item must hold a number such as 4 or 44.
                m_aktUC = Convert.ToInt32(m_selectedListItem);
            }

            // Material values are refreshed before the graphics are initialised and before any
            // data object is built.
            CommonData.Material_Collection.UpdateMaterialkennwerte();

            // m_aktUC is already updated at this point, and SetStringTableName and SetRegistryKey
            // both choose their result from it.
            DLG_Ctrl.GrafikInitialisation(ConfigurationXMLFile, ConfigurationPath, 
                                          StringTable);

            // Each kind gets a new data object that also becomes DataClass. The main input
            // function starts only for the base code, so an insert code such as 41 prepares the
            // data without opening the dialog. Codes missing here, like 11, build nothing but
            // still show the palette below.
            switch (m_aktUC)
            {
                case 1: // Platte
                case 41:
                    // A fresh object replaces the previous slab object every time code 1 or 41 is
                    // chosen.
                    m_platte = new Platte_Data();
                    DataClass = m_platte;
                    // Value changes in element 0 call PGDataChangedPlatte, which forwards them to
                    // the host as function 920 when enabled.
                    m_platte.Allgemein[ielem].PGDataChangedEvent += new PGDataChangedDelegate(PGDataChangedPlatte);
                    // Hauptdialog starten
                    if (m_aktUC == 1) StartInputFunction(600);
                    break;
                case 2: // Wand
                case 42:
                    m_wand = new Wand_Data(); 
                    DataClass = m_wand;
                    // Wall value changes reach the host as function 921 through PGDataChangedWand.
                    m_wand.Allgemein[ielem].PGDataChangedEvent += new PGDataChangedDelegate(PGDataChangedWand);
                    // Hauptdialog starten
                    if (m_aktUC == 2) StartInputFunction(610);
                    break;
                case 3: // Stuetze
                case 43:
                    m_stuetze = new Stuetze_Data();
                    DataClass = m_stuetze;
                    // The column gets two subscriptions. Value changes go to PGDataChangedStuetze,
                    // and ChangeSvgFileEvent goes to the data object's own ChangeSvgFile.
                    m_stuetze.Abmessungen[ielem].PGDataChangedEvent += new PGDataChangedDelegate(PGDataChangedStuetze);
                    m_stuetze.Abmessungen[ielem].ChangeSvgFileEvent +=new Dormebex.NemAll_FemPlatte.Stuetze_Abmessungen.ChangeSvgFileDelegate(m_stuetze.ChangeSvgFile);
                    // Assigning Stuetze_Form to itself runs its setter again now that
                    // ChangeSvgFileEvent has a subscriber. It has to follow the subscription line,
                    // or the setter would run with no handler attached.
                    m_stuetze.Abmessungen[ielem].Stuetze_Form = m_stuetze.Abmessungen[ielem].Stuetze_Form;

                    // Hauptdialog starten
                    if (m_aktUC == 3) StartInputFunction(620);
                    break;
                case 4: // Unterzug
                case 44:
                    m_unterzug = new Unterzug_Data();
                    DataClass = m_unterzug;
                    m_unterzug.Abmessungen[ielem].PGDataChangedEvent += new PGDataChangedDelegate(PGDataChangedUnterzug);
                    m_unterzug.Abmessungen[ielem].ChangeSvgFileEvent +=new Dormebex.NemAll_FemPlatte.Unterzug_Abmessungen.ChangeSvgFileDelegate(m_unterzug.ChangeSvgFile);
                    // Same self-assignment for Art, placed after the ChangeSvgFile subscription so
                    // the setter runs with the handler in place.
                    m_unterzug.Abmessungen[ielem].Art = m_unterzug.Abmessungen[ielem].Art;

                    // Hauptdialog starten
                    if (m_aktUC == 4) StartInputFunction(630);
                    break;
                case 5: // Bruestung
                case 45:
                    m_bruestung = new Bruestung_Data();
                    DataClass = m_bruestung;
                    m_bruestung.Abmessungen[ielem].PGDataChangedEvent += new PGDataChangedDelegate(PGDataChangedBruestung);
                    // The parapet hooks ChangeSvgFile too, but does not reassign Art afterwards.
                    m_bruestung.Abmessungen[ielem].ChangeSvgFileEvent +=new Dormebex.NemAll_FemPlatte.Bruestung_Abmessungen.ChangeSvgFileDelegate(m_bruestung.ChangeSvgFile);

                    // Hauptdialog starten
                    if (m_aktUC == 5) StartInputFunction(640);
                    break;
                case 6: // Aussparung
                case 46:
                    m_aussparung = new Aussparung_Data();
                    DataClass = m_aussparung;
                    // The opening kind and the area kinds below attach only the value-change
                    // handler, with no ChangeSvgFile subscription.
                    m_aussparung.Allgemein[ielem].PGDataChangedEvent += new PGDataChangedDelegate(PGDataChangedAussparung);
                    // Hauptdialog starten
                    if (m_aktUC == 6) StartInputFunction(650);
                    break;
                case 7: // Dickenb
                case 47:
                    m_dickenbereich = new Dickenbereich_Data();
                    DataClass = m_dickenbereich;
                    m_dickenbereich.Allgemein[ielem].PGDataChangedEvent += new PGDataChangedDelegate(PGDataChangedDickenb);
                    // Hauptdialog starten
                    if (m_aktUC == 7) StartInputFunction(660);
                    break;
                case 8: // Bettungsb
                case 48:
                    m_bettungsbereich = new Bettungsbereich_Data();
                    DataClass = m_bettungsbereich;
                    m_bettungsbereich.Allgemein[ielem].PGDataChangedEvent += new PGDataChangedDelegate(PGDataChangedBettungsb);
                    // Hauptdialog starten
                    if (m_aktUC == 8) StartInputFunction(670);
                    break;
                case 9: // Bewehrung
                case 49:
                    m_bewehrung = new Bewehrung_Data();
                    DataClass = m_bewehrung;
                    // Reinforcement changes reach the host as function 928.
                    m_bewehrung.Allgemein[ielem].PGDataChangedEvent += new PGDataChangedDelegate(PGDataChangedBewehrung);
                    // Hauptdialog starten
                    if (m_aktUC == 9) StartInputFunction(680);
                    break;
                case 10: // Tragrichtung
                case 50:
                    m_tragrichtung = new Tragrichtungbereich_Data();
                    DataClass = m_tragrichtung;
                    m_tragrichtung.Allgemein[ielem].PGDataChangedEvent += new PGDataChangedDelegate(PGDataChangedTragrichtung);
                    // Hauptdialog starten
                    if (m_aktUC == 10) StartInputFunction(690);
                    break;
                case 14: // Punktlast
                case 54:
                    m_punktlast = new Punktlast_Data();
                    DataClass = m_punktlast;
                    // Load kinds 14 to 17 start main dialogs 710 to 713, one apart, while the
                    // element kinds step by 10 from 600 to 690.
                    m_punktlast.Allgemein[ielem].PGDataChangedEvent += new PGDataChangedDelegate(PGDataChangedPunktlast);
                    // Hauptdialog starten
                    if (m_aktUC == 14) StartInputFunction(710);
                    break;
                case 15: // Linienlast
                case 55:
                    m_linienlast = new Linienlast_Data();
                    DataClass = m_linienlast;
                    m_linienlast.Allgemein[ielem].PGDataChangedEvent += new PGDataChangedDelegate(PGDataChangedLinienlast);
                    // Hauptdialog starten
                    if (m_aktUC == 15) StartInputFunction(711);
                    break;
                case 16: // Flaechenlast
                case 56:
                    m_flaechenlast = new Flaechenlast_Data();
                    DataClass = m_flaechenlast;
                    m_flaechenlast.Allgemein[ielem].PGDataChangedEvent += new PGDataChangedDelegate(PGDataChangedFlaechenlast);
                    // Hauptdialog starten
                    if (m_aktUC == 16) StartInputFunction(712);
                    break;
                case 17: // Templast
                case 57:
                    m_templast = new Templast_Data();
                    DataClass = m_templast;
                    m_templast.Allgemein[ielem].PGDataChangedEvent += new PGDataChangedDelegate(PGDataChangedTemplast);
                    // Hauptdialog starten
                    if (m_aktUC == 17) StartInputFunction(713);
                    break;
                case 12: // Netz
                    // Code 12 has no insert twin, so mesh dialog 700 starts without a code check.
                    m_fenetz = new FENetz_Data();
                    DataClass = m_fenetz;
                    // The mesh handler is attached to its single Allgemein object.
                    m_fenetz.Allgemein.PGDataChangedEvent += new PGDataChangedDelegate(PGDataChangedNetz);
                    // Hauptdialog starten
                    StartInputFunction(700);
                    break;
                case 18: // Last_Form
                    // Code 18 only starts function 702; no data object is built and DataClass
                    // keeps whatever it held.
                    StartInputFunction(702); 
                    break;
                case 13: // Erzeugen Form

                    // Code 13 first checks whether any load case holds something. The loop stops
                    // at the first case that has a load or has Eigengew set.
                    bool lastfiles = false;
                    for (int i = 0; i < Lastfalls.Count(); i++)
                    {
                        // Sum of the four per-case counters, which the Add...ToLastfall methods
                        // and SetLastfallLastCounts maintain; for example 0 + 2 + 0 + 0 = 2 is
                        // enough to qualify.
                        int iAnzahlLasten = Lastfalls.GetAt(i).Punktlasten +
                                            Lastfalls.GetAt(i).Linienlasten +
                                            Lastfalls.GetAt(i).Flaechenlasten +
                                            Lastfalls.GetAt(i).Templasten;

                        if (iAnzahlLasten > 0 || Lastfalls.GetAt(i).Eigengew == true)
                        {
                            lastfiles = true;
                            break;
                        }
                    }

                    // No load case qualifies, which includes an empty Lastfalls list. The user is
                    // warned and function 903 starts instead of the form.
                    if (lastfiles == false)
                    {
                        // The message text comes from the shared FemPlatte_CommonData table, not
                        // from the per-code table chosen by SetStringTableName.
                        NemStringTable table = new NemStringTable(Assembly.GetExecutingAssembly(), "FemPlatte_CommonData");
                        string sep = "\n";
                        string strMessage = table.GetString("msg_no_loadcases_line1") + sep + table.GetString("msg_no_loadcases_line2");
                        MessageBox.Show(strMessage, 
                                        table.GetString("msg_title"),
                                        MessageBoxButtons.OK,
                                        MessageBoxIcon.Exclamation);

                        StartInputFunction(903);
                    }
                    else
                    {

                        // The form is shown modally with true passed to its constructor, and its
                        // result decides which function starts next.
                        NemAll_FemPlatte_Last_Form Create_Form = new NemAll_FemPlatte_Last_Form(true);
                        DialogResult dr = Create_Form.ShowDialog();

                        // On OK, function 707 starts and the method returns at once, skipping the
                        // palette Show calls below. Any other result starts 903 and falls through
                        // to them.
                        if (dr == DialogResult.OK)
                        {
                            StartInputFunction(707);
                            return;
                        }
                        else
                            StartInputFunction(903);
                    }
                    break;
            }

            // Shows the palette hidden since the constructor; layout stays suspended while both
            // controls become visible.
            SuspendLayout();
            Palette_Ctrl.Show();
            // Mono anchors no hidden control: the frame, hidden since the constructor, takes its
            // panel's width again and follows it from here.
            Palette_Ctrl.Width = palettePanel.ClientSize.Width;
            ToolBarFunctionsControl.Show();
            // ResumeLayout(false) resumes without forcing an immediate layout pass, unlike the
            // constructor's ResumeLayout(true).
            ResumeLayout(false);
        }
        #endregion

        protected override void InitializeDataClassDelegates()
        {
            // Diese Funktion wird von der Baseclass aufgerufen. Ist sie in der abgeleitete
            // Klasse definieit, so wird diese gerufen.
        }

        /// <summary> 
        /// Required method for Designer support - do not modify 
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
        }


		#endregion


        //Beim Schlie0en werden alle Daten (allgemeine) zwischengespeichert
        public void Closing()
        {
            // Writes only the general settings. The host must call this before the control goes
            // away, because nothing else in this class saves them.
            SaveAllgemeinLastState();
        }

        // Zuletzt verwendete Daten speichern / laden
        public override void Write_LastState()
        {
            // Only the base codes save a last state, each through the base class. Insert codes 41
            // to 57 and codes 0, 13 and 18 write nothing.
            switch (m_aktUC)
            {
                case 1://Platte
                    SavePlatteLastState();
                    break;
                case 2://Wand
                    SaveWandLastState();
                    break;
                case 3://Stütze
                    SaveStuetzeLastState();
                    break;
                case 4://Unterzug
                    SaveUnterzugLastState();
                    break;
                case 5://Brüstung
                    SaveBruestungLastState();
                    break;
                case 6://Aussparung
                    SaveAussparungLastState();
                    break;
                case 7://Dickenbereich
                    SaveDickenbLastState();
                    break;
                case 8://Bettungsbereich
                    SaveBettungsbLastState();
                    break;
                case 9://Bewehrung
                    SaveBewehrungLastState();
                    break;
                case 10://Tragrichtung
                    SaveTragrichtungLastState();
                    break;
                case 14://Punktlast
                    SavePunktlastLastState();
                    break;
                case 15://Linienlast
                    SaveLinienlastLastState();
                    break;
                case 16://Flächenlast
                    SaveFlaechenlastLastState();
                    break;
                case 17://Templast
                    SaveTemplastLastState();
                    break;
                case 12://Netz
                    SaveNetzLastState();
                    break;
           }
        }

        public override bool Read_LastState()
        {
            // Mirrors Write_LastState. Returns false for every code without a last state (insert
            // codes, 0, 13, 18) and true once the base read has been attempted, even if that read
            // itself found nothing.
            switch (m_aktUC)
            {
                case 1://Platte
                    LoadPlatteLastState();
                    break;
                case 2://Wand
                    LoadWandLastState();
                    break;
                case 3://Stütze
                    LoadStuetzeLastState();
                    break;
                case 4://Unterzug
                    LoadUnterzugLastState();
                    break;
                case 5://Brüstung
                    LoadBruestungLastState();
                    break;
                case 6://Aussparung
                    LoadAussparungLastState();
                    break;
                case 7://Dickenbereich
                    LoadDickenbLastState();
                    break;
                case 8://Bettungsbereich
                    LoadBettungsbLastState();
                    break;
                case 9://Bewehrung
                    LoadBewehrungLastState();
                    break;
                case 10://Tragrichtung
                    LoadTragrichtungLastState();
                    break;
                case 14://Punktlast
                    LoadPunktlastLastState();
                    break;
                case 15://Linienlast
                    LoadLinienlastLastState();
                    break;
                case 16://Flächenlast
                    LoadFlaechenlastLastState();
                    break;
                case 17://Templast
                    LoadTemplastLastState();
                    break;
                case 12://Netz
                    LoadNetzLastState();
                    break;
                default:
                    return false;
            }
            return true;
        }


        // *********************************************************
        //          UserControl Mein Stuff
        // *********************************************************
        #region UserControl Mein Stuff

        private void StartInputFunction(int nummer)
        {
            // Fixed first argument of every message sent to the host.
            int iStartSmart  = 42;
            // Function numbers are offset by 1024: 600 is sent as 1624 and 920 as 1944.
            int iNrInputFunk = 1024 + nummer;

            // All host function requests of this class pass through this call.
            Dormebex.Interfaces.Allg2000FC.SendFunctionMessage(iStartSmart, iNrInputFunk);
        }


        #region Allgemein

        /// <summary>
        /// Restores the general settings from their last-state file when it exists; otherwise
        /// m_allgemein keeps the object made in the constructor.
        /// </summary>
        void LoadAllgemeinLastState()
        {
            // The file name depends on the object handed in, so m_allgemein must already exist
            // here.
            string lastFavoritFile = GetLastStateFileName(m_allgemein);
            if (File.Exists(lastFavoritFile))
            {
                if (m_allgemein != null)
                {
                    // FavoritFileRead takes the object by ref and may hand back another instance,
                    // so the result is cast back into m_allgemein.
                    AllDataBaseClass dc = m_allgemein;
                    Favorit_ReadWrite.FavoritFileRead(ref dc, lastFavoritFile);
                    m_allgemein = (Allgemein_Data)dc;
                    // Applies the colour set stored in the file; SaveAllgemeinLastState collects
                    // it again with GetColorSettings.
                    m_allgemein.ColorSet.SetColorSettings();

                    // Restores the material ID counter written by SaveAllgemeinLastState.
                    CommonData.Material_LastID = m_allgemein.material_lastid;

                    // An empty saved list leaves the current material collection untouched.
                    if (m_allgemein.m_mats.collection.Count > 0)
                    {      
                        // The shared material list is replaced by the loaded one.
                        CommonData.Material_Collection.collection = m_allgemein.m_mats.collection;

                        // MatID and MaterialUsed are copied index by index, so both lists must
                        // hold the same materials in the same order and count.
                        for (int i = 0; i < m_allgemein.m_mats.Collection.Count; i++)
                        {
                            ((Console)CommonData.Material_Collection.collection[i]).MatID = ((Console)m_allgemein.m_mats.Collection[i]).MatID;
                            ((Console)CommonData.Material_Collection.collection[i]).MaterialUsed = ((Console)m_allgemein.m_mats.Collection[i]).MaterialUsed;
                        }
                    }

                    // Reset after loading so the restored state does not count as a change.
                    CommonData.CommonDataChanged = false;
                }
            }
        }

        /// <summary>
        /// Packs the general settings into m_allgemein and writes them to the last-state file that
        /// LoadAllgemeinLastState reads.
        /// </summary>
        void SaveAllgemeinLastState()
        {
            // Collects the current colours into the colour set before writing.
            m_allgemein.ColorSet.GetColorSettings();
            // A Material_Data snapshot is built from the shared collection just for this write.
            m_allgemein.m_mats = new Material_Data(CommonData.Material_Collection);

            // The loop runs over the snapshot's count but also indexes the shared list, so both
            // must have the same number of entries.
            for (int i = 0; i < m_allgemein.m_mats.Collection.Count; i++)
            {
                ((Console)m_allgemein.m_mats.Collection[i]).MatID = ((Console)CommonData.Material_Collection.collection[i]).MatID;
                ((Console)m_allgemein.m_mats.Collection[i]).MaterialUsed = ((Console)CommonData.Material_Collection.collection[i]).MaterialUsed;
            }
            // Stores the selected load-case index together with the general settings.
            m_allgemein.selected_lastfall = Lastfalls.Lastfall_Selected;
            m_allgemein.material_lastid = CommonData.Material_LastID;

            
            // Written to the same file name that LoadAllgemeinLastState looks for.
            Favorit_ReadWrite.FavoritFileWrite(m_allgemein, GetLastStateFileName(m_allgemein)); 

            //Scheppert beim Schlie0en....
            m_allgemein.m_mats = null;
        }
        #endregion

        #region Platte
        /// <summary>
        /// Loads the slab's last state through the base class. On success DataClass is taken over
        /// into m_platte, so the typed accessors use the same object as the base.
        /// </summary>
        void LoadPlatteLastState()
        {
            if (base.Read_LastState())
            {
                m_platte = (Platte_Data)DataClass;
            }
        }

        /// <summary>
        /// No cast is needed for saving: the base class writes DataClass, which holds the slab
        /// object while code 1 is active.
        /// </summary>
        void SavePlatteLastState()
        {
            base.Write_LastState();
        }

        /// <summary>
        /// Tells the host that a slab value changed by starting function 920, sent as 1944, but
        /// only while CommonData.EnablePGDataChange is true.
        /// </summary>
        void PGDataChangedPlatte()
        {
            if (CommonData.EnablePGDataChange)
                StartInputFunction(920);
        }

        #endregion

        #region Wand
        /// <summary>
        /// Same pattern as the slab: base read, then a cast into m_wand.
        /// </summary>
        void LoadWandLastState()
        {
            if (base.Read_LastState())
            {
                m_wand = (Wand_Data)DataClass;
            }
        }

        void SaveWandLastState()
        {
            base.Write_LastState();
        }

        /// <summary>
        /// Wall changes start function 921 under the same EnablePGDataChange gate.
        /// </summary>
        void PGDataChangedWand()
        {
            if (CommonData.EnablePGDataChange)
                StartInputFunction(921);
        }

        #endregion

        #region Stuetze
        /// <summary>
        /// Column last state. The cast expects DataClass to be a Stuetze_Data, which holds while
        /// code 3 is active.
        /// </summary>
        void LoadStuetzeLastState()
        {
            if (base.Read_LastState())
            {
                m_stuetze = (Stuetze_Data)DataClass;
            }
        }

        void SaveStuetzeLastState()
        {
            base.Write_LastState();
        }

        /// <summary>
        /// Column changes start 922. The change numbers run from 920 to 934, one per kind, in the
        /// order of the menu codes.
        /// </summary>
        void PGDataChangedStuetze()
        {
            if (CommonData.EnablePGDataChange)
                StartInputFunction(922);
        }
        #endregion

        #region Unterzug
        /// <summary>
        /// Beam last state, read into m_unterzug on success.
        /// </summary>
        void LoadUnterzugLastState()
        {
            if (base.Read_LastState())
            {
                m_unterzug = (Unterzug_Data)DataClass;
            }
        }

        void SaveUnterzugLastState()
        {
            base.Write_LastState();
        }

        /// <summary>
        /// Beam changes start 923.
        /// </summary>
        void PGDataChangedUnterzug()
        {
            if (CommonData.EnablePGDataChange)
                StartInputFunction(923);
        }
        #endregion

        #region Bruestung
        /// <summary>
        /// Parapet last state, read into m_bruestung on success.
        /// </summary>
        void LoadBruestungLastState()
        {
            if (base.Read_LastState())
            {
                m_bruestung = (Bruestung_Data)DataClass;
            }
        }

        void SaveBruestungLastState()
        {
            base.Write_LastState();
        }

        /// <summary>
        /// Parapet changes start 924.
        /// </summary>
        void PGDataChangedBruestung()
        {
            if (CommonData.EnablePGDataChange)
                StartInputFunction(924);
        }
        #endregion

        #region Aussparung
        /// <summary>
        /// Opening last state, read into m_aussparung on success.
        /// </summary>
        void LoadAussparungLastState()
        {
            if (base.Read_LastState())
            {
                m_aussparung = (Aussparung_Data)DataClass;
            }
        }

        void SaveAussparungLastState()
        {
            base.Write_LastState();
        }

        /// <summary>
        /// Opening changes start 925.
        /// </summary>
        void PGDataChangedAussparung()
        {
            if (CommonData.EnablePGDataChange)
                StartInputFunction(925);
        }
        #endregion

        #region Dickenbereich
        /// <summary>
        /// Thickness-area last state, read into m_dickenbereich on success.
        /// </summary>
        void LoadDickenbLastState()
        {
            if (base.Read_LastState())
            {
                m_dickenbereich = (Dickenbereich_Data)DataClass;
            }
        }

        void SaveDickenbLastState()
        {
            base.Write_LastState();
        }

        /// <summary>
        /// Thickness-area changes start 926.
        /// </summary>
        void PGDataChangedDickenb()
        {
            if (CommonData.EnablePGDataChange)
                StartInputFunction(926);
        }
        #endregion

        #region Bettungsbereich
        /// <summary>
        /// Bedding-area last state, read into m_bettungsbereich on success.
        /// </summary>
        void LoadBettungsbLastState()
        {
            if (base.Read_LastState())
            {
                m_bettungsbereich = (Bettungsbereich_Data)DataClass;
            }
        }

        void SaveBettungsbLastState()
        {
            base.Write_LastState();
        }

        /// <summary>
        /// Bedding-area changes start 927.
        /// </summary>
        void PGDataChangedBettungsb()
        {
            if (CommonData.EnablePGDataChange)
                StartInputFunction(927);
        }
        #endregion

        #region Bewehrung
        /// <summary>
        /// Reinforcement last state, read into m_bewehrung on success.
        /// </summary>
        void LoadBewehrungLastState()
        {
            if (base.Read_LastState())
            {
                m_bewehrung = (Bewehrung_Data)DataClass;
            }
        }

        void SaveBewehrungLastState()
        {
            base.Write_LastState();
        }

        /// <summary>
        /// Reinforcement changes start 928.
        /// </summary>
        void PGDataChangedBewehrung()
        {
            if (CommonData.EnablePGDataChange)
                StartInputFunction(928);
        }
        #endregion

        #region Tragrichtung
        /// <summary>
        /// Direction-area last state, read into m_tragrichtung on success.
        /// </summary>
        void LoadTragrichtungLastState()
        {
            if (base.Read_LastState())
            {
                m_tragrichtung = (Tragrichtungbereich_Data)DataClass;
            }
        }

        void SaveTragrichtungLastState()
        {
            base.Write_LastState();
        }

        /// <summary>
        /// Direction-area changes start 929.
        /// </summary>
        void PGDataChangedTragrichtung()
        {
            if (CommonData.EnablePGDataChange)
                StartInputFunction(929);
        }
        #endregion

        #region Netz
        /// <summary>
        /// Mesh last state, restored for code 12 only.
        /// </summary>
        void LoadNetzLastState()
        {
            if (base.Read_LastState())
            {
                m_fenetz = (FENetz_Data)DataClass;
            }
        }

        void SaveNetzLastState()
        {
            base.Write_LastState();
        }

        /// <summary>
        /// Mesh changes start 930.
        /// </summary>
        void PGDataChangedNetz()
        {
            if (CommonData.EnablePGDataChange)
                StartInputFunction(930);
        }
        #endregion

        #region Punktlast
        /// <summary>
        /// Point-load last state, read into m_punktlast on success.
        /// </summary>
        void LoadPunktlastLastState()
        {
            if (base.Read_LastState())
            {
                m_punktlast = (Punktlast_Data)DataClass;
            }
        }

        void SavePunktlastLastState()
        {
            base.Write_LastState();
        }

        /// <summary>
        /// Point-load changes start 931.
        /// </summary>
        void PGDataChangedPunktlast()
        {
            if (CommonData.EnablePGDataChange)
                StartInputFunction(931);
        }
        #endregion

        #region Linienlast
        /// <summary>
        /// Line-load last state, read into m_linienlast on success.
        /// </summary>
        void LoadLinienlastLastState()
        {
            if (base.Read_LastState())
            {
                m_linienlast = (Linienlast_Data)DataClass;
            }
        }

        void SaveLinienlastLastState()
        {
            base.Write_LastState();
        }

        /// <summary>
        /// Line-load changes start 932.
        /// </summary>
        void PGDataChangedLinienlast()
        {
            if (CommonData.EnablePGDataChange)
                StartInputFunction(932);
        }
        #endregion

        #region Flaechenlast
        /// <summary>
        /// Area-load last state, read into m_flaechenlast on success.
        /// </summary>
        void LoadFlaechenlastLastState()
        {
            if (base.Read_LastState())
            {
                m_flaechenlast = (Flaechenlast_Data)DataClass;
            }
        }

        void SaveFlaechenlastLastState()
        {
            base.Write_LastState();
        }

        /// <summary>
        /// Area-load changes start 933.
        /// </summary>
        void PGDataChangedFlaechenlast()
        {
            if (CommonData.EnablePGDataChange)
                StartInputFunction(933);
        }
        #endregion

        #region Templast
        /// <summary>
        /// Temperature-load last state, read into m_templast on success.
        /// </summary>
        void LoadTemplastLastState()
        {
            if (base.Read_LastState())
            {
                m_templast = (Templast_Data)DataClass;
            }
        }

        void SaveTemplastLastState()
        {
            base.Write_LastState();
        }

        /// <summary>
        /// Temperature-load changes start 934, the last of the change numbers.
        /// </summary>
        void PGDataChangedTemplast()
        {
            if (CommonData.EnablePGDataChange)
                StartInputFunction(934);
        }
        #endregion

        #region PG-Datenabruf-/nehmer

        //************************************************************
        //              Funktionen zur Abfrage der PG-Daten
        //************************************************************


        public int GetPlatteAllPGData(ref string Bezeichnung,
                                      ref int Geschoss,
                                      ref double Geschosshoehe,
                                      ref double Oberkante,
                                      ref double Dicke,
                                      ref double Ox,
                                      ref double Ux,
                                      ref double Oy,
                                      ref double Uy,
                                      ref double G1,
                                      ref double P1,
                                      ref int MatID,
                                      ref bool Bodenpl,
                                      ref double AFaktor,
                                      ref double Ziffer,
                                      ref bool Zugfeder,
                                      ref string strPlatte,
                                      ref string strBeton)
        {
            // Reads element 0 only, even when several elements share the object. m_platte must
            // have been built by selecting code 1 or 41 first. Always returns 0.
            int ielem = 0;

            Bezeichnung   = m_platte.Allgemein[ielem].Bezeichnung;
            Geschoss      = m_platte.Allgemein[ielem].GeschossNr;
            Geschosshoehe = m_platte.Allgemein[ielem].Geschosshoehe;
            Oberkante     = m_platte.Allgemein[ielem].Oberkante;
            Dicke         = m_platte.Allgemein[ielem].Dicke;
            Ox            = m_platte.Allgemein[ielem].Rand_Oben_X;
            Ux            = m_platte.Allgemein[ielem].Rand_Unten_X;
            Oy            = m_platte.Allgemein[ielem].Rand_Oben_Y;
            Uy            = m_platte.Allgemein[ielem].Rand_Unten_Y;
            G1            = m_platte.Allgemein[ielem].Standige;
            P1            = m_platte.Allgemein[ielem].Verkehr;
            MatID         = m_platte.Allgemein[ielem].MaterialID;
            Bodenpl       = m_platte.Allgemein[ielem].Bodenplatte;
            AFaktor       = m_platte.Allgemein[ielem].Abminderungsfaktor;
            Ziffer        = m_platte.Allgemein[ielem].Bettungsziffer;
            Zugfeder      = m_platte.Allgemein[ielem].Zugfeder;
            // strPlatte and strBeton can only be read by the host: SetPlatteAllPGData has no
            // parameters for them.
            strPlatte     = m_platte.Allgemein[ielem].strPlatte;
            strBeton      = m_platte.Allgemein[ielem].strBeton;

            return 0;
        }

        /// <summary>
        /// Writes the same values into every element, so elements cannot receive different values
        /// through this call.
        /// </summary>
        public int SetPlatteAllPGData(string Bezeichnung,
                                      int Geschoss,
                                      double Geschosshoehe,
                                      double Oberkante,
                                      double Dicke,
                                      double Ox,
                                      double Ux,
                                      double Oy,
                                      double Uy,
                                      double G1,
                                      double P1,
                                      int MatID,
                                      bool Bodenpl,
                                      double AFaktor,
                                      double Ziffer,
                                      bool Zugfeder)
        {
            for (int ielem = 0; ielem < m_platte.Allgemein.Length; ielem++)
            {
                m_platte.Allgemein[ielem].Bezeichnung = Bezeichnung;
                m_platte.Allgemein[ielem].GeschossNr = Geschoss;
                m_platte.Allgemein[ielem].Geschosshoehe = Geschosshoehe;
                m_platte.Allgemein[ielem].Oberkante = Oberkante;
                m_platte.Allgemein[ielem].Dicke = Dicke;
                m_platte.Allgemein[ielem].Rand_Oben_X = Ox;
                m_platte.Allgemein[ielem].Rand_Unten_X = Ux;
                m_platte.Allgemein[ielem].Rand_Oben_Y = Oy;
                m_platte.Allgemein[ielem].Rand_Unten_Y = Uy;
                m_platte.Allgemein[ielem].Standige = G1;
                m_platte.Allgemein[ielem].Verkehr = P1;
                m_platte.Allgemein[ielem].MaterialID = MatID;
                m_platte.Allgemein[ielem].Bodenplatte = Bodenpl;
                m_platte.Allgemein[ielem].Abminderungsfaktor = AFaktor;
                m_platte.Allgemein[ielem].Bettungsziffer = Ziffer;
                m_platte.Allgemein[ielem].Zugfeder = Zugfeder;
            }

            // Redraws the grid of the selected tab so it shows the values just written; a tab has
            // to be selected.
            Palette_Ctrl.PGTab_Panel.SelectedPGCtrl().PropGrid.Refresh();

            return 0;
        }

        /// <summary>
        /// Reads element 0 of the wall and fills gaps from the material list where the object holds
        /// no value of its own.
        /// </summary>
        public int GetWandAllPGData(ref double Dicke,
                                    ref int ZrichtCount,
                                    ref double VerschiebungZ,
                                    ref int WandachseCount,
                                    ref double VerdrWandachse,
                                    ref int SenkrechtCount,
                                    ref double VerdrSenkrecht,
                                    ref int MatID,
                                    ref bool Zugfeder,
                                    ref double Emodul,
                                    ref string strWand,
                                    ref string strMat)
        {
            int ielem = 0;

            MatID           = m_wand.Allgemein[ielem].MaterialID;
            Dicke           = m_wand.Allgemein[ielem].Dicke;
            // The count fields are enums and are passed to the host as their integer values.
            ZrichtCount     = (int) m_wand.Allgemein[ielem].Zricht_Count;
            VerschiebungZ   = m_wand.Allgemein[ielem].Zricht;
            WandachseCount  = (int) m_wand.Allgemein[ielem].Wandachse_Count;
            VerdrWandachse  = m_wand.Allgemein[ielem].Wandachse;
            SenkrechtCount  = (int) m_wand.Allgemein[ielem].Achse_Count;
            VerdrSenkrecht  = m_wand.Allgemein[ielem].Achsesenkrecht;
            Zugfeder        = m_wand.Allgemein[ielem].Zugfeder;
            Emodul          = m_wand.Allgemein[ielem].Mat_Emodul;
            // An Emodul below 0.001, e.g. 0, counts as unset, and Emodul1 of the wall's material
            // is returned instead.
            if (Emodul < 0.001)
            {
                // GetMaterialIndexFromID turns MatID into a list index; the lookup expects the ID
                // to exist in the shared material list.
                Emodul      = ((Console)CommonData.Material_Collection.Collection[CommonData.Material_Collection.GetMaterialIndexFromID(MatID)]).Emodul1;
            }
            strWand         = m_wand.Allgemein[ielem].strWand;
            strMat          = m_wand.Allgemein[ielem].Mat_Type;
            // An empty material type name is replaced by the string-table text for the name of the
            // material's MaterialType enum value.
            if (strMat == string.Empty)
                strMat      = CommonDataStrTable.GetString(((Console)CommonData.Material_Collection.Collection[CommonData.Material_Collection.GetMaterialIndexFromID(MatID)]).MaterialType.ToString());

            return 0;
        }

        /// <summary>
        /// Writes the wall values into every element. Emodul, strWand and strMat are output only.
        /// </summary>
        public int SetWandAllPGData(double Dicke,
                                    int ZrichtCount,
                                    double VerschiebungZ,
                                    int WandachseCount,
                                    double VerdrWandachse,
                                    int SenkrechtCount,
                                    double VerdrSenkrecht,
                                    int MatID,
                                    bool Zugfeder)
        {
            for (int ielem = 0; ielem < m_wand.Allgemein.Length; ielem++)
            {
                m_wand.Allgemein[ielem].MaterialID = MatID;
                m_wand.Allgemein[ielem].Dicke = Dicke;
                m_wand.Allgemein[ielem].Zricht_Count = (NA_FP_Lagerb_Count_Enum) ZrichtCount;
                m_wand.Allgemein[ielem].Zricht = VerschiebungZ;
                m_wand.Allgemein[ielem].Wandachse_Count = (NA_FP_Lagerb_Count_Enum) WandachseCount;
                m_wand.Allgemein[ielem].Wandachse = VerdrWandachse;
                // The perpendicular axis uses NA_FP_Lagerb_Count_Enum_NoCompute instead of the
                // enum of the other two counts, so its integer is read against that enum's
                // members.
                m_wand.Allgemein[ielem].Achse_Count = (NA_FP_Lagerb_Count_Enum_NoCompute) SenkrechtCount;
                m_wand.Allgemein[ielem].Achsesenkrecht = VerdrSenkrecht;
                m_wand.Allgemein[ielem].Zugfeder = Zugfeder;
            }

            Palette_Ctrl.PGTab_Panel.SelectedPGCtrl().PropGrid.Refresh();

            return 0;
        }

        /// <summary>
        /// Column counterpart of GetWandAllPGData: reads element 0 and applies the same Emodul and
        /// material-name fallbacks.
        /// </summary>
        public int GetStuetzeAllPGData(ref int SForm,
                                       ref double B,
                                       ref double D,
                                       ref double Bi,
                                       ref double Di,
                                       ref double Drehw,
                                       ref int MatID,
                                       ref bool Zugfeder,
                                       ref int ZrichtungCount,
                                       ref double VerschiebungZ,
                                       ref int XachseCount,
                                       ref double VerdrehungX,
                                       ref int YachseCount,
                                       ref double VerdrehungY,
                                       ref double Emodul,
                                       ref string strStuetze,
                                       ref string strMat)
        {
            int ielem = 0;

            // Stuetze_Form is returned as its integer value; SetStuetzeAllPGData casts it back the
            // same way.
            SForm               = (int)m_stuetze.Abmessungen[ielem].Stuetze_Form;
            MatID               = m_stuetze.Abmessungen[ielem].MaterialID;
            B                   = m_stuetze.Abmessungen[ielem].B;
            D                   = m_stuetze.Abmessungen[ielem].D;
            Bi                  = m_stuetze.Abmessungen[ielem].Bi;
            Di                  = m_stuetze.Abmessungen[ielem].Di;
            Drehw               = m_stuetze.Abmessungen[ielem].Wink;

            Zugfeder            = m_stuetze.Abmessungen[ielem].Zugfeder;
            ZrichtungCount      = (int) m_stuetze.Abmessungen[ielem].Zricht_Count;
            VerschiebungZ       = m_stuetze.Abmessungen[ielem].Zricht;
            XachseCount         = (int) m_stuetze.Abmessungen[ielem].Xachse_Count;
            VerdrehungX         = m_stuetze.Abmessungen[ielem].Xachse;
            YachseCount         = (int) m_stuetze.Abmessungen[ielem].Yachse_Count;
            VerdrehungY         = m_stuetze.Abmessungen[ielem].Yachse;

            Emodul              = m_stuetze.Abmessungen[ielem].Mat_Emodul;
            if (Emodul < 0.001)
            {
                Emodul      = ((Console)CommonData.Material_Collection.Collection[CommonData.Material_Collection.GetMaterialIndexFromID(MatID)]).Emodul1;
            }
            strStuetze          = m_stuetze.Abmessungen[ielem].strStuetze;
            strMat              = m_stuetze.Abmessungen[ielem].Mat_Type;
            if (strMat == string.Empty)
                strMat              = CommonDataStrTable.GetString(((Console)CommonData.Material_Collection.Collection[CommonData.Material_Collection.GetMaterialIndexFromID(MatID)]).MaterialType.ToString());

            return 0;
        }

        /// <summary>
        /// Writes the column values into every element. PunktX and PunktY are set only through
        /// Stuetze_SetGeoParams.
        /// </summary>
        public int SetStuetzeAllPGData(int Form,
                                       double B,
                                       double D,
                                       double Bi,
                                       double Di,
                                       double Drehw,
                                       int MatID,
                                       bool Zugfeder,
                                       int ZrichtungCount,
                                       double VerschiebungZ,
                                       int XachseCount,
                                       double VerdrehungX,
                                       int YachseCount,
                                       double VerdrehungY)
        {
            for (int ielem = 0; ielem < m_stuetze.Abmessungen.Length; ielem++)
            {
                // Stuetze_Form is assigned through its property, so the setter runs once per
                // element.
                m_stuetze.Abmessungen[ielem].Stuetze_Form = (NA_FP_Stuetze_Form_Enum)Form;
                m_stuetze.Abmessungen[ielem].MaterialID = MatID;
                m_stuetze.Abmessungen[ielem].B = B;
                m_stuetze.Abmessungen[ielem].D = D;
                m_stuetze.Abmessungen[ielem].Bi = Bi;
                m_stuetze.Abmessungen[ielem].Di = Di;
                m_stuetze.Abmessungen[ielem].Wink = Drehw;
                m_stuetze.Abmessungen[ielem].Zricht_Count = (NA_FP_Lagerb_Count_Enum) ZrichtungCount;
                m_stuetze.Abmessungen[ielem].Zricht = VerschiebungZ;
                m_stuetze.Abmessungen[ielem].Xachse_Count = (NA_FP_Lagerb_Count_Enum)XachseCount;
                m_stuetze.Abmessungen[ielem].Xachse = VerdrehungX;
                m_stuetze.Abmessungen[ielem].Yachse_Count = (NA_FP_Lagerb_Count_Enum)YachseCount;
                m_stuetze.Abmessungen[ielem].Yachse = VerdrehungY;
                m_stuetze.Abmessungen[ielem].Zugfeder = Zugfeder;
            }

            Palette_Ctrl.PGTab_Panel.SelectedPGCtrl().PropGrid.Refresh();

            return 0;
        }

        /// <summary>
        /// Reads element 0 of the beam. Art is returned as its integer value, and strTyp has no
        /// setter counterpart.
        /// </summary>
        public int GetUnterzugAllPGData(ref int Art,
                                        ref double B0,
                                        ref double D0,
                                        ref double Bm,
                                        ref double Dp,
                                        ref double Lt,
                                        ref double Lb,
                                        ref double BewO,
                                        ref double BewU,
                                        ref string strTyp)
        {
            int ielem = 0;
            
            Art         = (int) m_unterzug.Abmessungen[ielem].Art;
            B0          = m_unterzug.Abmessungen[ielem].B0;
            D0          = m_unterzug.Abmessungen[ielem].D0;
            Bm          = m_unterzug.Abmessungen[ielem].Bm;
            Dp          = m_unterzug.Abmessungen[ielem].Dp;
            Lt          = m_unterzug.Abmessungen[ielem].Lt;
            Lb          = m_unterzug.Abmessungen[ielem].Lb;
            BewO        = m_unterzug.Abmessungen[ielem].Oben;
            BewU        = m_unterzug.Abmessungen[ielem].Unten;
            strTyp      = m_unterzug.Abmessungen[ielem].strTyp;

            return 0;
        }

        /// <summary>
        /// Writes the beam values into every element; Art goes through its property setter for each
        /// one.
        /// </summary>
        public int SetUnterzugAllPGData(int Art,
                                        double B0,
                                        double D0,
                                        double Bm,
                                        double Dp,
                                        double Lt,
                                        double Lb,
                                        double BewO,
                                        double BewU)
        {
            for (int ielem = 0; ielem < m_unterzug.Abmessungen.Length; ielem++)
            {
                m_unterzug.Abmessungen[ielem].Art = (NA_FP_Unterzug_Art_Enum)Art;
                m_unterzug.Abmessungen[ielem].B0 = B0;
                m_unterzug.Abmessungen[ielem].D0 = D0;
                m_unterzug.Abmessungen[ielem].Bm = Bm;
                m_unterzug.Abmessungen[ielem].Dp = Dp;
                m_unterzug.Abmessungen[ielem].Lt = Lt;
                m_unterzug.Abmessungen[ielem].Lb = Lb;
                m_unterzug.Abmessungen[ielem].Oben = BewO;
                m_unterzug.Abmessungen[ielem].Unten = BewU;
            }

            Palette_Ctrl.PGTab_Panel.SelectedPGCtrl().PropGrid.Refresh();

            return 0;
        }

        /// <summary>
        /// Reads element 0 of the parapet and folds UK into the returned code.
        /// </summary>
        public int GetBruestungAllPGData(ref int Art,
                                         ref double Bo,
                                         ref double D0,
                                         ref double Bm,
                                         ref double D1,
                                         ref double Lt,
                                         ref double Lb,
                                         ref double BewO,
                                         ref double BewU,
                                         ref int MatID)
        {
            int ielem = 0;
            
            Art         = (int) m_bruestung.Abmessungen[ielem].Art;
            // For the Vorgehangt kind with UK false, the code is one higher than the stored Art: a
            // stored n is returned as n+1. Every other combination returns Art as stored.
            if ((m_bruestung.Abmessungen[ielem].UK == false) && (m_bruestung.Abmessungen[ielem].Art == NA_FP_Bruestung_Art_Enum.Vorgehangt))
            {
                    Art++;
            }

            // Actual_Material holds a list index, not an ID, so the ID is looked up from the
            // material list; the index must be in range.
            MatID       = ((Console)CommonData.Material_Collection.Collection[m_bruestung.Abmessungen[ielem].Actual_Material]).MatID;
            Bo          = m_bruestung.Abmessungen[ielem].Bo;
            D0          = m_bruestung.Abmessungen[ielem].D0;
            Bm          = m_bruestung.Abmessungen[ielem].Bm;
            D1          = m_bruestung.Abmessungen[ielem].D1;
            Lt          = m_bruestung.Abmessungen[ielem].Lt;
            Lb          = m_bruestung.Abmessungen[ielem].Lb;
            BewO        = m_bruestung.Abmessungen[ielem].Oben;
            BewU        = m_bruestung.Abmessungen[ielem].Unten;

            return 0;
        }

        /// <summary>
        /// Reverses GetBruestungAllPGData. Host code 3 is stored as Art 2, code 2 also sets UK to
        /// true, and code 3 leaves UK as it was.
        /// </summary>
        public int SetBruestungAllPGData(int Art,
                                         double Bo,
                                         double D0,
                                         double Bm,
                                         double D1,
                                         double Lt,
                                         double Lb,
                                         double BewO,
                                         double BewU,
                                         int MatID)
        {
            for (int ielem = 0; ielem < m_bruestung.Abmessungen.Length; ielem++)
            {
                int iArt = Art;
                // Only code 2 touches UK, and it sets it to true.
                if (iArt == 2)
                {
                    m_bruestung.Abmessungen[ielem].UK = true;
                }

                // A local copy is folded, so every element starts from the value the host passed.
                if (iArt == 3)
                {
                    iArt--;
                }

                m_bruestung.Abmessungen[ielem].Art = (NA_FP_Bruestung_Art_Enum)iArt;
                // Converts the host's material ID into the list index that Actual_Material stores.
                m_bruestung.Abmessungen[ielem].Actual_Material = CommonData.Material_Collection.GetMaterialIndexFromID(MatID);
                m_bruestung.Abmessungen[ielem].Bo = Bo;
                m_bruestung.Abmessungen[ielem].D0 = D0;
                m_bruestung.Abmessungen[ielem].Bm = Bm;
                m_bruestung.Abmessungen[ielem].D1 = D1;
                m_bruestung.Abmessungen[ielem].Lt = Lt;
                m_bruestung.Abmessungen[ielem].Lb = Lb;
                m_bruestung.Abmessungen[ielem].Oben = BewO;
                m_bruestung.Abmessungen[ielem].Unten = BewU;
            }

            Palette_Ctrl.PGTab_Panel.SelectedPGCtrl().PropGrid.Refresh();

            return 0;
        }

        /// <summary>
        /// Maps the two flags to one code. Treppen wins over Schacht, so both true still gives 2,
        /// and neither gives 0.
        /// </summary>
        public int GetAussparungAllPGData(ref int Typ)
        {
            int ielem = 0;    
            
            if (m_aussparung.Allgemein[ielem].Treppen == true)
            {
                Typ = 2;
            }
            else if (m_aussparung.Allgemein[ielem].Schacht == true)
            {
                Typ = 1;
            }
            else
            {
                Typ = 0;
            }

            return 0;
        }

        /// <summary>
        /// Inverse of the getter: 2 sets only Treppen, 1 sets only Schacht, and any other value,
        /// e.g. 0 or 5, clears both.
        /// </summary>
        public int SetAussparungAllPGData(int Typ)
        {
            for (int ielem = 0; ielem < m_aussparung.Allgemein.Length; ielem++)
            {
                if (Typ == 2)
                {
                    m_aussparung.Allgemein[ielem].Treppen = true;
                    m_aussparung.Allgemein[ielem].Schacht = false;
                }
                else if (Typ == 1)
                {
                    m_aussparung.Allgemein[ielem].Treppen = false;
                    m_aussparung.Allgemein[ielem].Schacht = true;
                }
                else
                {
                    m_aussparung.Allgemein[ielem].Treppen = false;
                    m_aussparung.Allgemein[ielem].Schacht = false;
                }
            }

            Palette_Ctrl.PGTab_Panel.SelectedPGCtrl().PropGrid.Refresh();

            return 0;
        }

        /// <summary>
        /// Returns the thickness of element 0.
        /// </summary>
        public int GetDickenbereichAllPGData(ref double Dicke)
        {
            int ielem = 0;

            Dicke = m_dickenbereich.Allgemein[ielem].Dicke;

            return 0;
        }

        /// <summary>
        /// Gives every element the same thickness, then refreshes the grid.
        /// </summary>
        public int SetDickenbereichAllPGData(double Dicke)
        {
            for (int ielem = 0; ielem < m_dickenbereich.Allgemein.Length; ielem++)
            {
                m_dickenbereich.Allgemein[ielem].Dicke = Dicke;
            }

            Palette_Ctrl.PGTab_Panel.SelectedPGCtrl().PropGrid.Refresh();

            return 0;
        }

        /// <summary>
        /// Returns the Ziffer of element 0.
        /// </summary>
        public int GetBettungsbereichAllPGData(ref double Ziffer)
        {
            int ielem = 0;

            Ziffer = m_bettungsbereich.Allgemein[ielem].Ziffer;

            return 0;
        }

        /// <summary>
        /// Gives every element the same Ziffer.
        /// </summary>
        public int SetBettungsbereichAllPGData(double Ziffer)
        {
            for (int ielem = 0; ielem < m_bettungsbereich.Allgemein.Length; ielem++)
            {
                m_bettungsbereich.Allgemein[ielem].Ziffer = Ziffer;
            }

            Palette_Ctrl.PGTab_Panel.SelectedPGCtrl().PropGrid.Refresh();

            return 0;
        }

        /// <summary>
        /// Returns element 0's angle and its text; the text cannot be set from the host.
        /// </summary>
        public int GetTragrichtungAllPGData(ref double Winkel, ref string strTragr)
        {
            int ielem = 0;

            Winkel =  m_tragrichtung.Allgemein[ielem].Wink;
            strTragr = m_tragrichtung.Allgemein[ielem].strTragr;

            return 0;
        }

        /// <summary>
        /// Gives every element the same angle.
        /// </summary>
        public int SetTragrichtungAllPGData(double Winkel)
        {
            for (int ielem = 0; ielem < m_tragrichtung.Allgemein.Length; ielem++)
            {
                m_tragrichtung.Allgemein[ielem].Wink = Winkel;
            }

            Palette_Ctrl.PGTab_Panel.SelectedPGCtrl().PropGrid.Refresh();

            return 0;
        }
        
        /// <summary>
        /// Reads element 0 of the reinforcement; Lage and Art come back as enum integers, and Matte
        /// only as text.
        /// </summary>
        public int GetBewehrungAllPGData(ref int Lage,
                                         ref double Winkel,
                                         ref double Du1,
                                         ref double Du2,
                                         ref int Art,
                                         ref int Matten,
                                         ref double As1,
                                         ref double As2,
                                         ref string strLage,
                                         ref string strMatte)
        {
            int ielem = 0;

            Lage            = (int) m_bewehrung.Allgemein[ielem].Lage;
            Art             = (int) m_bewehrung.Allgemein[ielem].Art; 
            Matten          = m_bewehrung.Allgemein[ielem].Matten;
            Winkel          = m_bewehrung.Allgemein[ielem].Wink;
            Du1             = m_bewehrung.Allgemein[ielem].Du1;
            Du2             = m_bewehrung.Allgemein[ielem].Du2;
            As1             = m_bewehrung.Allgemein[ielem].As1;
            As2             = m_bewehrung.Allgemein[ielem].As2;
            strLage         = m_bewehrung.Allgemein[ielem].strLage;
            strMatte        = m_bewehrung.Allgemein[ielem].Matte;

            return 0;
        }

        /// <summary>
        /// Writes to every element. Matten is taken only when it is in range; the other values are
        /// always written.
        /// </summary>
        public int SetBewehrungAllPGData(int Lage,
                                         double Winkel,
                                         double Du1,
                                         double Du2,
                                         int Art,
                                         int Matten,
                                         double As1,
                                         double As2)
        {
            for (int ielem = 0; ielem < m_bewehrung.Allgemein.Length; ielem++)
            {            
                m_bewehrung.Allgemein[ielem].Lage = (NA_FP_Bewehrung_Lage_Enum) Lage;
                m_bewehrung.Allgemein[ielem].Art = (NA_FP_Bewehrung_Art_Enum)Art;

                // The accepted range is 0 up to and including the length of Akt_Matte_List. With 4
                // entries, 0 to 4 are stored, while -1 or 5 keep the element's previous value.
                if (Matten > -1 && Matten <= m_bewehrung.Allgemein[ielem].Akt_Matte_List.Length)
                {
                    m_bewehrung.Allgemein[ielem].Matten = Matten;
                }

                m_bewehrung.Allgemein[ielem].Wink = Winkel;
                m_bewehrung.Allgemein[ielem].Du1 = Du1;
                m_bewehrung.Allgemein[ielem].Du2 = Du2;
                m_bewehrung.Allgemein[ielem].As1 = As1;
                m_bewehrung.Allgemein[ielem].As2 = As2;
            }

            Palette_Ctrl.PGTab_Panel.SelectedPGCtrl().PropGrid.Refresh();

            return 0;
        }
                
        /// <summary>
        /// Reads the single mesh object and encodes its two shape flags as one number.
        /// </summary>
        public int GetNetzAllPGData(ref double Durch,
                                    ref double Mindest,
                                    ref int Art,
                                    ref int Erg,
                                    ref bool Schub)
        {
            Erg     = (int) m_fenetz.Allgemein.Ergebnisse;
            Durch   = m_fenetz.Allgemein.Durch;
            Mindest = m_fenetz.Allgemein.Mindest;
            Schub   = m_fenetz.Allgemein.Schub;

            // Viereck alone gives 0 and Dreieck alone gives 2; both set or both clear give 1.
            if ((m_fenetz.Allgemein.Viereck == true) && (m_fenetz.Allgemein.Dreieck == false))
            {
                Art     = 0;
            }
            else if ((m_fenetz.Allgemein.Viereck == false) && (m_fenetz.Allgemein.Dreieck == true))
            {
                Art     = 2;
            }
            else
            {
                Art     = 1;
            }
            
            return 0;
        }

        /// <summary>
        /// Writes the single mesh object; no element loop is needed.
        /// </summary>
        public int SetNetzAllPGData(double Durch,
                                    double Mindest,
                                    int Art,
                                    int Erg,
                                    bool Schub)
        {
            m_fenetz.Allgemein.Ergebnisse   = (NA_FP_Netz_Erg_Enum)Erg;
            m_fenetz.Allgemein.Durch        = Durch;
            m_fenetz.Allgemein.Mindest      = Mindest;
            m_fenetz.Allgemein.Schub        = Schub;
            // 0 sets Viereck alone and 2 sets Dreieck alone. Any other value sets both, so a
            // getter result of 1 that came from neither flag returns as both flags.
            if (Art == 0)
            {
                m_fenetz.Allgemein.Viereck = true;
                m_fenetz.Allgemein.Dreieck = false;
            }
            else if (Art == 2)
            {
                m_fenetz.Allgemein.Viereck = false;
                m_fenetz.Allgemein.Dreieck = true;
            }
            else
            {
                m_fenetz.Allgemein.Viereck = true;
                m_fenetz.Allgemein.Dreieck = true;
            }

            Palette_Ctrl.PGTab_Panel.SelectedPGCtrl().PropGrid.Refresh();

            return 0;
        }

        /// <summary>
        /// Returns element 0's point-load values.
        /// </summary>
        public int GetPunktlastAllPGData(ref double fz,
                                         ref double mx,
                                         ref double my,
                                         ref double wink)
        {
            int ielem = 0;

            fz = m_punktlast.Allgemein[ielem].Fz;
            mx = m_punktlast.Allgemein[ielem].Mx;
            my = m_punktlast.Allgemein[ielem].My;
            wink = m_punktlast.Allgemein[ielem].Wink;

            return 0;
        }

        /// <summary>
        /// Gives every point-load element the same force, moments and angle.
        /// </summary>
        public int SetPunktlastAllPGData(double fz,
                                         double mx,
                                         double my,
                                         double wink)
        {
            for (int ielem = 0; ielem < m_punktlast.Allgemein.Length; ielem++)
            {
                m_punktlast.Allgemein[ielem].Fz = fz;
                m_punktlast.Allgemein[ielem].Mx = mx;
                m_punktlast.Allgemein[ielem].My = my;
                m_punktlast.Allgemein[ielem].Wink = wink;
            }

            Palette_Ctrl.PGTab_Panel.SelectedPGCtrl().PropGrid.Refresh();

            return 0;
        }

        /// <summary>
        /// Increments the point-load counter of the selected load case; code 13 reads these
        /// counters to decide whether the create form may open. Lastfall_Selected must be a valid
        /// index.
        /// </summary>
        public int AddPunktlastToLastfall()
        {
            Lastfalls.GetAt(Lastfalls.Lastfall_Selected).Punktlasten += 1;

            return 0;
        }

        /// <summary>
        /// Returns element 0's line-load values, including the Konst flag.
        /// </summary>
        public int GetLinienlastAllPGData(ref bool konst,
                                          ref double qz,
                                          ref double m,
                                          ref double qz2,
                                          ref double m2)
        {
            int ielem = 0;

            konst = m_linienlast.Allgemein[ielem].Konst;
            qz = m_linienlast.Allgemein[ielem].Qz;
            m = m_linienlast.Allgemein[ielem].M;
            qz2 = m_linienlast.Allgemein[ielem].Qz2;
            m2 = m_linienlast.Allgemein[ielem].M2;

            return 0;
        }

        /// <summary>
        /// Writes the line-load values into every element.
        /// </summary>
        public int SetLinienlastAllPGData(bool konst,
                                          double qz,
                                          double m,
                                          double qz2,
                                          double m2)
        {
            for (int ielem = 0; ielem < m_linienlast.Allgemein.Length; ielem++)
            {
                m_linienlast.Allgemein[ielem].Konst = konst;
                m_linienlast.Allgemein[ielem].Qz = qz;
                m_linienlast.Allgemein[ielem].M = m;
                m_linienlast.Allgemein[ielem].Qz2 = qz2;
                m_linienlast.Allgemein[ielem].M2 = m2;
            }

            Palette_Ctrl.PGTab_Panel.SelectedPGCtrl().PropGrid.Refresh();

            return 0;
        }

        /// <summary>
        /// Increments the line-load counter of the selected load case.
        /// </summary>
        public int AddLinienlastToLastfall()
        {
            Lastfalls.GetAt(Lastfalls.Lastfall_Selected).Linienlasten += 1;

            return 0;
        }

        /// <summary>
        /// Returns element 0's area-load values.
        /// </summary>
        public int GetFlachenlastAllPGData(ref double qz,
                                           ref bool konst,
                                           ref double qz1,
                                           ref double qz2)
        {
            int ielem = 0;

            qz = m_flaechenlast.Allgemein[ielem].Qz;
            konst = m_flaechenlast.Allgemein[ielem].Konst;
            qz1 = m_flaechenlast.Allgemein[ielem].Qz1;
            qz2 = m_flaechenlast.Allgemein[ielem].Qz2;

            return 0;
        }

        /// <summary>
        /// Writes the area-load values into every element.
        /// </summary>
        public int SetFlachenlastAllPGData(double qz,
                                           bool konst,
                                           double qz1,
                                           double qz2)
        {
            for (int ielem = 0; ielem < m_flaechenlast.Allgemein.Length; ielem++)
            {
                m_flaechenlast.Allgemein[ielem].Qz = qz;
                m_flaechenlast.Allgemein[ielem].Konst = konst;
                m_flaechenlast.Allgemein[ielem].Qz1 = qz1;
                m_flaechenlast.Allgemein[ielem].Qz2 = qz2;
            }

            Palette_Ctrl.PGTab_Panel.SelectedPGCtrl().PropGrid.Refresh();

            return 0;
        }

        /// <summary>
        /// Increments the area-load counter of the selected load case.
        /// </summary>
        public int AddFlachenlastToLastfall()
        {
            Lastfalls.GetAt(Lastfalls.Lastfall_Selected).Flaechenlasten += 1;

            return 0;
        }

        /// <summary>
        /// Returns element 0's Oben and Unten values.
        /// </summary>
        public int GetTemplastAllPGData(ref double oben,
                                        ref double unten)
        {
            int ielem = 0;

            oben = m_templast.Allgemein[ielem].Oben;
            unten = m_templast.Allgemein[ielem].Unten;

            return 0;
        }

        /// <summary>
        /// Writes Oben and Unten into every temperature-load element.
        /// </summary>
        public int SetTemplastAllPGData(double oben,
                                        double unten)
        {
            for (int ielem = 0; ielem < m_templast.Allgemein.Length; ielem++)
            {
                m_templast.Allgemein[ielem].Oben = oben;
                m_templast.Allgemein[ielem].Unten = unten;
            }

            Palette_Ctrl.PGTab_Panel.SelectedPGCtrl().PropGrid.Refresh();

            return 0;
        }

        /// <summary>
        /// Increments the temperature-load counter of the selected load case.
        /// </summary>
        public int AddTemplastToLastfall()
        {
            Lastfalls.GetAt(Lastfalls.Lastfall_Selected).Templasten += 1;

            return 0;
        }

        #endregion PG-Datenabruf-/setzer

        #region Geometrie-Funktionen

        // Platte
        public int Platte_GetGeoPointCount(int ielem)
        {
            // The geometry accessors pass ielem through to the element's own point methods. An
            // ielem outside the array throws IndexOutOfRangeException.
            return m_platte.Allgemein[ielem].GetGeoPointCount();
        }

        public void Platte_ClearGeoPoints(int ielem)
        {
            m_platte.Allgemein[ielem].ClearGeoPoints();
        }

        /// <summary>
        /// Returns the element's bool result from GetGeoPoint unchanged.
        /// </summary>
        public bool Platte_GetGeoPoint(int ielem, int index, ref double x, ref double y)
        {
            return m_platte.Allgemein[ielem].GetGeoPoint(index, ref x, ref y);
        }

        /// <summary>
        /// Returns the element's bool result from SetGeoPoint unchanged.
        /// </summary>
        public bool Platte_SetGeoPoint(int ielem, int index, double x, double y)
        {
            return m_platte.Allgemein[ielem].SetGeoPoint(index, x, y);
        }

        /// <summary>
        /// Appends one point to the element's point list.
        /// </summary>
        public void Platte_AddGeoPoint(int ielem, double x, double y)
        {
            m_platte.Allgemein[ielem].AddGeoPoint(x, y);
        }

        // Wand
        public void Wand_GetGeoParams(int ielem, ref double x1, ref double y1,
                                                 ref double x2, ref double y2,
                                                 ref double dx, ref double dy, ref double l, ref double alfa)
        {
            // Line elements exchange start and end points together with dx, dy, l and alfa in one
            // call; the element handles how these relate.
            m_wand.Allgemein[ielem].GetGeoParams(ref x1, ref y1, ref x2, ref y2, ref dx, ref dy, ref l, ref alfa);
        }

        public void Wand_SetGeoParams(int ielem, double x1, double y1,
                                                 double x2, double y2,
                                                 double dx, double dy, double l, double alfa)
        {
            // Passes all eight values to the wall element in one call.
            m_wand.Allgemein[ielem].SetGeoParams(x1, y1, x2, y2, dx, dy, l, alfa);
        }

        // Stuetze
        public void Stuetze_GetGeoParams(int ielem, ref double x, ref double y)
        {
            // The column position is read straight from PunktX and PunktY, without calling a
            // method on the element.
            x = m_stuetze.Abmessungen[ielem].PunktX;
            y = m_stuetze.Abmessungen[ielem].PunktY;
        }

        /// <summary>
        /// Writes the column position directly into PunktX and PunktY.
        /// </summary>
        public void Stuetze_SetGeoParams(int ielem, double x, double y)
        {
            m_stuetze.Abmessungen[ielem].PunktX = x;
            m_stuetze.Abmessungen[ielem].PunktY = y;
        }

        // Unterzug
        public void Unterzug_GetGeoParams(int ielem, ref double x1, ref double y1,
                                                     ref double x2, ref double y2,
                                                     ref double dx, ref double dy, ref double l, ref double alfa)
        {
            // Beam geometry uses the same eight-value exchange as the wall.
            m_unterzug.Abmessungen[ielem].GetGeoParams(ref x1, ref y1, ref x2, ref y2, ref dx, ref dy, ref l, ref alfa);
        }

        public void Unterzug_SetGeoParams(int ielem, double x1, double y1,
                                                     double x2, double y2,
                                                     double dx, double dy, double l, double alfa)
        {
            m_unterzug.Abmessungen[ielem].SetGeoParams(x1, y1, x2, y2, dx, dy, l, alfa);
        }

        // Bruestung
        public void Bruestung_GetGeoParams(int ielem, ref double x1, ref double y1,
                                                      ref double x2, ref double y2,
                                                      ref double dx, ref double dy, ref double l, ref double alfa)
        {
            // Parapet geometry uses the same eight-value exchange as the wall.
            m_bruestung.Abmessungen[ielem].GetGeoParams(ref x1, ref y1, ref x2, ref y2, ref dx, ref dy, ref l, ref alfa);
        }

        public void Bruestung_SetGeoParams(int ielem, double x1, double y1,
                                                      double x2, double y2,
                                                      double dx, double dy, double l, double alfa)
        {
            m_bruestung.Abmessungen[ielem].SetGeoParams(x1, y1, x2, y2, dx, dy, l, alfa);
        }

        // Aussparung
        public int Aussparung_GetGeoPointCount(int ielem)
        {
            // Point-list access for openings, forwarded to element ielem.
            return m_aussparung.Allgemein[ielem].GetGeoPointCount();
        }

        public void Aussparung_ClearGeoPoints(int ielem)
        {
            m_aussparung.Allgemein[ielem].ClearGeoPoints();
        }

        public bool Aussparung_GetGeoPoint(int ielem, int index, ref double x, ref double y)
        {
            return m_aussparung.Allgemein[ielem].GetGeoPoint(index, ref x, ref y);
        }

        public bool Aussparung_SetGeoPoint(int ielem, int index, double x, double y)
        {
            return m_aussparung.Allgemein[ielem].SetGeoPoint(index, x, y);
        }

        public void Aussparung_AddGeoPoint(int ielem, double x, double y)
        {
            m_aussparung.Allgemein[ielem].AddGeoPoint(x, y);
        }

        // Dickenbereich
        public int Dickenb_GetGeoPointCount(int ielem)
        {
            // Point-list access for thickness areas, forwarded to element ielem.
            return m_dickenbereich.Allgemein[ielem].GetGeoPointCount();
        }

        public void Dickenb_ClearGeoPoints(int ielem)
        {
            m_dickenbereich.Allgemein[ielem].ClearGeoPoints();
        }

        public bool Dickenb_GetGeoPoint(int ielem, int index, ref double x, ref double y)
        {
            return m_dickenbereich.Allgemein[ielem].GetGeoPoint(index, ref x, ref y);
        }

        public bool Dickenb_SetGeoPoint(int ielem, int index, double x, double y)
        {
            return m_dickenbereich.Allgemein[ielem].SetGeoPoint(index, x, y);
        }

        public void Dickenb_AddGeoPoint(int ielem, double x, double y)
        {
            m_dickenbereich.Allgemein[ielem].AddGeoPoint(x, y);
        }

        // Bettungsbereich
        public int Bettungsb_GetGeoPointCount(int ielem)
        {
            // Point-list access for bedding areas, forwarded to element ielem.
            return m_bettungsbereich.Allgemein[ielem].GetGeoPointCount();
        }

        public void Bettungsb_ClearGeoPoints(int ielem)
        {
            m_bettungsbereich.Allgemein[ielem].ClearGeoPoints();
        }

        public bool Bettungsb_GetGeoPoint(int ielem, int index, ref double x, ref double y)
        {
            return m_bettungsbereich.Allgemein[ielem].GetGeoPoint(index, ref x, ref y);
        }

        public bool Bettungsb_SetGeoPoint(int ielem, int index, double x, double y)
        {
            return m_bettungsbereich.Allgemein[ielem].SetGeoPoint(index, x, y);
        }

        public void Bettungsb_AddGeoPoint(int ielem, double x, double y)
        {
            m_bettungsbereich.Allgemein[ielem].AddGeoPoint(x, y);
        }

        // Bewehrung
        public int Bewehrung_GetGeoPointCount(int ielem)
        {
            // Point-list access for reinforcement areas, forwarded to element ielem.
            return m_bewehrung.Allgemein[ielem].GetGeoPointCount();
        }

        public void Bewehrung_ClearGeoPoints(int ielem)
        {
            m_bewehrung.Allgemein[ielem].ClearGeoPoints();
        }

        public bool Bewehrung_GetGeoPoint(int ielem, int index, ref double x, ref double y)
        {
            return m_bewehrung.Allgemein[ielem].GetGeoPoint(index, ref x, ref y);
        }

        public bool Bewehrung_SetGeoPoint(int ielem, int index, double x, double y)
        {
            return m_bewehrung.Allgemein[ielem].SetGeoPoint(index, x, y);
        }

        public void Bewehrung_AddGeoPoint(int ielem, double x, double y)
        {
            m_bewehrung.Allgemein[ielem].AddGeoPoint(x, y);
        }

        // Tragrichtung
        public int Tragrichtung_GetGeoPointCount(int ielem)
        {
            // Point-list access for direction areas, forwarded to element ielem.
            return m_tragrichtung.Allgemein[ielem].GetGeoPointCount();
        }

        public void Tragrichtung_ClearGeoPoints(int ielem)
        {
            m_tragrichtung.Allgemein[ielem].ClearGeoPoints();
        }

        public bool Tragrichtung_GetGeoPoint(int ielem, int index, ref double x, ref double y)
        {
            return m_tragrichtung.Allgemein[ielem].GetGeoPoint(index, ref x, ref y);
        }

        public bool Tragrichtung_SetGeoPoint(int ielem, int index, double x, double y)
        {
            return m_tragrichtung.Allgemein[ielem].SetGeoPoint(index, x, y);
        }

        public void Tragrichtung_AddGeoPoint(int ielem, double x, double y)
        {
            m_tragrichtung.Allgemein[ielem].AddGeoPoint(x, y);
        }

        //Punktlast
        public void Punktlast_GetGeoParams(int ielem, ref double x, ref double y)
        {
            // The point-load position is read directly from PunktX and PunktY, like the column.
            x = m_punktlast.Allgemein[ielem].PunktX;
            y = m_punktlast.Allgemein[ielem].PunktY;
        }

        public void Punktlast_SetGeoParams(int ielem, double x, double y)
        {
            m_punktlast.Allgemein[ielem].PunktX = x;
            m_punktlast.Allgemein[ielem].PunktY = y;
        }

        public void Linienlast_GetGeoParams(int ielem, ref double x1, ref double y1,
                                                     ref double x2, ref double y2,
                                                     ref double dx, ref double dy, ref double l, ref double alfa)
        {
            // Line loads use the same eight-value exchange as walls.
            m_linienlast.Allgemein[ielem].GetGeoParams(ref x1, ref y1, ref x2, ref y2, ref dx, ref dy, ref l, ref alfa);
        }

        public void Linienlast_SetGeoParams(int ielem, double x1, double y1,
                                                     double x2, double y2,
                                                     double dx, double dy, double l, double alfa)
        {
            m_linienlast.Allgemein[ielem].SetGeoParams(x1, y1, x2, y2, dx, dy, l, alfa);
        }

        //Flächenlast
        public int Flaechenlast_GetGeoPointCount(int ielem)
        {
            // Point-list access for area loads, forwarded to element ielem.
            return m_flaechenlast.Allgemein[ielem].GetGeoPointCount();
        }

        public void Flaechenlast_ClearGeoPoints(int ielem)
        {
            m_flaechenlast.Allgemein[ielem].ClearGeoPoints();
        }

        public bool Flaechenlast_GetGeoPoint(int ielem, int index, ref double x, ref double y)
        {
            return m_flaechenlast.Allgemein[ielem].GetGeoPoint(index, ref x, ref y);
        }

        public bool Flaechenlast_SetGeoPoint(int ielem, int index, double x, double y)
        {
            return m_flaechenlast.Allgemein[ielem].SetGeoPoint(index, x, y);
        }

        public void Flaechenlast_AddGeoPoint(int ielem, double x, double y)
        {
            m_flaechenlast.Allgemein[ielem].AddGeoPoint(x, y);
        }

        // Templast
        public int Templast_GetGeoPointCount(int ielem)
        {
            // Point-list access for temperature loads, forwarded to element ielem.
            return m_templast.Allgemein[ielem].GetGeoPointCount();
        }

        public void Templast_ClearGeoPoints(int ielem)
        {
            m_templast.Allgemein[ielem].ClearGeoPoints();
        }

        public bool Templast_GetGeoPoint(int ielem, int index, ref double x, ref double y)
        {
            return m_templast.Allgemein[ielem].GetGeoPoint(index, ref x, ref y);
        }

        public bool Templast_SetGeoPoint(int ielem, int index, double x, double y)
       {
            return m_templast.Allgemein[ielem].SetGeoPoint(index, x, y);
        }

        public void Templast_AddGeoPoint(int ielem, double x, double y)
        {
            m_templast.Allgemein[ielem].AddGeoPoint(x, y);
        }

        #endregion Geometrie-Funktionen

        #region Preview-Funktionen

        /// <summary>
        /// Preview values for the slab. Before any slab object exists it reports 2850 and 200 and
        /// still returns 0, unlike the other preview methods, which return -1 with their defaults.
        /// </summary>
        public int GetPlatteDataForPreview(ref double ok, ref double d)
        {
            int ielem = 0;

            if (m_platte != null)
            {
                ok = m_platte.Allgemein[ielem].Oberkante;
                d = m_platte.Allgemein[ielem].Dicke;
            }
            else
            {
                ok = 2850;
                d = 200;
            }

            return 0;
        }

        /// <summary>
        /// Returns -1 with a thickness of 200 when no wall object exists yet.
        /// </summary>
        public int GetWandDataForPreview(ref double dicke)
        {
            int ielem = 0;

            if (m_wand != null)
            {
                dicke = m_wand.Allgemein[ielem].Dicke;
            }
            else
            {
                dicke = 200;
                return -1;
            }

            return 0;
        }

        /// <summary>
        /// Column preview. Without an object it fills type 1, 300, 300, 100 and 100, returns -1 and
        /// leaves w as passed in.
        /// </summary>
        public int GetStutzeDataForPreview(ref int type, ref double b, ref double d, ref double bi, ref double di, ref double w)
        {
            int ielem = 0;

            if (m_stuetze != null)
            {
                type = (int)m_stuetze.Abmessungen[ielem].Stuetze_Form;
                b = m_stuetze.Abmessungen[ielem].B;
                d = m_stuetze.Abmessungen[ielem].D;
                bi = m_stuetze.Abmessungen[ielem].Bi;
                di = m_stuetze.Abmessungen[ielem].Di;
                w = m_stuetze.Abmessungen[ielem].Wink;
            }
            else
            {
                type = 1;
                b = 300;
                d = 300;
                bi = 100;
                di = 100;
                return -1;
            }
            return 0;
        }

        /// <summary>
        /// Beam preview. Without an object it fills type 1, 300, 700, 1000 and 200 and returns -1.
        /// </summary>
        public int GetUnterzugDataForPreview(ref int type, ref double b0, ref double d0, ref double bm, ref double dp)
        {
            int ielem = 0;

            if (m_unterzug != null)
            {
                type = (int)m_unterzug.Abmessungen[ielem].Art;
                b0 = m_unterzug.Abmessungen[ielem].B0;
                d0 = m_unterzug.Abmessungen[ielem].D0;
                bm = m_unterzug.Abmessungen[ielem].Bm;
                dp = m_unterzug.Abmessungen[ielem].Dp;
            }
            else
            {
                type = 1;
                b0 = 300;
                d0 = 700;
                bm = 1000;
                dp = 200;
                return -1;
            }
            return 0;
        }

        /// <summary>
        /// Parapet preview; Bo defaults to 200 and the method returns -1 when no object exists.
        /// </summary>
        public int GetBrustungDataForPreview(ref double Bo)
        {
            int ielem = 0;

            if (m_bruestung != null)
            {
                Bo = m_bruestung.Abmessungen[ielem].Bo;
            }
            else
            {
                Bo = 200;
                return -1;
            }

            return 0;
        }

        #endregion Preview-Funktionen

        #region Common-Data-Funktionen

        // Von CommonData
        public int GetCommonData(ref int actual_norm,
                                 ref int material_count,
                                 ref int lastfall_count,
                                 ref int lastfall_last_id,
                                 ref int lastfall_selected,
                                 ref int material_lastid)
        {
            // Snapshot of the shared counters for the host. lastfall_selected is an index into
            // Lastfalls, while lastfall_last_id is an ID.
            actual_norm = (int)CommonData.Actual_Norm;
            material_count = CommonData.Material_Collection.collection.Count;

            lastfall_count = Lastfalls.Count();
            lastfall_last_id = Lastfalls.Lastfall_Last_ID;
            lastfall_selected = Lastfalls.Lastfall_Selected;

            material_lastid = CommonData.Material_LastID;

            return 0;
        }

        public int GetActualLastfallID(ref int actual_lastfall_id)
        {
            // Resolves the selected index to its load case; Lastfall_Selected must be within
            // range.
            actual_lastfall_id = Lastfalls.GetAt(Lastfalls.Lastfall_Selected).ID;
            return 0;
        }

        public int GetActualLastfallName(ref string actual_lastfall_name)
        {
            // Same lookup as GetActualLastfallID, returning the name instead.
            actual_lastfall_name = Lastfalls.GetAt(Lastfalls.Lastfall_Selected).Name;
            return 0;
        }

        /// <summary>
        /// Out-of-range indexes give -1 instead of throwing.
        /// </summary>
        public int GetLastfallIDWithIndex(int index)
        {
            if (index >= 0 && index < Lastfalls.Count())
            {
                return Lastfalls.GetAt(index).ID;
            }
            else
            {
                return -1;
            }
        }

        /// <summary>
        /// Out-of-range indexes give false.
        /// </summary>
        public bool GetVisibilityOfLastfallWithIndex(int index)
        {
            if (index >= 0 && index < Lastfalls.Count())
            {
                return Lastfalls.GetAt(index).Sichtbar;
            }
            else
            {
                return false;
            }
        }

        /// <summary>
        /// A null result from GetLastfall is answered with false.
        /// </summary>
        public bool GetVisibilityOfLastfallWithID(int id)
        {
            if (Lastfalls.GetLastfall(id)!= null)
            {
                return Lastfalls.GetLastfall(id).Sichtbar;
            }

            return false;
        }

        /// <summary>
        /// Stores the index as given, without a range check; every later call that uses
        /// GetAt(Lastfall_Selected) depends on it being valid.
        /// </summary>
        public int SetSelectedLastfall(int lastfall_selected)
        {
            Lastfalls.Lastfall_Selected = lastfall_selected;
            return 0;
        }

        /// <summary>
        /// The integer is cast to NA_FP_Norm_Enum without validation.
        /// </summary>
        public int SetActualNorm(int actual_norm)
        {
            CommonData.Actual_Norm = (NA_FP_Norm_Enum)actual_norm;
            return 0;
        }

        /// <summary>
        /// Sets the load-case ID counter as given.
        /// </summary>
        public int SetLastfall_LastID(int last_id)
        {
            Lastfalls.Lastfall_Last_ID = last_id;
            return 0;
        }

        /// <summary>
        /// Sets the material ID counter; SaveAllgemeinLastState writes it to the last-state file.
        /// </summary>
        public int SetMaterial_LastID(int last_id)
        {
            CommonData.Material_LastID = last_id;
            return 0;
        }

        /// <summary>
        /// Clears the load-case list, including all counters that code 13 checks.
        /// </summary>
        public int DeleteLastfallList()
        {
            Lastfalls.DeleteAllLastfalls();
            return 0;
        }

        public int DeleteMaterialList()
        {
            // RemoveRange from 0 over the full count empties the shared material list; an empty
            // list gives a count of 0 and removes nothing.
            CommonData.Material_Collection.collection.RemoveRange(0, CommonData.Material_Collection.collection.Count);
            return 0;
        }

        /// <summary>
        /// Copies every field of the load case at index into the ref parameters and returns 0, or
        /// returns -1 with all of them untouched when index is out of range.
        /// </summary>
        public int GetLastfallDataAt(int index,
                                     ref int id,
                                     ref string name,
                                     ref bool sichtbar,
                                     ref bool eigengew,
                                     ref int punktlasten,
                                     ref int linienlasten,
                                     ref int flaechenlasten,
                                     ref int templasten,
                                     ref int altgruppe,
                                     ref int gruppe_id,
                                     ref bool berechnung,
                                     ref bool staendig,
                                     ref double factor,
                                     ref double teilsicherh,
                                     ref bool ueberlagern,
                                     ref bool leiteinwirk)
        {
            if (index >= 0 && index < Lastfalls.Count())
            {
                id = Lastfalls.GetAt(index).ID;
                name = Lastfalls.GetAt(index).Name;
                sichtbar = Lastfalls.GetAt(index).Sichtbar;
                eigengew = Lastfalls.GetAt(index).Eigengew;
                punktlasten = Lastfalls.GetAt(index).Punktlasten;
                linienlasten = Lastfalls.GetAt(index).Linienlasten;
                flaechenlasten = Lastfalls.GetAt(index).Flaechenlasten;
                templasten = Lastfalls.GetAt(index).Templasten;
                altgruppe = Lastfalls.GetAt(index).Altgruppe;
                gruppe_id = Lastfalls.GetAt(index).Gruppe_ID;
                berechnung = Lastfalls.GetAt(index).Berechnung;
                staendig = Lastfalls.GetAt(index).Staendig;
                factor = Lastfalls.GetAt(index).Factor;
                teilsicherh = Lastfalls.GetAt(index).Teilsicherh;
                ueberlagern = Lastfalls.GetAt(index).Ueberlagern;
                leiteinwirk = Lastfalls.GetAt(index).Leiteinwirk;

                return 0;
            }
            else
            {
                return -1;
            }
        }

        /// <summary>
        /// Appends a new load case and fills it. Fields without a parameter, such as Berechnung,
        /// Staendig, Factor, Teilsicherh, Ueberlagern and Leiteinwirk, keep the values a new
        /// Lastfall starts with. IDs are not checked for duplicates.
        /// </summary>
        public int AddLastfallDataToList(int id,
                                         string name,
                                         bool sichtbar,
                                         bool eigengew,
                                         int punktlasten,
                                         int linienlasten,
                                         int flaechenlasten,
                                         int templasten,
                                         int altgruppe,
                                         int gruppe_id)
        {
            Lastfalls.List_Of_Lastfalls.Add(new Lastfall());

            // The new entry is the last one, at Count()-1.
            int Index = Lastfalls.Count() - 1;
            Lastfalls.GetAt(Index).ID = id;
            Lastfalls.GetAt(Index).Name = name;
            Lastfalls.GetAt(Index).Sichtbar = sichtbar;
            Lastfalls.GetAt(Index).Eigengew = eigengew;
            Lastfalls.GetAt(Index).Punktlasten = punktlasten;
            Lastfalls.GetAt(Index).Linienlasten = linienlasten;
            Lastfalls.GetAt(Index).Flaechenlasten = flaechenlasten;
            Lastfalls.GetAt(Index).Templasten = templasten;
            Lastfalls.GetAt(Index).Gruppe_ID = gruppe_id;
            Lastfalls.GetAt(Index).Altgruppe = altgruppe;

            return 0;
        }

        /// <summary>
        /// Copies the material at index into the ref parameters, or returns -1 for an index outside
        /// the list.
        /// </summary>
        public int GetMaterialDataAt(int index,
                                     ref int mat_id,
                                     ref string name,
                                     ref int material_type,
                                     ref int beton,
                                     ref int betonstahl,
                                     ref bool modified,
                                     ref bool orthotropic,
                                     ref int stahl,
                                     ref int holznorm,
                                     ref int holztype,
                                     ref int mwtyp,
                                     ref int mwart,
                                     ref int mwsorte,
                                     ref int mwfestigkeit,
                                     ref int mwmfestigkeit,
                                     ref int mwrohdichte,
                                     ref int mwmortelg,
                                     ref double mwsig0,
                                     ref double mwsig0hs,
                                     ref double emodul1,
                                     ref double emodul2,
                                     ref double smodul1,
                                     ref double smodul2,
                                     ref double querdehn1,
                                     ref double querdehn2,
                                     ref double sgewicht,
                                     ref double tempkoef1,
                                     ref double tempkoef2,
                                     ref double richtwinkel,
                                     ref double gam)
        {
            if (index >= 0 && index < CommonData.Material_Collection.collection.Count)
            {
                Console mats = (Console)CommonData.Material_Collection.Collection[index];
                mat_id = mats.MatID;
                name = mats.Name;
                material_type = (int)mats.MaterialType;
                //Hier ist es Beton!!!!...
                beton = (int)mats.Beton;
                betonstahl = (int)mats.Betonstahl;
                // modified is reported as false for every material.
                modified = false;
                orthotropic = mats.Orthotropic;
                stahl = (int)mats.Stahl;
                holznorm = (int)mats.HolzNorm;
                holztype = (int)mats.HolzType;
                //Mauerwerk scheint hier nicht angelegt zu werden...
                //getrest die Mauwerkvairablen.....
                mwtyp = (int)mats.MwTyp;
                mwart = (int)mats.MwArt;
                mwsorte = (int)mats.MwSorte;
                mwfestigkeit = (int)mats.MwFestigkeit;
                mwmfestigkeit = (int)mats.MwMFestigkeit;
                mwrohdichte = (int)mats.MwRohdichte;
                mwmortelg = (int)mats.MwMoertel;
                mwsig0 = mats.MwSig0;
                // mwsig0hs is always reported as 0.
                mwsig0hs = 0;

                emodul1 = mats.Emodul1;
                emodul2 = mats.Emodul2;
                smodul1 = mats.Smodul1;
                smodul2 = mats.Smodul2;
                querdehn1 = mats.Querdehn1;
                querdehn2 = mats.Querdehn2;
                sgewicht = mats.Sgewicht;
                tempkoef1 = mats.Tempkoef;
                tempkoef2 = mats.TempKoef2;
                richtwinkel = mats.Richtwinkel;
                gam = mats.Gam;

                return 0;
            }
            else
            {
                return -1;
            }
        }
       
        /// <summary>
        /// Builds a material from the host's values and appends it. modified and mwsig0hs are
        /// accepted but not stored, and IDs are not checked for duplicates.
        /// </summary>
        public int AddMaterialDataToList(int mat_id,
                                         string name,
                                         int material_type,
                                         int beton,
                                         int betonstahl,
                                         bool modified,
                                         bool orthotropic,
                                         int stahl,
                                         int holznorm,
                                         int holztype,
                                         int mwtyp,
                                         int mwart,
                                         int mwsorte,
                                         int mwfestigkeit,
                                         int mwmfestigkeit,
                                         int mwrohdichte,
                                         int mwmortelg,
                                         double mwsig0,
                                         double mwsig0hs,
                                         double emodul1,
                                         double emodul2,
                                         double smodul1,
                                         double smodul2,
                                         double querdehn1,
                                         double querdehn2,
                                         double sgewicht,
                                         double tempkoef1,
                                         double tempkoef2,
                                         double richtwinkel,
                                         double gam)
        {
            Console mats = new Console();

            mats.MatID = mat_id;
            mats.Name = name;
            mats.MaterialType = (NA_FP_Material_Type_Enum)material_type;

            //Hier ist es Beton!!!!...
            mats.Beton = (NA_FP_Material_Beton_Enum) beton;
            mats.Betonstahl = (NA_FP_Material_Betonstahl_Enum) betonstahl;
            mats.Orthotropic = orthotropic;
            mats.Stahl = (NA_FP_Material_Stahl_Enum) stahl;
            mats.HolzNorm = (NA_FP_Material_HolzNorm_Enum) holznorm;
            mats.HolzType = (NA_FP_Material_HolzTyp_Enum) holztype;
            
            //Mauerwerk scheint hier nicht angelegt zu werden...
            //getrest die Mauwerkvairablen.....
            mats.MwTyp = (NA_FP_Material_MwTyp_Enum) mwtyp;
            mats.MwArt = (NA_FP_Material_MwArt_Enum) mwart;
            mats.MwSorte = (NA_FP_Material_MwSorte_Enum) mwsorte;
            mats.MwFestigkeit = (NA_FP_Material_MwFestigkeit_Enum) mwfestigkeit;
            mats.MwMFestigkeit = (NA_FP_Material_MwMFestigkeit_Enum) mwmfestigkeit;
            mats.MwRohdichte = (NA_FP_Material_MwRohdichte_Enum) mwrohdichte;
            mats.MwMoertel = (NA_FP_Material_MwMoertel_Enum) mwmortelg;
            mats.MwSig0 = mwsig0;

            mats.Emodul1 = emodul1;
            mats.Emodul2 = emodul2;
            mats.Smodul1 = smodul1;
            mats.Smodul2 = smodul2;
            mats.Querdehn1 = querdehn1;
            mats.Querdehn2 = querdehn2;
            mats.Sgewicht = sgewicht;
            mats.Tempkoef = tempkoef1;
            mats.TempKoef2 = tempkoef2;
            mats.Richtwinkel = richtwinkel;
            mats.Gam = gam;

            // Appended at the end, so its index equals the previous count.
            CommonData.Material_Collection.Collection.Add(mats);

            return 0;
        }

        /// <summary>
        /// lastfall_id must name an existing load case; the lookup is repeated for each counter.
        /// </summary>
        public int GetLastfallLastCounts(int lastfall_id,
                                         ref int punkt,
                                         ref int linien,
                                         ref int flachen,
                                         ref int temp)
        {
            punkt   = Lastfalls.GetLastfall(lastfall_id).Punktlasten;
            linien  = Lastfalls.GetLastfall(lastfall_id).Linienlasten;
            flachen = Lastfalls.GetLastfall(lastfall_id).Flaechenlasten;
            temp    = Lastfalls.GetLastfall(lastfall_id).Templasten;

            return 0;
        }

        /// <summary>
        /// Overwrites the four counters of the load case with that ID; code 13 later sums these
        /// counters.
        /// </summary>
        public int SetLastfallLastCounts(int lastfall_id,
                                         int punkt,
                                         int linien,
                                         int flachen,
                                         int temp)
        {
            Lastfalls.GetLastfall(lastfall_id).Punktlasten      = punkt;
            Lastfalls.GetLastfall(lastfall_id).Linienlasten     = linien;
            Lastfalls.GetLastfall(lastfall_id).Flaechenlasten   = flachen;
            Lastfalls.GetLastfall(lastfall_id).Templasten       = temp;
        
            return 0;
        }

        /// <summary>
        /// Markiert alle Materialien als unbenutzt.
        /// </summary>
        /// <returns>Gibt 0 zurück.</returns>
        public int SetAllMaterialAsUnused()
        {
            for (int i = 0; i < CommonData.Material_Collection.Collection.Count; i+=1)
		    {
			    ((Console)CommonData.Material_Collection.Collection[i]).MaterialUsed = false;
		    }
            return 0;
        }

        /// <summary>
        /// Returns 1 after setting the flag, or 0 when the ID is not in the list.
        /// </summary>
        public int SetMaterialAsUsed(int mat_id, bool used)
        {
            // A negative index from GetMaterialIndexFromID means the ID was not found.
            if (CommonData.Material_Collection.GetMaterialIndexFromID(mat_id) >= 0)
            {
                ((Console)CommonData.Material_Collection.Collection[(CommonData.Material_Collection.GetMaterialIndexFromID(mat_id))]).MaterialUsed = used;
                return 1;
            }
            else
                return 0;
        }
        
        /// <summary>
        /// Colour for an element-type code, taken from Colors; unknown types give -1.
        /// </summary>
        public int GetActualElementColor(int element_type)
        {
            NA_FP_Element_Type_Enum type = (NA_FP_Element_Type_Enum)element_type;
            switch (type)
            {
                case NA_FP_Element_Type_Enum.Platte:
                    return Colors.PlatteColor;
                case NA_FP_Element_Type_Enum.Wand:
                    return Colors.WandColor;
                case NA_FP_Element_Type_Enum.Stuetze:
                    return Colors.StuetzeColor;
                case NA_FP_Element_Type_Enum.Unterzug:
                    return Colors.UnterzugColor;
                case NA_FP_Element_Type_Enum.Bruestung:
                    return Colors.BruestungColor;
                case NA_FP_Element_Type_Enum.Aussparung:
                    return Colors.AussparungColor;
                case NA_FP_Element_Type_Enum.Dickenb:
                    return Colors.DickenbColor;
                case NA_FP_Element_Type_Enum.Bettungsb:
                    return Colors.BettungsbColor;
                case NA_FP_Element_Type_Enum.Bewehrung:
                    return Colors.BewehrungColor;
                case NA_FP_Element_Type_Enum.Tragrichtung:
                    return Colors.TragrichtungColor;
                case NA_FP_Element_Type_Enum.ZwangsObject:
                    return Colors.ZwangsObjectColor;
                case NA_FP_Element_Type_Enum.Punktlast:
                    return Colors.PunktlastColor;
                case NA_FP_Element_Type_Enum.Linienlast:
                    return Colors.LinienlastColor;
                case NA_FP_Element_Type_Enum.Flaechenlast:
                    return Colors.FlaechenlastColor;
                case NA_FP_Element_Type_Enum.Templast:
                    return Colors.TemplastColor;
                case NA_FP_Element_Type_Enum.Net:
                    return Colors.NetColor;
                default:
                    return -1;
            }
        }

        /// <summary>
        /// Reports the flag that LoadAllgemeinLastState resets after loading.
        /// </summary>
        public bool CommonDataChanged()
        {
            return CommonData.CommonDataChanged;
        }

        /// <summary>
        /// Lets the host set or clear the change flag; always returns 1.
        /// </summary>
        public int SetCommonDataChanged(bool val)
        {
            CommonData.CommonDataChanged = val;
            return 1;
        }
        
        /// <summary>
        /// ExchangeMaterial values are handed out as integers; these material getters always return
        /// 1.
        /// </summary>
        public int GetMaterialParams_Beton(ref int BetonNorm, ref int BetonGuete)
        {
            BetonNorm = (int)CommonData.ExchangeMaterial.Norm;
            BetonGuete = (int)CommonData.ExchangeMaterial.Beton;
            return 1;
        }

        public int GetMaterialParams_Stahl(ref int StahlNorm, ref int StahlSorte)
        {
            // StahlNorm is always 0.
            StahlNorm = 0;
            StahlSorte = (int)CommonData.ExchangeMaterial.Stahl;
            return 1;
        }

        public int GetMaterialParams_Holz(ref int HolzNorm, ref int HolzGuete)
        {
            HolzNorm = (int)CommonData.ExchangeMaterial.HolzNorm;
            HolzGuete = (int)CommonData.ExchangeMaterial.HolzType;
            
            // With HolzNorm 1, a HolzType below 100 is shifted by 109, e.g. 7 becomes 116. Values
            // from 100 up and other norms pass unchanged.
            if (HolzNorm == 1 && 
                (int)(CommonData.ExchangeMaterial.HolzType) < 100)
            {
                HolzGuete += 109;
            }

            return 1;
        }

        /// <summary>
        /// Reads the masonry fields of ExchangeMaterial as integers.
        /// </summary>
        public int GetMaterialParams_Mauerwerk(ref int MwTyp, ref int MwArt, ref int MwStFk, ref int MwMFk, ref int MwMg, ref int MwRk)
        {
            MwTyp = (int)CommonData.ExchangeMaterial.MwTyp;
            MwArt = (int)CommonData.ExchangeMaterial.MwSorte;
            MwStFk = (int)CommonData.ExchangeMaterial.MwFestigkeit;
            MwMFk = (int)CommonData.ExchangeMaterial.MwMFestigkeit;
            MwMg = (int)CommonData.ExchangeMaterial.MwMoertel;
            MwRk = (int)CommonData.ExchangeMaterial.MwRohdichte;
            return 1;
        }

        /// <summary>
        /// Stores material values from the host in ExchangeMaterial and scales some of them on the
        /// way in.
        /// </summary>
        public int SetMaterialkennwerte(double Em1, double Em2, double Nue1, double Nue2, double Gm1, double Gm2, double Wichte,
                                                   double Alpha1, double Alpha2, double Angle, double Gam, double Sig0)
        {
            // Moduli are multiplied by 10, e.g. 3100 becomes 31000. Querdehn, Tempkoef,
            // Richtwinkel, Gam and MwSig0 are kept as given.
            CommonData.ExchangeMaterial.Emodul1         = Em1 * 10;
            CommonData.ExchangeMaterial.Emodul2         = Em2 * 10;
            CommonData.ExchangeMaterial.Querdehn1       = Nue1;
            CommonData.ExchangeMaterial.Querdehn2       = Nue2;
            CommonData.ExchangeMaterial.Smodul1         = Gm1 * 10;
            CommonData.ExchangeMaterial.Smodul2         = Gm2 * 10;
            // Wichte is multiplied by 1e6, e.g. 2.5e-5 becomes 25.
            CommonData.ExchangeMaterial.Sgewicht        = Wichte * 1e6;
            CommonData.ExchangeMaterial.Tempkoef        = Alpha1;
            CommonData.ExchangeMaterial.TempKoef2       = Alpha2;
            CommonData.ExchangeMaterial.Richtwinkel     = Angle;
            CommonData.ExchangeMaterial.Gam             = Gam;
            CommonData.ExchangeMaterial.MwSig0          = Sig0;
            return 1;
        }

 
        #endregion Common-Data-Funktionen

        //Die Handlerroutine
        private void OvertakeButtonPush(object sender, EventArgs e)
        {
            //Method-Data setzen: Einfuegen...
            int iElem = 0;
            // Insert codes 41 to 57 call TakeOver on element 0 of the prepared object. All other
            // codes start the take-over function of their kind.
            switch (m_aktUC)
            {
                // in der Lage abhandeln, dann starten der entsprechenden insert-funks.
                case 41:    // Platte
                    m_platte.Allgemein[iElem].TakeOver();
                    break;
                case 42:    // Wand
                    m_wand.Allgemein[iElem].TakeOver();
                    break;
                case 43:    // Stuetze
                    m_stuetze.Abmessungen[iElem].TakeOver();
                    break;
                case 44:    // Unterzug
                    m_unterzug.Abmessungen[iElem].TakeOver();
                    break;
                case 47:    // Dickenbereich
                    m_dickenbereich.Allgemein[iElem].TakeOver();
                    break;
                case 48:    // Bettungsbereich
                    m_bettungsbereich.Allgemein[iElem].TakeOver();
                    break;
                case 49:    // Bewehrung
                    m_bewehrung.Allgemein[iElem].TakeOver();
                    break;
                case 50:    // Tragrichtung
                    m_tragrichtung.Allgemein[iElem].TakeOver();
                    break;
                case 54:    // Punktlast
                    m_punktlast.Allgemein[iElem].TakeOver();
                    break;
                case 55:    // Linienlast
                    m_linienlast.Allgemein[iElem].TakeOver();
                    break;
                case 56:    // Flaechenlast
                    m_flaechenlast.Allgemein[iElem].TakeOver();
                    break;
                case 57:    // Templast
                    m_templast.Allgemein[iElem].TakeOver();
                    break;
                // Base codes map to their main dialog number plus one, e.g. 4 gives 631, and load
                // codes 14 to 17 map to 715 to 718.
                default:
                    // Codes without an entry, such as 6, 12, 45 or 46, leave ife at 0, so function
                    // 0 is sent as 1024.
                    int ife = 0;
                    switch (m_aktUC)
                    {
                        case 1:
                            ife = 601;
                            break;
                        case 2:
                            ife = 611;
                            break;
                        case 3:
                            ife = 621;
                            break;
                        case 4:
                            ife = 631;
                            break;
                        case 5:
                            ife = 641;
                            break;
                        case 7:
                            ife = 661;
                            break;
                        case 8:
                            ife = 671;
                            break;
                        case 9:
                            ife = 681;
                            break;
                        case 10:
                            ife = 691;
                            break;
                        case 14:
                            ife = 715;
                            break;
                        case 15:
                            ife = 716;
                            break;
                        case 16:
                            ife = 717;
                            break;
                        case 17:
                            ife = 718;
                            break;
                    }
                    StartInputFunction(ife);
                    break;
            }
        }


        /// <summary>
        /// Returns the point index held in CommonData.HighlightPointIndex.
        /// </summary>
        public int GetPointIndexToHighlight()
        {
            return CommonData.HighlightPointIndex;
        }

        /// <summary>
        /// Returns the CommonData.Labels flag.
        /// </summary>
        public bool EnableCreationOfLabels()
        {
            return CommonData.Labels;
        }

        /// <summary>
        /// Gates every PGDataChanged method; while it is false, value changes are not reported to
        /// the host.
        /// </summary>
        public void SetEnablePGDataChange(bool new_value)
        {
            CommonData.EnablePGDataChange = new_value;
        }

        /// <summary>
        /// Stores a help ID in CommonData, from which GetActualHelpID reads it back.
        /// </summary>
        public void SetActualHelpID(int new_value)
        {
            CommonData.ActualHelpID = new_value;
        }

        public int GetActualHelpID()
        {
            return CommonData.ActualHelpID;
        }

        /// <summary>
        /// Lets the host trigger a kind's change notice directly. Bruestung, Aussparung, the mesh
        /// and other types fall through without a call, and the notices still obey
        /// EnablePGDataChange.
        /// </summary>
        public void UpdatePGData(int iElemType)
        {
            NA_FP_Element_Type_Enum elem = (NA_FP_Element_Type_Enum)iElemType;
            switch (elem)
            {
                case NA_FP_Element_Type_Enum.Platte:
                    PGDataChangedPlatte();
                    break;
                case NA_FP_Element_Type_Enum.Wand:
                    PGDataChangedWand();
                    break;
                case NA_FP_Element_Type_Enum.Stuetze:
                    PGDataChangedStuetze();
                    break;
                case NA_FP_Element_Type_Enum.Unterzug:
                    PGDataChangedUnterzug();
                    break;
                case NA_FP_Element_Type_Enum.Dickenb:
                    PGDataChangedDickenb();
                    break;
                case NA_FP_Element_Type_Enum.Bettungsb:
                    PGDataChangedBettungsb();
                    break;
                case NA_FP_Element_Type_Enum.Tragrichtung:
                    PGDataChangedTragrichtung();
                    break;
                case NA_FP_Element_Type_Enum.Bewehrung:
                    PGDataChangedBewehrung();
                    break;
                case NA_FP_Element_Type_Enum.Punktlast:
                    PGDataChangedPunktlast();
                    break;
                case NA_FP_Element_Type_Enum.Linienlast:
                    PGDataChangedLinienlast();
                    break;
                case NA_FP_Element_Type_Enum.Flaechenlast:
                    PGDataChangedFlaechenlast();
                    break;
                case NA_FP_Element_Type_Enum.Templast:
                    PGDataChangedTemplast();
                    break;
                default:
                    break;
            }

        }

        /// <summary>
        /// Loads a favourite file into a copy of the current data, makes it the active object for
        /// the current kind and re-attaches the handlers.
        /// </summary>
        protected override void LoadFavoritToPalette(string Filename)
        {
            // GetSerializedClass supplies an object of the current kind for the reader; passing it
            // by ref lets FavoritFileRead return another instance.
            AllDataBaseClass dc = DataClass.GetSerializedClass();
            Favorit_ReadWrite.FavoritFileRead(ref dc, Filename);

            switch (m_aktUC)
            {
                case 1:  // Platte
                case 41:
                    m_platte = (Platte_Data)dc;
                    DataClass = m_platte;
                    // Handlers go onto every element of the loaded object, not only onto element
                    // 0.
                    for (int i = 0; i < m_platte.Allgemein.Length; i++)
                        m_platte.Allgemein[i].PGDataChangedEvent += new PGDataChangedDelegate(PGDataChangedPlatte);                    
                    // Raises the change notice once so the host sees the loaded values, subject to
                    // EnablePGDataChange.
                    PGDataChangedPlatte();
                    break;
                case 2:  // Wand
                case 42:
                    m_wand = (Wand_Data)dc;
                    DataClass = m_wand;
                    for (int i = 0; i < m_wand.Allgemein.Length; i++)
                        m_wand.Allgemein[i].PGDataChangedEvent += new PGDataChangedDelegate(PGDataChangedWand);
                    PGDataChangedWand();
                    break;
                case 3:  // Stuetze
                case 43:
                    m_stuetze = (Stuetze_Data)dc;
                    DataClass = m_stuetze;
                    for (int i = 0; i < m_stuetze.Abmessungen.Length; i++)
                    {
                        m_stuetze.Abmessungen[i].PGDataChangedEvent += new PGDataChangedDelegate(PGDataChangedStuetze);
                        m_stuetze.Abmessungen[i].ChangeSvgFileEvent += new Dormebex.NemAll_FemPlatte.Stuetze_Abmessungen.ChangeSvgFileDelegate(m_stuetze.ChangeSvgFile);
                        // The self-assignment after the subscriptions runs the Stuetze_Form setter
                        // with ChangeSvgFile attached, once per element.
                        m_stuetze.Abmessungen[i].Stuetze_Form = m_stuetze.Abmessungen[i].Stuetze_Form;
                    }
                    PGDataChangedStuetze();
                    break;
                case 4:  // Unterzug
                case 44:
                    m_unterzug = (Unterzug_Data)dc;
                    DataClass = m_unterzug;
                    for (int i = 0; i < m_unterzug.Abmessungen.Length; i++)
                    {
                        m_unterzug.Abmessungen[i].PGDataChangedEvent += new PGDataChangedDelegate(PGDataChangedUnterzug);
                        m_unterzug.Abmessungen[i].ChangeSvgFileEvent += new Dormebex.NemAll_FemPlatte.Unterzug_Abmessungen.ChangeSvgFileDelegate(m_unterzug.ChangeSvgFile);
                        // Same self-assignment for the beam's Art, once per element after its
                        // subscriptions.
                        m_unterzug.Abmessungen[i].Art = m_unterzug.Abmessungen[i].Art;
                    }
                    PGDataChangedUnterzug();
                    break;
                case 6:  // Aussparung
                case 46:
                    m_aussparung = (Aussparung_Data)dc;
                    DataClass = m_aussparung;
                    for (int i = 0; i < m_aussparung.Allgemein.Length; i++)
                        m_aussparung.Allgemein[i].PGDataChangedEvent += new PGDataChangedDelegate(PGDataChangedAussparung);
                    PGDataChangedAussparung();
                    break;
                case 7:  // Dickenb
                case 47:
                    m_dickenbereich = (Dickenbereich_Data)dc;
                    DataClass = m_dickenbereich;
                    for (int i = 0; i < m_dickenbereich.Allgemein.Length; i++)
                        m_dickenbereich.Allgemein[i].PGDataChangedEvent += new PGDataChangedDelegate(PGDataChangedDickenb);
                    PGDataChangedDickenb();
                    break;
                case 8:  // Bettungsb
                case 48:
                    m_bettungsbereich = (Bettungsbereich_Data)dc;
                    DataClass = m_bettungsbereich;
                    for (int i = 0; i < m_bettungsbereich.Allgemein.Length; i++)
                        m_bettungsbereich.Allgemein[i].PGDataChangedEvent += new PGDataChangedDelegate(PGDataChangedBettungsb);
                    PGDataChangedBettungsb();
                    break;
                case 9:  // Bewehrung
                case 49:
                    m_bewehrung = (Bewehrung_Data)dc;
                    DataClass = m_bewehrung;
                    for (int i = 0; i < m_bewehrung.Allgemein.Length; i++)
                        m_bewehrung.Allgemein[i].PGDataChangedEvent += new PGDataChangedDelegate(PGDataChangedBewehrung);
                    PGDataChangedBewehrung();
                    break;
                case 10:  // Tragrichtung
                case 50:
                    m_tragrichtung = (Tragrichtungbereich_Data)dc;
                    DataClass = m_tragrichtung;
                    for (int i = 0; i < m_tragrichtung.Allgemein.Length; i++)
                        m_tragrichtung.Allgemein[i].PGDataChangedEvent +=new PGDataChangedDelegate(PGDataChangedTragrichtung);
                    PGDataChangedTragrichtung();
                    break;
                case 14:  // Punktlast
                case 54:
                    m_punktlast = (Punktlast_Data)dc;
                    DataClass = m_punktlast;
                    for (int i = 0; i < m_punktlast.Allgemein.Length; i++)
                        m_punktlast.Allgemein[i].PGDataChangedEvent += new PGDataChangedDelegate(PGDataChangedPunktlast);
                    PGDataChangedPunktlast();
                    break;
                case 15:  // Linienlast
                case 55:
                    m_linienlast = (Linienlast_Data)dc;
                    DataClass = m_linienlast;
                    for (int i = 0; i < m_linienlast.Allgemein.Length; i++)
                        m_linienlast.Allgemein[i].PGDataChangedEvent += new PGDataChangedDelegate(PGDataChangedLinienlast);
                    PGDataChangedLinienlast();
                    break;
                case 16:  // Flaechenlast
                case 56:
                    m_flaechenlast = (Flaechenlast_Data)dc;
                    DataClass = m_flaechenlast;
                    for (int i = 0; i < m_flaechenlast.Allgemein.Length; i++)
                        m_flaechenlast.Allgemein[i].PGDataChangedEvent += new PGDataChangedDelegate(PGDataChangedFlaechenlast);
                    PGDataChangedFlaechenlast();
                    break;
                case 17:  // Templast
                case 57:
                    m_templast = (Templast_Data)dc;
                    DataClass = m_templast;
                    for (int i = 0; i < m_templast.Allgemein.Length; i++)
                        m_templast.Allgemein[i].PGDataChangedEvent += new PGDataChangedDelegate(PGDataChangedTemplast);
                    PGDataChangedTemplast();
                    break;
                case 12:  // Netz
                    m_fenetz = (FENetz_Data)dc;
                    // The mesh keeps a last state (code 12): the DataClass setter would read it over the favourite.
                    RefreshDataClass(m_fenetz);
                    // The mesh object is not indexed, so one subscription is enough.
                    m_fenetz.Allgemein.PGDataChangedEvent += new PGDataChangedDelegate(PGDataChangedNetz);
                    PGDataChangedNetz();
                    break;
                // Code 5, its insert code 45 and any other code load nothing into the palette; the
                // file has still been read above.
                case 5:
                default:
                    break;
            }
            // Refresh runs for every code so the grid redraws from the current DataClass.
            Palette_Ctrl.PGTab_Panel.SelectedPGCtrl().PropGrid.Refresh();
            
        }

        #endregion
    }//End Class NemAll_FemPlatteUC


}
