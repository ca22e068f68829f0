using System;
using System.ComponentModel;
using System.Drawing;
using System.Text;
using System.Windows.Forms;
using System.Reflection;

using Dormebex.DordaVik.UserControls;
using Dormebex.DordaVik.PG_Data;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.ReinfGroup.PG_Data;


namespace Dormebex.ReinfGroup {
	/// <summary>
	/// Palette panel for a reinforcement group: selected count, name and label number, with
	/// notifications that stay silent until EnableNotification is called.
	/// </summary>
	public class NP_ReinfGroup_UC : Palette_UserControl
	{
        public event ValueChangedEventHandler ValueChangeEvent;
        public event PressedSelectEventHandler PressedSelectEvent;
        public event LoadFavoritesEventHandler LoadFavoritesEvent;
        /// <summary>
        /// Static, so every instance shares one table, and each new panel replaces it. The helpers
        /// below read it without a null check, so a panel must be constructed before they are used.
        /// </summary>
        public static Dormebex.Resource.NemStringTable ReinfGroup_StringTable;

		private System.ComponentModel.IContainer components = null;
        private bool m_bDoNotfication;

		#region UserControl √ºberschreibt den L√∂schvorgang f√ºr die Komponentenliste aus

		/// <summary>
		/// Die Komponentenliste bereinigen.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			if( disposing && (components != null) )
			{
				components.Dispose();
			}
            base.Dispose( disposing );

		}

		#endregion

        #region Vom Komponenten-Designer generierter Code
        /// <summary> 
        /// Erforderliche Methode f√ºr die Designerunterst√ºtzung. 
        /// Der Inhalt der Methode darf nicht mit dem Code-Editor ge√§ndert werden.
        /// </summary>
        private void InitializeComponent()
        {
            this.SuspendLayout();
            // 
            // ReinfGroup_UC
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ResumeLayout(false);
        }

        #endregion
		
		/// <summary>
		/// Notifications start switched off so that filling in values during setup does not reach
		/// ValueChangeEvent or PressedSelectEvent subscribers.
		/// </summary>
		public NP_ReinfGroup_UC()
		{
            // Schalter f√ºr die Funktionsaufrufe ----------------------------
            m_bDoNotfication = false;
            
            // --------------------------------------------------------------
            // Der Aufruf ist f√ºr den Windows Form-Designer erforderlich.
            InitializeComponent();

            //Das ist f√ºr die Stringtable in die UI_Control bzw ‹berﬂufteten Funktionen
            ReinfGroup_StringTable = new Dormebex.Resource.NemStringTable(System.Reflection.Assembly.GetExecutingAssembly(), "NP_ReinfGroup_StringTable");
		}

		/// <summary>
		/// Hier Namen f√ºr die Konfigurationsdatei (wie bsp_rotate_Config.xml) setzen
		/// </summary>
		/// <returns></returns>
		protected override string SetConfigurationXMLFile()
		{
			return "ReinfGroup_Config.xml";
		}

		/// <summary>
		/// In welchem Ordner im AppData-Folder soll die Konfiguration liegen (bsp_Rotate)
		/// </summary>
		/// <returns></returns>
		protected override string SetConfigurationPath()
		{
			return "NP_ReinfGroup";
		}

		/// <summary>
		/// Leer ein falls die Inidateien in einem seperaten Unterordner liegen soll, ansonsten
		/// Funktionsrumpf l√∂schen
		/// </summary>
		/// <returns></returns>
		protected override string SetIniFilesPath()
		{
			return string.Empty;
		}

		/// <summary>
		/// Hier wird das Registry Key gebildet wenn man die Registry nutzen m√∂chte (bsp_Rotate) 
		/// </summary>
		/// <returns></returns>
		protected override string SetRegistryKey()
		{
			return "NP_ReinfGroup";
		}

		/// <summary>
		/// Hier bitte die this.ExecutingAssembly ¸bergeben falls die Stringtabelle in diesem Assembly
		/// hinterlegt wurden
		/// </summary>
		/// <returns></returns>
		protected override Assembly SetAssemblyWithStringTable()
		{
			return Assembly.GetExecutingAssembly();
		}

