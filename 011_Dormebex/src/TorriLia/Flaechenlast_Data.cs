/*
 * Holds the property-grid data for surface loads and a material list. Flaechenlast_Data owns an
 * array of Flaechenlast_Allgemien entries and subscribes to each entry's point-index event. An
 * increment or decrement button on any entry therefore moves the point index of every entry
 * together, limited by the smallest point count. Each entry keeps a load-case name, a load
 * intensity that is either one constant value or two values, and a GeometryPoint; its setters
 * raise PGDataChangedEvent and switch which property commands are visible. Load-case selection
 * goes through the static Lastfalls state and sends function messages with SendFunctionMessage.
 * Material_Data wraps an ArrayList of Console items, with lookup by name or ID, a one-item default
 * list and a check for a Stahlbeton entry.
 */
using System;
using System.Linq;
using System.Text;

using System.ComponentModel;
using System.Windows.Forms;
using System.Drawing.Design;
using System.Xml.Serialization;
using System.Xml.Schema;

using Dormebex.PropertyGrid;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Converter;

namespace Dormebex.NemAll_FemPlatte
{
    #region Class Flaechenlast_Data
    /// <summary>
    /// Container for the surface-load entries shown under Allgemein. It keeps the point index of
    /// all entries in step.
    /// </summary>
    public class Flaechenlast_Data : Dormebex.DordaVik.PG_Data.AllDataBaseClass
    {
        /// <summary>
        /// Replaced as a whole by Realloc_Data or the Allgemein setter. PointIndexChange reads
        /// element 0, so the array must hold at least one entry when a point button is pressed.
        /// </summary>
        private Flaechenlast_Allgemien[] m_flaechenlast;

        /// <summary>
        /// Ends with one wired entry, so a freshly built object already satisfies the non-empty
        /// precondition of PointIndexChange.
        /// </summary>
        public Flaechenlast_Data() : base(true)
        {
            FavoritFileExtension = Dormebex.DordaVik.PG_Data.AllDataBaseClass.FEM_PLT_EXT_FLAECHENLAST;
            Realloc_Data(1);            
        }

        /// <summary>
        /// FillPrivateArray is inherited. Returning this lets the caller keep using the same
        /// instance after deserialization.
        /// </summary>
        public override Dormebex.DordaVik.PG_Data.AllDataBaseClass UpdateAfterDeserialize()
        {
            this.FillPrivateArray();
            return this;
        }

        [Browsable(true)]
        [PropertyOrder(0)]
        [GlobalizedProperty(DisplayNameId="Flaechenlast_Eigensch")]
        [PropertySvg(ActiveSvgFile="Flaechenlast")]  
        public Flaechenlast_Allgemien[] Allgemein
        {
            get { return m_flaechenlast; }
            set { m_flaechenlast = value; }
        }

        /// <summary>
        /// Drops all existing entries and creates length new default ones. It always returns true;
        /// length 0 leaves an empty array.
        /// </summary>
        public bool Realloc_Data(int length)
        {
            m_flaechenlast = new Flaechenlast_Allgemien[length];
            for (int i = 0; i < length; i++)
            {
                m_flaechenlast[i] = new Flaechenlast_Allgemien();
                // Each new entry forwards its Inc/Dec button presses here, which lets one press
                // affect every entry.
                m_flaechenlast[i].PointIndexChangedEvent += new Dormebex.Delegates.GeometryPointIndexChanged(PointIndexChange);
            }
            return true;
        }

