/*
 * Holds the property-grid data for one Bewehrung area: Lage, Du1, Du2, Art, Matte, As1, As2, Wink
 * and a list of points in a GeometryPoint object. The setters form a chain: Art chooses the Matte
 * value, and Matte sets As1, As2 and the list number m_imatte. Art also switches the visibility of
 * the Matte command and the read-only state of the As1 and As2 commands. Each data setter raises
 * PGDataChangedEvent, so one change to Art produces several notifications. Point handling matches
 * Aussparung_Allgemein: the index buttons are forwarded to the owner, the grid selection drives
 * the highlight index, and coordinates are accessed by 0-based position. TakeOver raises
 * TakeOverEvent for a subscriber to act on.
 */
using System;
using System.ComponentModel;
using System.Data;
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
	[GlobalizedType(BaseName="FemPlatte_Bewehr")]	
	public class Bewehrung_Allgemein : PG_BaseClass
	{		
		#region class-member
        /// <summary>
        /// Backs Modify, which only toggles visibility of the "Points" command.
        /// </summary>
        private bool m_modify;

        /// <summary>
        /// The constructor and the Lage setter keep strLage in step with this value.
        /// </summary>
        private NA_FP_Bewehrung_Lage_Enum m_lage;
        private double m_du1;
        private double m_du2;
        private NA_FP_Bewehrung_Art_Enum m_art;
        private string  m_matte;
        /// <summary>
        /// 1-based position of m_matte in m_matte_list, or 0 for the " " value used with Stabstahl;
        /// the Matte setter keeps it in step.
        /// </summary>
        private int m_imatte;
        private double m_as1;
        private double m_as2;
        private double m_wink;
        /// <summary>
        /// Localized text looked up by the enum name of m_lage; it is not written to XML and is
        /// refreshed on every Lage change.
        /// </summary>
        [System.Xml.Serialization.XmlIgnore]
        public string strLage;

        private GeometryPoint m_geometry_point;

        /// <summary>
        /// When false, the index buttons stop forwarding clicks.
        /// Bewehrung_Data.EnableGeometryEditing sets it.
        /// </summary>
        [System.Xml.Serialization.XmlIgnore]
        public bool EditGeometry;

        private string[] m_art_list = { "Matte", "Stabstahl" };
        /// <summary>
        /// The order must match the numbers in the Matte setter, because Matten indexes this list
        /// with m_imatte - 1. For example, Matten = 4 selects "Q377A", whose case sets m_imatte
        /// back to 4.
        /// </summary>
        private string[] m_matte_list = { "Q188A", "Q257A", "Q335A", "Q377A", "Q513A",
                                          "R188A", "R257A", "R335A", "R377A", "R513A" };
		#endregion
 
        #region functions
        public Bewehrung_Allgemein()
            : base()
		{
            // The defaults equal what Matte = "Q188A" would produce (As1 = As2 = 1.88, m_imatte =
            // 1). They are assigned to fields directly, so construction raises no events.
            m_art = NA_FP_Bewehrung_Art_Enum.Matte;
            m_lage = NA_FP_Bewehrung_Lage_Enum.Unten; 

            m_du1 = 30.0;
            m_du2 = 35.0;

            m_matte = m_matte_list[0];
            m_imatte = 1;

            m_as1 = 1.88;
            m_as2 = 1.88;
 
            m_geometry_point = new GeometryPoint();
            // Edits inside the point object are relayed as this object's PGDataChangedEvent.
            m_geometry_point.PGDataChangedEvent += new PGDataChangedDelegate(PGDataChange);

            strLage = CommonDataStrTable.GetString(m_lage.ToString());

            EditGeometry = true;

            // The handlers only tag the button part; Bewehrung_Data.PointIndexChange moves the
            // index.
            UITypeEditorExCommand uitypeeditorpointsx = new UITypeEditorExCommand("Points");
            uitypeeditorpointsx.AddButton((int)NA_FP_Creator_Enum.INGUI_INDEX_INC, new Property_Edit(PointIndexInc));
            uitypeeditorpointsx.AddButton((int)NA_FP_Creator_Enum.INGUI_INDEX_DEC, new Property_Edit(PointIndexDec));
            UITypeEditorExCommands.Add(uitypeeditorpointsx);

            // The Art and Modify setters look these commands up by these exact names.
            PropertyCommands.Add(new PropertyCommand("Matte", true, false));
            PropertyCommands.Add(new PropertyCommand("As1", true, true));
            PropertyCommands.Add(new PropertyCommand("As2", true, true));
            PropertyCommands.Add(new PropertyCommand("Points", false, false));
		}

        private void PointIndexInc(object sender, Property_Edit_EventArgs e)
        {
            // Part 1 becomes +1 and part 2 becomes -1 in Bewehrung_Data.PointIndexChange.
            e.m_ButtonPart = 1;   

            // Nothing happens without a subscriber or while geometry editing is off.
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
        /// Uses a 0-based index; out of range returns false and leaves x and y unchanged.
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
        /// Has the same bounds as GetGeoPoint and raises no change event.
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
        /// Appends without raising a change event.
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
        /// "PointX" and "PointY" highlight PointIndex, the "Points" row highlights it negated, and
        /// any other row gives 0. The event fires only when the value stored in CommonData actually
        /// changes. A null PropertyDescriptor leaves everything unchanged.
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

                if (HighlightPointsChangedEvent != null && hightlightpointindex != CommonData.HighlightPointIndex)
                {
                    CommonData.HighlightPointIndex = hightlightpointindex;
                    HighlightPointsChangedEvent(this, null);
                }
            }
        }

        public void PGDataChange()
        {
            if (PGDataChangedEvent != null)
                PGDataChangedEvent();
        }

        /// <summary>
        /// Passes this object as sender and null arguments; without a subscriber nothing happens.
        /// </summary>
        public void TakeOver()
        {
            if(TakeOverEvent != null)
                TakeOverEvent(this, null);
        }
		#endregion

        #region properties

        [Browsable(true)]
        [PropertyOrder(1)]
        [Category("Bewehr_Eigensch")]
        [GlobalizedProperty(DisplayNameId = "Bewehr_Lage", DescriptionId = "Bewehr_Lage_Desc", CategoryId = "Bewehr_Eigensch", CategoryOrder = 1)]
        public NA_FP_Bewehrung_Lage_Enum Lage
        {
            set
            {
                // strLage is refreshed before the event, so handlers already see the new text.
                m_lage = value;
                strLage = CommonDataStrTable.GetString(m_lage.ToString());

                if (PGDataChangedEvent != null)
                    PGDataChangedEvent();
            }

            get { return m_lage; }
        }

        [GlobalizedProperty(DisplayNameId = "Bewehr_Du1", DescriptionId = "Bewehr_Du1_Desc ", CategoryId = "Bewehr_Eigensch", CategoryOrder = 1)]
        [PropertyOrder(2)]
        [TypeConverter(typeof(Converter_Dimension))]
        [PropertyDecPlaces(DecimalPlaces = -3)]
        [Category("Bewehr_Eigensch")]
        [Browsable(true)]
        public double Du1
        {
            set
            {
                m_du1 = value;

                if (PGDataChangedEvent != null)
                    PGDataChangedEvent();
            }

            get { return m_du1; }
        }

        [GlobalizedProperty(DisplayNameId = "Bewehr_Du2", DescriptionId = "Bewehr_Du2_Desc ", CategoryId = "Bewehr_Eigensch", CategoryOrder = 1)]
        [TypeConverter(typeof(Converter_Dimension))]
        [Browsable(true)]
        [PropertyOrder(3)]
        [PropertyDecPlaces(DecimalPlaces = -3)]
        [Category("Bewehr_Eigensch")]
        public double Du2
        {
            set
            {
                m_du2 = value;

                if (PGDataChangedEvent != null)
                    PGDataChangedEvent();
            }

            get { return m_du2; }
        }


        [Browsable(true)]
        [PropertyOrder(4)]
        [Category("Bewehr_Eigensch")]
        [GlobalizedProperty(DisplayNameId = "Bewehr_Art", DescriptionId = "Bewehr_Art_Desc", CategoryId = "Bewehr_Eigensch", CategoryOrder = 1)]
        public NA_FP_Bewehrung_Art_Enum Art
        {
            set
            {
                m_art = value;

                // Matte resets the choice to the first list entry even if another one was chosen
                // before. Through the Matte setter this sets As1 and As2 to 1.88 and m_imatte to
                // 1. Stabstahl assigns " ", which zeroes As1, As2 and m_imatte, hides Matte and
                // makes As1 and As2 editable. Either branch raises four change events in total:
                // As1, As2, Matte and Art.
                switch (m_art)
                {
                    case NA_FP_Bewehrung_Art_Enum.Matte:

                        Matte = m_matte_list[0];

                        PropertyCommands["Matte"].Visible = true;
                        PropertyCommands["As1"].ReadOnly = true;
                        PropertyCommands["As2"].ReadOnly = true;
                    break;

                    case NA_FP_Bewehrung_Art_Enum.Stabstahl:

                        Matte = " ";

                        PropertyCommands["Matte"].Visible = false;
                        PropertyCommands["As1"].ReadOnly = false;
                        PropertyCommands["As2"].ReadOnly = false;
                    break;                
                }

                if (PGDataChangedEvent != null)
                    PGDataChangedEvent();
            }

            get { return m_art; }
        }

        [Browsable(true)]
        [Category("Bewehr_Eigensch")]
        [TypeConverter(typeof(NA_FP_Matte_Converter))]
        [PropertyOrder(5)]
        [GlobalizedProperty(DisplayNameId = "Bewehr_Matte", DescriptionId = "Bewehr_Matte_Desc", CategoryId = "Bewehr_Eigensch", CategoryOrder = 1)]
        public string  Matte
        {
            set
            {
                m_matte = value;
 
                // An unknown string is still stored and still raises the event, but As1, As2 and
                // m_imatte keep their old values. Example: "R257A" gives As1 2.57, As2 1.13 and
                // m_imatte 7.
                switch (m_matte)
                {
                    case "Q188A":
                        As1 = 1.88;
                        As2 = 1.88;
                        m_imatte = 1;
                    break;

                    case "Q257A":
                        As1 = 2.57;
                        As2 = 2.57;
                        m_imatte = 2;
                    break;

                    case "Q335A":
                        As1 = 3.35;
                        As2 = 3.35;
                        m_imatte = 3;
                    break;

                    case "Q377A":
                        As1 = 3.77;
                        As2 = 3.85;
                        m_imatte = 4;
                    break;

                    case "Q513A":
                        As1 = 5.13;
                        As2 = 5.03;
                        m_imatte = 5;
                    break;

                    case "R188A":
                        As1 = 1.88;
                        As2 = 1.13;
                        m_imatte = 6;
                    break;

                    case "R257A":
                        As1 = 2.57;
                        As2 = 1.13;
                        m_imatte = 7;
                    break;

                    case "R335A":
                        As1 = 3.35;
                        As2 = 1.13;
                        m_imatte = 8;
                    break;

                    case "R377A":
                        As1 = 3.77;
                        As2 = 1.13;
                        m_imatte = 9;
                    break;

                    case "R513A":
                        As1 = 5.13;
                        As2 = 1.13;
                        m_imatte = 10;
                    break;
                    
                    // This is the value the Art setter assigns for Stabstahl.
                    case " ":
                        As1 = 0.0;
                        As2 = 0.0;
                        m_imatte = 0;
                     break;
               }

               if (PGDataChangedEvent != null)
                    PGDataChangedEvent();
            }

            get { return m_matte; }
        }

        [TypeConverter(typeof(Converter_Round_Double))]
        [GlobalizedProperty(DisplayNameId = "Bewehr_As1", DescriptionId = "Bewehr_As1_Desc", CategoryId = "Bewehr_Eigensch", CategoryOrder = 1)]
        [PropertyDecPlaces(DecimalPlaces = -2)]
        [Browsable(true)]
        [PropertyOrder(6)]
        [Category("Bewehr_Eigensch")]
        public double As1
        {
            // A direct assignment does not change Matte or m_imatte; the Art setter makes this
            // editable only for Stabstahl.
            set
            {
                m_as1 = value;

                if (PGDataChangedEvent != null)
                    PGDataChangedEvent();
            }

            get { return m_as1; }
        }

        [PropertyDecPlaces(DecimalPlaces = -2)]
        [TypeConverter(typeof(Converter_Round_Double))]
        [Browsable(true)]
        [GlobalizedProperty(DisplayNameId = "Bewehr_As2", DescriptionId = "Bewehr_As2_Desc", CategoryId = "Bewehr_Eigensch", CategoryOrder = 1)]
        [Category("Bewehr_Eigensch")]
        [PropertyOrder(7)]
        public double As2
        {
            // Behaves like As1: the Matte setter and direct edits both come through here.
            set
            {
                m_as2 = value;

                if (PGDataChangedEvent != null)
                    PGDataChangedEvent();
            }

            get { return m_as2; }
        }

         [GlobalizedProperty(DisplayNameId = "Bewehr_Winkel", DescriptionId = "Bewehr_Winkel_Desc", CategoryId = "Bewehr_Eigensch", CategoryOrder = 1)]
        [PropertyOrder(8)]
        [Category("Bewehr_Eigensch")]
        [Browsable(true)]
        [TypeConverter(typeof(Converter_Angle))]
        [PropertyDecPlaces(DecimalPlaces =-6)]
        public double Wink
        {
            // Not set in the constructor, so it starts at 0.
            set
            {
                m_wink = value;

                if (PGDataChangedEvent != null)
                    PGDataChangedEvent();
            }

            get { return m_wink; }
        }


        /// <summary>
        /// XmlIgnore keeps the point list out of serialization through this property.
        /// </summary>
        [Category("Bewehr_Geom")]
        [PropertyOrder(1)]
        [XmlIgnore]
        [GlobalizedProperty(DisplayNameId = "Bewehr_PunktNr", DescriptionId = "Bewehr_PunktNr_Desc", CategoryId = "Bewehr_Geom", CategoryOrder = 2)]
        [TypeConverter(typeof(Converter_PointIndex))]
        [Browsable(true)]
        public GeometryPoint Points 
        {
            get {return m_geometry_point; }
            // Assigning a new object does not attach PGDataChange to it.
            set { m_geometry_point = value; }
        }

        [Browsable(false)]
        public int Matten
        {
            // A positive value selects Akt_Matte_List[value - 1] through Matte, which recomputes
            // As1 and As2 and sets m_imatte again. A value of 0 or less only stores the number.
            // Positive values need Art to be Matte and a value of 10 or less; for Stabstahl the
            // list is empty.
            set
            {
                m_imatte = value;

                if (m_imatte > 0)
                {
                    Matte = this.Akt_Matte_List[m_imatte - 1];
                 }
            }

            get { return m_imatte; }
        }

        [Browsable(false)]
        public string[] Akt_Matte_List
        {
            // For Matte this returns the field array itself, for Stabstahl a new empty array, and
            // for any other enum value null.
            get 
            {
                switch (m_art)
                {
                    case NA_FP_Bewehrung_Art_Enum.Matte:
                        return m_matte_list;
                    case NA_FP_Bewehrung_Art_Enum.Stabstahl:
                        return new string[0];
                }

                return null;
            }
           
        }

        [Browsable(false)]
        [XmlIgnore]
        public bool Modify
        {
            // Shows or hides the "Points" grid command.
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
        /// Raised by every data setter and by changes relayed from the point object.
        /// </summary>
        public event PGDataChangedDelegate PGDataChangedEvent;
        public event GeometryPointIndexChanged PointIndexChangedEvent;
        public event HighlightPointsChangedDelegate HighlightPointsChangedEvent;
        /// <summary>
        /// Raised only by TakeOver.
        /// </summary>
        public event TakeOverDelegate TakeOverEvent;
        #endregion
	}
}