		/// <summary>
		/// Stringtablename angeben (muss im gleichen Assembly liegen wie irgendeine
		/// Klasse aus dem Data-Ordners
		/// </summary>
		/// <returns></returns>
		protected override string SetStringTableName()
		{
            return "NP_ReinfGroup_StringTable";
		}

		/// <summary>
		/// Diese Funktion wird beim hinzuf¸gen eines neuen Objektes von Qualetra aufgerufen. Hier soll alle UI-Elemente
		/// initialisiert und alle Notwendigen Funktionsaufrufen initialiisiert werden. Direkt nachdem die Klasse verlassen
		/// wurde werden die WerteÔøΩbergaben erfolgen (ÔøΩber SetValues-Funkion die auch festgelegt werden muss
		/// </summary>
		public override void SetActualSelectedItemToUC()
		{
            // ------------------------------------------------------------------------------
            // Hier wird die DataBase initialisiert die in PifuchsiaPGCtrl hinterlegt sind
            // Die DataBase liegt auf protected
            // Diese muss initialisiert werden bei entwicklung eines neuen UI-Elementes
            DLG_Ctrl.GrafikInitialisation(ConfigurationXMLFile, ConfigurationPath, StringTable);	//f¸r Color- Size- und Font-Converter
            // A fresh data object replaces any earlier one, so the item handlers below are
            // attached to the new item only.
            DataClass = new ReinfGroup_Data();

			// ------------------------------------------------------------------------------
            // hier wird zugriff auf das DataClass geholt welches man im vorhergehenden Schritt erstellt hat
            ReinfGroup_Data data = (ReinfGroup_Data)DataClass;

            // ------------------------------------------------------------------------------
            // hier wird das Item aus ReinfGroup_Data geholt zum zugriff
            ReinfGroup_Item item = data.Item;

            // ------------------------------------------------------------------------------
            // weitere Funktionen initialisieren
            item.PressedSelectEvent += new PressedSelectEventHandler(OnPressedSelect);
            item.ValueChangeEvent += new ValueChangedEventHandler(OnItemChanged);
            // ------------------------------------------------------------------------------
            // am schluss werden immer die PictureInActiveGragik durchgesetzt
            // unabh√§ngig wieviele man hat und wieviele davon im Active_Graphic funktionieren
            Palette_Ctrl.InitPictureInActiveGraphic_All();

            // Das muss initialisiert werden damit die Callback-Funktionsaufruf funktionieren.
            // Das dritte Tab brauch man nicht, es wird aber nachgeholt
            Palette_Ctrl.PGTab_Panel.SelectedPGCtrl().PropGrid.FirstGridEntryCollectionItem();
            // Moving to the first and then the next collection entry leaves a grid item selected,
            // which the callback calls need.
            Palette_Ctrl.PGTab_Panel.SelectedPGCtrl().PropGrid.NextGridEntryCollectionItem();
            GridItem gi = Palette_Ctrl.PGTab_Panel.SelectedPGCtrl().PropGrid.SelectedGridItem;
            gi.Select();

            // Runs last because it needs both DataClass and the selected grid control. The count
            // starts at zero.
            SetNumberOfSelected( 0 );
        }

        public void OnPressedSelect(Object obj, EventArgs e)
        {
            // Both a subscriber and the switch from EnableNotification are needed; otherwise the
            // click is dropped.
            if (PressedSelectEvent != null && m_bDoNotfication == true)
            {
                EventArgs vcArgs = new EventArgs();
                PressedSelectEvent(this, vcArgs);
            }
        }

        public void OnItemChanged(Object obj, EventArgs e)
        {
            // Item edits are forwarded only while notification is on, so values set in code with
            // it off raise nothing outward.
            if (ValueChangeEvent != null && m_bDoNotfication == true)
            {
                EventArgs vcArgs = new EventArgs();
                ValueChangeEvent(this, vcArgs);
            }
        }

        public void EnableNotification()
        {
            m_bDoNotfication = true;
        }

        public void DisableNotification()
        {
            m_bDoNotfication = false;
        }

        protected override void InitializeDataClassDelegates()
        {
        }