        /// <summary>
        /// Example: entries with 5 and 3 points give a limit of 3. An Inc press moves index 3 to 4,
        /// which is clamped back to 3. A Dec press moves index 1 to 0, which is raised to 1.
        /// </summary>
        public void PointIndexChange(Dormebex.Delegates.Property_Edit_EventArgs e)
        {
            // Takes the minimum point count across all entries, so the shared index stays valid
            // for each of them.
            int max_punkt_index = m_flaechenlast[0].Points.GeomPoints.Count;
            for (int i = 1; i < m_flaechenlast.Length; i++)
            {
                if (max_punkt_index > m_flaechenlast[i].Points.GeomPoints.Count)
                    max_punkt_index = m_flaechenlast[i].Points.GeomPoints.Count;
            }
            int add_index = 0;
            // Part 1 adds one and part 2 subtracts one. Any other value adds nothing but still
            // applies the clamping below.
            if (e.m_ButtonPart == 1)
                add_index = 1;
            else if (e.m_ButtonPart == 2)
                add_index = -1;
            // Moves every entry, not just the one whose button was pressed, so their indices stay
            // equal.
            for (int i = 0; i < m_flaechenlast.Length; i++)
            {
                m_flaechenlast[i].Points.PointIndex += add_index;
                if (m_flaechenlast[i].Points.PointIndex > max_punkt_index)
                    m_flaechenlast[i].Points.PointIndex = max_punkt_index;
                // Runs after the upper clamp, so a limit of 0 (no points) still ends at 1. Only 0
                // is corrected here; lower values are left as they are.
                if (m_flaechenlast[i].Points.PointIndex == 0)
                    m_flaechenlast[i].Points.PointIndex = 1;
            }
        }

        /// <summary>
        /// Sets EditGeometry on each entry, which gates its Inc/Dec events, and passes the same
        /// flag to Points.VisibleProperties.
        /// </summary>
        public void EnableGeometryEditing(bool enable)
        {
            for (int i = 0; i < m_flaechenlast.Length; i++)
            {
                m_flaechenlast[i].EditGeometry = enable;
                m_flaechenlast[i].Points.VisibleProperties(enable);
            }
        }
    }

    #endregion

    #region Class Flaechenlast_Allgemein

    /// <summary>
    /// One surface load. Its property-grid changes are reported through events; the owner or the
    /// host application subscribes to them.
    /// </summary>
    [GlobalizedType(BaseName = "FemPlatte_Flaechenlast")]
    public class Flaechenlast_Allgemien : Dormebex.DordaVik.PG_Data.PG_BaseClass
    {
        //Private-Variablen deklarieren
        private bool m_modify;
        /// <summary>
        /// Used while m_konst is true. m_qz1 and m_qz2 are the values shown when it is false.
        /// </summary>
        private double m_qz;
        private bool m_konst;
        private double m_qz1;
        private double m_qz2;
        /// <summary>
        /// Load-case name. It is kept in step with Lastfalls.Lastfall_Selected by the NameList
        /// setter.
        /// </summary>
        private string m_name;

        /// <summary>
        /// Its PGDataChangedEvent is relayed through PGDataChange to this object's own
        /// PGDataChangedEvent.
        /// </summary>
        private GeometryPoint m_geometry_point;

        public event PGDataChangedDelegate PGDataChangedEvent;
        /// <summary>
        /// Raised by PointIndexInc and PointIndexDec, and only while EditGeometry is true.
        /// </summary>
        public event Dormebex.Delegates.GeometryPointIndexChanged PointIndexChangedEvent;
        public event Dormebex.Delegates.HighlightPointsChangedDelegate HighlightPointsChangedEvent;
        public event Dormebex.Delegates.TakeOverDelegate TakeOverEvent;
        public event Dormebex.Delegates.LoadcasesUpdateDelegate LoadcasesUpdateEvent;
        /// <summary>
        /// When nobody subscribes, StartLastfallTable sets the help ID and sends function messages
        /// itself.
        /// </summary>
        public event Dormebex.Delegates.HelpIDUpdateDelegate HelpIDUpdateEvent;
        
        /// <summary>
        /// Not serialized. It starts true and is changed by EnableGeometryEditing.
        /// </summary>
        [System.Xml.Serialization.XmlIgnore]
        public bool EditGeometry;
      
