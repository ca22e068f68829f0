using System;
using System.Collections;
using System.ComponentModel;
using System.Drawing;
using System.Xml.Serialization;

using Dormebex.Collection;
using Dormebex.DordaVik.PG_Data;
using Dormebex.NBase.Document;
using Dormebex.NBase.Objects;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.Resource;
using Dormebex.TypeConverters;

namespace Dormebex.Drawing
{
	/// <summary>A point of the part in model units (whole millimetres), as the section view draws it.</summary>
	public struct Point3D
	{
		public int X;
		public int Y;
		public int Z;

		public Point3D(int x, int y, int z)
		{
			X = x;
			Y = y;
			Z = z;
		}
	}
}

namespace Dormebex.Schnittebene
{
	/// <summary>One section plane: its position along the part's x axis.</summary>
	[GlobalizedType(BaseName = "NPModeliererStringTable", Properties_Sort = false)]
	public class Schnitt : PG_BaseClass
	{
		private double m_schnittkoordinate;

		public Schnitt()
		{
			m_schnittkoordinate = 0.0;
		}

		public Schnitt(Schnitt orig)
		{
			m_schnittkoordinate = orig.m_schnittkoordinate;
		}

		[Browsable(true)]
		[PropertyOrder(0)]
		[TypeConverter(typeof(Converter_Dimension))]
		[PropertyDecPlaces(DecimalPlaces = 3)]
		[GlobalizedProperty(CategoryId = "", DisplayNameId = "IDS_SCHNITT_KOORDINATE", DescriptionId = "IDS_SCHNITT_KOORDINATE_DESC", CategoryOrder = 1)]
		public double Schnittkoordinate
		{
			get { return m_schnittkoordinate; }
			set { m_schnittkoordinate = value; }
		}

		public override string ToString()
		{
			return Dormebex.Modelierer.StringTables.ModeliererStringTbl.GetString("IDS_SCHNITT") + " " + new Converter_Dimension().ConvertTo(m_schnittkoordinate, typeof(string));
		}

		public override bool Equals(object obj)
		{
			return obj is Schnitt && ((Schnitt)obj).m_schnittkoordinate == m_schnittkoordinate;
		}

		public override int GetHashCode()
		{
			return base.GetHashCode();
		}
	}

	/// <summary>
	/// The section planes of a part, with the part's outline in the view (m_drawPoints, Point3D
	/// pairs: one line from each even to the next point) that Schnittebene_UC draws them on.
	/// </summary>
	public class Schnittebene_Data : Collection_Data
	{
		[XmlIgnore()] public ArrayList m_drawPoints;

		public Schnittebene_Data(Type typ, string endPartPath, string fileName, string regPath, string title, NemStringTable strTable, bool first)
			: base(typ, endPartPath, fileName, regPath, title, strTable, first)
		{
			m_drawPoints = new ArrayList();
		}

		public Schnittebene_Data()
		{
			m_drawPoints = new ArrayList();
		}

		public Schnittebene_Data(Collection_Data data)
			: base(data)
		{
			Schnittebene_Data se = data as Schnittebene_Data;
			m_drawPoints = (se != null) ? new ArrayList(se.m_drawPoints) : new ArrayList();
		}

		[XmlElement("Schnitte", typeof(Schnitt))]
		public ArrayList Collection
		{
			get { return collection; }
			set { collection = value; }
		}
	}

	/// <summary>
	/// Document of the section view: the part's outline (x across, z up) and one vertical line for
	/// each section plane, the selected one in its own colour.
	/// </summary>
	public class Schnittebene_Doc : BaseDoc
	{
		private BaseArray m_baseArray = new BaseArray();
		private BaseArray m_baseArraySchnitt = new BaseArray();
		private int m_offsetX;
		private int m_offsetZ;

		public BaseArray GetBaseArray()
		{
			return m_baseArray;
		}

		public BaseArray GetBaseArray_Schnitt()
		{
			return m_baseArraySchnitt;
		}

		/// <summary>The outline, moved so that the middle of the view is the part's origin.</summary>
		public void FillBaseArrayGeom(int iCenterX, int iCenterY, ArrayList drawPoints)
		{
			m_offsetX = iCenterX;
			m_offsetZ = iCenterY;
			m_baseArray.Clear();
			for (int i = 0; i + 1 < drawPoints.Count; i += 2)
			{
				Dormebex.Drawing.Point3D p1 = (Dormebex.Drawing.Point3D)drawPoints[i];
				Dormebex.Drawing.Point3D p2 = (Dormebex.Drawing.Point3D)drawPoints[i + 1];
				m_baseArray.Add(new BTGeom_Line(Move(p1), Move(p2), Color.Black, 1));
			}
		}

		/// <summary>The lowest (front = false) or highest z of the outline.</summary>
		public int Get_Z_Border(bool front)
		{
			int z = 0;
			bool first = true;
			foreach (BTGeom_Line line in m_baseArray)
			{
				foreach (Dormebex.Drawing.Point3D p in new Dormebex.Drawing.Point3D[] { line.StartPoint, line.EndPoint })
				{
					if (first || (front ? p.Z > z : p.Z < z))
						z = p.Z;
					first = false;
				}
			}
			return z;
		}

		/// <summary>One line for each section, from the outline's bottom up over its height.</summary>
		public void FillBaseArraySchnitt(int iXleft, int iXright, int iZfront, ArrayList schnitte, int selected)
		{
			m_baseArraySchnitt.Clear();
			int iZback = Get_Z_Border(true);
			for (int i = 0; i < schnitte.Count; i++)
			{
				int x = m_offsetX + (int)((Schnitt)schnitte[i]).Schnittkoordinate;
				BTGeom_Line line = new BTGeom_Line(new Dormebex.Drawing.Point3D(x, 0, iZfront), new Dormebex.Drawing.Point3D(x, 0, iZback), Color.Blue, 1);
				line.SelColor = Color.Red;
				line.Selected = (i == selected);
				m_baseArraySchnitt.Add(line);
			}
		}

		public void RemoveSelectedSchnitt(int index)
		{
			if (index >= 0 && index < m_baseArraySchnitt.Count)
				m_baseArraySchnitt.RemoveAt(index);
		}

		/// <summary>The rectangle around the outline and the section lines.</summary>
		public void RecalcRectDoc()
		{
			m_rectDoc = Rectangle.Empty;
			foreach (BaseArray array in new BaseArray[] { m_baseArray, m_baseArraySchnitt })
			{
				foreach (CBase obj in array)
				{
					Rectangle r = Rectangle.Empty;
					obj.GetBoundingRect(ref r);
					m_rectDoc = m_rectDoc.IsEmpty ? r : Rectangle.Union(m_rectDoc, r);
				}
			}
		}

		public override void DeleteContents()
		{
			m_baseArray.Clear();
			m_baseArraySchnitt.Clear();
			base.DeleteContents();
		}

		private Dormebex.Drawing.Point3D Move(Dormebex.Drawing.Point3D p)
		{
			return new Dormebex.Drawing.Point3D(p.X + m_offsetX, p.Y, p.Z + m_offsetZ);
		}
	}
}
