using System;
using System.Collections;
using System.ComponentModel;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Commands;
using Dormebex.PropertyGrid;

namespace Dormebex.NemAll_FemPlatte
{
	/// <summary>
    /// Geometriepunkt zur speicherung der Koordinaten
	/// </summary>
	public class GeomPoint
	{
		/// <summary>
		/// Punkt X-Koordinate
		/// </summary>
		public double m_punktX;
		/// <summary>
		/// Punkt Y-Koordinte
		/// </summary>
		public double m_punktY;

		/// <summary>
		/// Konstruktor init X=0 Y=0
		/// </summary>
		public GeomPoint()
		{
			// Coordinates are public fields, so writing them directly bypasses the change event
			// raised by GeometryPoint.
			m_punktX = 0;
			m_punktY = 0;
		}
	}

	/// <summary>
	/// Geometriepunkt zur Oberflächendarstellung
	/// </summary>
	[GlobalizedType(BaseName ="FemPlatte_CommonData")]
	public class GeometryPoint : Dormebex.DordaVik.PG_Data.PG_BaseClass
	{
		/// <summary>
		/// Aktueller Geometriepunkt, daten werden direktg bearbeitet, wenn ein anderer Punkt zu bearbeiten ist
		/// Punkt, muss aus der Liste mittels Collection übergeben werden, zurückschreiben der daten ist nicht nötig!
		/// </summary>
		private int m_geompoint_index;

		/// <summary>
		/// Sicherung aller Geometriepunkte der Collection
		/// </summary>
		private ArrayList m_geompoints;

		/// <summary>
		/// Datenänderung Eventhandler
		/// </summary>
		public event PGDataChangedDelegate PGDataChangedEvent;

		#region Konstruktor...

		/// <summary>
		/// Creates a new punkte...
		/// </summary>
		public GeometryPoint() : base()
		{
			// Leere Punktliste anlegen
			m_geompoints = new ArrayList();
			// Starts on the first point even though the list is empty; Point returns null until a
			// point is added.
			m_geompoint_index = 0;

			// Name for AX had already been configured for 800 & D-Series. 
			// This is kept for compat
			// PointX
			PropertyCommands.Add(new PropertyCommand("PointX", true, false));
			// The grid names PointX and PointY are registered as commands so VisibleProperties can
			// look them up by these exact strings.
			PropertyCommands.Add(new PropertyCommand("PointY", true, false));
		}

		/// <summary>
		/// gleichheit Funktion
		/// </summary>
		/// <param name="obj">zu vergleichende Objekt</param>
		/// <returns>gleich</returns>
		public override bool Equals(object obj)
		{
			GeometryPoint other = obj as GeometryPoint;
			if (other == null)
				return false;
			// Equality compares only the current index and the point count, not the coordinates,
			// so two objects with different points can still be equal.
			if (m_geompoint_index == other.m_geompoint_index && m_geompoints.Count == other.m_geompoints.Count)
				return true;
			else
				return false;
		}

		/// <summary>
		///  Hash für equals
		/// </summary>
		/// <returns>Hash</returns>
		public override int GetHashCode()
		{
			// The hash does not follow Equals, so equal objects may hash differently in hash-based
			// collections.
			return base.GetHashCode ();
		}
		#endregion

		#region Methoden...

		/// <summary>
		/// Sichtbarkeit der Properties im Grid steuern
		/// </summary>
		/// <param name="visible">Sichtbarkeit Property</param>
		public void VisibleProperties(bool visible)
		{
			// Methode stammt aus dem AX-Plugin, von dort wurde die Collection benutzt
			// was bei uns probleme mit sich zog, diese methode steuert die Sichtbarkeit der Properties 
			PropertyCommands["PointX"].Visible = visible;
			// Both commands must exist; they are added in the constructor.
			PropertyCommands["PointY"].Visible = visible;
		}
		#endregion

		#region Eigenschaften...

