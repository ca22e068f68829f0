using System;
using System.Collections;
using System.Drawing;
using System.Text;
using Dormebex.Interfaces;

namespace Dormebex.PropertyGrid.DormerioResources
{
	/// <summary>
	/// A font loaded in the host: its ID and name.
	/// </summary>
	public class DormerioFont
	{
		private int id;
		private string name;

		public DormerioFont(int _id, string _name)
		{
			id = _id;
			name = _name;
		}

		public int ID
		{
			get { return id; }
		}

		public string Name
		{
			get { return name; }
		}
	}

	/// <summary>
	/// A pen of the host: its ID, line thickness (mm) and colour number.
	/// </summary>
	public class DormerioPen
	{
		public int id;
		public double thickness;
		public int color;

		public DormerioPen(int _id, double _thickness, int _color)
		{
			id = _id;
			thickness = _thickness;
			color = _color;
		}
	}

	/// <summary>
	/// The host's current colours, pens, strokes, patterns and fonts, read once through
	/// NemNOI_Wrapper and kept until Clean. Without a running host every list is empty.
	/// </summary>
	public class DORMERIO_RES
	{
		private static ArrayList m_Colors;
		private static ArrayList m_Pens;
		private static ArrayList m_Strokes;
		private static ArrayList m_Patterns;
		private static ArrayList m_Fonts;

		/// <summary>
		/// Drops the lists read so far, here and in the host, so the next call reads them anew.
		/// </summary>
		public static void Clean()
		{
			m_Colors = null;
			m_Pens = null;
			m_Strokes = null;
			m_Patterns = null;
			m_Fonts = null;
			if (mallpl.IsDormerioStartDone())
			{
				NemNOI_Wrapper.CleanDormerioResourcesInit();
			}
		}

		#region Colors
		private static ArrayList Colors
		{
			get
			{
				if (m_Colors == null)
				{
					m_Colors = new ArrayList();
					if (mallpl.IsDormerioStartDone())
					{
						int count = NemNOI_Wrapper.getDormerioCurrentColorsCount();
						for (int i = 0; i < count; i++)
						{
							Int16[] rgb = new Int16[3];
							NemNOI_Wrapper.getDormerioCurrentColor(i, rgb);
							m_Colors.Add(Color.FromArgb(rgb[0] & 0xFF, rgb[1] & 0xFF, rgb[2] & 0xFF));
						}
					}
				}
				return m_Colors;
			}
		}

		public static int GetCountOfDormerioColors()
		{
			return Colors.Count;
		}

		/// <summary>
		/// The colour at index (0-based), Color.Empty outside the list.
		/// </summary>
		public static Color GetDormerioColor(int index)
		{
			if (index < 0 || index >= Colors.Count)
				return Color.Empty;
			return (Color)Colors[index];
		}
		#endregion

		#region Pens
		private static ArrayList Pens
		{
			get
			{
				if (m_Pens == null)
				{
					m_Pens = new ArrayList();
					if (mallpl.IsDormerioStartDone())
					{
						int count = NemNOI_Wrapper.getDormerioCurrentPensCount();
						for (int i = 0; i < count; i++)
						{
							int id = 0, color = 0;
							double thickness = 0.0;
							NemNOI_Wrapper.getDormerioCurrentPen(i, ref id, ref thickness, ref color);
							m_Pens.Add(new DormerioPen(id, thickness, color));
						}
					}
				}
				return m_Pens;
			}
		}

		public static int GetCountOfDormerioPens()
		{
			return Pens.Count;
		}

		/// <summary>
		/// The pen at index (0-based), null outside the list.
		/// </summary>
		public static DormerioPen GetDormerioPen(int index)
		{
			if (index < 0 || index >= Pens.Count)
				return null;
			return (DormerioPen)Pens[index];
		}
		#endregion

