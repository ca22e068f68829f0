/*
 * Hosts the Satteldach palette: it configures the palette base control (SVG config file, registry
 * key, string table) and hides its OK, cancel and favourite controls. SetActualSelectedItemToUC
 * creates a fresh PG_Satteldach_Data and subscribes to its geometry events, so it must run before
 * the getters and setters below see real data. Value changes in the grid and row selections are
 * both turned into function messages through StartInputFunction, each gated by its own ignore
 * flag. The Get and Set pairs let outside code read and write the geometry values directly.
 */
using Dormebex.DordaVik.UserControls;
using Dormebex.Interfaces;
using Dormebex.QualeTra.NP_Satteldach.StringTables;
using System;
using System.Windows.Forms;
using System.Text;

namespace Dormebex.QualeTra.NP_Satteldach
{
	public partial class NP_Satteldach_UC : Palette_UserControl
	{
		private bool ignorePGDataChanged;
		private bool ignorePGSelectedItemChanged;

		public NP_Satteldach_UC()
		{
			InitializeComponent();

			ignorePGDataChanged = false;
			// Row selection messages stay off until SetIgnorePGSelectedItemChanged(false) is
			// called.
			ignorePGSelectedItemChanged = true;

			Palette_UserControl_Load(true);

			this.Palette_Ctrl.PGTab_Panel.SelectedGIChanged +=
				new BasePG_Ctrl.SelectedGridItemChanged(PGSelectedItemChanged);

			this.Name = "NP_Satteldach_UC";

			Palette_Ctrl.CancelButtonVisible = false;
			Palette_Ctrl.FavoritVisible = false;
			Palette_Ctrl.OKButtonVisible = false;
		}

		protected override string SetConfigurationXMLFile()
		{ // Dateiname mit Namenserweiterung
			return "Svg_Config.xml";
		}

		protected override string SetConfigurationPath()
		{
			return ("NP_Satteldach");
		}        

		protected override string SetIniFilesPath()
		{
			return "";
		}

		protected override string SetRegistryKey()
		{
			return ("NP_Satteldach");
		}

		protected override System.Reflection.Assembly SetAssemblyWithStringTable()
		{
			return System.Reflection.Assembly.GetExecutingAssembly();
		}

		protected override string SetStringTableName()
		{
			return ("NP_Satteldach");
		}

		public override void SetActualSelectedItemToUC()
		{
			DLG_Ctrl.GrafikInitialisation(ConfigurationXMLFile,
			  ConfigurationPath, StringTable);
			// Each call replaces DataClass with a new instance and hooks only that instance's
			// geometry, so values from an earlier instance are not carried over.
			this.DataClass = new PG_Satteldach_Data(); // eigene Daten-Instanz
			DLG_Ctrl.InitPictureInActiveGraphic_All();	// Svg Kontrolle
			((PG_Satteldach_Data)DataClass).Tabs.Geometrie.PGDataChangedEvent
			  += new PGDataChangedDelegate(Geometrie_PGDataChangedEvent);
		}

		private void Geometrie_PGDataChangedEvent(int eventnr)
		{
			if (!ignorePGDataChanged)
			{
				// Suppressed while IgnorePGDataChanged is true; set it before programmatic writes
				// that should not send a message.
				StartInputFunction(eventnr);
			}
		}

		protected override void InitializeDataClassDelegates()
		{

		}

		// Ignore PGData changes
		public bool IgnorePGDataChanged
		{
			get
			{
				return ignorePGDataChanged;
			}
			set
			{
				ignorePGDataChanged = value;
			}
		}

		public void SetIgnorePGDataChanged(bool ignore)
		{
			ignorePGDataChanged = ignore;
		}

		public void SetIgnorePGSelectedItemChanged(bool ignore)
		{
			ignorePGSelectedItemChanged = ignore;
		}

		private void PGDataChanged(int eventnr)
		{
			if (!ignorePGDataChanged)
			{
				StartInputFunction(eventnr);
			}
		}

		// Startet Input Funktion
		private void StartInputFunction(int nummer)
		{
			int funktionskennung = 42;
			// The message number is 1024 plus the event number; for example, a change of Hoehe135
			// (604) sends 1628, and selecting the Dachkontour row (600) sends 1624.
			int eigeneMeldungsnummer = 1024 + nummer;

			Allg2000FC.SendFunctionMessage(funktionskennung, eigeneMeldungsnummer);
		}

		// PropertyGrid Zeile auslesen
		private void PGSelectedItemChanged(object sender, SelectedGridItemChangedEventArgs e)
		{
			if (!ignorePGSelectedItemChanged)
			{
				GridItem gi = e.NewSelection;
				// Rows are matched by their localized label, looked up with the same ids the data
				// class gives as DisplayNameId. Any row not matched below, including the numeric
				// ones, sends 610.
				if (gi.Label == StringTable.GetString("Dachkontour_Txt"))
				{
					StartInputFunction(600);
				}
				else
				{
					if (gi.Label == StringTable.GetString("Firstlinie_Txt"))
					{
						StartInputFunction(601);
					}
					else
					{
						if (gi.Label == StringTable.GetString("Schneidelinien_Txt"))
						{
							StartInputFunction(602);
						}
						else
						{
							if (gi.Label == StringTable.GetString("Firsthoehe_Txt"))
							{
								StartInputFunction(608);
							}
							else
							{
								StartInputFunction(610);
							}
						}
					}
				}
			}
		}