        /// <summary>
        /// Standard Konstruktor für Flaechenlast-Daten mit zugehörigen Funktionen
        /// </summary>
        public Flaechenlast_Allgemien()
        {
            //Eigenschaften-initialisieren-----
            Lastfall lastfall = Lastfalls.GetAt(Lastfalls.Lastfall_Selected);
            // Starts with the name of the currently selected load case, or an empty string if
            // GetAt finds none.
            if (lastfall != null)
                m_name = lastfall.Name;
            else
                m_name = string.Empty;
            m_qz = 0;
            m_konst = true;
            m_qz1 = 0;
            m_qz2 = 0;
            m_geometry_point = new GeometryPoint();
            // Forwards changes made inside the geometry point, so the entry's subscribers also see
            // them.
            m_geometry_point.PGDataChangedEvent += new PGDataChangedDelegate(this.PGDataChange);
            EditGeometry = true;
            
            //Commands-initialisieren-----
            Dormebex.PropertyGrid.Commands.UITypeEditorExCommand command1 = new Dormebex.PropertyGrid.Commands.UITypeEditorExCommand("NameList");
            // The Modify button on the NameList row opens the load-case table dialog.
            command1.AddButton((int)Dormebex.PropertyGrid.ButtonType.Modify, new Dormebex.Delegates.Property_Edit(StartLastfallTable));
            UITypeEditorExCommands.Add(command1);
            Dormebex.PropertyGrid.Commands.UITypeEditorExCommand command2 = new Dormebex.PropertyGrid.Commands.UITypeEditorExCommand("Points");
            // The Inc/Dec buttons on the Points row step the geometry point index through
            // PointIndexChangedEvent.
            command2.AddButton((int)ButtonType.Inc, new Dormebex.Delegates.Property_Edit(PointIndexInc));
            command2.AddButton((int)ButtonType.Dec, new Dormebex.Delegates.Property_Edit(PointIndexDec));
            UITypeEditorExCommands.Add(command2);
            // Qz is registered with true and Qz1, Qz2 and Points with false. The Konst and Modify
            // setters later look these commands up by the same names, so each name used there must
            // be registered here.
            PropertyCommands.Add(new Dormebex.PropertyGrid.Commands.PropertyCommand("Qz", true, false));
            PropertyCommands.Add(new Dormebex.PropertyGrid.Commands.PropertyCommand("Qz1", false, false));
            PropertyCommands.Add(new Dormebex.PropertyGrid.Commands.PropertyCommand("Qz2", false, false));
            PropertyCommands.Add(new Dormebex.PropertyGrid.Commands.PropertyCommand("Points", false, false));
        }

        /// <summary>
        /// Startet die LastfallTabelle zum editieren von Lastfällen
        /// </summary>
        private void StartLastfallTable(object sender, EventArgs e)
        {
            // LoadcasesChanged is hooked up only when Modify is true, so load-case edits are
            // relayed only in that mode.
            NemAll_FemPlatte_Last_Form last_form = new NemAll_FemPlatte_Last_Form();
            
            //Nur bei Tabelle andern
            if(Modify)
                last_form.LoadcasesChangedEvent += new Dormebex.Delegates.LoadcasesChangedDelegate(LoadcasesChanged);

            // Saves the selected index and the changed flag, so a cancelled dialog can put both
            // back.
            int index_save = Lastfalls.Lastfall_Selected;
            bool COMMON_DATA_ORGANIZED = CommonData.CommonDataChanged;
            // With a subscriber the help ID goes through the event. Otherwise it is set directly
            // and StartInputFunction(905) sends f2 = 1929.
            if (HelpIDUpdateEvent != null)
                HelpIDUpdateEvent(this, new HelpIDEventArgs(7090, false));
            else
            {
                CommonData.ActualHelpID = 7090;
                StartInputFunction(905);
            }

            // Shown modally. The code below runs only after the dialog closes.
            DialogResult result = last_form.ShowDialog();
            // Resets the help state: either through the event with ID 0, or by sending
            // StartInputFunction(906), which gives f2 = 1930.
            if (HelpIDUpdateEvent != null)
                HelpIDUpdateEvent(this, new HelpIDEventArgs(0, true));
            else
                StartInputFunction(906); //normale Funktion mit Showdialog starten

            // On any result other than OK, the name of the saved load case is assigned through the
            // NameList setter, which re-selects it and sends the messages. The changed flag is
            // then restored.
            if (result != DialogResult.OK)
            {
                NameList = Lastfalls.GetAt(index_save).Name;
                CommonData.CommonDataChanged = COMMON_DATA_ORGANIZED;
            }
            else
            {
                // On OK, the entry takes over whatever load case the dialog left selected.
                NameList = Lastfalls.GetAt(Lastfalls.Lastfall_Selected).Name;
            }
        }

