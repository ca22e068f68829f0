/*
 * Holds the property-grid data for one Aussparung entry: two mutually exclusive flags, Treppen and
 * Schacht, and an editable list of points kept in a GeometryPoint object. The constructor forwards
 * the point object's change notifications as this object's own PGDataChangedEvent. It also puts
 * increment and decrement buttons on the "Points" grid row; their clicks are passed on through
 * PointIndexChangedEvent, and Aussparung_Data subscribes to that to move the selected point index.
 * When the grid selection changes, the highlight index stored in CommonData is updated and
 * HighlightPointsChangedEvent is raised. The GetGeoPoint, SetGeoPoint and AddGeoPoint helpers read
 * and write coordinates by 0-based position.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;
using Dormebex.NemAll_FemPlatte;
using Dormebex.DordaVik.PG_Data;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Commands;
using Dormebex.PropertyGrid.ValueObjects;
using Dormebex.TypeConverters;
using Dormebex.Delegates;
using System.Xml.Serialization;

namespace Dormebex.NemAll_FemPlatte
{
	[GlobalizedType(BaseName="FemPlatte_Aussparung")]	
	public class Aussparung_Allgemein : PG_BaseClass
	{
		#region class-member
        /// <summary>
        /// Backs Modify; it only switches the visibility of the "Points" grid command and does not
        /// touch the point data.
        /// </summary>
        private bool m_modify;

        /// <summary>
        /// The Treppen and Schacht setters keep these two flags from both being true at once.
        /// </summary>
        private bool m_treppen;
        private bool m_schacht;

        /// <summary>
        /// Owned point container; its PointIndex is the selected point, which
        /// Aussparung_Data.PointIndexChange keeps at 1 or above.
        /// </summary>
        private GeometryPoint m_geometry_point;

        /// <summary>
        /// When false, the index buttons stop forwarding clicks. It is not written to XML and is
        /// set from outside by Aussparung_Data.EnableGeometryEditing.
        /// </summary>
        [XmlIgnore]
        public bool EditGeometry;
		#endregion
 
        #region functions
        public Aussparung_Allgemein()
            : base()
		{
            m_treppen = false;
            m_schacht = false;

            m_geometry_point = new GeometryPoint();
            // Edits made inside the point object reach subscribers of this object through
            // PGDataChange. The subscription is made only on the instance created here.
            m_geometry_point.PGDataChangedEvent += new PGDataChangedDelegate(PGDataChange);
            EditGeometry = true;

            // These handlers only tag which button was pressed; the subscriber to
            // PointIndexChangedEvent changes the index itself.
            UITypeEditorExCommand uitypeeditorpointsx = new UITypeEditorExCommand("Points");
            uitypeeditorpointsx.AddButton((int)NA_FP_Creator_Enum.INGUI_INDEX_INC, new Property_Edit(PointIndexInc));
            uitypeeditorpointsx.AddButton((int)NA_FP_Creator_Enum.INGUI_INDEX_DEC, new Property_Edit(PointIndexDec));
            UITypeEditorExCommands.Add(uitypeeditorpointsx);

            // Modify looks this command up by the name "Points", so the two names must stay
            // identical.
            PropertyCommands.Add(new PropertyCommand("Points", false, false));
		}

        private void PointIndexInc(object sender, Property_Edit_EventArgs e)
        {
            // Button part 1 is mapped to +1 and part 2 to -1 in Aussparung_Data.PointIndexChange.
            e.m_ButtonPart = 1;   

            // If there is no subscriber or geometry editing is switched off, the click has no
            // effect.
            if (PointIndexChangedEvent != null && EditGeometry)
            {
                PointIndexChangedEvent(e);
            }
        }

        private void PointIndexDec(object sender, Property_Edit_EventArgs e)
        {
            e.m_ButtonPart = 2;

            if (PointIndexChangedEvent != null && EditGeometry)
            {
                PointIndexChangedEvent(e);
            }
        }

        public int GetGeoPointCount()
        {
            return Points.GeomPoints.Count;
        }
        public void ClearGeoPoints()
        {
            Points.GeomPoints.Clear();
        }

        /// <summary>
        /// Uses a 0-based index, unlike PointIndex. With 3 points, indexes 0 to 2 return true; 3 or
        /// -1 return false and leave x and y as they were.
        /// </summary>
        public bool GetGeoPoint(int index, ref double x, ref double y)
        {
            if (index >= 0 && index < Points.GeomPoints.Count)
            {
                x = ((GeomPoint)Points.GeomPoints[index]).m_punktX;
                y = ((GeomPoint)Points.GeomPoints[index]).m_punktY;
                return true;
            }
            return false;
        }

        /// <summary>
        /// Has the same bounds rule as GetGeoPoint. It raises no change event itself, so callers
        /// must refresh the view themselves if needed.
        /// </summary>
        public bool SetGeoPoint(int index, double x, double y)
        {
            if (index >= 0 && index < Points.GeomPoints.Count)
            {
                ((GeomPoint)Points.GeomPoints[index]).m_punktX = x;
                ((GeomPoint)Points.GeomPoints[index]).m_punktY = y;
                return true;
            }
            return false;
        }

        /// <summary>
        /// Appends at the end of the list without raising a change event.
        /// </summary>
        public void AddGeoPoint(double x, double y)
        {
            GeomPoint pt = new GeomPoint();
            pt.m_punktX = x;
            pt.m_punktY = y;
            Points.GeomPoints.Add(pt);
        }
        #endregion

        #region EventHandler
        /// <summary>
        /// Rows "PointX" and "PointY" highlight the current PointIndex. The "Points" row highlights
        /// it negated, for example 3 becomes -3, which the inline note ties to blue display. Any
        /// other row gives 0. A selection whose PropertyDescriptor is null leaves everything
        /// unchanged.
        /// </summary>
        public override void SelectedItemChanged(object sender, SelectedGridItemChangedEventArgs e)
        {          
            int hightlightpointindex = 0;

            if (e.NewSelection.PropertyDescriptor != null)
            {              
                if (e.NewSelection.PropertyDescriptor.Name == "Points" || e.NewSelection.PropertyDescriptor.Name == "PointX" ||
                    e.NewSelection.PropertyDescriptor.Name == "PointY" )
                {
                    hightlightpointindex = Points.PointIndex;

                    if (e.NewSelection.PropertyDescriptor.Name == "Points")
                        hightlightpointindex = - Points.PointIndex; //Punkt soll blau angezeigt werden
                }
                else
                {
                    hightlightpointindex = 0;
                }

                // The event fires only when the value really changes. Going from the "Points" row
                // (-3) to "PointX" (3) fires it; going from "PointX" to "PointY" at the same index
                // does not.
                if (HighlightPointsChangedEvent != null && hightlightpointindex != CommonData.HighlightPointIndex)
                {
                    CommonData.HighlightPointIndex = hightlightpointindex;
                    HighlightPointsChangedEvent(this, null);
                }
            }
        }

        /// <summary>
        /// Relays nested change notifications unchanged; nothing happens without a subscriber.
        /// </summary>
        public void PGDataChange()
        {
            if (PGDataChangedEvent != null)
                PGDataChangedEvent();
        }

		#endregion

        #region properties

        [Browsable(false)]
        public bool Treppen
        {
            // Setting true clears Schacht through its setter, which raises its own event before
            // this one, so two events fire. No recursion occurs because the cross call only ever
            // passes false.
            set
            {
                m_treppen = value;
                if(m_treppen) { Schacht=false;}

                if (PGDataChangedEvent != null)
                    PGDataChangedEvent();              
            }

            get { return m_treppen; }
        }

        [Browsable(false)]
        public bool Schacht
        {
            // Mirrors Treppen: setting true clears Treppen first, which produces two change events
            // in total.
            set
            {
                m_schacht = value;
                if(m_schacht) { Treppen=false;}
                
                if (PGDataChangedEvent != null)
                    PGDataChangedEvent();            
            }
            
            get { return m_schacht; }
        }

        /// <summary>
        /// XmlIgnore keeps the point list out of serialization through this property.
        /// </summary>
        [Category("Aussparung_Geom")]
        [Browsable(true)]
        [PropertyOrder(1)]
        [TypeConverter(typeof(Converter_PointIndex))]
        [XmlIgnore]
        [GlobalizedProperty(DisplayNameId = "Aussparung_PunktNr", DescriptionId = "Aussparung_PunktNr_Desc", CategoryId = "Aussparung_Geom", CategoryOrder = 2)]
        public GeometryPoint Points 
        {
            get {return m_geometry_point; }
            // Assigning a new object does not attach PGDataChange to it.
            set { m_geometry_point = value; }
        }

        [XmlIgnore]
        [Browsable(false)]
        public bool Modify
        {
            // Shows the "Points" grid command when true and hides it when false.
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

            get { return m_modify; }
        }
        #endregion

        #region event

        /// <summary>
        /// Raised by every data setter here and by changes relayed from the point object.
        /// </summary>
        public event PGDataChangedDelegate PGDataChangedEvent;
        /// <summary>
        /// Carries the index-button clicks; each entry's owner subscribes to it in Realloc_Data.
        /// </summary>
        public event GeometryPointIndexChanged PointIndexChangedEvent;
        public event HighlightPointsChangedDelegate HighlightPointsChangedEvent;
        #endregion
	}
}
