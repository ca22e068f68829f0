/*
 * Holds the Tragrichtung region data that is edited in a property grid. Tragrichtungbereich_Data
 * holds an array of Tragrichtungbereich_Allgemein entries, and each entry has an angle Wink, a
 * label string and a GeometryPoint with a point list and a current point index. Realloc_Data
 * connects every new entry's PointIndexChangedEvent to the owner's PointIndexChange. An up/down
 * click on any entry's point number thus moves all entries' indices at once, bounded by the
 * smallest point count. Entries forward edits through PGDataChangedEvent and report which point to
 * highlight through CommonData.HighlightPointIndex and HighlightPointsChangedEvent. Range-checked
 * helpers give access to the points.
 */
using System;
using Dormebex.PropertyGrid.Attribut;
using System.ComponentModel;
using System.Xml.Serialization;
using Dormebex.PropertyGrid.Commands;
using Dormebex.Delegates;
using Dormebex.DordaVik.PG_Data;
using Dormebex.NemAplLib.Res;

namespace Dormebex.NemAll_FemPlatte
{
	/// <summary>
	/// Daten für den Tragrichtungsbereich
	/// </summary>
	public class Tragrichtungbereich_Data : AllDataBaseClass
	{
		/// <summary>
		/// Entries shown in the grid. An array assigned through the Allgemein setter is stored as
		/// is, without the PointIndexChange subscription that Realloc_Data gives its entries.
		/// </summary>
		private Tragrichtungbereich_Allgemein[]	m_allgemein;
		
		/// <summary>
		/// Property Grid-Parameter
		/// </summary>
		[PropertyOrder(0)]
		[Browsable(true)]
        [GlobalizedProperty(DisplayNameId = "Tragrichtung_Eigensch")]
		public Tragrichtungbereich_Allgemein[] Allgemein
		{
			get { ;return m_allgemein; }
			set { m_allgemein = (Tragrichtungbereich_Allgemein[])value; }
		}

        /// <summary>
        /// Konstruktor
        /// </summary>
        ///
		public Tragrichtungbereich_Data()
			: base(true)
		{
			// Each region data class sets its own favourite-file extension constant.
			this.FavoritFileExtension = FEM_PLT_EXT_TRAGRICHTUNGSBEREICH;

			// Creates one wired entry at construction. PointIndexChange reads index 0, so at least
			// one element is expected.
			Realloc_Data(1);
		}

        /// <summary>
        /// Update privates Array
        /// </summary>
        /// <returns></returns>
        public override AllDataBaseClass UpdateAfterDeserialize()
        {
            // Runs after XML deserialization and hands back this same instance.
            FillPrivateArray();

            return this;
        }

		/// <summary>
		/// Allgemein-Array neu anlegen
		/// </summary>
		/// <param name="length"></param>
		/// <returns></returns>
		public bool Realloc_Data( int length )
		{
			// Drops the previous entries and their subscriptions. Length 0 produces an empty
			// array.
			m_allgemein = new Tragrichtungbereich_Allgemein[length];
			for (int i=0; i<length; i++)
			{
				m_allgemein[i] = new Tragrichtungbereich_Allgemein();
				// Because each entry reports to one shared handler, a step on any entry is carried
				// out on all entries.
				m_allgemein[i].PointIndexChangedEvent += new GeometryPointIndexChanged(PointIndexChange);
			}
			
			// Returns true in every case that does not throw.
			return true;
		}