        /// <summary>
        /// Returns 0 when DataClass is not a ReinfGroup_Data, for example before
        /// SetActualSelectedItemToUC has run.
        /// </summary>
        public int GetGroupLabel()
        {
            if (DataClass is ReinfGroup_Data)
            {
                return ((ReinfGroup_Data)DataClass).Item.IntLabelNumber;
            }

            return 0;
        }

        public string GetName()
        {
            if (DataClass is ReinfGroup_Data)
            {
                return ((ReinfGroup_Data)DataClass).Item.StrName;
            }

            // An empty string stands for no group data, as 0 does for the label.
            return "";
        }

        public void SetGroupLabel(int iGroupLabel)
        {
            if (DataClass is ReinfGroup_Data)
            {
                ((ReinfGroup_Data)DataClass).Item.IntLabelNumber = iGroupLabel;
            }
        }

        public void SetName(string strName)
        {
            if (DataClass is ReinfGroup_Data)
            {
                ((ReinfGroup_Data)DataClass).Item.StrName = strName;
            }
        }

        public void SetNumberOfSelected(int iSelected)
        {
            if (DataClass is ReinfGroup_Data)
            {
                // For 3 this builds "3 " followed by the localized IDS_AMOUNT_OF_SELECTED text.
                string strSelected = System.Convert.ToString( iSelected );
                string strGroupieren = strSelected + " ";
                strGroupieren += ReinfGroup_StringTable.GetString("IDS_AMOUNT_OF_SELECTED");
                ((ReinfGroup_Data)DataClass).Item.Groupieren = strGroupieren;
                // Row 1 is selected again after the text changes. Groupieren raises no change
                // event, so nothing is forwarded.
                GridItem gi = Palette_Ctrl.PGTab_Panel.SelectedPGCtrl().PropGrid.GetGridEntryFromRow(1);
                gi.Select();
            }
        }

        public void SetGroupInputReadOnly(bool bReadOnly)
        {
            if (DataClass is ReinfGroup_Data)
            {
                ReinfGroup_Item item = ((ReinfGroup_Data)DataClass).Item;
                item.SetGroupInputReadOnly(bReadOnly);
            }
        }

        public void SetNameReadOnly(bool bReadOnly)
        {
            if (DataClass is ReinfGroup_Data)
            {
                ReinfGroup_Item item = ((ReinfGroup_Data)DataClass).Item;
                item.SetNameReadOnly(bReadOnly);
            }
        }

        public void SetNumberReadOnly(bool bReadOnly)
        {
            if (DataClass is ReinfGroup_Data)
            {
                ReinfGroup_Item item = ((ReinfGroup_Data)DataClass).Item;
                item.SetNumberReadOnly(bReadOnly);
            }
        }

        public void SetFocusToNameItem()
        {
            // Row 2 is taken as the name entry. Unlike the other setters, this does not check
            // DataClass first.
            GridItem gi = Palette_Ctrl.PGTab_Panel.SelectedPGCtrl().PropGrid.GetGridEntryFromRow(2);
            gi.Select();
        }

        public string GetUIString()
        {
            return ReinfGroup_StringTable.GetString("IDS_OBJECT_SELECT");
        }

        public string GetWarningString()
        {
            return ReinfGroup_StringTable.GetString("IDS_WARNING_OTHER_GROUP");
        }

        protected override void PrivatFunctionAfterLoadFavoritValues()
        {
            // Raised whether or not notification is switched on.
            if (LoadFavoritesEvent != null )
            {
                EventArgs vcArgs = new EventArgs();
                LoadFavoritesEvent(this, vcArgs);
            }

            ReinfGroup_Data data;
            ReinfGroup_Item item;

            // The cast throws if DataClass is not a ReinfGroup_Data.
            data = (ReinfGroup_Data)this.DataClass;
            item = data.Item;

            // The select handler is attached again only when none is attached, so a click never
            // reaches OnPressedSelect twice.
            if (item.HasSelectEvent() == false)
            {
                item.PressedSelectEvent += new PressedSelectEventHandler(OnPressedSelect);
            }
        }
	}
}