        /// <summary>
        /// Geom. Punktenummer erhöhen bzw. erniedrigen
        /// </summary>
        private void PointIndexInc(object from, Dormebex.Delegates.Property_Edit_EventArgs e)
        {
            // Part 1 makes PointIndexChange add one. Nothing happens without a subscriber or when
            // EditGeometry is false.
            e.m_ButtonPart = 1;
            if (this.PointIndexChangedEvent != null)
            {
                if (EditGeometry)
                    this.PointIndexChangedEvent(e);
            }
        }
        /// <summary>
        /// Geom. Punktenummer erhöhen bzw. erniedrigen
        /// </summary>
        private void PointIndexDec(object from, Dormebex.Delegates.Property_Edit_EventArgs e)
        {
            // Part 2 makes PointIndexChange subtract one. The same gating applies as for the
            // increment.
            e.m_ButtonPart = 2;
            if (this.PointIndexChangedEvent != null)
            {
                if (EditGeometry)
                    this.PointIndexChangedEvent(e);
            }
        }

        /// <summary>
        /// Holt die Anzahl der geometrischen Punkte
        /// </summary>
        public int GetGeoPointCount()
        {
            // Reads the count through the Points property, so it follows any GeometryPoint
            // assigned there.
            return Points.GeomPoints.Count;
        }

        /// <summary>
        /// Löscht alle geometrische Punkte
        /// </summary>
        public void ClearGeoPoints()
        {
            Points.GeomPoints.Clear();
        }
        /// <summary>
        /// Holt einen geometrischen Punkt anhand des Indexes
        /// </summary>
        public bool GetGeoPoint(int index, ref double x, ref double y)
        {
            // Uses a zero-based index. Out of range, it returns false and leaves x and y
            // unchanged.
            if (index >= 0 && index < Points.GeomPoints.Count)
            {
                x = ((GeomPoint)Points.GeomPoints[index]).m_punktX;
                y = ((GeomPoint)Points.GeomPoints[index]).m_punktY;
                return true;
            }
            else
                return false;
        }
        /// <summary>
        /// Setzt einen geometrischen Punkt mit hilfe des Indexes
        /// </summary>
        public bool SetGeoPoint(int index, double x, double y)
        {
            // Only overwrites an existing point; it never appends. No change event is raised.
            if (index >= 0 && index < Points.GeomPoints.Count)
            {
                ((GeomPoint)Points.GeomPoints[index]).m_punktX = x;
                ((GeomPoint)Points.GeomPoints[index]).m_punktY = y;
                return true;
            }
            return false;
        }

        /// <summary>
        /// Fügt einen neuen geometrischen Punkt hinzu!
        /// </summary>
        public void AddGeoPoint(double x, double y)
        {
            // Appends at the end, so the new point's zero-based index is the previous count.
            GeomPoint gp = new GeomPoint();
            gp.m_punktX = x;
            gp.m_punktY = y;
            Points.GeomPoints.Add(gp);
        }

        /// <summary>
        /// Wird aufgerufen wenn sich das markiert Property in der PropertyGrid ändert!
        /// </summary>
        public override void SelectedItemChanged(object sender, SelectedGridItemChangedEventArgs e)
        {
            // Example: with PointIndex 2, selecting Points gives -2, selecting PointX or PointY
            // gives 2, and any other row gives 0.
            int highlight_punkt_index = 0;
            if (e.NewSelection.PropertyDescriptor != null)
            {
                if (e.NewSelection.PropertyDescriptor.Name == "Points" ||
                    e.NewSelection.PropertyDescriptor.Name == "PointX" ||
                    e.NewSelection.PropertyDescriptor.Name == "PointY")
                    {
                        highlight_punkt_index = Points.PointIndex;
                        if(e.NewSelection.PropertyDescriptor.Name == "Points")
                            highlight_punkt_index = -Points.PointIndex; //neg. Wert für Highlight!
                    }
                else
                    highlight_punkt_index = 0;
                // CommonData.HighlightPointIndex is updated only when a subscriber exists and the
                // value actually differs, so repeated selections raise no event.
                if (HighlightPointsChangedEvent != null)
                {
                    if (highlight_punkt_index != CommonData.HighlightPointIndex)
                    {
                        CommonData.HighlightPointIndex = highlight_punkt_index;
                        HighlightPointsChangedEvent(this, null);
                    }
                }
            }
        }

