using System;
using Dormebex.Interfaces;
using Dormebex.DordaVik.PG_Data;
using Dormebex.DordaVik.UserControls;
using Dormebex.PropertyGrid.Commands;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.Resource;
using System.Reflection;
using System.Drawing;
using System.Collections;
using System.ComponentModel;


namespace Dormebex.CircAreaReinf
{
	/// <summary>
	/// Delegate and event declaration for ValueChangedEvent.
	/// </summary>
	public delegate void ValueChangedEventHandler(object sender, ValueChangedEventArgs e);
	public delegate void GetStartMarkNumberHandler(object sender, EventArgs e);


	/// <summary>
	/// User control class for Circular Area Reinforcement and Spiral Reinforcement.
	/// </summary>
	public class NP_CircAreaPropUC : Palette_UserControl
	{		
	
		/// <summary>
		/// Member variable declaration.
		/// </summary>
		private System.ComponentModel.IContainer components;
		private static NemStringTable m_StringTable;
		private NP_CircAreaProp_Data m_CircAreaDataInstance;
		private NP_SpiralProp_Data m_SpiralDataInstance;
		private bool m_NotificationDisabled;
		private bool m_CircAreaActive;
		private bool m_SpiralActive;
		private bool m_ModifyState;


		//***********************************************************
		/**
			<summary>
			Constructor: NP_CircAreaPropUC.
			Deactivates the TakeOver button.
			Sets the suitable language in the string table.
			Initializes the Microsoft-C#-designer-generated components.
			</summary>
		*/
		//***********************************************************
		public NP_CircAreaPropUC()
		{
			// Disables the take over button.
			TakeOverButtonEnabled = false;

			// Sets the suitable language in string table.
			SetLanguage();
			

			// Initializes the Microsoft-C#-designer-generated components.
			InitializeComponent();
			(this.Palette_Ctrl).PGTab_Panel.SelectedTabChanged += new BasePGTab_Ctrl.SelectedTabChangedDelegate(this.PGTab_Panel_SelectedTabChanged);
		}

		/// <summary>
		/// Return value of member variable m_StringTable.
		/// </summary>
		public static NemStringTable StringTableUC
		{
			get 
			{
				return m_StringTable;
			}
		}

		/// <summary>
		/// Runs delegat event ValueChangedEvent().
		/// </summary>
		public void Notify(bool Recalc)
		{	
			// Nothing is raised while notification is disabled, so neither the value change nor
			// the start mark request reaches the host.
			if ((ValueChangedEvent != null) && (!m_NotificationDisabled))
			{
				ValueChangedEventArgs valueChangedEventArg = new ValueChangedEventArgs(Recalc);
				valueChangedEventArg.CreateCircularReinf = this.m_CircAreaActive;
				valueChangedEventArg.CreateSpiralReinf = this.m_SpiralActive;

				// The start mark number is requested only after the host has seen the change, and
				// only in modify state for circular area reinforcement with recalculation asked
				// for.
				ValueChangedEvent(this, valueChangedEventArg);

				//Recalculate start mark number (in CAD)
				if (m_ModifyState)
				{
					if ((Recalc) && (GetStartMarkNumber != null) && (CircAreaActive))
					{
                        EventArgs myEventArg = new EventArgs();
                        GetStartMarkNumber(this, myEventArg);
					}
				}
			}
		}

		/// <summary>
		/// Set geometry length: referenced geometry length or referenced region length in Circular area reinforcement.
		/// Refreshes the selected panel.
		/// </summary>
		public void SetGeometryLength(double Length)
		{
			// The contour length belongs to circular area data only; for spiral reinforcement the
			// grid is still refreshed but no value is stored.
			if (m_CircAreaActive)
			{
				((NP_CircAreaProp_Data)this.DataClass).CircAreaReinfTabPage.CircAreaCrossSectionData.SetContourLength(Length);
			}
            (this.Palette_Ctrl).PGTab_Panel.SelectedPGCtrl().PropGrid.Refresh();
		}

		/// <summary>
		/// Sets or returns the value of m_NotificationDisabled.
		/// </summary>
		public bool NotificationDisabled
		{
			get { return m_NotificationDisabled; }
			set { m_NotificationDisabled = value; }
		}

