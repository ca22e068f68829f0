using System;
using System.ComponentModel;
using System.Windows.Forms;
using Dormebex.NemAll_FemPlatte;
using Dormebex.DordaVik.PG_Data;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Commands;
using Dormebex.Delegates;
using System.Xml.Serialization;

namespace Dormebex.NemAll_FemPlatte
{
	/// <summary>
	/// Zusammenfassung für PL_Daten.
	/// </summary>
	public class Punktlast_Data : AllDataBaseClass
	{
		/// <summary>
		/// Unlike the temperature loads, these entries have no point index handler.
		/// </summary>
		Punktlast_Allgemein []m_punktlast;

        /// <summary> 
        /// showes the general data where is the categorie "Punktlast_Eigensch".
        /// </summary>
        [Browsable(true),
        PropertyOrder(0),
        PropertySvgAttribute(ActiveSvgFile="Punktlast"),
        GlobalizedPropertyAttribute(DisplayNameId="Punktlast_Eigensch")]
        public Punktlast_Allgemein[] Allgemein
        {
            get {return  m_punktlast;}
            set {m_punktlast = value; }
        }

        // Construktor

        /// <summary> 
        /// A constructor that sets the file extension and re-allocates the data.
        /// In the Re-allocate the standard value becames assign.
        /// </summary>
        public Punktlast_Data() : base(true)
		{
			FavoritFileExtension = FEM_PLT_EXT_PUNKTLAST;
			Realloc_Data(1);
		}
       
        // Initialisierte des Objektes nach der Deserialisierung mit den Standardwerten

        /// <summary> 
        /// The private array is refilled (FillPrivateArray).
        /// </summary>
        public override AllDataBaseClass UpdateAfterDeserialize ()
        {
            FillPrivateArray ();

            return this;
        }

        /// <summary>
        /// A re-allocate function, that sets the standard value
        /// </summary>
        /// <returns>
        /// Always true.
        /// </returns>
        public bool Realloc_Data(int length)
		{
			// Replaces the whole array with default entries; the earlier entries and their
			// handlers are dropped.
			this.m_punktlast = new Punktlast_Allgemein[ length ];

			for( int i = 0; i < length; i++ )
			{
				this.m_punktlast[ i ] = new Punktlast_Allgemein();
			}

			return true;
		}
    }

#if PL_DATA_PUNKTLAST_ALLGEMEIN // second copy of Punktlast_Allgemein: TorriLia/Punktlast_Allgemein.cs is the fuller one and is built
    /// <summary>General data of a point load.</summary>
    [GlobalizedTypeAttribute(BaseName = "FemPlatte_Punktlast")]
	public class Punktlast_Allgemein : PG_BaseClass
	{
        // Attribute

        #region private Attributes
        /// <summary>flag for the modification mode.</summary>
		private bool m_modify;

        /// <summary>attribute,
        /// for the name and Id from list</summary>
        private string m_name;

        #endregion

		#region Methods



        #region Delegates
        public event PGDataChangedDelegate PGDataChangedEvent;
        public event TakeOverDelegate TakeOverEvent;
        public event GeometryPointIndexChanged PointIndexChangedEvent;

        public event LoadcasesUpdateDelegate LoadcasesUpdateEvent;

        public event HelpIDUpdateDelegate HelpIDUpdateEvent;
        #endregion


        /// <summary> 
        /// The Constructor for the class.
        /// Assigning the standard values.
        /// </summary>
        public Punktlast_Allgemein ()
			: base()
		{
            // Unlike Templast, this goes through the NameList setter, so building the object
            // already changes the selection and messages the host.
            Lastfall temp_Lastfalls = Lastfalls.GetAt(Lastfalls.Lastfall_Selected);

            // Display the name of the current Lastfall
            if (temp_Lastfalls != null)
			{
                NameList = temp_Lastfalls.Name;
			}
			else
			{
				NameList = String.Empty;
			}

            //text button for the list, so that a updown isnt availible
            UITypeEditorExCommand cmd = new UITypeEditorExCommand("NameList");
            cmd.AddButton(UITypeEditorExButtonStyle.Normal, new Property_Edit(this.StartLastfallTable));

			base.UITypeEditorExCommands.Add(cmd);
		}

        /// <summary> 
        /// Shows the dialog with the loadcases.
        /// </summary>
		private void StartLastfallTable(object sender, EventArgs e)
		{
            // call the Dialog with the loadcases
            NemAll_FemPlatte_Last_Form lastFall = new NemAll_FemPlatte_Last_Form();
            // Params sichern
            int oldLastfallSelected = Lastfalls.Lastfall_Selected;
            // Saved before the dialog so Cancel can restore the selection and the changed flag.
            bool old_common_data_changed = CommonData.CommonDataChanged;

            //when the Modify is active the eventhandler is called
				if(this.Modify)
				{
                    lastFall.LoadcasesChangedEvent += new LoadcasesChangedDelegate(this.LoadcasesChanged);
            }

            // Message to the main dialog if needed

            if (this.HelpIDUpdateEvent != null)
                this.HelpIDUpdateEvent(this, new HelpIDEventArgs( 7090));
            else
            {
                // For SPL_ !!! Nothing for PL_
                CommonData.ActualHelpID = 7090;
                // Fallback when no host listener exists: the start and stop help messages are sent
                // around the dialog.
                this.StartInputFunction((int)Palette_Mess_Enum.Palette_Mess_Start_HelpID);
            }               

            DialogResult retValue = lastFall.ShowDialog();
				
            // Message to the main dialog if needed
            if (this.HelpIDUpdateEvent != null)
                this.HelpIDUpdateEvent(this, new HelpIDEventArgs(0, true));
            else
            {
                this.StartInputFunction((int)Palette_Mess_Enum.Palette_Mess_Stop_HelpID);
            }
            
            // bei OK wird die Fuktion NameList gesetzt
            // bei Cancel werden die Parameter zurückgesetzt
            if (retValue == DialogResult.OK)
				this.NameList = Lastfalls.GetAt(Lastfalls.Lastfall_Selected).Name;
            else
            {
                // Param zurücksetzen
                NameList = Lastfalls.GetAt(oldLastfallSelected).Name;
                CommonData.CommonDataChanged = old_common_data_changed;
            }
		}