        /// <summary>
        /// Wird aufgerufen:
        ///     wenn ein Wert in der Flaechenlast-Tabelle von PropertyGrid geändert wird!
        /// </summary>
        public void PGDataChange()
        {
            // Also the handler for the geometry point's change event, subscribed in the
            // constructor.
            if (PGDataChangedEvent != null)
                PGDataChangedEvent();
        }

        /// <summary>
        /// Führt da TakeOver der Daten in das verwendende Objekt durch!
        /// </summary>
        public void TakeOver()
        {
            // Passes null event arguments; subscribers get the data from the sender.
            if (TakeOverEvent != null)
                TakeOverEvent(this, null);
        }

        
        /// <summary>
        /// Wird aufgerufen wenn Lastfälle sich geändert haben
        /// </summary>
        public void LoadcasesChanged(object sender, LoadcaseUdateEventArgs e)
        {
            // Relays the dialog's sender and arguments unchanged.
            if (LoadcasesUpdateEvent != null)
                LoadcasesUpdateEvent(sender, e);
        }

        /// <summary>
        /// Builds the message value as 1024 plus nummer. For example, 905 gives 1929.
        /// </summary>
        private void StartInputFunction(int nummer)
        {
            Int32 f1 = 42;
            Int32 f2 = 1024 + nummer;
            Dormebex.Interfaces.Allg2000FC.SendFunctionMessage(f1, f2);
        }

        #region Properties

        /// <summary>
        /// XmlIgnore keeps the name out of this property's serialization. LastfallID is ignored as
        /// well.
        /// </summary>
        [TypeConverter(typeof(NA_FP_Lastfall_List_Name_Converter))]
        [Browsable(true)]
        [PropertyOrder(1)]
        [XmlIgnoreAttribute()]
        [GlobalizedProperty(DisplayNameId = "Flaechenlast_Lastfall",DescriptionId="Flaechenlast_Lastfall_Desc",CategoryId="Flaechenlast_Eigensch",CategoryOrder=1)]
        [Category("Flaechenlast_Eigensch")]
        public string NameList
        {
            get { return m_name; }
            set 
            {
                Int32 f1 = 42;
                Int32 f2;
                // Checks the load case that is selected before the switch, not the new one.
                if (!Lastfalls.GetAt(Lastfalls.Lastfall_Selected).Sichtbar)
                {
                    f2 = 1924; //GetLastfall (wenn Lastfall im Modell nach Undo gelöscht wurde
                    Dormebex.Interfaces.Allg2000FC.SendFunctionMessage(f1, f2);
                }
                Lastfalls.Lastfall_Selected = Lastfalls.GetLastfallIndex(value);
                m_name = value;
                if (Lastfalls.Lastfall_Selected == -1) Lastfalls.Lastfall_Selected = 0;

                // Sent on every assignment, after the selection has been updated.
                f2 = 1925; //aktueller Lastfall in FC Tabelle
                Dormebex.Interfaces.Allg2000FC.SendFunctionMessage(f1, f2);
                if (PGDataChangedEvent != null)
                    PGDataChangedEvent();
            }
        }

        [PropertyOrder(2)]
        [Browsable(true)]
        [GlobalizedProperty(DisplayNameId = "Flaechenlast_Qz",DescriptionId = "Flaechenlast_Qz_Desc",CategoryId="Flaechenlast_Eigensch",CategoryOrder=1)]
        [Category("Flaechenlast_Eigensch")]
        [PropertyDecPlaces(DecimalPlaces = -3)]
        [PropertySvg(SvgId = "AG21", SvgEditable = true)]
        [TypeConverter(typeof(Dormebex.TypeConverters.Converter_Round_Double))]
        public double Qz
        {
            // Only meaningful while Konst is true. Every set raises PGDataChangedEvent.
            get { return m_qz; }
            set 
            { 
                m_qz = value;
                if (PGDataChangedEvent != null)
                    PGDataChangedEvent();
            }
        }

