/*
 * Lets the user pick a bending form for a reinforcement position, keeps the last form chosen for
 * each iron type, and keeps a property-grid data object (DataClass, a PG_FFBew2000_Data) and an
 * active SVG graphic in step with that choice. A choice arrives from the combo item
 * (m_selectedListItem), from clicks in the graphic routed to ObjectInGraphicIsClicked, or from
 * position events wired in InitializeDataClassDelegates. Clicks and grid changes rebuild DataClass
 * through InitializeDataClass, and favorites and last states are deserialized into the existing
 * object; either way the SVG is pushed to the graphic and the grid is refreshed. Before a switch,
 * the state is written to a per-form last-state file. Favorite and last-state XML files are first
 * rewritten from an older element layout. The per-type form names and one flag are read from the
 * current-user registry key on Load and written back on close.
 */
using System;
using System.Collections;
using System.ComponentModel;
using System.IO;
using System.Windows.Forms;
using System.Xml;
using System.Drawing;
using System.Drawing.Design;
using System.Text;
using System.Reflection;

using NemAll.NemPropertyGrid;
using Dormebex.DordaVik.UserControls;
using Dormebex.DordaVik.Palette;
using Dormebex.DLG_Data;
using Dormebex.Nem_AktiveGrafik.AktiveGrafik;
using Dormebex.GraphicalPlausibilityCheck;
using Dormebex.Delegates;
using Dormebex.SyvoLix;
using Dormebex.DordaVik.PG_Data;
using Microsoft.Win32;


namespace Dormebex.NP_FFBew2000
{
	/// <summary>
	/// Relies on the base class for DataClass, DLG_Ctrl, Palette_Ctrl, m_selectedListItem,
	/// file_extension and the favorite and registry helpers; the Set* overrides supply the file,
	/// path, key and string-table values it asks for.
	/// </summary>
	public class NP_FFBew2000_UC : Dormebex.DordaVik.UserControls.Palette_UserControl
	{


		#region EventDelegates

        /// <summary>
        /// Raised in two places: with modification_modus true to end a modification mode, and after
        /// loading a favorite, where the handler's CreatModificationModus answer is read back.
        /// </summary>
        public event InfoAboutModificationsTyp_DlgData_Delegate InfoAboutModificationsTyp_DlgData;

		//Definition Delegate for SetBendingformToInputFunktion
		public event SetBendingformToInputFunktionDelegate SetBendingformToInputFunktion;
		
		#endregion
		
		#region Private Variablen
		private System.ComponentModel.IContainer components = null;

		/// <summary>
		/// Localized title, set in the constructor and also used as the control's Name.
		/// </summary>
		private string m_DialogName;

		/// <summary>
		/// Last form chosen for each of ten iron types. SaveBendingFormToUC picks the slot by the
		/// position's EisenTyp, and ActualBendingFormName picks it by the Stabform_FormN combo item
		/// (Form1 reads slot 1, up to Form10 reading slot 10). The slots stay empty until Load
		/// fills them from the registry or from the defaults.
		/// </summary>
		private string m_EisenTyp1_Biegeform = string.Empty;
		private string m_EisenTyp2_Biegeform = string.Empty;
		private string m_EisenTyp3_Biegeform = string.Empty;
		private string m_EisenTyp4_Biegeform = string.Empty;
		private string m_EisenTyp5_Biegeform = string.Empty;
		private string m_EisenTyp6_Biegeform = string.Empty;
		private string m_EisenTyp7_Biegeform = string.Empty;
		private string m_EisenTyp8_Biegeform = string.Empty;
		private string m_EisenTyp9_Biegeform = string.Empty;
		private string m_EisenTyp10_Biegeform = string.Empty;

		/// <summary>
		/// Persisted as the registry value PPEingabeFromRegistry on Load and on close.
		/// </summary>
		private bool m_PPEingabeFromRegistry = false;
		/// <summary>
		/// Point flag for the Abstandhalter type. SaveBendingFormToUC sets it to true for Form27
		/// and to false for ExpForm1, and SetAlsPunktToUC can also set it. A click on F01_02 under
		/// Stabform_Form3 then picks Form27 rather than ExpForm1.
		/// </summary>
		private bool m_bGeradesEisenAlsPunkt = false;
		/// <summary>
		/// Last overlap variant (ExpForm12, ExpForm24e or ExpForm24f); empty means none is known
		/// yet. A click on F03_04 under Stabform_Form1 returns to this variant, and
		/// InitializeDataClass applies it when leaving an overlap form.
		/// </summary>
		private string m_sBuegelMitUebergreifungTyp = string.Empty;

		#endregion


		#region Eigenschaften
		public string DialogName
		{
			get{return m_DialogName;}
			set{m_DialogName = value;}
		}


		public bool PPEingabeFromRegistry
		{
			get { return m_PPEingabeFromRegistry; }
			set { m_PPEingabeFromRegistry = value; }
		}

		#endregion


		/// <summary>
		/// InitializeComponent runs first because it hooks the Load handler, which fills the
		/// per-type slots from the registry.
		/// </summary>
		public NP_FFBew2000_UC () 
		{
			// This call is required by the Windows.Forms Designer.
			InitializeComponent();
			
			// Baum nicht anzeigen in PropertyGrid
			DLG_Ctrl.TreeVisible = false;

			m_DialogName = StringTable.GetString("IDS_POSITION_EINGEBEN");

            Name = m_DialogName;

			// Before the main selection changes, the handler records the current form in its type
			// slot and writes the last-state file.
			MainSelectionChanged += new System.EventHandler(NP_FFBew2000_UC_MainSelectionChanged);

			// EventHandler ist_im_ActiveGraphic_eine_Gruppe_angeklickt nach AktiveGrafik legen
			Palette_Ctrl.ActiveGraphicControl.GroupObjectIsClicked+=new AktiveGrafik_UC.WindowStateDelegateInt(ObjectInGraphicIsClicked);

			BaseFormDlg.SetDormerioRect(Left, Right, Top, Bottom);


		}
		

		/// <summary>
		/// The six overrides hand the base class its configuration XML file, its configuration and
		/// INI folder names, its registry key, and the assembly and resource name of the string
		/// table.
		/// </summary>
		protected override string SetConfigurationXMLFile () 
		{return "FFBew2000_Svg_Config.xml";}

		protected override string SetConfigurationPath () 
		{return "NP_FFBew2000";}

		protected override string SetIniFilesPath () 
		{return "NP_FFBew2000";}

		protected override string SetRegistryKey () 
		{return "FFBewehrung";}