        /// <summary>
        /// PointIndex hat sich geändert -> Update
        /// </summary>
        /// <param name="e"></param>
		public void PointIndexChange(Property_Edit_EventArgs e)
		{
	        // Anzahl der Punkte ermitteln
			int iAnzPoints = m_allgemein[0].Points.GeomPoints.Count;
	        // Reduces to the minimum point count. For example, 3, 7 and 5 points give 3.
	        for (int j=1; j<m_allgemein.Length; j++)
	            if (iAnzPoints > m_allgemein[j].Points.GeomPoints.Count)
	                iAnzPoints = m_allgemein[j].Points.GeomPoints.Count;

	        // Remains 0 unless m_ButtonPart is 1 or 2, in which case the loop below only clamps.
	        int iSign = 0;
	        
	        if (e.m_ButtonPart == 1) // Up
	            iSign = 1;
	        else if (e.m_ButtonPart == 2)
	            iSign = -1;

	        // Alle Punkte anpassen
	        for (int i=0; i<m_allgemein.Length; i++)
	        {
	            // The step is added to every entry, the clicked one included.
	            m_allgemein[i].Points.PointIndex += iSign;

                // With a minimum of 3, an index of 3 stepped up to 4 returns to 3.
                if (m_allgemein[i].Points.PointIndex > iAnzPoints)
                    m_allgemein[i].Points.PointIndex = iAnzPoints;

                // An index of 1 stepped down to 0 is raised back to 1, so indices are 1-based. An
                // entry list with no points makes the minimum 0, and the index passes through 0 to
                // end at 1.
                if (m_allgemein[i].Points.PointIndex == 0)
                    m_allgemein[i].Points.PointIndex = 1;
	        }
		}

		
        /// <summary>
        /// PointX, PointY-Eigenschaften zeichenbar als sichtbare ( ) / unsichtbare ( ) Eigenschaften markieren
        /// </summary>
        /// <param name="enable"></param>
		public void EnableGeometryEditing( bool enable )
        {
	        // Sets the flag on all entries. EditGeometry also decides whether the point-number
	        // buttons raise PointIndexChangedEvent.
	        for (int i=0; i<m_allgemein.Length; i++)
            {
                m_allgemein[i].EditGeometry = enable;
            	m_allgemein[i].Points.VisibleProperties(enable);
            }
        }
	}

	/// <summary>
	/// Klasse für die Feldereigenschaften / Tragrichtungseigenschaften zur FEM-Erzeugung
	/// </summary>
	[GlobalizedType(BaseName = "FemPlatte_Tragrichtung")]
	public class Tragrichtungbereich_Allgemein : PG_BaseClass
	{
		/// <summary>
		/// Backing field for Modify, kept out of XML by the property's XmlIgnore.
		/// </summary>
		private bool	m_modify;
		/// <summary>
		/// Label text loaded in the constructor from CommonDataStrTable under
		/// "TragrichtungForLabels". It is public and excluded from XML.
		/// </summary>
		[XmlIgnore]
		public	string	strTragr;
		/// <summary>
		/// Backing field for Wink. The constructor sets it to 0.0.
		/// </summary>
		private double	m_wink;

        /// <summary>
        /// Point list and current point index, with changes relayed through PGDataChange.
        /// </summary>
        private GeometryPoint m_geometry_point;
	    /// <summary>
	    /// When false, the up/down handlers raise nothing. The constructor sets it to true, and
	    /// EnableGeometryEditing changes it.
	    /// </summary>
	    [XmlIgnore]
	    public bool EditGeometry;
		
        [Browsable(true)]
        [PropertyOrder(1)]
        [Category("Tragrichtung_Eigensch")]
        [GlobalizedProperty(DisplayNameId = "Tragrichtung_Winkel", DescriptionId = "Tragrichtung_Winkel_Desc", CategoryId = "Tragrichtung_Eigensch", CategoryOrder = 1)]
		[TypeConverter(typeof(TypeConverters.Converter_Angle))]
		[PropertyDecPlaces(DecimalPlaces=-6)]
		public double Wink
		{
			get { return m_wink; }
			set 
			{
				// Every assignment raises PGDataChangedEvent, including one that does not change
				// the value.
				m_wink = value; 

		        // Event feuern
		        if (PGDataChangedEvent != null)
		            PGDataChangedEvent();			
			}
		}
		