        /// <summary>
        /// Chooses between one constant intensity (Qz) and two values (Qz1 and Qz2).
        /// </summary>
        [PropertyOrder(2)]
        [Browsable(true)]
        [GlobalizedProperty(DisplayNameId = "Flaechenlast_Konst" , DescriptionId = "Flaechenlast_Konst_Desc",CategoryId="Flaechenlast_Eigensch",CategoryOrder=1)]
        [Category("Flaechenlast_Eigensch")]
        [TypeConverter(typeof(Dormebex.TypeConverters.Converter_CheckBox))]
        [Editor(typeof(Dormebex.UITypeEditors.Editor_CheckBox), typeof(UITypeEditor))]
        public bool Konst
        {
            get { return m_konst; }
            set 
            {
                m_konst = value;
                // true shows only Qz; false hides Qz and shows Qz1 and Qz2. The stored values
                // themselves are kept either way.
                if (m_konst)
                {
                    PropertyCommands["Qz"].Visible = true;
                    PropertyCommands["Qz1"].Visible = false;
                    PropertyCommands["Qz2"].Visible = false;
                }
                else
                {
                    PropertyCommands["Qz"].Visible = false;
                    PropertyCommands["Qz1"].Visible = true;
                    PropertyCommands["Qz2"].Visible = true;
                }
                if (PGDataChangedEvent != null)
                    PGDataChangedEvent();
            }
        }

        /// <summary>
        /// Shown only while Konst is false. Every set raises PGDataChangedEvent.
        /// </summary>
        [TypeConverter(typeof(Dormebex.TypeConverters.Converter_Round_Double))]
        [Browsable(true)]
        [PropertyDecPlaces(DecimalPlaces = -3)]
        [PropertyOrder(4)]
        [Category("Flaechenlast_Eigensch")]
        [GlobalizedProperty(DisplayNameId = "Flaechenlast_Qz1" , DescriptionId = "Flaechenlast_Qz1_Desc",CategoryId="Flaechenlast_Eigensch",CategoryOrder=1)]
        public double Qz1
        {
            get { return m_qz1; }
            set 
            { 
                m_qz1 = value;
                if (PGDataChangedEvent != null)
                    PGDataChangedEvent();
            }
        }

        /// <summary>
        /// Pairs with Qz1 and has the same visibility and change rules.
        /// </summary>
        [TypeConverter(typeof(Dormebex.TypeConverters.Converter_Round_Double))]
        [Category("Flaechenlast_Eigensch")]
        [GlobalizedProperty(DisplayNameId = "Flaechenlast_Qz2" , DescriptionId = "Flaechenlast_Qz2_Desc",CategoryId="Flaechenlast_Eigensch",CategoryOrder=1)]
        [PropertyDecPlaces(DecimalPlaces = -3)]
        [Browsable(true)]
        [PropertyOrder(5)]
        public double Qz2
        {
            get { return m_qz2; }
            set 
            { 
                m_qz2 = value;
                if (PGDataChangedEvent != null)
                    PGDataChangedEvent();
            }
        }

        /// <summary>
        /// Not serialized through this property.
        /// </summary>
        [TypeConverter(typeof(Converter_PointIndex))]
        [GlobalizedProperty(DisplayNameId = "Flaechenlast_PunktNr",
        DescriptionId="Flaechenlast_PunktNr_Desc",CategoryId="Flaechenlast_Geom",
        CategoryOrder=2)]
        [XmlIgnoreAttribute()]
        [Browsable(true)]
        [Category("Flaechenlast_Geom")]
        [PropertyOrder(1)]
        public GeometryPoint Points
        {
            get { return m_geometry_point; }
            set { m_geometry_point = value; }
        }

        [System.Xml.Serialization.XmlIgnore]
        [Browsable(false)]
        public bool Modify
        {
            // Shows the Points row only when true. It also decides whether StartLastfallTable
            // relays load-case changes.
            get { return m_modify; }
            set 
            { 
                 m_modify = value;
                 if (m_modify)
                 {
                     PropertyCommands["Points"].Visible = true;
                 }
                 else
                 {
                     PropertyCommands["Points"].Visible = false;
                 }
            }
        }

        /// <summary>
        /// Verwendete Lastfall-ID in der Grafik
        /// </summary>
        [XmlIgnore()]
        [Browsable(false)]
        public Int32 LastfallID
        {
            // Resolves the ID from the current name. An unknown name gives -1.
            get { if (Lastfalls.GetAt(Lastfalls.GetLastfallIndex(NameList)) != null)
                    return Lastfalls.GetAt(Lastfalls.GetLastfallIndex(NameList)).ID;
                  else return -1;
            }
            // An unknown ID sets NameList to an empty string. Both branches go through the
            // NameList setter, with its selection change and messages.
            set { if (Lastfalls.GetLastfall(value) != null)
                        NameList = Lastfalls.GetLastfall(value).Name;
                  else NameList = string.Empty;
            }
        }
        #endregion
    }
    #endregion