		protected override Assembly SetAssemblyWithStringTable () 
		{return Assembly.GetExecutingAssembly();}

		protected override string SetStringTableName () 
		{return "NP_FFBew2000StringTable";}

		
		/// <summary>
		/// Builds a new data object from the form remembered for the current combo item; an unknown
		/// item passes an empty name. Order: create DataClass, run DataUpdate, note any overlap
		/// variant, set the favorite extension, apply the norm, then load the SVG, initialize the
		/// graphic values and refresh the grid.
		/// </summary>
		public override void SetActualSelectedItemToUC()
		{
			// Initialisieren der globalen Classe
			DataClass = new PG_FFBew2000_Data(ActualBendingFormName());

			// float structure numbers 
			(DataClass as PG_FFBew2000_Data).FFBew2000Tabs.Position[0].DataUpdate ();

            // Only the three overlap forms set the variant; any other form leaves the previous
            // value in place.
            string selectedBendingForm = (DataClass as PG_FFBew2000_Data).FFBew2000Tabs.Position[0].FFBewehrung;
            if (selectedBendingForm == "ExpForm12" || selectedBendingForm == "ExpForm24e" || selectedBendingForm =="ExpForm24f")
                m_sBuegelMitUebergreifungTyp = selectedBendingForm;
            
            file_extension = (DataClass as PG_FFBew2000_Data).SetFavoritFileExtension();
			Favorit_Ctrl_Values_Init(file_extension);

			(DataClass as PG_FFBew2000_Data).FFBew2000Tabs.Position[0].InitializevalueByNormChange();

			// If the position has no SVG file, SetSvgFileToActiveGraphic returns at once and the
			// graphic keeps its old picture.
			SetSvgFileToActiveGraphic(ActualSvgFile());
			DLG_Ctrl.InitPictureInActiveGraphic_All();
			DLG_Ctrl.InitAllActiveValueInGraphic();
			RefreshTreeAndTabPages();
		}


		// DataClass an PG_Ctrl und GraphicalPlausibilityCheck bekannt machen
		protected override void InitializeDataClassDelegates()
		{
			// handelt es sich um ein ausgewähltes Formenbeispiel ?
			if ((DataClass as PG_FFBew2000_Data).FFBewehrung != "Frei")
			{
				// Im PropertyGrid wurde eine Änderung am Biegeform Tag vorgenommen
				((DataClass as PG_FFBew2000_Data).FFBew2000Tabs.Position[0] as PG_BewExpForm_Data).BendingFormIsChanged+=new BendingFormIsChanged_Delegate(Position_BendingFormIsChanged);

				((DataClass as PG_FFBew2000_Data).FFBew2000Tabs.Position[0] as PG_BewExpForm_Data).Refresh_PG += new Refresh_PG_Delegate(RefreshTreeAndTabPages);
				((DataClass as PG_FFBew2000_Data).FFBew2000Tabs.Position[0] as PG_BewExpForm_Data).SvgFileChanged += new SvgFileChanged_Delegate(Position_SvgFileChanged);
				((DataClass as PG_FFBew2000_Data).FFBew2000Tabs.Position[0] as PG_BewExpForm_Data).WriteLastState += new SvgFileChanged_Delegate(Write_LastState);
				((DataClass as PG_FFBew2000_Data).FFBew2000Tabs.Position[0] as PG_BewExpForm_Data).ReadLastState += new LastStateFileExist_Delegate(Read_LastState);
				((DataClass as PG_FFBew2000_Data).FFBew2000Tabs.Position[0] as PG_BewExpForm_Data).GeradesEisenAlsPunkt += new LastStateFileExist_Delegate(GeradesEisenAlsPunkt);
				((DataClass as PG_FFBew2000_Data).FFBew2000Tabs.Position[0] as PG_BewExpForm_Data).SetAlsPunktToUC += new SetBoolean_Delegate(SetAlsPunktToUC);
				((DataClass as PG_FFBew2000_Data).FFBew2000Tabs.Position[0] as PG_BewExpForm_Data).SetBuegelMitUebergreifungTyp += new BendingFormIsChanged_Delegate(SetBuegelMitUebergreifungTyp);
				((DataClass as PG_FFBew2000_Data).FFBew2000Tabs.Position[0] as PG_BewExpForm_Data).BarAsPointWasChanged += 
                    new BendingFormIsChanged_Delegate(ActualizeInputFunctionForBarAsPoint);

			}
			else
			{
				((DataClass as PG_FFBew2000_Data).FFBew2000Tabs.Position[0] as PG_BewFreieForm_Data).Refresh_PG += new Refresh_PG_Delegate(RefreshTreeAndTabPages);
				((DataClass as PG_FFBew2000_Data).FFBew2000Tabs.Position[0] as PG_BewFreieForm_Data).SvgFileChanged += new SvgFileChanged_Delegate(Position_SvgFileChanged);
				((DataClass as PG_FFBew2000_Data).FFBew2000Tabs.Position[0] as PG_BewFreieForm_Data).WriteLastState += new SvgFileChanged_Delegate(Write_LastState);
				((DataClass as PG_FFBew2000_Data).FFBew2000Tabs.Position[0] as PG_BewFreieForm_Data).ReadLastState += new LastStateFileExist_Delegate(Read_LastState);

			}
		}
				