        /// <summary> 
        /// Raises the 'SelectedItemChanged'-Event.
        /// Sends a Message to Dormerio to get the correct Graphic.
        /// because when the first Item in the grid is selected, the alphagraphic has to be filled.
        /// </summary>
        public override void SelectedItemChanged(object sender, SelectedGridItemChangedEventArgs e)
        {
            // Every selection change in the grid asks the host to redraw, even when the same row
            // is picked again.
            int fc = (int)Dormebex.Interfaces.Allg2000FC.Aktion.SETPARAMETER;        //	Funktionscode an Dormerio
            int Mess = (int)Dormebex.Interfaces.Allg2000FC.Mess.PALETTE_MESS + (int)Palette_Mess_Enum.Palette_Mess_Redraw;

            Dormebex.Interfaces.Allg2000FC.SendFunctionMessage(fc, Mess);

        }

        /// <summary> 
        /// Raises the 'PGDataChanged'-Event.
        /// </summary>
        public void PGDataChange()
        {
            if (this.PGDataChangedEvent != null)
            {
                this.PGDataChangedEvent();
            }
        }

        /// <summary> 
        /// Raises the 'TakeOver'-Event.
        /// </summary>
        public void TakeOver()
        {
            if (this.TakeOverEvent != null)
            {
                //Raises the 'TakeOver"-Event
                this.TakeOverEvent(this, null);
            }
        }

        /// <summary> 
        /// Startfunction for the messages.
        /// </summary>
        private void StartInputFunction(int nummer)
        {
            int fc = (int)Dormebex.Interfaces.Allg2000FC.Aktion.SETPARAMETER;        //	Funktionscode an Dormerio
            int Mess = (int)Dormebex.Interfaces.Allg2000FC.Mess.PALETTE_MESS + nummer;

            Dormebex.Interfaces.Allg2000FC.SendFunctionMessage(fc, Mess);
        }

        #region EventHandlers


        /// <summary> 
        /// The Eventhandler for the Loadcases Update.
        /// </summary>
        public void LoadcasesChanged(object sender, LoadcaseUdateEventArgs e)
        {
            if (this.LoadcasesUpdateEvent != null)
            {
                this.LoadcasesUpdateEvent(sender, e);
            }
        }
        #endregion

        #endregion

        #region Properties
        #region Properties Visible

        /// <summary> 
        /// This allows search in the array with the name of the "Lastfall" and display it as 
        /// a list.
        /// </summary>
        [XmlIgnore,
        Browsable(true),
        PropertyOrder(1),
		Category("Punktlast_Eigensch"),
        GlobalizedPropertyAttribute(DisplayNameId = "Punktlast_Lastfall",DescriptionId = "Punktlast_Lastfall_Desc",CategoryId = "Punktlast_Eigensch",CategoryOrder = 1),
        TypeConverterAttribute(typeof(NA_FP_Lastfall_List_Name_Converter))]
        public string NameList
        {
            get
            {
                return m_name;
            }
            set
            {
                // activate the special loads if the selected loadcase is not visible

                int fc = (int)Dormebex.Interfaces.Allg2000FC.Aktion.SETPARAMETER;        //	Funktionscode an Dormerio
                int Mess = (int)Dormebex.Interfaces.Allg2000FC.Mess.PALETTE_MESS + (int)Palette_Mess_Enum.Palette_Mess_IDList_Update;
                // Assumes the selected load case exists. When it is hidden, the special loads are
                // turned on before the selection moves.
                if (!Lastfalls.GetAt(Lastfalls.Lastfall_Selected).Sichtbar)
                {
                    Mess = (int)Dormebex.Interfaces.Allg2000FC.Mess.PALETTE_MESS + (int)Palette_Mess_Enum.Palette_Mess_Activate_SpLoad;
                    Dormebex.Interfaces.Allg2000FC.SendFunctionMessage(fc, Mess);
                }

                // An unknown name gives -1 and falls back to the first load case; m_name still
                // keeps the given name.
                Lastfalls.Lastfall_Selected = Lastfalls.GetLastfallIndex(value);
                m_name = value;
                if (Lastfalls.Lastfall_Selected == -1)
                {
                    Lastfalls.Lastfall_Selected = 0;
                }
                // The redraw is always sent, replacing the unused ID-list message value assigned
                // above.
                Mess = (int)Dormebex.Interfaces.Allg2000FC.Mess.PALETTE_MESS + (int)Palette_Mess_Enum.Palette_Mess_Redraw;
                Dormebex.Interfaces.Allg2000FC.SendFunctionMessage(fc, Mess);

                if (this.PGDataChangedEvent != null)
                {
                    PGDataChangedEvent();
                }
            }
        }
		#endregion

        #region Properties InVisible

        /// <summary> 
        /// The "Modification"-Property for the Punktlast.
        /// </summary>
        [Browsable(false),XmlIgnore]
        public bool Modify
		{
			get {return this.m_modify;}
			set {this.m_modify = value;}
		}
        #endregion
        #endregion
    }
#endif
}