    #region Class Material_Data
    /// <summary>
    /// List of Console material records kept in the inherited collection field.
    /// </summary>
    public class Material_Data : Dormebex.Collection.Collection_Data
    {
        /// <summary>
        /// Passes every argument on to the base collection unchanged.
        /// </summary>
        public Material_Data(Type typ, string endPartPath, string fileName, string regPath, string title, Dormebex.Resource.NemStringTable strTable, bool first) : base(typ, endPartPath, fileName, regPath, title, strTable, first) { }
    
        /// <summary>
        /// Standard Konstruktor für Materialien mit zugehörigen Funktionen
        /// Elemente des Type Console
        /// </summary>
        public Material_Data()
        {
        }
        public Material_Data(Dormebex.Collection.Collection_Data data) : base(data) { }
      
        /// <summary>
        /// Each item is written as a Consoles element of type Console.
        /// </summary>
        [System.Xml.Serialization.XmlElement("Consoles",typeof(Console))]
        public System.Collections.ArrayList Collection
        {
            get { return collection; }
            set { collection = value; }
        }

        /// <summary>
        /// Sucht Materialien in der Materialdatenbank anhand des Namens
        /// </summary>
        public Int32 GetMaterialIndex(string name)
        {
            // Returns the first exact, case-sensitive name match, or -1.
            for (int i = 0; i < Collection.Count; i++)
            {
                if (((Console)Collection[i]).Name == name)
                    return i;
            }
            return -1;
        }
        /// <summary>
        /// Initialisiert die Materialdatenbank mit einem Standard-Material (Stahlbeton)!
        /// </summary>
        public void InitMaterials()
        {
            // Replaces the whole list with one default Console. Its ID comes from incrementing
            // CommonData.Material_LastID, for example 4 becomes 5.
            Collection.Clear();
            Console mat = new Console();
            mat.MatID = ++CommonData.Material_LastID;
            Collection.Add(mat);
            UpdateMaterialkennwerte();
        }
        /// <summary>
        /// Prüft die aktuelle Materialliste, ob es Stahlbeton Sätze gibt
        /// </summary>
        public Boolean IsCorrectList()
        {
            // true as soon as any item is Stahlbeton. An empty list gives false.
            if (Collection.Count > 0)
            {
                foreach (Console console in Collection)
                {
                    if (console.MaterialType == NA_FP_Material_Type_Enum.Stahlbeton)
                        return true;
                }
            }
            return false;
        }
        /// <summary>
        /// Gibt den Index im Array zur übergebenen ID zurück
        /// </summary>
        public int GetMaterialIndexFromID(int id)
        {
            // Returns the first item with a matching MatID, or -1.
            for (int i = 0; i < Collection.Count; i++)
            {
                if (((Console)Collection[i]).MatID == id)
                    return i;
            }
            return -1;
        }

        /// <summary>
        /// Berechnet die Materialkennwerte in der Materialverwaltung wegen Kompabilität-
        /// </summary>
        public void UpdateMaterialkennwerte()
        {
            // Only items whose ZeroMaterialkennwerteValues returns true are recomputed, each from
            // its own MaterialType. Other items keep their stored values.
            for (int i = 0; i < Collection.Count; i++)
            {
                if (((Console)Collection[i]).ZeroMaterialkennwerteValues())
                {
                    ((Console)Collection[i]).UpdateMaterialkennwerte(
                        ((Console)Collection[i]).MaterialType);
                }
            }
        }

        /// <summary>
        /// Holt anhand eines Index den Betontypnamen aus der Materialdatenbank
        /// </summary>
        public String Get_strBeton_FromIndex(int index)
        {
            // Out of range, including negative indices, it returns an empty string. Otherwise it
            // returns the string-table entry keyed by the Beton value's name.
            if (Collection.Count > index && index >= 0)
            {
                return CommonDataStrTable.GetString(((Console)Collection[index]).Beton.ToString());
            }
            return string.Empty;
        }
    }
    #endregion
}