		// von aussen aufgerufene Funktion
		protected override void LoadFavoritToPalette(string Filename) 
		{
			// Biegeform aus tmp_Data
			string oldbendingform = (DataClass as PG_FFBew2000_Data).FFBewehrung;
			
			Dormebex.DordaVik.PG_Data.AllDataBaseClass structclass = DataClass.GetSerializedClass();
			// The file is converted from the old layout before reading, so its elements match the
			// current type names; FavoritFileRead fills structclass by ref.
			ReplaceTagsInOldXMLFiles(Filename);
            bool favoritLoaded = false;
            // If the read fails, the method returns before Serialize, so DataClass and the palette
            // keep their previous form.
            favoritLoaded = Favorit_ReadWrite.FavoritFileRead(ref structclass, Filename);
            
            if (!favoritLoaded)
                return;

			// Seriealize anonymer class in Data class
			(DataClass as PG_FFBew2000_Data).Serialize (structclass as PG_FFBew2000_Data);

			// Biegeform aus DataClass
			string newbendingform = (DataClass as PG_FFBew2000_Data).FFBewehrung;
			
			// Only a change of form ends the modification mode; loading a favorite of the same
			// form (for example ExpForm13 over ExpForm13) keeps it.
			if (oldbendingform != newbendingform)
				// Modifikations-Modus beenden
				SetEndModificationsModeIfIsActive();

			// Alle Classen die noch nicht serialisiert sind in DataClass erzeugen
			DataClass.InitDataClassDelegats();
			// Wires the position's events to this control again; the branch taken depends on
			// whether the loaded form is Frei.
			InitializeDataClassDelegates();

			// The combo box, graphic and grid are rebuilt from the loaded values.
			PrivatFunctionAfterLoadFavoritValues ();
		}

		
		// nach dem Laden der Eingabewerte mit ResourceFiles (*.fav) aus dem
		// Nachladeordner die Struktur Eingabefenster aufbauen
		protected override void PrivatFunctionAfterLoadFavoritValues ()
		{
			string newbendingform = (DataClass as PG_FFBew2000_Data).FFBewehrung;

            // übergebene Biegeform im Suchpfad setzen
            m_selectedListItem = GetStabformTyp(newbendingform);
			// GetStabformTyp maps the form to its combo item, for example ExpForm24e to
			// Stabform_Form1; an unknown form gives an empty item.
			SetTextInComboBox (m_selectedListItem);

			(DataClass as PG_FFBew2000_Data).InitializeSerializedClass ();
			(DataClass as PG_FFBew2000_Data).FFBew2000Tabs.Position[0].SetGraphicInitialised(false);
			(DataClass as PG_FFBew2000_Data).FFBew2000Tabs.Position[0].DataUpdateAfterLoadFavoriten ();
			

			// Anfrage, ob im Modifikations-Modus initialisiert werden soll
			bool create_modification = true;
			
			// With no subscriber, create_modification stays true and SetBendingForm notifies the
			// input function.
			if (InfoAboutModificationsTyp_DlgData != null)
			{
				bool subtraction_modus = false;
				bool modification_modus = false;
				InfoAboutModificationsTyp_DlgData_EventArgs e = new InfoAboutModificationsTyp_DlgData_EventArgs
                                                                  (subtraction_modus,modification_modus);
				InfoAboutModificationsTyp_DlgData(this,e);
				// If the handler sets CreatModificationModus to true,
				// SetBendingformToInputFunktion is not raised for this load.
				create_modification = !e.CreatModificationModus;
			}

			// UpdateDormerio bestimmt welche Struktue in SendAllValuesToDormerio an
			// Dormerio geschickt wird
			int updatedormerio = (DataClass as PG_FFBew2000_Data).FFBew2000Tabs.Position[0].UpdateDormerio;
			(DataClass as PG_FFBew2000_Data).FFBew2000Tabs.Position[0].UpdateDormerio = -1;
			// Runs while UpdateDormerio is -1 and restores the saved value right after. Passing
			// refreshPG as false keeps the loaded FFBewehrung instead of assigning it again.
			SetBendingForm(newbendingform, false, create_modification);
			(DataClass as PG_FFBew2000_Data).FFBew2000Tabs.Position[0].UpdateDormerio = updatedormerio;


			// The loaded position may name a different SVG file, so the graphic is reloaded before
			// the checkable values are entered.
			SetSvgFileToActiveGraphic(ActualSvgFile());

			// alle prüfbaren Werten für Plausibilitätscheck eintragen
                ((PG_BaseClass)(DataClass as PG_FFBew2000_Data).FFBew2000Tabs.Position[0]).InitPictureInActiveGraphic();

			DLG_Ctrl.InitAllActiveValueInGraphic();
			RefreshTreeAndTabPages ();
		}



		// aktuelle Struktur für Wiederherstellung beim nächsten Start mit .las-Dateiformat
		// speichern
		public override void Write_LastState ()
		{
			// Without a data object, nothing is written and QuickInput is not saved.
			if (DataClass != null)
			{
				// Biegeform aus tmp_Data
				string newbendingform = (DataClass as PG_FFBew2000_Data).FFBew2000Tabs.Position[0].FFBewehrung;
				// For the three overlap forms, the variant is stored in the position before
				// serializing, so it is written into the file.
				if (newbendingform == "ExpForm12" || newbendingform == "ExpForm24e" || newbendingform =="ExpForm24f")
				{
					(DataClass as PG_FFBew2000_Data).FFBew2000Tabs.Position[0].SetUebergreifungsTyp(newbendingform);
				}
				// per Serialisierung wird die gesamte Struktur der Classe
				// in eine las-file abgespeichert, die beim Neustart von 
				// cvg_client.exe mit festen Pfad wieder einwandfrei hergestellt werden kann
				Favorit_ReadWrite.FavoritFileWrite (DataClass, ActualLastStateFilePath ());

				// QuickInput data is saved with every last-state write.
				DataClass.QuickInput_Data.Save();
			}
		}
		
			
		// aktuelle Struktur vom letzten gewählten Form laden
		public override bool Read_LastState ()
		{
			// The file name includes the current form; see ActualLastStateFilePath.
			string path = ActualLastStateFilePath ();
			ReplaceTagsInOldXMLFiles (path);
			// False when the file is missing, when DataClass or its serialized class is null, or
			// when reading throws.
			bool lastStateExist = ReadLastState (path);

			// QuickInput data is loaded whether or not a last-state file was found.
			DataClass.QuickInput_Data.Load();

			return lastStateExist;
		}



		// die Zeichnungskomponente aktualisieren
		private void SetSvgFileToActiveGraphic (string svgFile)
		{
			// An empty path changes nothing: neither the data objects nor the graphic are touched.
			if (svgFile == string.Empty)
				return;

			string newSvgIDString;

			// im SvgFile die LibraryPalettePath, sowie den Zoom-Wert eintragen
			try
			{
				// Zuweisung Pfad vom Suchpfad zu den PGCtrl
				for (int ii=0; ii<DataClass.dataobjects.Count; ii++)
					(DataClass.dataobjects[ii] as Dormebex.DordaVik.PG_Data.DataBaseClass).DataBaseClass_SvgFile = svgFile;

				// Zuweisung Pfad vom Suchpfad zu den PG_BewTabs
				for (int ii=0; ii<(DataClass as PG_FFBew2000_Data).FFBew2000Tabs.dataobjects.Count; ii++)
					((DataClass as PG_FFBew2000_Data).FFBew2000Tabs.dataobjects[ii] as Dormebex.DordaVik.PG_Data.DataBaseClass).DataBaseClass_SvgFile = svgFile;

			}
			catch (Exception) {throw;}


			// GrafikInitialisation takes a list; here it holds only this one SVG file.
			ArrayList ali_SvgFile = new ArrayList ();
			ali_SvgFile.Add (svgFile);

			DLG_Ctrl.GrafikInitialisation (ConfigurationXMLFile, this.ConfigurationPath, 
				this.StringTable, ali_SvgFile);

			// The graphic draws under the alias it knows for this file, not under the file path
			// itself.
			newSvgIDString = Palette_Ctrl.ActiveGraphicControl.FindAliasNameForKnownSVGID (svgFile);
			Palette_Ctrl.ActiveGraphicControl.DrawPictureInGraphic (newSvgIDString, string.Empty);
			DLG_Ctrl.InitAllActiveValueInGraphic();
		}

