/*
 * Provides an abstract WinForms palette that wraps a property-grid dialog control (Palette_Ctrl)
 * with a selection combo and tree-list picker at the top and favourites, options and function
 * toolbars at the bottom. Derived classes supply path segments, a registry key, a string table and
 * the reaction to a new selection through the abstract Set* methods. Setting DataClass reads the
 * last-state file, fills the data arrays, hands data and string table to the grid and fills the
 * favourites combo. Palette_UserControl_Load restores the selection and toolbar visibility from
 * the registry, and Palette_UserControl_Close stores them with the last-state file. m_nUpdateTyp
 * links the favourites toolbar handlers to the favourites combo handler, and
 * Palette_Ctrl_SizeChanged redoes the bottom layout after any size or button change.
 */
using System;
using System.Drawing;
using System.Collections;
using System.ComponentModel;
using System.Windows.Forms;
using System.Runtime.InteropServices;
using System.Xml.Serialization;
using System.Reflection;
using System.IO;
using System.Text;
using Microsoft.Win32;

using Dormebex.GeoGraf;
using Dormebex.Interfaces;
using Dormebex.Delegates;
using Dormebex.Resource;
using Dormebex.DordaVik;
using Dormebex.DordaVik.PG_Data;
using Dormebex.DordaVik.PG_PropertyGridEx;
using Dormebex.DordaVik.PG_PropertyGridEx.Misc;
using Dormebex.DordaVik.PG_PropertyGridEx.Design;
using Dormebex.DordaVik.PG_PropertyGridEx.Registered;
using Dormebex.DordaVik.PG_PropertyGridEx.UseInterface;
using Dormebex.DordaVik.PG_PropertyGridEx.UserControls;
using Dormebex.DordaVik.PG_PropertyGridEx.SubControls;
using Dormebex.GeoGraf_Classes;

namespace Dormebex.DordaVik.UserControls
{
	/// <summary>
	/// ---------------------------------------------------------------------------------
	/// Summary description for UserControls : UserControl
	/// ---------------------------------------------------------------------------------
	/// </summary>
	public abstract class Palette_UserControl : System.Windows.Forms.UserControl
	{
      #region Member-Variable

      #region Member-Component
      /// <summary>
      /// Holds the buttons added through AddToolBarButton; the grid tabs get it from
      /// Palette_Ctrl.AddToolbarInAllPGTabs in the DataClass setter.
      /// </summary>
      private System.Windows.Forms.ToolBar tbFunctions;
      /// <summary>
      /// Holds take-over, load and save at image indexes 0, 1 and 2 of ilFavoritsToolBar, set in
      /// Palette_UserControl_Load.
      /// </summary>
      private System.Windows.Forms.ToolBar tbFavorits;
      /// <summary>
      /// Shares ilFavoritsToolBar with tbFavorits; its single button uses image index 3.
      /// </summary>
      private System.Windows.Forms.ToolBar tbOptions;
      private System.Windows.Forms.ToolBarButton tbbTakeOver;
      private System.Windows.Forms.ToolBarButton tbbFavoritsLoad;
      private System.Windows.Forms.ToolBarButton tbbFavoritsSave;
      private System.Windows.Forms.ToolBarButton tbbOptions;
      private System.ComponentModel.IContainer components;
      private System.Windows.Forms.ImageList ilToolBar;
      private System.Windows.Forms.ImageList ilFavoritsToolBar;
      /// <summary>
      /// Item i names the file at favorit_files[i]; cmbFavoritNames_SelectedIndexChanged indexes
      /// favorit_files with SelectedIndex, so both lists must stay in step.
      /// </summary>
      private System.Windows.Forms.ComboBox cmbFavoritNames;
      private System.Windows.Forms.ToolTip ttFavorites;
      #endregion // Member-Component

      #region other
      /// <summary>
      /// Mirrors tbbTakeOver.Enabled; the TakeOverButtonEnabled setter writes both together.
      /// </summary>
      private Boolean m_bTakeOverButtonEnabled = false;
      #endregion // other

		#region UserControls-Variables
      /// <summary>
      /// Parent of every visible child; it is the only control added directly to this UserControl.
      /// </summary>
      protected System.Windows.Forms.Panel palettePanel = null;

      //Zwingend !!!!
      public TreeListCtrl selectionUC = null;
      /// <summary>
      /// Created in InitializeComponent, so it exists from construction on; selectionUC above stays
      /// null unless Palette_UserControl_Load finds a non-empty ini path.
      /// </summary>
      public BaseDLG_Ctrl Palette_Ctrl = null;
      #endregion // UserControls-Variables

      #region Event-Variables
      
      /// <summary>
      /// der Event stellt die ActualDesignMode Methode der CADInterfaceFuntionsClass
      /// ein Delegate ServiceOfDesignMode bereit, damit ist es möglich auf den Designmode der 
      /// CADSystem zuzugreifen 
      /// </summary>
      private ServiceOfDesignMode ActualDesignMode_Event = null;
      /// <summary>
      /// Lets the host answer design-mode queries that Palette_Ctrl forwards through
      /// ReturnDesignMode; with no subscriber the control's own DesignMode is used.
      /// </summary>
      public event ServiceOfDesignMode ActualDesignMode
      {
         add
         {
            ActualDesignMode_Event += value;
         }
         remove
         {
            ActualDesignMode_Event -= value;
         }
      }

      /// <summary>
      /// Raised with tbbTakeOver as sender when the take-over button is clicked.
      /// </summary>
      private EventHandler TakeOverButtonPush_Event = null;
      public event EventHandler TakeOverButtonPush
      {
         add
         {
            TakeOverButtonPush_Event += value;
         }
         remove
         {
            TakeOverButtonPush_Event -= value;
         }
      }
      /// <summary>
      /// Raised for any function-toolbar click, with the clicked ToolBarButton as sender so a
      /// handler can read its Tag.
      /// </summary>
      private EventHandler EventButtonPush_Event = null;
      public event EventHandler EventButtonPush
      {
         add
         {
            EventButtonPush_Event += value;
         }
         remove
         {
            EventButtonPush_Event -= value;
         }
      }
      /// <summary>
      /// Palette_UserControl_Load disables the options button when nobody has subscribed yet, so
      /// subscribe before calling it.
      /// </summary>
      private EventHandler OptionenButtonPush_Event = null;
      public event EventHandler OptionenButtonPush
      {
         add
         {
            OptionenButtonPush_Event += value;
         }
         remove
         {
            OptionenButtonPush_Event -= value;
         }
      }
      /// <summary>
      /// Every item is expected to be an ItemTagValues; the lookups cast with "as" and read
      /// m_strInternalName without a null check.
      /// </summary>
      private System.Windows.Forms.ComboBox cmbSelection;
      /// <summary>
      /// Opens the TreeListForm picker; hidden together with cmbSelection by DisableSelection.
      /// </summary>
      private System.Windows.Forms.Button btnSelection;
      /// <summary>
      /// das Event tritt beim ändern des Selection Combo Box auf
      /// </summary>
      private EventHandler MainSelectionChanged_Event = null;
      /// <summary>
      /// Raised by cmbSelection_SelectedIndexChanged before SelectedListItem is updated, and only
      /// while the combo is enabled.
      /// </summary>
      public event EventHandler MainSelectionChanged
      {
         add
         {
            MainSelectionChanged_Event += value;
         }
         remove
         {
            MainSelectionChanged_Event -= value;
         }
      }
      
      #endregion // Event-Variables
      
      #region datenelemente
      /// <summary>
      /// File paths parallel to the items of cmbFavoritNames, filled by Favorit_ReadWrite.
      /// </summary>
      public System.Collections.ArrayList favorit_files = new System.Collections.ArrayList();
      /// <summary>
      /// Empty until the DataClass setter copies FavoritFileExtension, so the Load event's
      /// favourites fill runs with an empty extension unless DataClass was set earlier.
      /// </summary>
      public String file_extension = string.Empty;
      /// <summary>
      /// Passed by reference to the favourites dialogs and combo fill, which can change it.
      /// </summary>
      public String actual_path = string.Empty;
      #endregion // datenelemente