		#region Strokes
		private static ArrayList Strokes
		{
			get
			{
				if (m_Strokes == null)
				{
					m_Strokes = new ArrayList();
					if (mallpl.IsDormerioStartDone())
					{
						int count = NemNOI_Wrapper.getDormerioCurrentStrokeCount();
						for (int i = 0; i < count; i++)
						{
							DormerioStroke stroke = new DormerioStroke(NemNOI_Wrapper.getDormerioCurrentStrokeID(i));
							int pairs = NemNOI_Wrapper.getDormerioCurrentStrokePairsCount(i);
							for (int j = 0; j < pairs; j++)
							{
								double down = 0.0, up = 0.0;
								NemNOI_Wrapper.getDormerioCurrentStrokePairs(i, j, ref down, ref up);
								stroke.AddStrokePair(down, up);
							}
							m_Strokes.Add(stroke);
						}
					}
				}
				return m_Strokes;
			}
		}

		public static int GetCountOfDormerioStrokes()
		{
			return Strokes.Count;
		}

		public static DormerioStroke GetDormerioStroke(int index)
		{
			if (index < 0 || index >= Strokes.Count)
				return null;
			return (DormerioStroke)Strokes[index];
		}

		/// <summary>
		/// The stroke with this ID, or null.
		/// </summary>
		public static DormerioStroke GetDormerioStrokeByID(int id)
		{
			foreach (DormerioStroke stroke in Strokes)
			{
				if (stroke.ID == id)
					return stroke;
			}
			return null;
		}
		#endregion

		#region Patterns
		private static ArrayList Patterns
		{
			get
			{
				if (m_Patterns == null)
				{
					m_Patterns = new ArrayList();
					if (mallpl.IsDormerioStartDone())
					{
						int count = NemNOI_Wrapper.getDormerioCurrentPatternsCount();
						for (int i = 0; i < count; i++)
						{
							m_Patterns.Add(new DormerioPattern(NemNOI_Wrapper.getDormerioCurrentPatternID(i)));
						}
					}
				}
				return m_Patterns;
			}
		}

		public static int GetCountOfDormerioPatterns()
		{
			return Patterns.Count;
		}

		public static DormerioPattern GetDormerioPattern(int index)
		{
			if (index < 0 || index >= Patterns.Count)
				return null;
			return (DormerioPattern)Patterns[index];
		}

		/// <summary>
		/// The list index of the pattern with this ID, or -1.
		/// </summary>
		public static int GetDormerioPatternIndex(int id)
		{
			for (int i = 0; i < Patterns.Count; i++)
			{
				if (((DormerioPattern)Patterns[i]).ID == id)
					return i;
			}
			return -1;
		}
		#endregion

		#region Fonts
		private static ArrayList Fonts
		{
			get
			{
				if (m_Fonts == null)
				{
					m_Fonts = new ArrayList();
					if (mallpl.IsDormerioStartDone())
					{
						// The host's own fonts first, then the predefined and the system fonts.
						int count = NemNOI_Wrapper.getDormerioCurrentNemFontCount();
						for (int i = 0; i < count; i++)
							AddFont(NemNOI_Wrapper.getDormerioCurrentNemFontId(i));
						count = NemNOI_Wrapper.getDormerioCurrentPredefinedFontCount();
						for (int i = 0; i < count; i++)
							AddFont(NemNOI_Wrapper.getDormerioCurrentPredefinedFontID(i));
						count = NemNOI_Wrapper.getDormerioCurrentSystemFontCount();
						for (int i = 0; i < count; i++)
							AddFont(NemNOI_Wrapper.getDormerioCurrentSystemFontID(i));
					}
				}
				return m_Fonts;
			}
		}

		private static void AddFont(int id)
		{
			StringBuilder name = new StringBuilder(256);
			NemNOI_Wrapper.getDormerioCurrentFontName(id, name);
			m_Fonts.Add(new DormerioFont(id, name.ToString()));
		}

		public static int GetCountOfDormerioFonts()
		{
			return Fonts.Count;
		}

		/// <summary>
		/// The font at index (0-based), null outside the list.
		/// </summary>
		public static DormerioFont GetDormerioFontByIndex(int index)
		{
			if (index < 0 || index >= Fonts.Count)
				return null;
			return (DormerioFont)Fonts[index];
		}
		#endregion
	}
}