		/// <summary>
		/// Empty when DataClass is null, which makes SetSvgFileToActiveGraphic return immediately.
		/// </summary>
		private string ActualSvgFile () 
		{
			if (DataClass != null)
				return (DataClass as PG_FFBew2000_Data).FFBew2000Tabs.Position[0].SvgFile;
			else
				return string.Empty;
		}

		/// <summary>
		/// Localized titles exist for Form1 to Form8; Form9, Form10 and any other item fall back to
		/// IDS_POSITION_EINGEBEN.
		/// </summary>
		private string ActualDialogName () 
		{
			switch (m_selectedListItem)
			{
				case "Stabform_Form1":
					return StringTable.GetString("IDS_STABFORM_FORM1");
				case "Stabform_Form2":
					return StringTable.GetString("IDS_STABFORM_FORM2");
				case "Stabform_Form3":
					return StringTable.GetString("IDS_STABFORM_FORM3");
				case "Stabform_Form4":
					return StringTable.GetString("IDS_STABFORM_FORM4");
				case "Stabform_Form5":
					return StringTable.GetString("IDS_STABFORM_FORM5");
				case "Stabform_Form6":
					return StringTable.GetString("IDS_STABFORM_FORM6");
				case "Stabform_Form7":
					return StringTable.GetString("IDS_STABFORM_FORM7");
				case "Stabform_Form8":
					return StringTable.GetString("IDS_STABFORM_FORM8");
				default:
					return StringTable.GetString("IDS_POSITION_EINGEBEN");
			}
		}


		/// <summary>
		/// Modification passes through unchanged; any item not listed gives an empty string, which
		/// then goes to the PG_FFBew2000_Data constructor.
		/// </summary>
		private string ActualBendingFormName () 
		{
			switch (m_selectedListItem)
			{
				case "Modification":
					return "Modification";

				case "Stabform_Form1":
					return m_EisenTyp1_Biegeform;

				case "Stabform_Form2":
					return m_EisenTyp2_Biegeform;

				case "Stabform_Form3":
					return m_EisenTyp3_Biegeform;

				case "Stabform_Form4":
					return m_EisenTyp4_Biegeform;

				case "Stabform_Form5":
					return m_EisenTyp5_Biegeform;

				case "Stabform_Form6":
					return m_EisenTyp6_Biegeform;

				case "Stabform_Form7":
					return m_EisenTyp7_Biegeform;

				case "Stabform_Form8":
					return m_EisenTyp8_Biegeform;

				case "Stabform_Form9":
					return m_EisenTyp9_Biegeform;

				case "Stabform_Form10":
					return m_EisenTyp10_Biegeform;
			}
			return string.Empty;
		}

		
		/// <summary>
		/// Steps in order: write the form into the position if refreshPG is set, notify the input
		/// function if asked, send all values, then remember the form in its type slot.
		/// </summary>
		private void SetBendingForm (string newBendingForm, bool refreshPG, bool refreshInputFunction)
		{
			if (refreshPG)
				(DataClass as PG_FFBew2000_Data).FFBew2000Tabs.Position[0].FFBewehrung = newBendingForm;

			if (refreshInputFunction)
			{
				if (SetBendingformToInputFunktion!=null)
				{
					SetBendingformToInputFunktion (newBendingForm,EventArgs.Empty);
				}
			}

			// x speziellen Werte aus ValueState zuweisen
			(DataClass as PG_FFBew2000_Data).SendAllValuesToDormerio();

			this.SaveBendingFormToUC (newBendingForm);
		}



		// letztes Biegeform wiederherstellen
		private bool ReadLastState (string filepath)
		{
			// True only when the file exists, a serialized class is available, and both the read
			// and Serialize succeed. An exception is shown in a message box and reported as false.
			if (File.Exists (filepath))
			{
				if (DataClass != null && DataClass.GetSerializedClass () != null)
				{
					try
					{
						Dormebex.DordaVik.PG_Data.AllDataBaseClass structclass = DataClass.GetSerializedClass ();

						// aktuellen Zustand in letzen Zustand wiederherstellen
						Favorit_ReadWrite.FavoritFileRead (ref structclass, filepath);
						(DataClass as PG_FFBew2000_Data).Serialize (structclass as PG_FFBew2000_Data);
					}
					catch (Exception ex)
					{
						MessageBox.Show(ex.Message);
                        return false;
					}
                    return true;

				}
			}
            return false;
		}

		
		// gewähltes Biegeforms zwischenspeichern
		private void SaveBendingFormToUC (string bendingForm)
		{
            if (DataClass == null) return;

			// The slot is chosen by the iron type of the current position, not by the form name.
			// For example, ExpForm4 saved while the position is Abstandhalter goes to
			// m_EisenTyp3_Biegeform. An iron type not listed changes no slot.
			switch ((DataClass as PG_FFBew2000_Data).FFBew2000Tabs.Position[0].EisenTyp())
			{
				case EisenTyp.GeradesEisen :
					m_EisenTyp1_Biegeform = bendingForm;
					break;

				case EisenTyp.Bewehrungsbuegel :
					m_EisenTyp2_Biegeform = bendingForm;
					break;

				case EisenTyp.Abstandhalter :
					m_EisenTyp3_Biegeform = bendingForm;
					// Only Form27 and ExpForm1 change the point flag; other forms for this type
					// leave it as it is.
					if (bendingForm == "Form27")
						m_bGeradesEisenAlsPunkt = true;
					else if (bendingForm == "ExpForm1")
						m_bGeradesEisenAlsPunkt = false;
					break;

				case EisenTyp.Wandabstandhalter :
					m_EisenTyp4_Biegeform = bendingForm;
					break;

				case EisenTyp.Stabform :
					m_EisenTyp5_Biegeform = bendingForm;
					break;

				case EisenTyp.Flaechenbewehrung :
					m_EisenTyp6_Biegeform = bendingForm;
					break;

				case EisenTyp.AnkerplattenBewehrung :
					m_EisenTyp7_Biegeform = bendingForm;
					break;

				case EisenTyp.Foerderanker :
					m_EisenTyp8_Biegeform = bendingForm;
					break;

				case EisenTyp.UmlaufendeBewehrung :
					m_EisenTyp9_Biegeform = bendingForm;
					break;
					
				case EisenTyp.Querbewehrung :
					m_EisenTyp10_Biegeform = bendingForm;
					break;
			}
		}