      #region Private-Variable
      /// <summary>
      /// Lazy cache for ConfigNET; String.Empty means not yet computed.
      /// </summary>
      String m_configNET = string.Empty; 
      /// <summary>
      /// Lazy cache for BaseRegistryKey; String.Empty means not yet computed.
      /// </summary>
      String m_BaseRegistryKey = string.Empty;
      /// <summary>
      /// Rebuilt by the StringTable getter whenever SetStringTableName returns a name different
      /// from m_StringTableName.
      /// </summary>
      NemStringTable m_StringTable = null;
      String m_StringTableName = null;
      #endregion // Private-Variable

      #region Protected Member-Variable
      /// <summary>
      /// Internal name of the current list item, read back by SelectedListItem and used as the
      /// registry default in Palette_UserControl_Load.
      /// </summary>
      protected String m_selectedListItem = string.Empty; 

      /// <summary>
      /// enthält alle für die PropertyGridCtrl relevanten Daten 
      /// </summary>
      private Dormebex.DordaVik.PG_Data.AllDataBaseClass m_dataClass = null;

      /// <summary>
      /// enthält Information um zu verwalten, ob es und welche Updates notwendig sind im PaletUC_ctrl.<br></br>
      /// -1 = noch nicht endgültig inizialisiert<br></br>
      /// 0 = keine Update notwendig<br></br>
      /// 1 = lade oder speichere Favoriten Werte und Update alle Favoriten / Selektions Daten, alle Listen<br></br>
      /// 2 = Update nur Listen<br></br>
      /// </summary>
      protected int m_nUpdateTyp = -1;
      #endregion // Protected Member-Variable

      #region private Member-Variable from Properties
      /// <summary>
      /// Shown state the user chose for tbFunctions; VisibletbFunctions additionally requires at
      /// least one button.
      /// </summary>
      private Boolean m_bVisibletbFunctions = true;
      #endregion // private Member-Variable from Properties

		#endregion // Member-Variable
		
      #region abstract functions - only PaletteUC.cs
      
      /// <summary>
      /// File name inside ConfigurationPath; ConfigurationXMLFile joins the two with a backslash.
      /// </summary>
      protected abstract String SetConfigurationXMLFile();
      /// <summary>
      /// Folder segment below ConfigNET, joined with a backslash.
      /// </summary>
      protected abstract String SetConfigurationPath();
      /// <summary>
      /// An empty result hides the selection row in the constructor and skips building the
      /// selection list in Palette_UserControl_Load. It is called from the base constructor, before
      /// the derived constructor body runs.
      /// </summary>
      protected abstract String SetIniFilesPath();
      /// <summary>
      /// Appended directly to BaseRegistryKey, which already ends in a backslash.
      /// </summary>
      protected abstract String SetRegistryKey();
      /// <summary>
      /// Called by the SelectedListItem setter after m_selectedListItem holds the new internal
      /// name.
      /// </summary>
      public abstract void SetActualSelectedItemToUC();
      # region StringTable and his requirements
      /// <summary>
      /// Assembly whose resources the StringTable getter passes to NemStringTable.
      /// </summary>
      protected abstract System.Reflection.Assembly SetAssemblyWithStringTable();
      protected abstract String SetStringTableName();
      # endregion // StringTable and his requirements

      /// <summary>
      /// wird aufgerufen von der Eigenschaft DataClass
      /// wird vor der Eigenschaft DataClass benötigten Computation aufgerufen 
      /// </summary>
      protected abstract void InitializeDataClassDelegates();
      #endregion // abstract functions - only PaletteUC.cs

      #region virtuelle functions
      /// <summary>
      /// Hook run last in LoadFavoritToPalette, after the grid and every delegate hold the loaded
      /// data class.
      /// </summary>
      protected virtual void PrivatFunctionAfterLoadFavoritValues() { }
      #endregion // virtuelle functions

      #region public properties
      # region Configuration Info
      /// <summary>
      /// For segments "Pal" and "pal.xml" this yields ConfigNET + "\Pal\pal.xml".
      /// </summary>
      public String ConfigurationXMLFile
      {
         get
         {
            return (this.ConfigurationPath + "\\" + this.SetConfigurationXMLFile());
         }
      }
      /// <summary>
      /// ConfigNET plus a backslash and the derived folder segment.
      /// </summary>
      public String ConfigurationPath
      {
         get
         {
            return ( ConfigNET + "\\" + SetConfigurationPath());
         }
      }
      /// <summary>
      /// Built like ConfigurationPath but from SetIniFilesPath; an empty segment still yields a
      /// path ending in a backslash.
      /// </summary>
      public String IniFilesPath
      {
         get
         {
            return ( ConfigNET + "\\" + SetIniFilesPath());
         }
      }
      /// <summary>
      /// For a derived key "Stairs" this is the resource base string + "\NET_Palette\Stairs",
      /// opened under HKEY_CURRENT_USER by Load, Close and RefreshDataClass.
      /// </summary>
      public String MainRegistryKey
      {
         get
         {
            return(BaseRegistryKey + this.SetRegistryKey()); 
         }
      }
      private String ConfigNET
      {
         get
         {
            // Computed once; the ETC path is concatenated with "Config.Net" without an added
            // separator.
            if (m_configNET == String.Empty)
            {
               m_configNET = NemAll_FileAccess.GetETCPath() + "Config.Net";
            }
            return m_configNET;
         }
      }
      private String BaseRegistryKey
      {
         get
         {
            if (m_BaseRegistryKey == String.Empty)
            {
               // Computed once and cached for every later MainRegistryKey read.
               m_BaseRegistryKey = NemAll_Reg.NSYST_GetResRegBaseStr() + "\\NET_Palette\\";
            }
            return m_BaseRegistryKey;
         }
      }
      # endregion // Configuration Info

      # region StringTable of Assembly
      public NemStringTable StringTable
      {
         get
         {
            String name = SetStringTableName();
            // SetStringTableName is asked on every read, so a derived class can switch tables by
            // returning another name.
            if (m_StringTable == null || m_StringTableName != name)
            {
               // The thread language is set before the table is created. The table is built again
               // only for another name (011 names one per element), so a later language change
               // does not reload it.
               NemAll_UtilityLanguage.SetLanguageForThread();
               m_StringTableName = name;
               m_StringTable = new NemStringTable(SetAssemblyWithStringTable(), name);
            }
            return m_StringTable;
         }
      }
      # endregion // StringTable of Assembly

      /// <summary>
      /// Return dynamic file name with file path for last state of <see cref="PG_Data.AllDataBaseClass">AllDataBaseClass</see>
      /// </summary>
      /// <param name="adc"><see cref="PG_Data.AllDataBaseClass">AllDataBaseClass</see></param>
      /// <returns>Return dynamic file name with file path for last state of <see cref="PG_Data.AllDataBaseClass">AllDataBaseClass</see></returns>
      public String GetLastStateFileName( Object adc)
      {
         // A null argument falls back to the current data class; only the runtime type of the
         // object matters.
         if ( adc != null)
         {
            return (GetStaticLastStateFileName( adc));
         }
         // With no argument and no data class set, GetStaticLastStateFileName receives null and
         // GetType throws.
         return (GetStaticLastStateFileName( m_dataClass));
      }

      /// <summary>
      /// Return dynamic file name with file path for last state of <see cref="PG_Data.AllDataBaseClass">AllDataBaseClass</see>
      /// </summary>
      /// <param name="adc"><see cref="PG_Data.AllDataBaseClass">AllDataBaseClass</see></param>
      /// <returns>Return dynamic file name with file path for last state of <see cref="PG_Data.AllDataBaseClass">AllDataBaseClass</see></returns>
      public static String GetStaticLastStateFileName( Object adc)
      {
         // The file name follows the runtime type, so every instance of one data class type shares
         // one last-state file.
         Type t = adc.GetType();
         // An object of a type named Wall gives the USR path + "\Wall_last.xml".
         String FileName = NemAll_FileAccess.GetUSRPath() + "\\" 
                         + t.Name + "_last.xml";
         return( FileName);
      }