		/// <summary>
		/// Sets or returns the value of m_CircAreaActive.
		/// </summary>
		public bool CircAreaActive
		{
			get { return m_CircAreaActive; }
			set { m_CircAreaActive = value; }
		}

		/// <summary>
		/// Sets or returns the value of m_ModifyState.
		/// </summary>
		public bool ModifyState
		{
			get { return m_ModifyState; }
			set 
			{ 
				m_ModifyState = value;
				// Entering modify state locks the item selection so the reinforcement type cannot
				// be switched while an existing element is edited; leaving it does not re-enable
				// selection here.
				if (m_ModifyState)
				{
					this.DisableSelection();
				}
			}
		}
		/// <summary>
		/// Sets or returns the value of m_SpiralActive.
		/// </summary>
		public bool SpiralActive
		{
			get { return m_SpiralActive; }
			set { m_SpiralActive = value; }
		}

		/// <summary>
		/// Initializes PlacementStructureRule with 0.
		/// </summary>
		public void InitPlacementStructureRule()
		{
			((NP_CircAreaProp_Data)this.DataClass).CircAreaReinfTabPage.CircAreaPlacementData.PlacementStructureRule = 0;
		}

		/// <summary>
		/// Refreshes the current panel.
		/// </summary>
		public void RefreshSelectedPanel()
		{
			(this.Palette_Ctrl).PGTab_Panel.SelectedPGCtrl().PropGrid.Refresh();
		}
		
		/// <summary>
		/// Returns instance of type NP_CircAreaCrossSectionData.
		/// </summary>
		public NP_CircAreaCrossSectionData GetCircAreaCrossSectionDataObject()
		{
			return ((NP_CircAreaProp_Data)DataClass).CircAreaReinfTabPage.CircAreaCrossSectionData;
		}
		
		/// <summary>
		/// Returns instance of type NP_CircAreaPlacementData.
		/// </summary>
		public NP_CircAreaPlacementData GetCircAreaPlacementDataObject()
		{
			return ((NP_CircAreaProp_Data)DataClass).CircAreaReinfTabPage.CircAreaPlacementData;
		}
		
		/// <summary>
		/// Returns instance of type NP_CircAreaExtendedData.
		/// </summary>
		public NP_CircAreaExtendedData GetCircAreaExtendedDataObject()
		{
			return ((NP_CircAreaProp_Data)DataClass).CircAreaReinfTabPage.CircAreaExtendedData;
		}
		
		/// <summary>
		/// Returns instance of type NP_SpiralCrossSectionData.
		/// </summary>
		public NP_SpiralCrossSectionData GetSpiralCrossSectionDataObject()
		{
			return ((NP_SpiralProp_Data)DataClass).SpiralReinfTabPage.SpiralCrossSectionData;
		}
		
		/// <summary>
		/// Returns instance of type NP_SpiralExtendedData.
		/// </summary>
		public NP_SpiralExtendedData GetSpiralExtendedDataObject()
		{
			return ((NP_SpiralProp_Data)DataClass).SpiralReinfTabPage.SpiralExtendedData;
		}

		
		//-----------------------------------
		// Events methods
		//-----------------------------------

		/// <summary>
		/// Definition of delegate event ValueChangedEvent.
		/// </summary>
		public event ValueChangedEventHandler ValueChangedEvent;

		/// <summary>
		/// Definition of delegate event GetStartMarkNumber.
		/// </summary>
		public event GetStartMarkNumberHandler GetStartMarkNumber;


		protected override String SetConfigurationXMLFile()
		{
			return "CircleReinf_Svg_Config.xml";
		}

		protected override String SetConfigurationPath()
		{
			return "NP_CircleReinf";
		}

		protected override String SetIniFilesPath()
		{
			return "NP_CircleReinf";
		}

		protected override String SetRegistryKey()
		{
			return "NP_CircleReinf";
		}

		protected override Assembly SetAssemblyWithStringTable()
		{
			return Assembly.GetExecutingAssembly();
		}

		protected override String SetStringTableName()
		{
			return "NP_CircAreaPropStringTable";
		}