		// Pfad und Filenamen des gespeicherten Biegeformes 
		private string ActualLastStateFilePath()
		{
			// aktuelle Biegeform vom Form modification
			string bendingform = ActualBendingFormName();

			// The data object's form wins over the combo item's remembered form. For example, if
			// Stabform_Form1 remembers ExpForm13 but DataClass holds ExpForm12, the file for
			// ExpForm12 is used.
			if (DataClass != null)
			{
				// aktuelle Biegeform vom Form modification
				string structform = (DataClass as PG_FFBew2000_Data).FFBewehrung;

				if (bendingform != structform)
				{
					// aktuelle Biegeform vom Classe übergeben
					bendingform = structform;
				}
			}

			// gespeicherten Pfad + Dateinamen holen
			return LastStateFilePath (bendingform);
		}

		
		// gespeicherten Pfad + Dateinamen holen
		private string LastStateFilePath (string bendingform)
		{
			// The form name is inserted before the last dot of the base file name. For example,
			// state.las and ExpForm13 give state_ExpForm13.las; an empty form leaves the name
			// unchanged.
			if (bendingform!=string.Empty)
				bendingform = "_" + bendingform;

			// aktuellen Dateipfad + Name holen
			string fullpath = GetLastStateFileName (null);
			int pos = fullpath.LastIndexOf (".");
			string newfullpath = fullpath.Insert (pos, bendingform);

			return newfullpath;

		}


		
		/// <summary>
		/// Converts files in the older layout. Each PG_BewPosition_Data element becomes
		/// PG_BewBaseForm_Data with xsi:type PG_BewExpForm_Data, keeping its attributes and
		/// children, and the file is overwritten. Returns true only when something was renamed and
		/// saved. A missing file, unreadable XML or a failed save returns false.
		/// </summary>
		private bool ReplaceTagsInOldXMLFiles (string filepath)
		{
			if (! File.Exists (filepath))
				return false;

			System.IO.FileStream isXMLFile = new FileStream (filepath, FileMode.Open, FileAccess.Read, FileShare.Read);
			XmlDocument Doc				   = new XmlDocument ();
			XmlTextReader	Reader;

			try
			{
				Reader	= new XmlTextReader (isXMLFile);
				Reader.WhitespaceHandling = WhitespaceHandling.None;
				// DTDs are ignored and no resolver is set, so loading fetches no external
				// entities.
				Reader.DtdProcessing = DtdProcessing.Ignore;
				Reader.XmlResolver = null;

				// Doc.Load then reads from the reader's current node onward.
				Reader.Read ();
				Doc.Load (Reader);

				Reader.Close ();
			}
			catch (Exception) {return false;}

			XmlNodeList PGBewPosList = Doc.GetElementsByTagName ("PG_BewPosition_Data");
			
			// gefundene Daten mit der Funktion RenameNode in eine andere XmlNodeList
			// ändern
			bool changeFileNodes = false;
			// The list from GetElementsByTagName is live, so renaming an element removes it from
			// the list. Walking it from the end keeps the indices of the remaining elements valid.
			for (int ii=PGBewPosList.Count-1; ii>=0; ii--)
			{
				// Only element nodes are renamed; RenameNode returns null for anything else.
				if (PGBewPosList[ii].GetType () == typeof (System.Xml.XmlElement))
				{
					XmlElement newanker = (XmlElement)RenameNode(PGBewPosList[ii], null, "PG_BewBaseForm_Data");
				
					// The xsi:type attribute in the XML Schema instance namespace tells the
					// deserializer to build the derived type PG_BewExpForm_Data.
					XmlAttribute nodeType = Doc.CreateAttribute ("xsi", "type", "http://www.w3.org/2001/XMLSchema-instance");
					nodeType.Value = "PG_BewExpForm_Data";
					newanker.SetAttributeNode (nodeType);
					
					changeFileNodes = true;
				}
			}


			if (changeFileNodes)
			{
				try
				{
					// The file is rewritten in place as indented UTF-8.
					XmlTextWriter Writer = new XmlTextWriter(filepath, new UTF8Encoding());
					Writer.Formatting = Formatting.Indented;
				
					Doc.Save (Writer);
					Writer.Close ();
				}
				catch (Exception) {return false;}
				
				return true;
			}
            return false;
        }