		#region Editierbare Geometrieeigenschaften
        /// <summary>
        /// liefert den GeometryPoint
        /// </summary>
        [Browsable(true)]
        [GlobalizedProperty(DisplayNameId = "Tragrichtung_PunktNr", DescriptionId = "Tragrichtung_PunktNr_Desc", CategoryId = "Tragrichtung_Geom", CategoryOrder = 2)]
        [PropertyOrder(1)]
        [Category("Tragrichtung_Geom")]
        [TypeConverter(typeof(Converter_PointIndex))]
        [XmlIgnore]
		public GeometryPoint Points
		{
			// The property is XmlIgnore, so the points are not part of this entry's XML. The grid
			// still shows them through Converter_PointIndex.
			get { return m_geometry_point; }
			set { m_geometry_point = value; }
		}
		#endregion

		/// <summary>
		/// The GeometryPoint and its relay are set up first and the label is loaded, then the
		/// "Points" editor and property commands that Modify relies on are registered.
		/// </summary>
		public Tragrichtungbereich_Allgemein()
		{
			m_wink = 0.0;	// Grad
			m_geometry_point = new GeometryPoint();
			m_geometry_point.PGDataChangedEvent += new PGDataChangedDelegate(PGDataChange);
			strTragr = CommonDataStrTable.GetString("TragrichtungForLabels");
            EditGeometry = true;

            // Eigenschaften erzeugen
            UITypeEditorExCommand command_points = new UITypeEditorExCommand("Points");
            // Button id 5 triggers the increment handler and id 4 the decrement handler.
            command_points.AddButton(5, new Property_Edit(PointIndexInc));
            command_points.AddButton(4, new Property_Edit(PointIndexDec));
            UITypeEditorExCommands.Add(command_points);
            // Added with both flags false, so its Visible flag later follows Modify.
            PropertyCommands.Add(new PropertyCommand("Points", false, false));
		}

        /// <summary>
        /// Eventhandler zum incrementieren des Punktindexes
        /// 
        /// Type: UpDown
        /// Sender: Points
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void PointIndexInc(object sender, Property_Edit_EventArgs e)
        {
        	// Sets the button part to 1, which PointIndexChange reads as +1. It is skipped without
        	// a subscriber or while EditGeometry is false.
        	e.m_ButtonPart = 1;
            if (PointIndexChangedEvent != null)
                if (EditGeometry)
                    PointIndexChangedEvent(e);
        }

        /// <summary>
        /// Eventhandler zum decrementieren des Punktindexes
        /// 
        /// Type: UpDown
        /// Sender: Points
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void PointIndexDec(object sender, Property_Edit_EventArgs e)
        {
        	// Sets the button part to 2, which PointIndexChange reads as -1.
        	e.m_ButtonPart = 2;
            if (PointIndexChangedEvent != null)
                if (EditGeometry)
                    PointIndexChangedEvent(e);
        }

        	
	    /// <summary>
	    /// Geometriedaten bereitstellen
	    /// </summary>
		public int GetGeoPointCount()
        {
	        // Reflects whatever GeometryPoint is assigned to Points at the time of the call.
	        return Points.GeomPoints.Count;
        }
	    
	    
        /// <summary>
        /// Alle Geometrydaten löschen
        /// </summary>
		public void ClearGeoPoints()
        {
            // Clears the points while Points.PointIndex keeps its value.
            Points.GeomPoints.Clear();
        }

        /// <summary>
        /// Werte für einen Punkt liefern
        /// </summary>
		public bool GetGeoPoint(int index, ref double x, ref double y)
        {
	        // The index is 0-based, from 0 to Count-1, unlike the 1-based PointIndex. A miss
	        // returns false and leaves x and y as passed in.
	        if (index < 0 || index >= Points.GeomPoints.Count)
	            return false;
	            
	        // The cast requires the stored element to be a GeomPoint.
	        x = ((GeomPoint)Points.GeomPoints[index]).m_punktX;
	        y = ((GeomPoint)Points.GeomPoints[index]).m_punktY;
	        return true;
        }