		protected override void LoadFavoritToPalette(string Filename)
		{
			base.LoadFavoritToPalette (Filename);
			// A loaded favorite may change any value, so the host is told to recalculate the
			// geometry.
			Notify(true);
		}

		//***********************************************************
		/**
			<summary>
			Sets the correct SVG ID for actual data object(CircAreaReinfData/SpiralReinfData) in UC.
			Selects the instance of NP_CircAreaProp_Data or NP_SpiralProp_Data as data class.
			Loads SVG-file in local graphic ActiveShape.
			Raises ValueChangedEvent with the changed reinforcement type
			if notification is not disabled.
			</summary>
		*/
		//***********************************************************
		public override void SetActualSelectedItemToUC()
		{
			DLG_Ctrl.GrafikInitialisation(ConfigurationXMLFile,
										   ConfigurationPath,
                                           StringTable);
 			ValueChangedEventArgs valueChangedEventArg;	
			// In modify state the selected item is forced from the active flags, so the data class
			// always matches the element being edited.
			if (m_ModifyState) 
			{
				if (m_CircAreaActive)
				{
                    m_selectedListItem = "NP_CircAreaReinf_Item1";
				}
				else if (m_SpiralActive)
				{
					m_selectedListItem = "NP_Spiral_Item1";
				}
				else
				{
					// With neither type active the empty item falls to the default case below and
					// the method returns without switching data or notifying.
					m_selectedListItem = "";
				}
			}
			// The event flags created here become the new active state, so exactly one of the two
			// types is active after a successful switch.
			valueChangedEventArg = new ValueChangedEventArgs(false);
			valueChangedEventArg.ReinfTypeChanged = true;
			switch (m_selectedListItem)
			{
				case "NP_CircAreaReinf_Item1":
						valueChangedEventArg.CreateCircularReinf = true;
						DataClass = (AllDataBaseClass)m_CircAreaDataInstance;
						// The start mark number is requested for circular area reinforcement
						// whenever it is selected, whether or not notification is disabled.
						if (GetStartMarkNumber != null)
						{
							EventArgs myEventArg = new EventArgs();
							GetStartMarkNumber(this, myEventArg);
						}
						break;
				case "NP_Spiral_Item1":
						valueChangedEventArg.CreateSpiralReinf = true;
						DataClass = (AllDataBaseClass)m_SpiralDataInstance;
						break;
				default:
						// Unknown items leave the data class, active flags and graphic unchanged.
						return;
			}
			this.m_CircAreaActive = valueChangedEventArg.CreateCircularReinf;
			this.m_SpiralActive = valueChangedEventArg.CreateSpiralReinf;


            // Showwindow Update
            #region extra code for preview view
            int itemSubIndex = (this.Palette_Ctrl).SelectedTabItemIndex;
            string activeSVGIDValue = String.Empty;
			string activeSVGFile = String.Empty;

			if (DataClass is NP_CircAreaProp_Data)
			{
				NP_CircAreaReinfTabPage pCircAreaRTabPageData = (DataClass as NP_CircAreaProp_Data).CircAreaReinfTabPage;

				switch (itemSubIndex)
				{
					case 0:
						activeSVGFile = pCircAreaRTabPageData.CircAreaCrossSectionData.ActiveSvgFile;
						break;
					case 1:
						activeSVGFile = pCircAreaRTabPageData.CircAreaPlacementData.ActiveSvgFile;
						break;
					case 2:
						activeSVGFile = pCircAreaRTabPageData.CircAreaExtendedData.ActiveSvgFile;
						break;
					default:
						break;
				}
			}

			if (DataClass is NP_SpiralProp_Data)
			{
				NP_SpiralReinfTabPage pSpiralTabPageData = (DataClass as NP_SpiralProp_Data).SpiralReinfTabPage;

				// Spiral data has only two tabs, so a sub index carried over from the three
				// circular area tabs (value 2) falls back to the cross section tab.
				if (itemSubIndex>1)
					itemSubIndex=0;
				switch (itemSubIndex)
				{
					case 0:
						activeSVGFile = pSpiralTabPageData.SpiralCrossSectionData.ActiveSvgFile;
						activeSVGIDValue = pSpiralTabPageData.SpiralCrossSectionData.SvgIDValue;
						break;
					case 1:
						activeSVGFile = pSpiralTabPageData.SpiralExtendedData.ActiveSvgFile;
						break;
					default:
						break;
				}
			}

			ArrayList svgFilesInDLG = new ArrayList();
				
			svgFilesInDLG.Add(activeSVGFile);

            DLG_Ctrl.GrafikInitialisation(ConfigurationXMLFile, ConfigurationPath, StringTable, svgFilesInDLG);

			string aliasName = (this.Palette_Ctrl).ActiveGraphicControl.FindAliasNameForKnownSVGID(activeSVGFile);
			(this.Palette_Ctrl).ActiveGraphicControl.DrawPictureInGraphic(aliasName, String.Empty);
            (this.Palette_Ctrl).InitPictureInActiveGraphic_All();
			
			//Show drawing elements of current data group 
			if (activeSVGIDValue != String.Empty)
				(this.Palette_Ctrl).ActiveGraphicControl.GroupObjectSuchenUndAktivieren(activeSVGIDValue);
            #endregion

			// The event is raised last so the host sees the new data class and graphic already in
			// place.
			DLG_Ctrl.InitAllActiveValueInGraphic();
			if ((ValueChangedEvent != null) && (!m_NotificationDisabled))
			{
				ValueChangedEvent(this, valueChangedEventArg);	
			}
		}
		