		/// <summary>
		/// Renames the specified node to the specified namespace and name, preserving all attributes and children of the original node.
		/// </summary>
		/// <param name="node">The node to edit.</param>
		/// <param name="namespaceURI">The new namespace. This namespace must already 
		/// be defined as a namespace for the document.</param>
		/// <param name="qualifiedName">The new fully qualified name.</param>
		/// <returns>The node with the new name.</returns>
		private XmlNode RenameNode(XmlNode node, string namespaceURI, string qualifiedName)
		{
			// Attributes and children are moved, not copied. RemoveAttributeNode and AppendChild
			// each take the node out of the old element, so both loops end once the old element is
			// empty. A node without a parent is only returned, not placed in the tree.
			if (node.NodeType == XmlNodeType.Element)
			{
				XmlElement oldElement = (XmlElement)node;
				XmlElement newElement = node.OwnerDocument.CreateElement(qualifiedName, namespaceURI);
				while (oldElement.HasAttributes) 
				{
					newElement.SetAttributeNode(oldElement.RemoveAttributeNode(oldElement.Attributes[0]));
				}
				while (oldElement.HasChildNodes) 
				{
					newElement.AppendChild(oldElement.FirstChild);
				}
				if (oldElement.ParentNode != null)
				{
					oldElement.ParentNode.ReplaceChild(newElement, oldElement);
				}
				return newElement;
			}
			else
			{
				return null;
			}
		}

		
		/// <summary>
		/// If the key is missing, all slots stay empty and the defaults below fill them, and
		/// PPEingabeFromRegistry stays false.
		/// </summary>
		private void NP_FFBew2000_UC_Load(object sender, EventArgs e)
		{
			RegistryKey rkey = Registry.CurrentUser.OpenSubKey(this.MainRegistryKey);
			if (rkey != null)
			{
				m_EisenTyp1_Biegeform	= (string)rkey.GetValue("EisenTyp1_Biegeform",		"ExpForm13");
				m_EisenTyp2_Biegeform	= (string)rkey.GetValue("EisenTyp2_Biegeform",		"ExpForm16.1");
				m_EisenTyp3_Biegeform	= (string)rkey.GetValue("EisenTyp3_Biegeform",		"ExpForm1");
				m_EisenTyp4_Biegeform	= (string)rkey.GetValue("EisenTyp4_Biegeform",		"ExpForm18");
				m_EisenTyp5_Biegeform	= (string)rkey.GetValue("EisenTyp5_Biegeform",		"Frei");
				m_EisenTyp6_Biegeform	= (string)rkey.GetValue("EisenTyp6_Biegeform",		"Flaeche");
				m_EisenTyp7_Biegeform	= (string)rkey.GetValue("EisenTyp7_Biegeform",		"Form26");
				m_EisenTyp8_Biegeform	= (string)rkey.GetValue("EisenTyp8_Biegeform",		"Form20");
				m_EisenTyp9_Biegeform	= (string)rkey.GetValue("EisenTyp9_Biegeform",		"ExpForm51");
				m_EisenTyp10_Biegeform	= (string)rkey.GetValue("EisenTyp10_Biegeform",		"Form25");

				m_PPEingabeFromRegistry	= Convert.ToBoolean(rkey.GetValue("PPEingabeFromRegistry",		false));
			}

			// Werk-Einstellung setzen falls vergessen wurde in der tmp_Data.ini den Eintrag zu hinterlassen
			m_EisenTyp1_Biegeform  = m_EisenTyp1_Biegeform == "" ? "ExpForm13" : m_EisenTyp1_Biegeform;
			m_EisenTyp2_Biegeform  = m_EisenTyp2_Biegeform == "" ? "ExpForm16.1" : m_EisenTyp2_Biegeform;
			m_EisenTyp3_Biegeform  = m_EisenTyp3_Biegeform == "" ? "ExpForm1" : m_EisenTyp3_Biegeform;
			m_EisenTyp4_Biegeform  = m_EisenTyp4_Biegeform == "" ? "ExpForm18" : m_EisenTyp4_Biegeform;
			m_EisenTyp5_Biegeform  = m_EisenTyp5_Biegeform == "" ? "Frei" : m_EisenTyp5_Biegeform;
			m_EisenTyp6_Biegeform  = m_EisenTyp6_Biegeform == "" ? "Flaeche" : m_EisenTyp6_Biegeform;
			m_EisenTyp7_Biegeform  = m_EisenTyp7_Biegeform == "" ? "Form26" : m_EisenTyp7_Biegeform;
			m_EisenTyp8_Biegeform  = m_EisenTyp8_Biegeform == "" ? "Form20" : m_EisenTyp8_Biegeform;
			m_EisenTyp9_Biegeform  = m_EisenTyp9_Biegeform == "" ? "ExpForm51" : m_EisenTyp9_Biegeform;
			m_EisenTyp10_Biegeform = m_EisenTyp10_Biegeform == "" ? "Form25" : m_EisenTyp10_Biegeform;


			// Falscheintrag wird angepaßt
			m_EisenTyp2_Biegeform  = m_EisenTyp2_Biegeform == "ExpForm16" ? "ExpForm16.1" : m_EisenTyp2_Biegeform;
			// The stored names Frei.1 and Frei.2 for type 5 are both turned into Frei.
			m_EisenTyp5_Biegeform  = m_EisenTyp5_Biegeform == "Frei.1" ? "Frei" : m_EisenTyp5_Biegeform;
			m_EisenTyp5_Biegeform  = m_EisenTyp5_Biegeform == "Frei.2" ? "Frei" : m_EisenTyp5_Biegeform;
		}


		// Beim Schließen des Dialogs werden Einstellungen gespeichert
		public override void Palette_UserControl_Close ()
		{
			// CreateSubKey opens the key or creates it, so the values are written even on the
			// first close; the base close runs last.
			RegistryKey rkey = Registry.CurrentUser.CreateSubKey (this.MainRegistryKey);
			
			rkey.SetValue ("EisenTyp1_Biegeform",		m_EisenTyp1_Biegeform);
			rkey.SetValue ("EisenTyp2_Biegeform",		m_EisenTyp2_Biegeform);
			rkey.SetValue ("EisenTyp3_Biegeform",		m_EisenTyp3_Biegeform);
			rkey.SetValue ("EisenTyp4_Biegeform",		m_EisenTyp4_Biegeform);
			rkey.SetValue ("EisenTyp5_Biegeform",		m_EisenTyp5_Biegeform);
			rkey.SetValue ("EisenTyp6_Biegeform",		m_EisenTyp6_Biegeform);
			rkey.SetValue ("EisenTyp7_Biegeform",		m_EisenTyp7_Biegeform);
			rkey.SetValue ("EisenTyp8_Biegeform",		m_EisenTyp8_Biegeform);
			rkey.SetValue ("EisenTyp9_Biegeform",		m_EisenTyp9_Biegeform);
			rkey.SetValue ("EisenTyp10_Biegeform",		m_EisenTyp10_Biegeform);

			rkey.SetValue ("PPEingabeFromRegistry",		m_PPEingabeFromRegistry);

			base.Palette_UserControl_Close();
		}
		

		// anschließend alle Tabs PropertyGrids
		public void RefreshTreeAndTabPages ()
		{
            // Only the selected tab's grid is refreshed; nothing happens when no tab is selected.
            if (DLG_Ctrl.PGTab_Panel.SelectedPGCtrl() != null)
                DLG_Ctrl.PGTab_Panel.SelectedPGCtrl().PropGrid.Refresh();
		}

		
		// InfoAboutModificationsTyp gibt den Hinweis daß aus dem Dialog eine Formenmodifikation
		// entstehen könnte, was bedeutet daß die Animationsmodus FormModi nicht korrekt angezeigt wird
		// der FormModi-Modus soll somit zurückgesetzt werden.
		private void SetEndModificationsModeIfIsActive () 
		{
			// The event args are not read back here, unlike after loading a favorite.
			if (InfoAboutModificationsTyp_DlgData != null)
			{
				bool subtraction_modus	= false;
				bool modification_modus = true;
				Dormebex.Delegates.InfoAboutModificationsTyp_DlgData_EventArgs e = new Dormebex.Delegates.InfoAboutModificationsTyp_DlgData_EventArgs
                                                                                       (subtraction_modus,modification_modus);
				InfoAboutModificationsTyp_DlgData(this,e);
			}
		}


