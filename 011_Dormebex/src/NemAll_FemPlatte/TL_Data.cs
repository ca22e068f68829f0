/*
 * Holds the temperature loads edited in the property grid. Templast_Data owns an array of
 * Templast_Allgemein entries, each with a load-case name, the Oben and Unten values and a list of
 * geometry points. Entries report back through events: value changes raise PGDataChangedEvent, and
 * the point spin buttons raise PointIndexChangedEvent, which Templast_Data handles for all entries
 * at once. Grid selection raises HighlightPointsChangedEvent. Choosing a load case moves the
 * shared selection in Lastfalls and sends function messages to the host through
 * Allg2000FC.SendFunctionMessage. Entries must be created through Realloc_Data for the shared
 * point stepping to reach them.
 */
using System;
using System.Xml.Serialization;
using System.ComponentModel;
using System.Windows.Forms;
using Dormebex.NemAll_FemPlatte;
using Dormebex.DordaVik.PG_Data;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Commands;
using Dormebex.TypeConverters;
using Dormebex.Delegates;


namespace Dormebex.NemAll_FemPlatte
{
    /// <summary>
    /// Zusammenfassung für TL_Data.
    /// </summary>
    public class Templast_Data : AllDataBaseClass
    {
        /// <summary>
        /// One entry per temperature load being edited. Realloc_Data replaces the array and wires
        /// each entry's PointIndexChangedEvent to PointIndexChange.
        /// </summary>
        Templast_Allgemein[] m_templast;

        /// <summary> 
        /// showes the general data where is the categorie "Templast_Eigensch".
        /// </summary>
        [GlobalizedPropertyAttribute(DisplayNameId="Templast_Eigensch")]
        [Browsable(true)]
        [PropertySvgAttribute(ActiveSvgFile = "Templast")]
        [PropertyOrder(0)]
        public Templast_Allgemein[] Allgemein
        {
            get {return  m_templast;}
            set {m_templast = value; }
        }

        
        // Construktor
        /// <summary> 
        /// A constructor that sets the file extension and re-allocates the data.
        /// </summary>
        public Templast_Data() : base(true)
        {
            FavoritFileExtension = FEM_PLT_EXT_TEMPERATURLAST;
            // Starting with one entry keeps m_templast[0] valid for PointIndexChange.
            Realloc_Data(1);
        }
        
        // Initialisierte des Objektes nach der Deserialisierung mit den Standardwerten

        /// <summary> 
        /// The private array is refilled (FillPrivateArray).
        /// </summary>
        public override AllDataBaseClass UpdateAfterDeserialize()
        {
            FillPrivateArray();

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
            // The old array and its event subscriptions are dropped. Each new entry starts with
            // its constructor defaults and the load case selected at that moment.
            this.m_templast = new Templast_Allgemein[ length ];

            for (int i = 0; i < length; i++)
            {
                this.m_templast[ i ] = new Templast_Allgemein();
                // Because every entry is subscribed, a spin click on any one of them steps the
                // point index of all entries together.
                this.m_templast[i].PointIndexChangedEvent += new GeometryPointIndexChanged(PointIndexChange);
            }

            return true;
        }

        /// <summary>
        /// Steps PointIndex on every entry by the button's increment. It then clamps the index to
        /// the smallest point count among the entries, so the shared index names a point that
        /// exists in each list.
        /// </summary>
        public void PointIndexChange(Property_Edit_EventArgs e)
        {
            // Entry 0 is read first, so the array must not be empty.
            int minCount = this.m_templast[0].Points.GeomPoints.Count;
            for (int i = 1; i < this.m_templast.Length; ++i)
            {
                if (minCount > this.m_templast[i].Points.GeomPoints.Count)
                    minCount = this.m_templast[i].Points.GeomPoints.Count;
            }

            
            // ButtonPart 1 comes from PointIndexInc and 2 from PointIndexDec. Any other value
            // leaves the indices unchanged apart from the clamping below.
            int increment = 0;
            if (e.m_ButtonPart == 1)
                increment = 1;
            else if (e.m_ButtonPart == 2)
                increment = -1;

            for (int i = 0; i < this.m_templast.Length; ++i)
            {
                this.m_templast[i].Points.PointIndex += increment;
                // Example: entries with 5 and 3 points give minCount 3. Index 3 plus 1 is 4 and is
                // cut back to 3, while index 1 minus 1 is 0 and is raised to 1 by the next check.
                if (this.m_templast[i].Points.PointIndex > minCount)
                    this.m_templast[i].Points.PointIndex = minCount;
                if (this.m_templast[i].Points.PointIndex == 0)
                    this.m_templast[i].Points.PointIndex = 1;
            }
        }