		/// <summary>
		/// Initializes the delegat events for all Tabpage-Data-Instances.
		/// </summary>
		protected override void InitializeDataClassDelegates()
		{
			// The handlers are attached to the data class current at the time of the call; each
			// call adds handlers again, so repeated calls on the same data cause repeated
			// notifications.
			if (DataClass is NP_CircAreaProp_Data)
			{
				NP_CircAreaReinfTabPage curTabPage = ((DataClass as NP_CircAreaProp_Data).CircAreaReinfTabPage);

				curTabPage.CircAreaCrossSectionData.NotificationEvent += new NotificationHandler(Notify);
				curTabPage.CircAreaPlacementData.NotificationEvent += new NotificationHandler(Notify);
				curTabPage.CircAreaExtendedData.NotificationEvent += new NotificationHandler(Notify);

				curTabPage.CircAreaCrossSectionData.SvgFileChanged += new ActiveSvgFileChanged_Delegate(this.SetActiveSvgFile);
				curTabPage.CircAreaPlacementData.SvgFileChanged += new ActiveSvgFileChanged_Delegate(this.SetActiveSvgFile);
				curTabPage.CircAreaExtendedData.SvgFileChanged  += new ActiveSvgFileChanged_Delegate(this.SetActiveSvgFile);
			}

			else if (DataClass is NP_SpiralProp_Data)
			{
				(DataClass as NP_SpiralProp_Data).SpiralReinfTabPage.SpiralCrossSectionData.NotificationEvent += new NotificationHandler(Notify);
				(DataClass as NP_SpiralProp_Data).SpiralReinfTabPage.SpiralExtendedData.NotificationEvent		+= new NotificationHandler(Notify);

				(DataClass as NP_SpiralProp_Data).SpiralReinfTabPage.SpiralCrossSectionData.SvgFileChanged          += new ActiveSvgFileChanged_Delegate(this.SetActiveSvgFile);
				(DataClass as NP_SpiralProp_Data).SpiralReinfTabPage.SpiralCrossSectionData.UpdateCheckBox          += new UpdateCheckBoxState_Delegate(this.UpdateCheckBoxState);
				(DataClass as NP_SpiralProp_Data).SpiralReinfTabPage.SpiralExtendedData.SvgFileChanged              += new ActiveSvgFileChanged_Delegate(this.SetActiveSvgFile);
				(DataClass as NP_SpiralProp_Data).SpiralReinfTabPage.SpiralExtendedData.SectionNameChange_event     += new NP_SpiralExtendedData.SectionNameChange_Delegate((DataClass as NP_SpiralProp_Data).SpiralReinfTabPage.SpiralCrossSectionData.SectionNameChange);
			}
		}

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			if( disposing && components != null )
			{
				components.Dispose();
			}           
			base.Dispose( disposing );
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
			// NP_CircleReinf
			// 
			this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.Name = "NP_CircleReinf";
			this.ResumeLayout(false);