      /// <summary>
      /// Save last state for a <see cref="PG_Data.AllDataBaseClass">AllDataBaseClass</see> Object in the file 
      /// <see cref="GetStaticLastStateFileName">GetStaticLastStateFileName</see>
      /// </summary>
      public virtual void Write_LastState()
      {
         // Does nothing before a data class has been set.
         if ( m_dataClass != null)
         {
            // Now write last state
            Favorit_ReadWrite.FavoritFileWrite( m_dataClass, GetLastStateFileName( null));
         }
      }

      /// <summary>
      /// Read last set ListItem, if File <see cref="GetStaticLastStateFileName">GetStaticLastStateFileName</see> existed
      /// </summary>
      public virtual Boolean Read_LastState()
      {
         // Also throws before a data class is set, because GetLastStateFileName then calls GetType
         // on null.
         String FileName = GetLastStateFileName( null);
         if ( System.IO.File.Exists( FileName))
         {
            // The data class the grid already shows had its last state read when it was set
            // (DataClass): the host's call after SetActualSelectedItemToUC keeps that one object.
            if ( m_dataClass != null && m_dataClass != Palette_Ctrl.DataClass)
            {
               // The file is read into a fresh serialized copy, which then replaces m_dataClass.
               // Returns false when no file exists, no data class is set or the grid shows it already.
               AllDataBaseClass adc = m_dataClass.GetSerializedClass();
               // The return value of the read is not checked; the copy replaces m_dataClass either
               // way.
               Favorit_ReadWrite.FavoritFileRead( ref adc, FileName);
               m_dataClass = adc;
               // The fresh copy needs its delegates set up before the grid or the derived class
               // uses it.
               m_dataClass.InitDataClassDelegats();
               return ( true);
            }
         }
         return ( false);
      }

      /// <summary>
      /// Setting this runs the whole initialisation path; the value must not be null, because the
      /// arrays or lists of it are used without a check.
      /// </summary>
      public AllDataBaseClass DataClass
      {
         get
         {
            return m_dataClass;
         }
         set
         {
            // vorher Update des Tabs nicht durchführen.
            m_nUpdateTyp = -1;

            // Assigned before Read_LastState, which reads and may replace m_dataClass.
            m_dataClass = value;

            Boolean LastStateRead = Read_LastState();
            // Arrays are rebuilt when no last state was read, or when the read left either list
            // empty.
            if ( !LastStateRead
            ||   m_dataClass.dataobjects.Count == 0 
            ||   m_dataClass.alldataobjects.Count == 0)
            {
               m_dataClass.FillPrivateArray();
               m_dataClass.FillAllPrivateArray();
            }

            // The grid gets the final object, which after a last-state read is the deserialized
            // copy rather than the value passed in.
            Palette_Ctrl.SetDataClass(m_dataClass, StringTable);

            // Attaches the function toolbar to every grid tab, with the current visibility flag.
            Palette_Ctrl.AddToolbarInAllPGTabs( tbFunctions, m_bVisibletbFunctions);

            this.file_extension = m_dataClass.FavoritFileExtension;
            // Refills the favourites combo for the data class's extension; a resulting selection
            // change reaches cmbFavoritNames_SelectedIndexChanged with m_nUpdateTyp at -1, which
            // loads the selected favourite.
            Favorit_ReadWrite.FavoritComboInit( ref actual_path, m_dataClass.FavoritFileExtension, 
               ref this.cmbFavoritNames, ref this.ttFavorites, ref favorit_files);

            // Runs last, once the grid, toolbar and favourites are set up.
            InitializeDataClassDelegates();
         }
      }
      
      /// <summary>
      /// es wird die Data class ersetzt, ohne Abfrage des Last Saved Files aus Registry.
      /// von MakeLangGUI verwendet.
      /// </summary>
      /// <param name="newValue"></param>
      public void RefreshDataClass( AllDataBaseClass newValue)
      {
         // Unlike the DataClass setter, this always rebuilds both arrays and never reads the
         // last-state file or touches the favourites.
         this.m_dataClass = newValue;
         this.m_dataClass.FillPrivateArray();
         this.m_dataClass.FillAllPrivateArray();
         Palette_Ctrl.SetDataClass( m_dataClass, StringTable);
         // Grid settings are reloaded from the registry only when the palette key already exists.
         RegistryKey rkMain = Registry.CurrentUser.OpenSubKey(MainRegistryKey);
         if ( rkMain != null)
         {
            Palette_Ctrl.Loading( rkMain);
         }
         InitializeDataClassDelegates();
      }

      /// <summary>
      /// Zugriff auf das Dlg. Control
      /// </summary>
      public BaseDLG_Ctrl DLG_Ctrl
      {
         get
         {
            return Palette_Ctrl;
         }
      }

      /// <summary>
      /// Exposes the selection combo; item changes made through it trigger
      /// cmbSelection_SelectedIndexChanged like user changes.
      /// </summary>
      public ComboBox ComboBox_Selection
      {
         get { return cmbSelection; }
      }

      /// <summary>
      /// Exposes the picker button; its Click handler btnSelection_Click stays attached.
      /// </summary>
      public Button Button_Selection
      {
         get { return btnSelection; }
      }

      /// <summary>
      /// Holds the internal name of an ItemTagValues item, not its display text.
      /// </summary>
      public String SelectedListItem
      {
         get { return m_selectedListItem; }
         // The setter runs even when the value is unchanged; callers such as
         // cmbSelection_SelectedIndexChanged compare first.
         set
         {
            m_selectedListItem = value;
            // The derived update is enclosed between two host messages that both carry the new
            // internal name.
            Allg2000FC.SendFunctionMessage( 42, 2025, false, 0, 0.0, new StringBuilder( m_selectedListItem));
            SetActualSelectedItemToUC();
            Allg2000FC.SendFunctionMessage( 42, 2026, false, 0, 0.0, new StringBuilder( m_selectedListItem));
         }
      }

      public Boolean VisibletbFunctions
      {
         get
         {
            // True only when at least one function button exists and the user has not hidden the
            // toolbar.
            return ((tbFunctions.Buttons.Count > 0) && m_bVisibletbFunctions);
         }
         set
         {
            m_bVisibletbFunctions = value;
         }
      }

      /// <summary>
      /// The getter returns the cached field, which matches the button once any set has gone
      /// through.
      /// </summary>
      public Boolean TakeOverButtonEnabled
      {
         get
         {
            return m_bTakeOverButtonEnabled;
         }
         set
         {
            // Compares with the button, not the field, so a set that matches the button's state
            // writes nothing.
            if ( value != tbbTakeOver.Enabled)
            {
               m_bTakeOverButtonEnabled = value;
               tbbTakeOver.Enabled = m_bTakeOverButtonEnabled;
            }
         }
      }


      /// <summary>
      /// zum gegebenen Index im ComboBox der PaletUC wird der Text
      /// geliefert,welcher im entsprechenden Tag steht.
      /// es muß nicht der CurrentText sein!
      /// </summary>
      /// <param name="ID"></param>
      /// <returns></returns>
      public String SelectedListItemText(String ID)
      {
         // Linear search by internal name; the first match wins, and no match gives String.Empty.
         for ( Int32 cmbI = 0; cmbI < this.cmbSelection.Items.Count; cmbI++)
         {
           // CompareTo is a culture-sensitive comparison; zero means equal.
           if(( this.cmbSelection.Items[cmbI] as ItemTagValues).m_strInternalName.CompareTo( ID) == 0)
           {
             return ( (this.cmbSelection.Items[cmbI] as ItemTagValues).m_strName);
           }
         }
         return ( String.Empty);
      }
      #endregion // public properties

      #region UserControls-Eventhandler

      /// <summary>
      /// Wired to TreeListCtrl.CloseUC_and_StartNext in Palette_UserControl_Load, so a double-click
      /// in the list selects that item.
      /// </summary>
      public void selectionUC_DoubleClick_event( string selectedItemInternalText)
      {
         SelectedListItem = selectedItemInternalText;
      }


      #endregion // UserControls-Eventhandler
		