		public void PG_NextItem()
		{
			Palette_Ctrl.PGTab_Panel.SelectedPGCtrl().PropGrid.
				NextGridEntryCollectionItem();
		}

		public void PG_FirstItem()
		{
			Palette_Ctrl.PGTab_Panel.SelectedPGCtrl().PropGrid.
				FirstGridEntryCollectionItem();
			GridItem selItem = Palette_Ctrl.PGTab_Panel.SelectedPGCtrl().
				PropGrid.SelectedGridItem;
			// If the first entry is a category header, step once more so that a property row ends
			// up selected.
			if (selItem.GridItemType == GridItemType.Category) PG_NextItem();
		}

		public void PG_Refresh()
		{
			Palette_Ctrl.PGTab_Panel.SelectedPGCtrl().OnPropertyGridViewRefresh();
		}

		private void NP_Satteldach_UC_Load(object sender, EventArgs e)
		{

		}

		protected override void tbFunctions_ButtonClick(object sender, ToolBarButtonClickEventArgs e)
		{
			base.tbFunctions_ButtonClick(sender, e);
		}

		//------------------------ eigene Methoden -----------------------

		public double GetBottomHeight()
		{
			// Returns 0.0 while DataClass is not a PG_Satteldach_Data, for example before
			// SetActualSelectedItemToUC has run; the other getters follow the same rule.
			if (DataClass is PG_Satteldach_Data)
			{
				return ((PG_Satteldach_Data)DataClass).Tabs.Geometrie.Unterkante;
			}
			else return 0.0;
		}

		public void SetBottomHeight(double bottom)
		{
			// Writes through the property setter, so this setter and the others except
			// SetIndividualHeight raise the matching event and send a message unless
			// IgnorePGDataChanged is set. When DataClass has another type, the call does nothing.
			if (DataClass is PG_Satteldach_Data)
			{
				((PG_Satteldach_Data)DataClass).Tabs.Geometrie.Unterkante = bottom;
			}
		}

		public double GetHeight135()
		{
			if (DataClass is PG_Satteldach_Data)
			{
				return ((PG_Satteldach_Data)DataClass).Tabs.Geometrie.Hoehe135;
			}
			else return 0.0;
		}

		public void SetHeight135(double h135)
		{
			if (DataClass is PG_Satteldach_Data)
			{
				((PG_Satteldach_Data)DataClass).Tabs.Geometrie.Hoehe135 = h135;
			}
		}

		public double GetHeight246()
		{
			if (DataClass is PG_Satteldach_Data)
			{
				return ((PG_Satteldach_Data)DataClass).Tabs.Geometrie.Hoehe246;
			}
			else return 0.0;
		}

		public void SetHeight246(double h246)
		{
			if (DataClass is PG_Satteldach_Data)
			{
				((PG_Satteldach_Data)DataClass).Tabs.Geometrie.Hoehe246 = h246;
			}
		}

		public double GetLeftSlope()
		{
			if (DataClass is PG_Satteldach_Data)
			{
				return ((PG_Satteldach_Data)DataClass).Tabs.Geometrie.Neigung_links;
			}
			else return 0.0;
		}

		public void SetLeftSlope(double l_slope)
		{
			if (DataClass is PG_Satteldach_Data)
			{
				((PG_Satteldach_Data)DataClass).Tabs.Geometrie.Neigung_links = l_slope;
			}
		}

		public double GetRightSlope()
		{
			if (DataClass is PG_Satteldach_Data)
			{
				return ((PG_Satteldach_Data)DataClass).Tabs.Geometrie.Neigung_rechts;
			}
			else return 0.0;
		}

		public void SetRightSlope(double r_slope)
		{
			if (DataClass is PG_Satteldach_Data)
			{
				((PG_Satteldach_Data)DataClass).Tabs.Geometrie.Neigung_rechts = r_slope;
			}
		}

		public double GetIndividualHeight()
		{
			if (DataClass is PG_Satteldach_Data)
			{
				return ((PG_Satteldach_Data)DataClass).Tabs.Geometrie.Firsthoehe;
			}
			else return 0.0;
		}

		public void SetIndividualHeight(double height)
		{
			// The Firsthoehe setter raises no event, so this write sends no message whatever the
			// ignore flag says.
			if (DataClass is PG_Satteldach_Data)
			{
				((PG_Satteldach_Data)DataClass).Tabs.Geometrie.Firsthoehe = height;
			}
		}
	}
}