		// Kommt vom PropGridCtrl mit z.B. anderer Biegeform
		private void Position_BendingFormIsChanged (string ChangedBendingForm) 
		{
			// A form change from the grid goes through the same rebuild as a form switch from a
			// graphic click.
			InitializeDataClass (ChangedBendingForm);
		}
		
		private void ActualizeInputFunctionForBarAsPoint (string newformname) 
		{
			if (SetBendingformToInputFunktion!=null)
			{
				SetBendingformToInputFunktion (newformname,EventArgs.Empty);
			}
		}


		// Kommt von AKtive Grafik - der Benutzer hat einen Schenkel oder Ecke angeklickt
		private int ObjectInGraphicIsClicked (string IDstring)
		{
			// In Senden geht es um die Ecken und hier soll der Schenkel angekickt werden 
			// anstatt der Ecken ausgewählt zu werden
			if ((m_selectedListItem == "Stabform_Form5"))
			{
				// For the Form5 item, IDs F01_02 to F09_10 set the leg type and F11_12 sets the
				// corner type on the current position instead of switching forms. Any click
				// returns 1, even for IDs not listed.
				switch (IDstring)
				{
					case "F01_02":
						((DataClass as PG_FFBew2000_Data).FFBew2000Tabs.Position[0] as PG_BewFreieForm_Data).Schenkel.SchenkelTyp_n = SchenkelTyp.Standard;
						RefreshTreeAndTabPages();
						break;

					case "F03_04":
						((DataClass as PG_FFBew2000_Data).FFBew2000Tabs.Position[0] as PG_BewFreieForm_Data).Schenkel.SchenkelTyp_n = SchenkelTyp.Aufbiegung;
						RefreshTreeAndTabPages();
						break;

					case "F05_06":
						((DataClass as PG_FFBew2000_Data).FFBew2000Tabs.Position[0] as PG_BewFreieForm_Data).Schenkel.SchenkelTyp_n = SchenkelTyp.Kroepfung;
						RefreshTreeAndTabPages();
						break;

					case "F07_08":
						((DataClass as PG_FFBew2000_Data).FFBew2000Tabs.Position[0] as PG_BewFreieForm_Data).Schenkel.SchenkelTyp_n = SchenkelTyp.Ausrundung;
						RefreshTreeAndTabPages();
						break;

					case "F09_10":
						((DataClass as PG_FFBew2000_Data).FFBew2000Tabs.Position[0] as PG_BewFreieForm_Data).Schenkel.SchenkelTyp_n = SchenkelTyp.Bogen;
						RefreshTreeAndTabPages();
						break;

					case "F11_12":
						((DataClass as PG_FFBew2000_Data).FFBew2000Tabs.Position[0] as PG_BewFreieForm_Data).Ecke.EckTyp_n = EckTyp.Schlaufe;
						RefreshTreeAndTabPages();
						break;
				}
				return 1;
			}
			else
			{
                // hat der Benutzer die Grafik auf den Biegeformen berührt ? 
				// gehört das angekickte Objekt auch zum Biegeformen

				string structform = string.Empty;
				// For other items, the ID together with the combo item chooses a target form;
				// combinations not listed leave structform empty.
				switch (IDstring)
				{
					case "F01_02":
						switch (m_selectedListItem)
						{
							case "Stabform_Form1":
								structform = "ExpForm13";
								break;

							case "Stabform_Form2":
								structform = "ExpForm16.1";
								break;

							case "Stabform_Form3":
								if (m_bGeradesEisenAlsPunkt)
									structform="Form27";
								else
									structform = "ExpForm1";
								break;

							case "Stabform_Form4":
								structform ="ExpForm18";
								break;

							case "Stabform_Form6":
								structform ="Kreis";
								break;

							case "Stabform_Form9":
								structform ="ExpForm51";
								break;
						}
						break;

					case "F03_04":
						switch (m_selectedListItem)
						{
							case "Stabform_Form1":
								structform = "ExpForm12";
                                // Under Stabform_Form1, F03_04 returns to the last overlap
                                // variant, for example ExpForm24f if that was chosen last;
                                // otherwise it gives ExpForm12.
                                if (m_sBuegelMitUebergreifungTyp != string.Empty)
                                    structform = m_sBuegelMitUebergreifungTyp;
								break;

							case "Stabform_Form2":
								structform ="ExpForm16.2";
								break;

							case "Stabform_Form3":
								structform ="ExpForm4";
								break;

							case "Stabform_Form4":
								structform ="ExpForm19";
								break;

							case "Stabform_Form6":
								structform ="Flaeche";
								break;

							case "Stabform_Form9":
								structform ="ExpForm52";
								break;
						}
						break;

					case "F05_06":
						switch (m_selectedListItem)
						{
							case "Stabform_Form1":
								structform = "ExpForm15";
								break;

							case "Stabform_Form2":
								structform ="ExpForm17";
								break;

							case "Stabform_Form3":
								structform ="ExpForm2";
								break;
						}
						break;

					// Under Stabform_Form3, F06, F07_08 and F09_10 all target ExpForm2 but set
					// VerankerungsLage to verankert, verankert1 or verankert2 on the current data
					// object.
					case "F06":
						switch (m_selectedListItem)
						{
							case "Stabform_Form3":
								structform ="ExpForm2";
								(DataClass as PG_FFBew2000_Data).VerankerungsLage = VerankerungsLage.verankert;
								RefreshTreeAndTabPages();
								break;
						}
						break;


					case "F07_08":
						switch (m_selectedListItem)
						{
							case "Stabform_Form1":
								structform ="ExpForm24e";
								// Clicking one of the overlap forms also records it as the
								// variant.
								m_sBuegelMitUebergreifungTyp = structform;
                                
								break;

							case "Stabform_Form2":
								structform ="ExpForm21";
								break;

							case "Stabform_Form3":
								structform ="ExpForm2";
								(DataClass as PG_FFBew2000_Data).VerankerungsLage = VerankerungsLage.verankert1;
								RefreshTreeAndTabPages();
								break;
						}
						break;


					case "F09_10":
						switch (m_selectedListItem)
						{
							case "Stabform_Form1":
								structform ="ExpForm12";
								m_sBuegelMitUebergreifungTyp = structform;
								break;

							case "Stabform_Form3":
								structform ="ExpForm2";
								(DataClass as PG_FFBew2000_Data).VerankerungsLage = VerankerungsLage.verankert2;
								RefreshTreeAndTabPages();
								break;
						}
						break;


					case "F11_12":
						switch (m_selectedListItem)
						{
							case "Stabform_Form1":
								structform ="ExpForm24f";
								m_sBuegelMitUebergreifungTyp = structform;
								break;
						}
						break;
				}

                // hat der Benutzer die Grafik überhaupt berührt ? 
				// gehört das angekickte Objekt auch zum Biegeformen
				if (structform != string.Empty && structform != (DataClass as PG_FFBew2000_Data).FFBewehrung)
				{
					// The current state is saved to its last-state file before the data object is
					// replaced. The method returns 0 when nothing matched or the form is already
					// active.
					Write_LastState();
					InitializeDataClass (structform);
					return 1;
				}
				else
					return 0;
			}
		}