		#region Constructors
		/// <summary>
		/// Only designer layout and event wiring happen here; data, images and registry state come
		/// later from DataClass and Palette_UserControl_Load.
		/// </summary>
		public Palette_UserControl()
		{
			// This call is required by the Windows.Forms Designer.
			InitializeComponent();

         // Calls the derived override during base construction.
         if( SetIniFilesPath() == String.Empty)
         {
            DisableSelection();
         }
         //--- den Font Typ vom Dialogframe, als IconFont, übergeben wil im UCs ist der Font static !!!
         Font IconFont = user32.SystemFonts.IconTitleFont;
         // Without a system icon font the designer's 8.25 pt font stays.
         if ( IconFont != null)
         {
            cmbSelection.Font = IconFont;
            cmbFavoritNames.Font = IconFont;
         }

         //--- den Designmode für die UserControls beim ändern der
         //--- PropertyGridEx bekannt machen
         this.Palette_Ctrl.ActualDesignMode += new ServiceOfDesignMode(ReturnDesignMode);

         //--- Funktions ToolBar im Menü Vorbereiten
         this.Palette_Ctrl.ExistFunctionToolbar += new EventHandler(DLG_Ctrl_ExistFunctionToolbar);
         //--- Change visibility Function Toolbar
         this.Palette_Ctrl.ChangeVisibilityFunctionToolbar += new EventHandler(DLG_Ctrl_ChangeVisibilityFunctionToolbar);

         // Runs the bottom-row layout once for the designer sizes; with width 400 the favourites
         // combo gets 400 - (22 + 72 + 2) = 304 pixels.
         this.Palette_Ctrl_SizeChanged();

      }
      #endregion // Constructors

      /// <summary>
      /// Raised by Palette_Ctrl when the user switches the function toolbar on or off.
      /// </summary>
      private void DLG_Ctrl_ChangeVisibilityFunctionToolbar( object sender, EventArgs e)
      {
         // Toggles rather than sets, so each event flips the state once.
         m_bVisibletbFunctions = !m_bVisibletbFunctions;
         Palette_Ctrl_SizeChanged();
      }

      /// <summary>
      /// Raised by Palette_Ctrl with a menu item as sender to let this control show and tick it.
      /// </summary>
      private void DLG_Ctrl_ExistFunctionToolbar( object sender, EventArgs e)
      {
         // Other sender types are ignored.
         if ( sender is System.Windows.Forms.MenuItem)
         {
            // A toolbar without buttons has its menu entry hidden; otherwise the tick mirrors
            // m_bVisibletbFunctions.
            if ( this.tbFunctions.Buttons.Count == 0)
            {
               (sender as System.Windows.Forms.MenuItem).Visible = false;
            }
            else
            {
               (sender as System.Windows.Forms.MenuItem).Visible = true;
               if ( m_bVisibletbFunctions == false)
               {
                  (sender as System.Windows.Forms.MenuItem).Checked = false;
               }
               else
               {
                  (sender as System.Windows.Forms.MenuItem).Checked = true;
               }
            }
         }
      }

      /// <summary>
      /// setzt die natürliche Höhe an, indem die Selection weggefallen wird
      /// und die Selektion und die Selektions Button versteckt werden
      /// </summary>
      public void DisableSelection()
      {
        
         // Hides the top selection row and gives its space to the grid.
         cmbSelection.Visible = false;
         btnSelection.Visible = false;
        
         // Adds the 22 pixels of the selection row, e.g. the designer height 534 becomes 556, and
         // moves the grid to y 0.
         this.Palette_Ctrl.Size = new Size( this.Palette_Ctrl.Size.Width, (this.Palette_Ctrl.Size.Height + 22));
         this.Palette_Ctrl.Location = new Point( 0, 0);
      }
      
      /// <summary>
      /// Disabling the control disables every child, including the grid and the toolbars.
      /// </summary>
      public void EnableControl( Boolean enable)
      {
         this.Enabled = enable;
      }

      /// <summary>
      /// Requires selectionUC, which only exists after Palette_UserControl_Load ran with a
      /// non-empty ini path.
      /// </summary>
      public void Load_SelectionData(String lokal_path)
      {
         // An empty path leaves the combo untouched.
         if(lokal_path != String.Empty)
         {
            selectionUC.ComboBoxItemsInit( lokal_path, ref cmbSelection);
         }
      }

      /// <summary>
      /// Fills the combo in the same way as the one-argument overload.
      /// </summary>
      public void Load_SelectionData(String lokal_path, String LastSelectedItem)
      {
         if(lokal_path != String.Empty)
         {
            selectionUC.ComboBoxItemsInit( lokal_path, ref cmbSelection);
         }
      }

      /// <summary>
      /// ---------------------------------------------------------------------------------
      /// rückgabe des Designmode
      /// </summary>
      /// <returns></returns>
      private Boolean ReturnDesignMode()
      {
         // With several subscribers a multicast delegate returns the result of the last one
         // called.
         if ( ActualDesignMode_Event != null)
            return ActualDesignMode_Event();
         // Fallback when no host has subscribed.
         return DesignMode;
      }

      #region properties FavoritFunction

      /// <summary>
      /// Exposes the function toolbar; buttons added directly bypass the image and width handling
      /// of AddToolBarButton.
      /// </summary>
      public ToolBar ToolBarFunctionsControl
      {
         get { return tbFunctions;}
      }

      public ToolBar ToolBarFavoritsControl
      {
         get { return tbFavorits;}
      }

      public ComboBox ComboFavoritsNames
      {
         get { return cmbFavoritNames;}
      }

      #endregion // properties FavoritFunction

		#region Clean up any resources being used
		/// <summary>
		/// Disposes the designer container, which holds both image lists and the tooltip; child
		/// controls are disposed through base.Dispose.
		/// </summary>
		protected override void Dispose(bool disposing)
		{
			if(disposing)
			{
            if(components != null)
            {
               components.Dispose();
            }
			}
		
			base.Dispose(disposing);
		}
		#endregion // Clean up any resources being used