			//Initializes instances of CircAreaProp_Data and SpiralProp_Data
			m_CircAreaDataInstance = new NP_CircAreaProp_Data();
			m_SpiralDataInstance  = new NP_SpiralProp_Data();
		}
		#endregion


		//----------------------------
		// private methods
		//----------------------------

		/// <summary>
		/// Set current language for thread and initializes string table m_StringTable.
		/// </summary>
		private void SetLanguage()
		{
			// The thread language must be set before the string table is created, because the
			// combo converters read their display texts from it.
			NemAll_UtilityLanguage.SetLanguageForThread();
			m_StringTable = new NemStringTable(SetAssemblyWithStringTable(), SetStringTableName());
		}

		/// <summary>
		/// Sets image configuration to the suitable aliasNames for the SVGFiles, specified
		/// in instances NP_CircAreaReinfData and NP_SpiralReinfData.
		/// </summary>
		private void SetActiveSvgFile(string SvgFile, string SvgIDv)
		{
            (DataClass.dataobjects[0] as DataBaseClass).DataBaseClass_SvgFile = SvgFile;

			ArrayList svgFiles = new ArrayList();
			svgFiles.Add(SvgFile);

            DLG_Ctrl.GrafikInitialisation(ConfigurationXMLFile, ConfigurationPath, StringTable, svgFiles);

			string aliasName = (this.Palette_Ctrl).ActiveGraphicControl.FindAliasNameForKnownSVGID(SvgFile);
			(this.Palette_Ctrl).ActiveGraphicControl.DrawPictureInGraphic(aliasName, String.Empty);

			if (SvgIDv != String.Empty)
				(this.Palette_Ctrl).ActiveGraphicControl.GroupObjectSuchenUndAktivieren(SvgIDv);
		}

		/// <summary>
		/// The data of the tab page shown sends its drawing for the state again: the pages name only
		/// the alias Active_Grafic, which still holds the drawing of the page shown before.
		/// </summary>
		private void PGTab_Panel_SelectedTabChanged(int tab_index)
		{
			if (DataClass is NP_CircAreaProp_Data)
			{
				if (tab_index == 0)
					GetCircAreaCrossSectionDataObject().SetSvgFile();
				else if (tab_index == 1)
					GetCircAreaPlacementDataObject().SetSvgFile();
				else
					GetCircAreaExtendedDataObject().SetSvgFile();
			}
			else if (DataClass is NP_SpiralProp_Data)
			{
				if (tab_index == 0)
					GetSpiralCrossSectionDataObject().SetSvgFile(GetSpiralCrossSectionDataObject().SvgIDValue);
				else
					GetSpiralExtendedDataObject().SetSvgFile();
			}
		}

		/// <summary>
		/// Updates the state visibility for all passed radiobuttons of a given Group by its correspond SVG ID.
		/// </summary>
		private void UpdateCheckBoxState(string SvgFile, Hashtable StateTable)
		{
			// Each key of StateTable is itself a DictionaryEntry pairing check box ID with its
			// value; the table value is the enabled flag, sent on as 1 or 0.
			string aliasName = (this.Palette_Ctrl).ActiveGraphicControl.FindAliasNameForKnownSVGID(SvgFile);

			foreach (DictionaryEntry entry in StateTable)
			{
				DictionaryEntry key = (DictionaryEntry)entry.Key;
				string curCheckBoxID = (string)key.Key;
				string curCheckBoxValue = (string)key.Value;
				bool curCheckBoxEnabled = (bool)entry.Value;
				
				int curState = (curCheckBoxEnabled ? 1 : 0);

				(this.Palette_Ctrl).ActiveGraphicControl.UpdateCheckBoxStatusInActiveGraphic(aliasName, curCheckBoxValue, curState, 0, curCheckBoxID);
			}

			(this.Palette_Ctrl).ActiveGraphicControl.Refresh();

		}
	}
}