		/// <summary>
		/// Order: record the new form in its type slot, apply the overlap variant when leaving an
		/// overlap form, build a new data object from ActualBendingFormName (the combo item's slot,
		/// not newformname directly), notify the input function, update and send values, reset the
		/// favorite extension, then load the SVG. Example: moving from ExpForm12 to ExpForm24e sets
		/// the variant to ExpForm24e and saves it to the slot twice.
		/// </summary>
		private void InitializeDataClass (string newformname)
		{
			// Undeklariertes Formname merken
			SaveBendingFormToUC (newformname);
			

            // der Sonderfall für die Übergreifungsformen muss beachtet werden. Die bekommen evetue andere Namen
            string oldformname = (DataClass as PG_FFBew2000_Data).FFBew2000Tabs.Position[0].FFBewehrung;
            if ((oldformname == "ExpForm12" || oldformname == "ExpForm24e" || oldformname =="ExpForm24f") &&
                m_sBuegelMitUebergreifungTyp != string.Empty && m_sBuegelMitUebergreifungTyp != oldformname)
            {
            	(DataClass as PG_FFBew2000_Data).FFBew2000Tabs.Position[0].SetUebergreifungsTyp(m_sBuegelMitUebergreifungTyp);
                SaveBendingFormToUC(m_sBuegelMitUebergreifungTyp);
            }
            
			// Initialisieren der globalen Classe
			DataClass = new PG_FFBew2000_Data(ActualBendingFormName());


			if (SetBendingformToInputFunktion!=null)
			{
				SetBendingformToInputFunktion (newformname,EventArgs.Empty);
			}

			(DataClass as PG_FFBew2000_Data).FFBew2000Tabs.Position[0].DataUpdate ();

			// x speziellen Werte aus ValueState zuweisen
			(DataClass as PG_FFBew2000_Data).SendAllValuesToDormerio();

			// Wichtig wegen Gittermatte, für Gerade im FormModi benutzt
			file_extension = (DataClass as PG_FFBew2000_Data).SetFavoritFileExtension();
			Favorit_Ctrl_Values_Init(file_extension);


			SetSvgFileToActiveGraphic(ActualSvgFile());
			DLG_Ctrl.InitPictureInActiveGraphic_All();
			DLG_Ctrl.InitAllActiveValueInGraphic();
		}
		

		/// <summary>
		/// Groups forms into combo items; any form not listed, including Modification, gives an
		/// empty string.
		/// </summary>
		private string GetStabformTyp (string BewTyp)
		{
			string newStabformTyp = string.Empty;
			switch (BewTyp)
			{
				case "ExpForm13":
				case "ExpForm12":
				case "ExpForm24e":
				case "ExpForm24f":
				case "ExpForm15":
					newStabformTyp = "Stabform_Form1";
					break;

				case "ExpForm14a":
				case "ExpForm16.1":
				case "ExpForm16.2":
				case "ExpForm17":
				case "ExpForm21":
					newStabformTyp = "Stabform_Form2";
					break;

				case "ExpForm1":
				case "Form27":
				case "ExpForm4":
				case "ExpForm2":
					newStabformTyp = "Stabform_Form3";
					break;

				case "ExpForm18":
				case "ExpForm19":
					newStabformTyp = "Stabform_Form4";
					break;

				case "Frei":
					newStabformTyp = "Stabform_Form5";
					break;

				case "Flaeche":
				case "Kreis":
					newStabformTyp = "Stabform_Form6";
					break;

				case "Form26":
					newStabformTyp = "Stabform_Form7";
					break;

				case "Form20":
					newStabformTyp = "Stabform_Form8";
					break;

				case "ExpForm51":
				case "ExpForm52":
					newStabformTyp = "Stabform_Form9";
					break;

				case "Form25":
					newStabformTyp = "Stabform_Form10";
					break;
			}
			return newStabformTyp;
		}


		// kommt von PropGridCntl
		private void Position_SvgFileChanged () 
		{
			SetSvgFileToActiveGraphic(ActualSvgFile());
		}

		
		protected override void Dispose (bool disposing)
		{
			if (disposing && components != null) {
				components.Dispose();
			}
			base.Dispose(disposing);
		}

		// on MainSelectionChanged perform the structure update and the Svg File should be loaded
		private void NP_FFBew2000_UC_MainSelectionChanged(object sender, EventArgs e)
		{
            // Records the data object's form in its type slot. Write_LastState itself does nothing
            // when DataClass is null.
            if (DataClass != null)
            {
				// Undeklariertes Formname merken
				string formname = (DataClass as PG_FFBew2000_Data).FFBewehrung;
				SaveBendingFormToUC (formname);
			}
    		this.Write_LastState();
		}

		
		/// <summary>
		/// These three callbacks are handed to the position through its events, giving it read and
		/// write access to the point flag and the overlap variant.
		/// </summary>
		private bool GeradesEisenAlsPunkt()
		{
			return m_bGeradesEisenAlsPunkt;
		}

		private void SetAlsPunktToUC(bool set)
		{
			m_bGeradesEisenAlsPunkt = set;
		}
		
		private void SetBuegelMitUebergreifungTyp(string set)
		{
			m_sBuegelMitUebergreifungTyp = set;
		}
		

		#region Component Designer generated code
		/// <summary> 
		/// Required method for Designer support - do not modify 
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			this.SuspendLayout();
			// 
			// NP_FFBew2000_UC
			// 
			this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.Name = "NP_FFBew2000_UC";
			this.Load += new System.EventHandler(this.NP_FFBew2000_UC_Load);
			this.ResumeLayout(false);

		}
		#endregion
	}
}