        /// <summary>
        /// EditGeometry gates the spin buttons in PointIndexInc and PointIndexDec.
        /// VisibleProperties on each point list receives the same flag.
        /// </summary>
        public void EnableGeometryEditing (bool enable)
        {
            for (int i = 0; i < this.m_templast.Length; ++i)
            {
                this.m_templast[i].EditGeometry = enable;
                this.m_templast[i].Points.VisibleProperties(enable);
            }
        }
    }

    /// <summary>General data of a temperature load.</summary>
    [GlobalizedTypeAttribute(BaseName = "FemPlatte_Templast")]
    public class Templast_Allgemein : PG_BaseClass
    {
        #region private Attributes

        /// <summary>flag for the modification mode.</summary>
        private bool m_modify;

        /// <summary>attribute,
        /// for "Oben"</summary>
        private double m_oben;

        /// <summary>attribute,
        /// for "Unten"</summary>
        private double m_unten;

        /// <summary>attribute,
        /// for "Name" from list</summary>
        private string m_name;

        /// <summary>A flag which determines whether the geometry points are editable.</summary>
        [XmlIgnore]
        public bool EditGeometry;

        /// <summary>
        /// The point list of this load. Its PGDataChangedEvent is forwarded to this entry's
        /// PGDataChange by the constructor.
        /// </summary>
        private GeometryPoint m_geometry_point;

        #endregion


        #region Methods

        #region Delegates
        public event PGDataChangedDelegate PGDataChangedEvent;
        /// <summary>
        /// Handled by Templast_Data.PointIndexChange for entries created through Realloc_Data.
        /// </summary>
        public event GeometryPointIndexChanged PointIndexChangedEvent;
        /// <summary>
        /// Raised by SelectedItemChanged after it has stored the new value in
        /// CommonData.HighlightPointIndex.
        /// </summary>
        public event HighlightPointsChangedDelegate HighlightPointsChangedEvent; 

        public event TakeOverDelegate TakeOverEvent;
        public event LoadcasesUpdateDelegate LoadcasesUpdateEvent;
        public event HelpIDUpdateDelegate HelpIDUpdateEvent;
        #endregion


        /// <summary> 
        /// The Constructor for the class.
        /// Assigning the standard values.
        /// </summary>
        public Templast_Allgemein ()
            : base()
        {
            
            // Display the name of the current Lastfall
            Lastfall temp_Lastfalls_ = Lastfalls.GetAt(Lastfalls.Lastfall_Selected);

            // The name goes straight into m_name instead of through NameList. Creating an entry
            // therefore sends no host messages and leaves the load-case selection alone. Without a
            // selected load case the name is empty.
            if (temp_Lastfalls_ != null)
            {
                m_name = temp_Lastfalls_.Name;
            }
            else
            {
                m_name = String.Empty;
            }
            m_oben = 0.0;
            m_unten = 0.0;
            this.m_geometry_point = new GeometryPoint();
            // Changes inside the point list reach this entry's listeners through PGDataChange.
            this.m_geometry_point.PGDataChangedEvent += new PGDataChangedDelegate( PGDataChange );

            // Editing is on by default; Templast_Data.EnableGeometryEditing switches it for all
            // entries.
            this.EditGeometry = true;

            // only the namebutton
            UITypeEditorExCommand cmd = new UITypeEditorExCommand("NameList"); //nameof the property
            cmd.AddButton(UITypeEditorExButtonStyle.Normal, new Property_Edit(this.StartLastfallTable)); // width delegate
            
            base.UITypeEditorExCommands.Add(cmd);

            // With the command Points buttons are added to the property grid (a numeric updown is not available yet)
            UITypeEditorExCommand cmd2 = new UITypeEditorExCommand("Points"); //nameof the property
            // The down spin button calls PointIndexInc and the up spin button calls PointIndexDec.
            // Both only record ButtonPart and leave the stepping to the PointIndexChangedEvent
            // handler.
            cmd2.AddButton(UITypeEditorExButtonStyle.DownSpinButton, new Property_Edit(this.PointIndexInc)); 
            cmd2.AddButton(UITypeEditorExButtonStyle.UpSpinButton, new Property_Edit(this.PointIndexDec)); 
            
            base.UITypeEditorExCommands.Add(cmd2);

            // This command must exist before Modify is set, because the Modify setter looks it up
            // by the name Points.
            base.PropertyCommands.Add(new PropertyCommand("Points", false, false));
        }