		#region Component Designer generated code
		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
         this.components = new System.ComponentModel.Container();
         this.palettePanel = new System.Windows.Forms.Panel();
         this.btnSelection = new System.Windows.Forms.Button();
         this.cmbSelection = new System.Windows.Forms.ComboBox();
         this.cmbFavoritNames = new System.Windows.Forms.ComboBox();
         this.tbFunctions = new System.Windows.Forms.ToolBar();
         this.ilToolBar = new System.Windows.Forms.ImageList(this.components);
         this.tbFavorits = new System.Windows.Forms.ToolBar();
         this.tbbTakeOver = new System.Windows.Forms.ToolBarButton();
         this.tbbFavoritsLoad = new System.Windows.Forms.ToolBarButton();
         this.tbbFavoritsSave = new System.Windows.Forms.ToolBarButton();
         this.tbOptions = new System.Windows.Forms.ToolBar();
         this.tbbOptions = new System.Windows.Forms.ToolBarButton();
         this.ilFavoritsToolBar = new System.Windows.Forms.ImageList(this.components);
         this.Palette_Ctrl = new Dormebex.DordaVik.UserControls.BaseDLG_Ctrl();
         this.ttFavorites = new System.Windows.Forms.ToolTip(this.components);
         this.palettePanel.SuspendLayout();
         this.SuspendLayout();
         // 
         // palettePanel
         // 
         this.palettePanel.Anchor = (((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
               | System.Windows.Forms.AnchorStyles.Left)
               | System.Windows.Forms.AnchorStyles.Right)));
         this.palettePanel.Controls.AddRange(new System.Windows.Forms.Control[] {
                                                                          this.btnSelection,
                                                                          this.cmbSelection,
                                                                          this.cmbFavoritNames,
                                                                          this.tbFavorits,
                                                                          this.tbOptions,
                                                                          this.Palette_Ctrl});
         this.palettePanel.Location = new System.Drawing.Point( 0, 0);
         this.palettePanel.Name = "palettePanel";
         this.palettePanel.Size = new System.Drawing.Size(400, 600);
         this.palettePanel.TabIndex = 0;
         // 
         // btnSelection
         // 
         this.btnSelection.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
         this.btnSelection.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
         this.btnSelection.Location = new System.Drawing.Point(380, 1);
         this.btnSelection.Name = "btnSelection";
         this.btnSelection.Size = new System.Drawing.Size(19, 19);
         this.btnSelection.TabIndex = 2;
         this.btnSelection.Click += new System.EventHandler(btnSelection_Click);
         // 
         // cmbSelection
         // 
         this.cmbSelection.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left)
               | System.Windows.Forms.AnchorStyles.Right)));
         this.cmbSelection.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
         this.cmbSelection.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
         this.cmbSelection.Location = new System.Drawing.Point(0, 0);
         this.cmbSelection.Name = "cmbSelection";
         this.cmbSelection.Size = new System.Drawing.Size(378, 21);
         this.cmbSelection.TabIndex = 1;
         this.cmbSelection.MaxDropDownItems = 18;
         this.cmbSelection.SelectedIndexChanged += new System.EventHandler(cmbSelection_SelectedIndexChanged);
         // 
         // cmbFavoritNames
         // 
         this.cmbFavoritNames.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
         this.cmbFavoritNames.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
         this.cmbFavoritNames.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
         this.cmbFavoritNames.Location = new System.Drawing.Point(72, 578);
         this.cmbFavoritNames.Name = "cmbFavoritNames";
         this.cmbFavoritNames.Size = new System.Drawing.Size(78, 21);
         this.cmbFavoritNames.TabIndex = 4;
         this.cmbFavoritNames.SelectedIndexChanged += new System.EventHandler(cmbFavoritNames_SelectedIndexChanged);
         // 
         // tbFunctions
         // 
         this.tbFunctions.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
         this.tbFunctions.Appearance = System.Windows.Forms.ToolBarAppearance.Flat;
         this.tbFunctions.AutoSize = false;
         this.tbFunctions.ButtonSize = new System.Drawing.Size(18, 18);
         this.tbFunctions.Divider = false;
         this.tbFunctions.Dock = System.Windows.Forms.DockStyle.Fill;
         this.tbFunctions.DropDownArrows = true;
         this.tbFunctions.ImageList = this.ilToolBar;
         this.tbFunctions.Location = new System.Drawing.Point(2, 2);
         this.tbFunctions.Name = "tbFunctions";
         this.tbFunctions.ShowToolTips = true;
         this.tbFunctions.Size = new System.Drawing.Size(0, 22);
         this.tbFunctions.TabIndex = 5;
         this.tbFunctions.Wrappable = false;
         this.tbFunctions.ButtonClick += new System.Windows.Forms.ToolBarButtonClickEventHandler(this.tbFunctions_ButtonClick);
         // 
         // ilToolBar
         // 
         this.ilToolBar.ImageSize = new System.Drawing.Size(16, 16);
         this.ilToolBar.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit;
         this.ilToolBar.TransparentColor = System.Drawing.Color.Transparent;
         // 
         // tbFavorits
         // 
         this.tbFavorits.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
         this.tbFavorits.Appearance = System.Windows.Forms.ToolBarAppearance.Flat;
         this.tbFavorits.AutoSize = false;
         this.tbFavorits.Buttons.AddRange(new System.Windows.Forms.ToolBarButton[] {
                                                                                       this.tbbTakeOver,
                                                                                       this.tbbFavoritsLoad,
                                                                                       this.tbbFavoritsSave});
         this.tbFavorits.ButtonSize = new System.Drawing.Size(18, 18);
         this.tbFavorits.Divider = false;
         this.tbFavorits.Dock = System.Windows.Forms.DockStyle.None;
         this.tbFavorits.DropDownArrows = true;
         this.tbFavorits.ImageList = this.ilFavoritsToolBar;
         this.tbFavorits.Location = new System.Drawing.Point(0, 578);
         this.tbFavorits.Name = "tbFavorits";
         this.tbFavorits.ShowToolTips = true;
         this.tbFavorits.Size = new System.Drawing.Size(72, 22);
         this.tbFavorits.TabIndex = 6;
         this.tbFavorits.Wrappable = false;
         this.tbFavorits.ButtonClick += new System.Windows.Forms.ToolBarButtonClickEventHandler(this.tbFavorits_ButtonClick);
         // 
         // tbOptions
         // 
         this.tbOptions.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
         this.tbOptions.Appearance = System.Windows.Forms.ToolBarAppearance.Flat;
         this.tbOptions.AutoSize = false;
         this.tbOptions.Buttons.AddRange(new System.Windows.Forms.ToolBarButton[] {
                                                                                      this.tbbOptions});
         this.tbOptions.ButtonSize = new System.Drawing.Size(18, 18);
         this.tbOptions.Divider = false;
         this.tbOptions.Dock = System.Windows.Forms.DockStyle.None;
         this.tbOptions.DropDownArrows = true;
         this.tbOptions.ImageList = this.ilFavoritsToolBar;
         this.tbOptions.Location = new System.Drawing.Point(378, 578);
         this.tbOptions.Name = "tbFavorits";
         this.tbOptions.ShowToolTips = true;
         this.tbOptions.Size = new System.Drawing.Size(22, 22);
         this.tbOptions.TabIndex = 6;
         this.tbOptions.Wrappable = false;
         this.tbOptions.ButtonClick += new System.Windows.Forms.ToolBarButtonClickEventHandler(this.tbOptions_ButtonClick);
         // 
         // ilFavoritsToolBar
         // 
         this.ilFavoritsToolBar.ImageSize = new System.Drawing.Size(16, 16);
         this.ilFavoritsToolBar.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit;
         this.ilFavoritsToolBar.TransparentColor = System.Drawing.Color.Transparent;
         // 
         // Palette_Ctrl
         // 
         this.Palette_Ctrl.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
               | System.Windows.Forms.AnchorStyles.Left)
               | System.Windows.Forms.AnchorStyles.Right)));
         this.Palette_Ctrl.CancelButtonVisible = false;
         this.Palette_Ctrl.DesignOfTopSelection = Dormebex.DordaVik.UserControls.DesignOfSelection.TabButtons;
         this.Palette_Ctrl.DesignOfTreeItems = Dormebex.DordaVik.UserControls.DesignOfTree.Tree_One_Level;
         this.Palette_Ctrl.FavoritVisible = false;
         this.Palette_Ctrl.GrafikVisible = true;
         this.Palette_Ctrl.LabelVisible = true;
         this.Palette_Ctrl.Location = new System.Drawing.Point(0, 22);
         this.Palette_Ctrl.Name = "Palette_Ctrl";
         this.Palette_Ctrl.OKButtonVisible = false;
         this.Palette_Ctrl.SelectedItemTreeCtrl = 0;
         this.Palette_Ctrl.SelectedTabItemIndex = 0;
         this.Palette_Ctrl.Size = new System.Drawing.Size(400, 534);
         this.Palette_Ctrl.TabButtons_Side = Dormebex.DordaVik.UserControls.ButtonSide.Left;
         this.Palette_Ctrl.TabIndex = 3;
         this.Palette_Ctrl.TreeMinCountOfItems = 3;
         this.Palette_Ctrl.TreeVisible = true;
         // 
         // Palette_UserControl
         // 
         this.Controls.Add( this.palettePanel);
         this.Name = "Palette_UserControl";
         this.Size = new System.Drawing.Size(400, 600);
         this.Load += new System.EventHandler(this.Favorit_Ctrl_Load);
         this.palettePanel.ResumeLayout(false);
         this.ResumeLayout(false);

		}
		#endregion // Component Designer generated code

      #region Toolbar-Funktions

      /// <summary>
      /// Reached for every function button, including those added with AddToolBarButtonFromEvent,
      /// whose Tag holds their event ID.
      /// </summary>
      protected virtual void tbFunctions_ButtonClick(object sender, System.Windows.Forms.ToolBarButtonClickEventArgs e)
      {
         if (e.Button != null)
         {
            if (EventButtonPush_Event != null)
               EventButtonPush_Event( e.Button, EventArgs.Empty);
         }
      }

      /// <summary>
      /// Only tbbOptions is forwarded; a click on the toolbar outside it is ignored.
      /// </summary>
      protected virtual void tbOptions_ButtonClick(object sender, System.Windows.Forms.ToolBarButtonClickEventArgs e)
      {
         if ( e.Button == tbbOptions)
         {
            if (OptionenButtonPush_Event != null)
               OptionenButtonPush_Event( tbbOptions, EventArgs.Empty);
         }
      }

      /// <summary>
      /// Take-over is forwarded to subscribers; load and save go through the favourites dialogs and
      /// then sync the favourites combo.
      /// </summary>
      protected virtual void tbFavorits_ButtonClick(object sender, System.Windows.Forms.ToolBarButtonClickEventArgs e)
      {
         if ( e.Button == tbbTakeOver)
         {
            if ( TakeOverButtonPush_Event != null)
               TakeOverButtonPush_Event( tbbTakeOver, EventArgs.Empty);
         }
         else if ( e.Button == tbbFavoritsLoad)
         {
				// hole Datei nach dem Dlg.
            String filename = Favorit_ReadWrite.OpenFavoritDlg( this.file_extension, ref actual_path);

				// lade Favoriten und setze nach den geänderten Favoriten das Tab
            if ( filename != String.Empty
            &&   m_dataClass != null)
            {
               // Loading replaces the grid's data class with the file's contents.
               LoadFavoritToPalette( filename);
               // Set after loading, so a combo change caused by adding the file only resets the
               // flag instead of loading the file a second time.
               m_nUpdateTyp = 2;

               // setzte die neuen Favoriten in die Favoriten combo ein
               Favorit_ReadWrite.AddFavoritFileToCombo( ref favorit_files, ref this.cmbFavoritNames, ref this.ttFavorites, filename, true);
            }
         }
         else if ( e.Button == tbbFavoritsSave)
         {
				// hole Datei nach dem Dlg.
            String filename = Favorit_ReadWrite.StoreFavoritDlg( this.file_extension, ref actual_path);

				// speichere Favoriten und update nach Favorit das Tab
            if ( filename != String.Empty
            &&   m_dataClass != null)
            {
               // Saves the data class as it is now shown.
               Favorit_ReadWrite.FavoritFileWrite( m_dataClass, filename);

               // Makes the next favourites combo change call UpdateFavoritToPalette rather than
               // load the saved file back.
               m_nUpdateTyp = 1;

               // setzte die neuen Favoriten in die Favoriten combo ein
               Favorit_ReadWrite.AddFavoritFileToCombo( ref favorit_files, ref this.cmbFavoritNames, ref this.ttFavorites, filename, true);
            }
         }
      }

      /// <summary>
      /// m_nUpdateTyp decides whether a change comes from the user or from a preceding load or
      /// save.
      /// </summary>
      private void cmbFavoritNames_SelectedIndexChanged( object sender, System.EventArgs e)
      {
         if ( this.cmbFavoritNames.SelectedIndex > -1)
         {
            // For -1 (after DataClass) or 0 a combo change loads that favourite file.
            if ( m_nUpdateTyp <= 0)
            {
               m_nUpdateTyp = 0;
               // The cast assumes the entry at that index is a string path.
               this.LoadFavoritToPalette( (String) favorit_files[this.cmbFavoritNames.SelectedIndex]);
            }
            else if ( m_nUpdateTyp == 1)
            {
               // update Favoriten Combo
               this.UpdateFavoritToPalette( (String) favorit_files[this.cmbFavoritNames.SelectedIndex]);
               // Reset after the update, so the next change is treated as a user choice.
               m_nUpdateTyp = 0;
            }
            else if ( m_nUpdateTyp == 2)
            {
               // A change following a load was already applied, so nothing is loaded.
               m_nUpdateTyp = 0;
            }
         }

         // Shows the full path of the chosen favourite as tooltip, whatever branch ran.
         if ( this.cmbFavoritNames.SelectedIndex > -1)
         {
            ttFavorites.SetToolTip( this.cmbFavoritNames, (String) favorit_files[this.cmbFavoritNames.SelectedIndex]);
         }
      }

      /// <summary>
      /// lade die Favoriten aus der selektierten Favoriten Datei
      /// </summary>
      protected virtual void LoadFavoritToPalette( String Filename)
      {
         // Requires a data class; the file is read into a fresh serialized copy so the current
         // object stays intact when reading fails.
         AllDataBaseClass adc = this.DataClass.GetSerializedClass();

         // On false the method returns and the palette keeps its current data.
         Boolean b = Favorit_ReadWrite.FavoritFileRead( ref adc, Filename);
         if ( !b)
         {
            return;
         }

         // From here the copy replaces the data class for every other member.
         this.m_dataClass = adc;

         // Order matters: the grid gets the new object first, then its own delegates, then the
         // derived delegates, then the hook.
         this.DLG_Ctrl.SetDataClass( this.m_dataClass, StringTable);

         this.m_dataClass.InitDataClassDelegats();

         this.InitializeDataClassDelegates();

         this.PrivatFunctionAfterLoadFavoritValues();

      }

      /// <summary>
      /// die String der Favoriten Datei
      /// </summary>
      private void UpdateFavoritToPalette( String Filename)
      {
         // Passes the current path, extension, combo and file list; the file name given to this
         // method is not passed on.
         Favorit_ReadWrite.CloseFavoritToRegister( ref actual_path, file_extension, ref cmbFavoritNames, ref favorit_files);
      }

      #endregion // Toolbar-Funktions

      #region Favorit-Functions

      /// <summary>
      /// Builds a function button from host IDs: the tooltip from a text ID, the Tag from the event
      /// ID and the icon from a resource ID.
      /// </summary>
      public void AddToolBarButtonFromEvent(Int32 index, UInt32 eventID, UInt32 llText, UInt32 resIDB)
      {
         System.Windows.Forms.ToolBarButton tbb = new System.Windows.Forms.ToolBarButton();

         // Event ID 0 adds a separator, which gets no tooltip, tag or image.
         if (eventID == 0)
         {
            tbb.Style = ToolBarButtonStyle.Separator;
            AddToolBarButton(index, tbb);
            return;
         }
         tbb.ToolTipText = NemAll_UtilityGeneral.LL_get_text( (Int32) llText);
         // Stored as a boxed UInt32, so handlers must unbox it as UInt32.
         tbb.Tag = eventID;
         // The raw resource ID is cast straight to GrResourcesType.
         AddToolBarButton(index, tbb, (GrResourcesType)resIDB);
      }

      /// <summary>
      /// A button that already has an image index keeps it; only a button without one gets an icon.
      /// </summary>
      public void AddToolBarButton(Int32 insertAt, System.Windows.Forms.ToolBarButton tbb, GrResourcesType iconIndex)
      {
         if (tbb.ImageIndex == -1)
         {
            IntPtr h = IntPtr.Zero;
            // The new image goes to the end, so its index is the count before adding, e.g. 3
            // images already give index 3.
            Int32 imgListIndex = ilToolBar.Images.Count;
 
            // Asks the host for the bitmap with the control colour as background.
            h = NemAll_GrResources.getGDIBitmap(iconIndex, SystemColors.Control);
            if (h != IntPtr.Zero)
            {
               ilToolBar.Images.Add(Image.FromHbitmap(h));
               // Image.FromHbitmap makes its own copy, so the GDI handle is freed right after.
               gdi32.DeleteObject(h);
               tbb.ImageIndex = imgListIndex;
            }
            else
            {
               // Without the host's bitmap (zero handle) a blank placeholder, so the button can be seen.
               Bitmap blank = new Bitmap(16, 16);
               using (Graphics g = Graphics.FromImage(blank))
                  g.Clear(Color.White);
               // The placeholder also occupies one slot, so later indexes stay in step with the
               // list.
               ilToolBar.Images.Add(blank);
               tbb.ImageIndex = imgListIndex;
            }
         }
         AddToolBarButton(insertAt, tbb);
      }

      /// <summary>
      /// A null bitmap or a button that already has an image leaves the image list unchanged.
      /// </summary>
      public void AddToolBarButton(Int32 insertAt, System.Windows.Forms.ToolBarButton tbb, Bitmap bmp)
      {
         if (bmp != null && tbb.ImageIndex == -1)
         {
            Int32 imgListIndex = ilToolBar.Images.Count;

            ilToolBar.Images.Add(bmp);
            tbb.ImageIndex = imgListIndex;
         }
         AddToolBarButton(insertAt, tbb);
      }

      /// <summary>
      /// Every public add path ends here; a button already in the toolbar is not added again and
      /// causes no resize.
      /// </summary>
      private void AddToolBarButton(Int32 insertAt, System.Windows.Forms.ToolBarButton tbb)
      {
         if (!this.tbFunctions.Buttons.Contains(tbb))
         {
            // Mono's Insert gives the button no toolbar (it stays 0x0, never drawn); Add gives it one.
            this.tbFunctions.Buttons.Add(tbb);
            // The Add and Remove before Insert leave the button attached, per the comment above.
            this.tbFunctions.Buttons.Remove(tbb);
            this.tbFunctions.Buttons.Insert(insertAt, tbb);

            // Widens the toolbar by 22 pixels per button, the amount RemoveToolBarButton takes off
            // again.
            this.tbFunctions.Size = new Size( tbFunctions.Size.Width + 22, tbFunctions.Size.Height);
            this.Palette_Ctrl_SizeChanged();
         }
      }

      /// <summary>
      /// Buttons not in the toolbar are ignored.
      /// </summary>
      public void RemoveToolBarButton( System.Windows.Forms.ToolBarButton tbb)
      {
         if (tbFunctions.Buttons.Contains(tbb))
         {
            this.tbFunctions.Buttons.Remove( tbb);

            // The button's image stays in ilToolBar, so the image indexes of the remaining buttons
            // stay valid; no relayout is run here.
            this.tbFunctions.Size = new Size( tbFunctions.Size.Width - 22, tbFunctions.Size.Height);
         }
      }

      #endregion // Favorit-Functions

      #region load- close-functions

      /// <summary>
      /// in der Startfunktion werden Bitmaps in Imageliste geladen,
      /// Texte in Buttons geladen
      /// es wird selektierter Auswahlpunkt geladen
      /// </summary>
      public void Palette_UserControl_Load( Boolean modification)
      {
         // Nothing is loaded in the designer, since images, registry and host calls are only
         // available at run time.
         if ( DesignMode== false)
         {
            IntPtr h = IntPtr.Zero;

            // Bitmaps Laden
            // Favoriten ToolBar
            h = IntPtr.Zero;
            // The four favourites images are added in a fixed order that the image indexes 0 to 3
            // below rely on.
            h = NemAll_GrResources.getGDIBitmap( GrResourcesType.GR_RC_TOBPALETTESFAVORITEN, SystemColors.Control);		
            if ( h != IntPtr.Zero)
            {
               // Füllen des ilFavoritsToolBar
               this.ilFavoritsToolBar.Images.Add( Image.FromHbitmap( h));
               gdi32.DeleteObject( h);
               // damit man weiß, welche FavoritenButtons überschrieben werden
               Int32 FavoritenButtonNummer = 0;
               // Beschriften der Buttons
               System.Windows.Forms.ToolBarButton tbb = tbbTakeOver;
               // The hard-coded indexes of this and the following buttons assume each earlier
               // bitmap was found and added; keep the add order and these indexes in step.
               tbb.ImageIndex = FavoritenButtonNummer;
               FavoritenButtonNummer++;
               tbb.ToolTipText = NemAll_UtilityGeneral.LL_get_text( 300086);
            }
            
            h = IntPtr.Zero;
            h = NemAll_GrResources.getGDIBitmap( GrResourcesType.GR_RC_TOBDLGFAVORIT_LLADEN, SystemColors.Control);		
            if ( h != IntPtr.Zero)
            {
               this.ilFavoritsToolBar.Images.Add( Image.FromHbitmap( h));
               gdi32.DeleteObject( h);
               System.Windows.Forms.ToolBarButton tbb = tbbFavoritsLoad;
               tbb.ImageIndex = 1;
               tbb.ToolTipText = NemAll_UtilityGeneral.LL_get_text( 1501997);
            }

            h = IntPtr.Zero;
            h = NemAll_GrResources.getGDIBitmap( GrResourcesType.GR_RC_TOBDLGFAVORIT_SPEICHERN, SystemColors.Control);		
            if ( h != IntPtr.Zero)
            {
               this.ilFavoritsToolBar.Images.Add( Image.FromHbitmap( h));
               gdi32.DeleteObject( h);
               System.Windows.Forms.ToolBarButton tbb = tbbFavoritsSave;
               tbb.ImageIndex = 2;
               tbb.ToolTipText = NemAll_UtilityGeneral.LL_get_text( 1501998);
            }

            h = IntPtr.Zero;
            h = NemAll_GrResources.getGDIBitmap( GrResourcesType.GR_RC_TOBDLGOPTIONEN, SystemColors.Control);		
            if ( h != IntPtr.Zero)
            {
               this.ilFavoritsToolBar.Images.Add( Image.FromHbitmap( h));
               gdi32.DeleteObject( h);
               System.Windows.Forms.ToolBarButton tbb = tbbOptions;
               tbb.ImageIndex = 3;
               tbb.ToolTipText = NemAll_UtilityGeneral.LL_get_text( 300751);
            }

            h = IntPtr.Zero;
            h = NemAll_GrResources.getGDIBitmap(GrResourcesType.ResIDI_DREIECK, SystemColors.Control);		
            if (h != IntPtr.Zero)
            {
               btnSelection.Image = Image.FromHbitmap( h);
               gdi32.DeleteObject( h);
            }

            // Stays empty when the registry key is missing, so the first list item is chosen
            // below.
            String LastSelectedListItem = String.Empty;
            // Lese Palette letzte Status 
            // !! in MakeLangGUI_FormMain wird der letzte Zustand in der Komponente MakeLang_CmbGUICbs::fillTextNeu gelesen, setzen von OriginalText und NameAlleCbs
            RegistryKey rkMain = Registry.CurrentUser.OpenSubKey(MainRegistryKey);
            if (rkMain != null)
            {
               // Defaults to the current m_selectedListItem when the value is absent.
               LastSelectedListItem = (String) rkMain.GetValue("selectedListItem", m_selectedListItem);
               // Stored as 1 or 0; a missing value keeps the current flag.
               m_bVisibletbFunctions = (((Int32) rkMain.GetValue("VisibletbFunctions", ((this.m_bVisibletbFunctions) ? 1 : 0))) == 0) ? false : true;
               // Lets the grid read its own saved settings from the same key.
               Palette_Ctrl.Loading( rkMain);
            }

            // Allgemeiner Listeneintrag
            if( this.SetIniFilesPath() != String.Empty)
            {
               // The list control is created only here, so Load_SelectionData works only after
               // this ran.
               selectionUC = new TreeListCtrl();
               // A double-click in the list sets SelectedListItem through
               // selectionUC_DoubleClick_event.
               selectionUC.CloseUC_and_StartNext += new TreeListCtrl.OnlstViewItems_DoubleClick(selectionUC_DoubleClick_event);

               selectionUC.ComboBoxItemsInit( this.SetIniFilesPath(), ref cmbSelection);

               // In modification mode the selection is blanked and locked; no selection change is
               // raised.
               if ( modification)
               {
                  this.cmbSelection.Text = String.Empty;
                  this.cmbSelection.Enabled = false;
                  this.btnSelection.Enabled = false;
               }
               else
               {
                  // In der Combo-Box wird der LastState (Tag) selektiert
                  Int32 lastState = this.Get_cmbSelectionItemIndex( LastSelectedListItem);

                  // An unknown or missing saved item falls back to the first entry; an empty list
                  // keeps -1, which selects nothing.
                  if ( lastState == -1 && this.cmbSelection.Items.Count > 0)
                     lastState = 0;

                  // The combo is enabled here, so this raises cmbSelection_SelectedIndexChanged,
                  // which sets SelectedListItem and runs the derived update.
                  this.cmbSelection.SelectedIndex = lastState;
               }
            }
            else
            {
               // Without a list the derived update still runs once, with an empty item.
               SelectedListItem = String.Empty;
            }
            // Checks subscribers only now; a later subscriber finds the button disabled.
            if(OptionenButtonPush_Event == null)
            {
               tbbOptions.Enabled = false;
            }
         }
      }

      /// <summary>
      /// zum gegebenen internalTextSearch wird der Index im ComboBox der PaletUC gesucht
      /// und dann gesetzt
      /// </summary>
      /// <param name="newListItem"></param>
      public void SetTextInComboBox(String newListItem)
      {
         // Disabled first so cmbSelection_SelectedIndexChanged ignores the change: no
         // MainSelectionChanged and no SelectedListItem update.
         cmbSelection.Enabled = false;
         Int32 lastState = this.Get_cmbSelectionItemIndex( newListItem);

         // Same fallback as in Load: unknown names select the first entry, an empty list selects
         // nothing.
         if ( lastState == -1 && this.cmbSelection.Items.Count > 0)
            lastState = 0;

         this.cmbSelection.SelectedIndex = lastState;
         // Re-enabled after the index is set, so later user changes are handled again.
         cmbSelection.Enabled = true;
      }

      /// <summary>
      /// zum gegebenen internalTextSearch wird der Index im ComboBox der PaletUC gesucht
      /// und zurück gegeben
      /// </summary>
      /// <param name="ID"></param>
      /// <returns></returns>
      public Int32 Get_cmbSelectionItemIndex( String ID)
      {
         // Stays -1 when no item matches; callers choose item 0 in that case.
         Int32 S = -1;
         for ( Int32 cmbI = 0; cmbI < this.cmbSelection.Items.Count; cmbI++)
         {
            // Same culture-sensitive comparison as SelectedListItemText.
            if(( this.cmbSelection.Items[cmbI] as ItemTagValues).m_strInternalName.CompareTo( ID) == 0)
            {
               S = cmbI;
               break;
            }
         }
         return ( S);
      }

      /// <summary>
      /// in der Schluß Funktion wird der selektierte Auswahlpunkt gespeichert
      /// </summary>
      public virtual void Palette_UserControl_Close()
      {
         // CreateSubKey opens the key or creates it, so saving works on the first run.
         RegistryKey rkMain = Registry.CurrentUser.CreateSubKey(MainRegistryKey);

         // Stores the internal name, not the display text, matching what Load looks up.
         if ( cmbSelection.SelectedItem != null)
            rkMain.SetValue( "selectedListItem", (cmbSelection.SelectedItem as ItemTagValues).m_strInternalName);
         else
            rkMain.SetValue( "selectedListItem", String.Empty);
         
         // Stored as an integer that Load turns back into the flag.
         rkMain.SetValue( "VisibletbFunctions", ((m_bVisibletbFunctions) ? 1 : 0));
         

         // Also throws when no data class was ever set, through GetLastStateFileName.
         this.Write_LastState();

         // Lets the grid save its own settings into the same key.
         this.Palette_Ctrl.Closing( rkMain);

      }
      # endregion // load- close-functions
 
      # region  user control Eventhandler

      /// <summary>
      /// erzeuge alle Einträge im Listenverzeichnis und markiere bei
      /// vorhandenen Daten die letzte Einstellung.
      /// </summary>
      /// <param name="sender"></param>
      /// <param name="e"></param>
      private void Favorit_Ctrl_Load(object sender, System.EventArgs e)
      {
         // Favorites
         Favorit_ReadWrite.FavoritComboInit( ref actual_path, this.file_extension, ref this.cmbFavoritNames, ref this.ttFavorites, ref this.favorit_files);
      }

      /// <summary>
      /// erzeuge alle Einträge im Listenverzeichnis und markiere bei vorhandenen 
      /// Daten die letzte Einstellung.
      /// </summary>
      /// <param name="file_extension"></param>
      public void Favorit_Ctrl_Values_Init( String file_extension)
      {
         // Uses the extension passed in; the file_extension field is not changed.
         Favorit_ReadWrite.FavoritComboInit( ref actual_path, file_extension, ref this.cmbFavoritNames, ref this.ttFavorites, ref this.favorit_files);
      }



      # endregion // user control Eventhandler

      #region Helping functions

      
      /// <summary>
      /// Lays out the bottom row and fits the grid above it; called from the constructor,
      /// OnSizeChanged, toolbar visibility changes and button adds.
      /// </summary>
      private void Palette_Ctrl_SizeChanged()
      {
         // verstecken, falls die Breite nicht reicht !
         Int32 w = this.Palette_Ctrl.Size.Width;
         // Skips layout while the grid has no width, as during early construction.
         if (w <= 0)
            return;
         // Width left for the favourites combo between both toolbars plus 2 pixels, e.g. 400 - (22
         // + 72 + 2) = 304.
         Int32 inBetween = w - (tbOptions.Size.Width + tbFavorits.Size.Width + 2);
         // Below 25 pixels the combo is hidden; with the designer toolbar widths that happens for
         // grid widths of 120 or less.
         if ( inBetween < 25)
            this.cmbFavoritNames.Visible = false;
         else
         {
            this.tbFavorits.Visible = true;
            this.tbbFavoritsLoad.Visible = true;
            this.tbbFavoritsSave.Visible = true;
            this.cmbFavoritNames.Visible = true;
            
            // Placed right after the favourites toolbar at the same height.
            this.cmbFavoritNames.Location = new Point( this.tbFavorits.Size.Width, this.tbFavorits.Location.Y);
            this.cmbFavoritNames.Size = new Size( inBetween, 21);
         }
         cmbFavoritNames.Refresh();

         // Uses the property, so an empty function toolbar stays hidden even when the flag is on.
         this.tbFunctions.Visible = this.VisibletbFunctions;

         // The frame ends where the favourites toolbar begins (y 578: 556 below the selection row, 578 without it).
         this.Palette_Ctrl.Size = new Size(this.Palette_Ctrl.Size.Width, this.tbFavorits.Location.Y - this.Palette_Ctrl.Location.Y);
         // The grid gets the user flag, while ActualizePGSize below also takes the button count
         // into account.
         this.Palette_Ctrl.TBFunctionVisible = this.m_bVisibletbFunctions;

         // Only true when the user flag is on and the toolbar has buttons.
         Boolean b = m_bVisibletbFunctions;
         if ( this.tbFunctions.Buttons.Count == 0)
         {
            b = false;
         }
         this.Palette_Ctrl.PG_Tab_Control.ActualizePGSize( b);
      }

      /// <summary>
      /// The grid's minimum height is applied before the bottom layout is recomputed from the new
      /// size.
      /// </summary>
      protected override void OnSizeChanged(EventArgs e)
      {
         base.OnSizeChanged (e);
         this.Palette_Ctrl.SetMinimalHeightForPGPanel();
         
         this.Palette_Ctrl_SizeChanged();
      }

      #endregion // Helping functions

      /// <summary>
      /// Reacts only to enabled changes of ItemTagValues items, which lets SetTextInComboBox set an
      /// index without side effects.
      /// </summary>
      private void cmbSelection_SelectedIndexChanged(object sender, System.EventArgs e)
      {
         if ((cmbSelection.SelectedItem is ItemTagValues)
         &&  cmbSelection.Enabled)
         {
            // Subscribers see the new combo item while SelectedListItem still holds the old name.
            if(MainSelectionChanged_Event != null)
            {
               MainSelectionChanged_Event( sender, e);
            }
            // The SelectedListItem setter, with its host messages and derived update, runs only
            // for a different internal name.
            if(SelectedListItem != (cmbSelection.SelectedItem as ItemTagValues).m_strInternalName)
            {
               SelectedListItem = (cmbSelection.SelectedItem as ItemTagValues).m_strInternalName;
            }
         }
      }

      private void btnSelection_Click(object sender, System.EventArgs e)
      {
         // Requires a selected item, because the internal name is read without a null check.
         TreeListForm frmTreeList = new TreeListForm( this.SetIniFilesPath(), (cmbSelection.SelectedItem as ItemTagValues).m_strInternalName);

         // Only OK changes the selection; any other result leaves the combo as it was.
         if (frmTreeList.ShowDialog(this) == DialogResult.OK)
         {
            // An unknown name from the picker falls back to the first item; setting the index
            // raises cmbSelection_SelectedIndexChanged.
            int selectionIndex = this.Get_cmbSelectionItemIndex( frmTreeList.GetListViewSelectedItem());
            if ( selectionIndex == -1 && cmbSelection.Items.Count > 0)
               selectionIndex = 0;
            cmbSelection.SelectedIndex = selectionIndex;
         }
      }
   }
}