		/// <summary>
		/// Punkt-Index
		/// <remarks>Geometriepunktindex</remarks>
		/// </summary>
		[Browsable(false)]
		public int PointIndex
		{
			get 
			{ 
				// The index is exposed 1-based; internal index 0 is reported as 1.
				return m_geompoint_index + 1;
			}
			// Values outside 1..Count are ignored, so with an empty list nothing can be set.
			set
			{
				// nur innerhalb des gültigen Bereichs
				if (value > 0 && value <= m_geompoints.Count)
				{
					// - 1 da array von 0 startet
					m_geompoint_index = value - 1;
				}
			}
		}

		/// <summary>
		/// Punkt für die Darstellung im Grid
		/// </summary>
		[Browsable(false)]
		public GeomPoint Point
		{
			get 
			{ 
				// Returns null rather than throwing when the index is past the end of the list.
				if (m_geompoints.Count > m_geompoint_index)
					return (GeomPoint) m_geompoints[m_geompoint_index];
				else
					return null;
			}
			set 
			{ 
				// Unlike the getter, there is no bounds check: on an empty list this throws.
				m_geompoints[m_geompoint_index] = value;
			}
		}

		/// <summary>
		/// Bereitstellung aller Punkte vor den Serialisierungsvorgängen
		/// </summary>
		[System.Xml.Serialization.XmlElement("GeomPoint", typeof(GeomPoint))]
		[Browsable(false)]
		public ArrayList GeomPoints
		{
			get {return m_geompoints;}
			set 
			{
				// This replaces the list by reference without resetting the index, so a shorter
				// new list can leave Point returning null.
				if (m_geompoints != value)
					m_geompoints = value;
			}
		}

		/// <summary>
		/// PointX wird in Dimension berechnet und dargestellt im Grid
		/// </summary>
		[Category("Geom")]
		[GlobalizedProperty(DisplayNameId = "PunktX", DescriptionId="PunktX_Desc", CategoryId = "Geom", CategoryOrder = 5)]
		[Browsable(true)]
		[Dormebex.PropertyGrid.Attribut.PropertyOrder(1)]
		[PropertyDecPlaces(DecimalPlaces=-3)]
		[System.ComponentModel.TypeConverter(typeof(Dormebex.TypeConverters.Converter_Dimension))]
		public double PointX
		{
			get
			{
				// With no current point the grid shows 0.0.
				if (Point != null)
					return Point.m_punktX;
				return 0.0;
			}
			set
			{
				// The value is written to the stored GeomPoint itself, so no write-back to the
				// list is needed.
				bool change = false;
				if (Point != null)
				{
					if (Point.m_punktX != value)
						change = true;
					Point.m_punktX = value;
				}
				// The event fires only on a real change and only while
				// CommonData.EnablePGDataChange is set, so values loaded by code do not raise it.
				if (PGDataChangedEvent != null)
				{
					// zum vermeiden wird der wert von anderen fkt
					// wie vor der Bearbeitung im Grid gesetzt
					if (change && CommonData.EnablePGDataChange)
						PGDataChangedEvent();
				}
			}
		}

		/// <summary>
		/// PointY wird in Dimension berechnet und dargestellt im Grid
		/// </summary>
		[Category("Geom")]
		[GlobalizedProperty(DisplayNameId = "PunktY", DescriptionId="PunktY_Desc", CategoryId = "Geom", CategoryOrder = 5)]
		[Browsable(true)]
		[Dormebex.PropertyGrid.Attribut.PropertyOrder(2)]
		[PropertyDecPlaces(DecimalPlaces=-3)]
		[System.ComponentModel.TypeConverter(typeof(Dormebex.TypeConverters.Converter_Dimension))]
		public double PointY
		{
			get
			{
				if (Point != null)
					return Point.m_punktY;
				return 0.0;
			}
			set
			{
				// Same rule as PointX: writes go to the stored point, and the event fires only on
				// a real change while CommonData.EnablePGDataChange is set.
				bool change = false;
				if (Point != null)
				{
					if (Point.m_punktY != value)
						change = true;
					Point.m_punktY = value;
				}
				if (PGDataChangedEvent != null)
				{
					// zum vermeiden wird der wert von anderen fkt
					// wie vor der Bearbeitung im Grid gesetzt
					if (change && CommonData.EnablePGDataChange)
						PGDataChangedEvent();
				}
			}
		}

		#endregion

	}
}