        /// <summary>
        /// Shows the load-case dialog modally and applies its outcome. OK takes the load case now
        /// selected in Lastfalls. Any other result restores the earlier selection and the
        /// CommonDataChanged flag.
        /// </summary>
        private void StartLastfallTable(object sender, EventArgs e)
        {
            // call the Dialog with the loadcases
            NemAll_FemPlatte_Last_Form lastFall = new NemAll_FemPlatte_Last_Form();
            // Changes made in the dialog are passed on through LoadcasesUpdateEvent only in modify
            // mode.
            if (this.Modify)
            {
                lastFall.LoadcasesChangedEvent += new LoadcasesChangedDelegate(LoadcasesChanged);
            }

            // Param sichern
            int oldLastfallSelected = Lastfalls.Lastfall_Selected;
            // Saved before the dialog so that a result other than OK can put back both the
            // selection and the changed flag.
            bool old_common_data_changed = CommonData.CommonDataChanged;
            // Message to the main dialog
            if (this.HelpIDUpdateEvent != null)
                this.HelpIDUpdateEvent(this, new HelpIDEventArgs(7090, false));
            else
            {
                // For TMPL dialog activate the Help ID to use it in dialog
                CommonData.ActualHelpID = 7090;
                // Without a HelpIDUpdateEvent listener, the help ID is stored in CommonData and
                // the host is messaged directly. StartInputFunction adds 1024, so 905 is sent as
                // 1929, and 906 after the dialog as 1930.
                this.StartInputFunction(905);
            }

            DialogResult retValue = lastFall.ShowDialog();

            // Message to the main dialog; set HelpID back to the actual (temloads or the last)
            if (this.HelpIDUpdateEvent != null)
                this.HelpIDUpdateEvent(this, new HelpIDEventArgs(0, true));
            else
                this.StartInputFunction(906);

            // Both branches go through the NameList setter, so the selection change, host messages
            // and PGDataChangedEvent follow either way. Both assume GetAt returns a load case.
            if (retValue == DialogResult.OK)
            {
                // update the displayed loadcase in the property grid
                this.NameList = Lastfalls.GetAt(Lastfalls.Lastfall_Selected).Name;
            }
            else
            {
                // Param zurücksetzen
                NameList = Lastfalls.GetAt(oldLastfallSelected).Name;
                // Set after NameList, so the saved value wins.
                CommonData.CommonDataChanged = old_common_data_changed;
            }
        }

        /// <summary>
        /// Only records which button was pressed. Nothing moves while EditGeometry is false or no
        /// handler is attached.
        /// </summary>
        private void PointIndexInc (object sender, Property_Edit_EventArgs e)
        {
            e.m_ButtonPart = 1;
            if (this.PointIndexChangedEvent != null && this.EditGeometry)
                this.PointIndexChangedEvent(e);
        }
        private void PointIndexDec (object sender, Property_Edit_EventArgs e)
        {
            e.m_ButtonPart = 2;
            if (this.PointIndexChangedEvent != null && this.EditGeometry)
                this.PointIndexChangedEvent(e);
        }

        // Geometry points functions
        public int GetGeoPointCount()
        {
            return this.Points.GeomPoints.Count;
        }
        public void ClearGeoPoints()
        {
            this.Points.GeomPoints.Clear();
        }
        /// <summary>
        /// Uses zero-based positions in GeomPoints, unlike PointIndex, which PointIndexChange keeps
        /// at 1 or above. An index out of range returns false and leaves x and y untouched.
        /// </summary>
        public bool GetGeoPoint(int index, ref double x, ref double y)
        {
            if (index >= 0 && index < this.Points.GeomPoints.Count)
            {
                x = ((GeomPoint)this.Points.GeomPoints[index]).m_punktX;
                y = ((GeomPoint)this.Points.GeomPoints[index]).m_punktY;
                return true;
            }
            
            return false;
        }
        /// <summary>
        /// Same bounds rule as GetGeoPoint. The point is changed in place and no PGDataChangedEvent
        /// is raised here.
        /// </summary>
        public bool SetGeoPoint(int index, double x, double y)
        {
            if (index >= 0 && index < this.Points.GeomPoints.Count)
            {
                ((GeomPoint)this.Points.GeomPoints[index]).m_punktX = x;
                ((GeomPoint)this.Points.GeomPoints[index]).m_punktY = y;
                return true;
            }

            return false;
        }
        /// <summary>
        /// Appends at the end of the list without changing PointIndex or raising an event.
        /// </summary>
        public void AddGeoPoint(double x, double y)
        {
            GeomPoint temp = new GeomPoint();
            temp.m_punktX = x;
            temp.m_punktY = y;
            this.Points.GeomPoints.Add(temp);
        }