        /// <summary>
        /// Werte für einen Punkt setzen
        /// </summary>
		public bool SetGeoPoint(int index, double x, double y)
        {
	        // Applies the same 0-based check as GetGeoPoint. The coordinates of the existing point
	        // are replaced in place.
	        if (index < 0 || index >= Points.GeomPoints.Count)
	            return false;
	            
	        ((GeomPoint)Points.GeomPoints[index]).m_punktX = x;
	        ((GeomPoint)Points.GeomPoints[index]).m_punktY = y;
	        return true;
        }

	    /// <summary>
	    /// Neuen Punkt hinzufügen
	    /// </summary>
		public void AddGeoPoint(double x, double y)
        {
            // Appended last, so the new point's 0-based index is the previous count. No duplicate
            // check is made.
            GeomPoint gp = new GeomPoint();
            gp.m_punktX = x;
            gp.m_punktY = y;
            Points.GeomPoints.Add(gp);
        }
		
        /// <summary>
        /// Eventhandler für Selektion von PropertyEigenschaften
        /// Type: SelectedItemChanged
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
		public override void SelectedItemChanged(object sender, System.Windows.Forms.SelectedGridItemChangedEventArgs e)
        {
	        // Highlight code: the PointIndex for PointX or PointY, its negative for the Points
	        // row, and 0 for anything else. For example, with PointIndex 4, Points gives -4 and
	        // PointX gives 4.
	        int iSelected = 0;
			
	        // A selection without a property descriptor leaves the stored highlight unchanged.
	        if (e.NewSelection.PropertyDescriptor != null)
	        {
		        if (e.NewSelection.PropertyDescriptor.Name == "Points" ||
		            e.NewSelection.PropertyDescriptor.Name == "PointX" ||
		            e.NewSelection.PropertyDescriptor.Name == "PointY")
		        {
			        iSelected = Points.PointIndex;
			        
    			        if (e.NewSelection.PropertyDescriptor.Name == "Points")
    			            iSelected = -Points.PointIndex;
			    }
		        else
			        iSelected = 0;

                //Nur wenn es eine neue Property ist
                if (HighlightPointsChangedEvent != null)
                {
                    // The value is stored and the event raised only when there is a listener and
                    // the value differs from the stored one.
                    if (iSelected != CommonData.HighlightPointIndex)
                    {
                        CommonData.HighlightPointIndex = iSelected;
                        HighlightPointsChangedEvent(this, null);
                    }
                }
	        }
        }
		
		
		
		/// <summary>
		/// Der Tragrichtungsbereich Object der linken Spalte im PG NummeriertenBereiche wurde geändert
		/// </summary>
		public void PGDataChange()
        {
	        // Event feuern
	        if (PGDataChangedEvent != null)
	            PGDataChangedEvent();
        }
		
	    /// <summary>
	    /// Daten wurden übernommen
	    /// </summary>
		public void TakeOver()
        {
	        // Raises TakeOverEvent with null arguments, and only when a handler is attached.
	        if (TakeOverEvent != null)
	            TakeOverEvent(this, null);			
        }
		
        #region Events
		/// <summary>
		/// Fired by the Wink setter and, through PGDataChange, when the GeometryPoint reports a
		/// change.
		/// </summary>
		public event PGDataChangedDelegate PGDataChangedEvent;
        /// <summary>
        /// For entries made by Realloc_Data, the owner's PointIndexChange handles this event.
        /// </summary>
        public event GeometryPointIndexChanged PointIndexChangedEvent;
        public event HighlightPointsChangedDelegate HighlightPointsChangedEvent;
		public event TakeOverDelegate TakeOverEvent;
		#endregion

		#region Projekt Properties
        /// <summary>
        /// Wird von der Datenstruktur benötigt um zu wissen ob modifiziert ist
        /// </summary>
		[XmlIgnore()]
		[Browsable(false)]
		public bool Modify
		{
			get { return m_modify; }
			// Switches the Visible flag of the "Points" property command registered in the
			// constructor.
			set { m_modify = value; 
					if (m_modify)
						PropertyCommands["Points"].Visible = true;
					else
						PropertyCommands["Points"].Visible = false;
			}
		}
		#endregion
	}
}