        /// <summary>
        /// Tells listeners which point to highlight. PointX or PointY selects PointIndex, the
        /// Points row selects its negative, and any other property selects 0.
        /// </summary>
        public override void SelectedItemChanged(object sender, SelectedGridItemChangedEventArgs e)
        {

            int new_point_index = 0; 
            if (e.NewSelection.PropertyDescriptor != null)
            {
                // Example: with PointIndex 2, selecting PointX gives 2, selecting Points gives -2
                // and selecting Oben gives 0.
                if (e.NewSelection.PropertyDescriptor.Name == "Points" || 
                    e.NewSelection.PropertyDescriptor.Name == "PointX" || 
                    e.NewSelection.PropertyDescriptor.Name == "PointY")
                {
                    new_point_index = this.Points.PointIndex; 
                    if(e.NewSelection.PropertyDescriptor.Name == "Points")
                    {
                        // Punktliste getroffen
                        new_point_index = -this.Points.PointIndex; 
                    }
                }
                else
                    new_point_index = 0; 

                // only if the point is selected new the loadcas is updated
                if (this.HighlightPointsChangedEvent != null && new_point_index != CommonData.HighlightPointIndex)
                {
                    // The event fires only when a listener exists and the value differs from the
                    // stored one. Without a listener the stored value is not updated either.
                    CommonData.HighlightPointIndex = new_point_index; 
                    this.HighlightPointsChangedEvent(this, null); 
                }

            }
        } //SelectedItemChanged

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
        /// Passes load-case changes from the dialog on to this entry's listeners.
        /// </summary>
        public void LoadcasesChanged(object sender, LoadcaseUdateEventArgs e)
        {
            if (this.LoadcasesUpdateEvent != null)
            {
                this.LoadcasesUpdateEvent(sender, e);
            }
        }

        /// <summary> 
        /// Startfunction for the messages.
        /// </summary>
        private void StartInputFunction(int nummer)
        {

            int fc = 42;        //	Funktionscode an Dormerio
            // The message sent is 1024 plus the given number.
            int Mess = 1024 + nummer;

            Dormebex.Interfaces.Allg2000FC.SendFunctionMessage(fc, Mess);
        }

        #endregion

        #region Properties
        #region Properties Visible

        /// <summary> 
        /// This allows search in the array with the name of the "Lastfall" and display it as 
        /// a list.
        /// </summary>
        [Browsable(true),
        XmlIgnore,
        PropertyOrder(1),
        Category("Templast_Eigensch"),
        GlobalizedPropertyAttribute(DisplayNameId = "Templast_Lastfall",DescriptionId = "Templast_Lastfall_Desc",CategoryId = "Templast_Eigensch",CategoryOrder = 1),
        TypeConverterAttribute(typeof(NA_FP_Lastfall_List_Name_Converter))]
        public string NameList
        {
            get
            {
                return this.m_name;
            }
            set
            {
                // Activate the special loads if the selected loadcase is not visible

                int fc = 42;        //	Funktionscode an Dormerio
                int Mess;
                // The visibility check runs on the load case selected before the change, and GetAt
                // must return one. If that load case is hidden, message 1924 is sent first.
                if (!Lastfalls.GetAt(Lastfalls.Lastfall_Selected).Sichtbar)
                {
                    Mess = 1924;
                    Dormebex.Interfaces.Allg2000FC.SendFunctionMessage(fc, Mess);
                }


                // An unknown name gives index -1, which is replaced by 0 so the first load case
                // becomes selected. m_name still keeps the given name.
                Lastfalls.Lastfall_Selected = Lastfalls.GetLastfallIndex(value);
                this.m_name = value;
                // Wenn kein Lastfall aktiv war, dann wird der erste Lastfall aktiviert
                if (Lastfalls.Lastfall_Selected == -1)
                {
                    Lastfalls.Lastfall_Selected = 0;
                }

                // Message 1925 is sent on every set, even when the name is unchanged.
                Mess = 1925;
                Dormebex.Interfaces.Allg2000FC.SendFunctionMessage(fc, Mess);

                // Listeners hear of the change only after the selection and messages are done.
                if (this.PGDataChangedEvent != null)
                {
                    this.PGDataChangedEvent();
                }
            }
        }

        [Browsable(true),
        GlobalizedPropertyAttribute(DisplayNameId = "Templast_Oben",DescriptionId = "Templast_Oben_Desc",CategoryId = "Templast_Eigensch",CategoryOrder = 1),
        PropertyDecPlacesAttribute(DecimalPlaces=-1),
        PropertyOrder(2),
        Category("Templast_Eigensch"),
        PropertySvgAttribute(SvgEditable=true,SvgId="AG31"),
        TypeConverterAttribute(typeof(Converter_Round_Double))]
        public double Oben
        {

            get
            {
                return this.m_oben;
            }
            set
            {

                // Any value is stored without a range check and reported through
                // PGDataChangedEvent.
                this.m_oben = value;
                if (this.PGDataChangedEvent != null)
                {
                    this.PGDataChangedEvent();
                }
            }
        }

        [Browsable(true),
        GlobalizedPropertyAttribute(DisplayNameId = "Templast_Unten",DescriptionId = "Templast_Unten_Desc",CategoryId = "Templast_Eigensch",CategoryOrder = 1),
        PropertyDecPlacesAttribute(DecimalPlaces=-1),
        PropertyOrder(3),
        Category("Templast_Eigensch"),
        PropertySvgAttribute(SvgEditable=true,SvgId="AG32"),
        TypeConverterAttribute(typeof(Converter_Round_Double))]
        public double Unten
        {

            get
            {
                return this.m_unten;
            }
            set
            {
                // Same handling as Oben: stored unchecked, then reported.
                this.m_unten = value;
                if (this.PGDataChangedEvent != null)
                {
                    this.PGDataChangedEvent();
                }
            }
        }

        //Properties for the Geometrie of the Templast 

        [Browsable(true),
        XmlIgnore,
        PropertyOrder(1),
        Category("Templast_Geom"),
        GlobalizedPropertyAttribute(DisplayNameId = "Templast_PunktNr", DescriptionId = "Templast_PunktNr_Desc", CategoryId = "Templast_Geom", CategoryOrder = 2),
        TypeConverterAttribute(typeof(Converter_PointIndex))]
        public GeometryPoint Points
        {
            // Excluded from XML; the setter swaps only the reference.
            get			{return this.m_geometry_point;}
            set			{this.m_geometry_point = value;}
        }
        #endregion


        #region Properties InVisible

        /// <summary> 
        /// The "Modification"-Property for the Templast.
        /// </summary>
        [Browsable(false),XmlIgnore]
        public bool Modify
        {
            get {return this.m_modify;}
            set 
            {
                // Turning modify mode on shows the Points command and turning it off hides it; the
                // command is added by the constructor.
                this.m_modify = value;

                if (this.m_modify)
                {
                    base.PropertyCommands["Points"].Visible = true;
                }
                else
                {
                    base.PropertyCommands["Points"].Visible = false;
                }
            }
        }

        /// <summary> 
        /// Returns the ID of the loadcase with the name in "NameList", or -1.
        /// Setting an ID writes the name of that loadcase to "NameList",
        /// or an empty string if there is no such loadcase.
        /// </summary>
        [XmlIgnore, Browsable(false)]
        public int LastfallID
        {
            get
            {
                // Looks the name up twice, once to test and once to read the ID. The result is -1
                // when GetAt gives null for the looked-up index.
                if (Lastfalls.GetAt(Lastfalls.GetLastfallIndex(NameList)) != null)
                {
                    return Lastfalls.GetAt(Lastfalls.GetLastfallIndex(NameList)).ID;
                }
                else
                {
                    return -1;
                }
            }
            set
            {
                // Goes through NameList, so a known ID selects that load case and sends the host
                // messages. An unknown ID sets an empty name.
                if (Lastfalls.GetLastfall(value) != null)
                {
                    NameList = Lastfalls.GetLastfall(value).Name;
                }
                else
                {
                    NameList = String.Empty;
                }
            }
        }
        #endregion
        #endregion
    }
}
