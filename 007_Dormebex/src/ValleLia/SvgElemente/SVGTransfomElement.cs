using System;
using System.Collections;
using System.Collections.Generic;
using System.Drawing;
using System.Globalization;
using System.IO;
using System.Xml;

using Dormebex.NBase.Objects;
using Dormebex.Nem_AktiveGrafik.Objects;

namespace Dormebex.Nem_AktiveGrafik.SvgElemente
{
	/// <summary>The SVG file named for a drawing cannot be opened.</summary>
	public class SVGFileOpenFailure : Exception
	{
		public SVGFileOpenFailure(string fileName, Exception inner)
			: base(fileName, inner)
		{
		}
	}

	/// <summary>
	/// Reads an SVG file into the active graphic's drawing objects: line, polyline, polygon, rect,
	/// path, circle, ellipse and text, inside g (and svg, a, switch) with their transforms and
	/// styles. The model's y axis points up and its unit is a tenth of an SVG unit (AktG_Doc
	/// scale 10), so y is negated; AktG_Doc.transl moves the result into the positive quadrant.
	/// Every element inside a g with an id gets that id as its IDstring (the nearest such g), which
	/// makes AktiveGrafik_UC gather it into a clickable GroupObject of that name; an element's own
	/// id becomes its ID_Object (a text's key in the string table, or the text a value updates).
	/// </summary>
	public class SVGTransfomElement
	{
		public const double SCALE = 10.0;
		private static readonly Color SelectColor = Color.Red;
		private const int FLAGS = 1;
		private const int CURVE_SEGMENTS = 12;

		private BaseArray m_BaseArray;
		private Hashtable m_htBaseArray;

		/// <summary>
		/// Appends the drawing's objects to baseArray and their element ids to htBaseArray (id to
		/// index). Returns 0, or 1 when the file is no readable SVG document. Throws
		/// SVGFileOpenFailure when the file cannot be opened.
		/// </summary>
		public int SVGDokumentInBaseArray(string fileName, ref BaseArray baseArray, ref Hashtable htBaseArray)
		{
			Stream stream;
			try
			{
				stream = File.OpenRead(fileName);
			}
			catch (Exception exc)
			{
				throw new SVGFileOpenFailure(fileName, exc);
			}

			XmlDocument doc = new XmlDocument();
			doc.XmlResolver = null;
			try
			{
				using (stream)
				{
					XmlReaderSettings settings = new XmlReaderSettings();
					settings.DtdProcessing = DtdProcessing.Ignore;
					settings.XmlResolver = null;
					using (XmlReader reader = XmlReader.Create(stream, settings))
						doc.Load(reader);
				}
			}
			catch (XmlException)
			{
				return 1;
			}
			if (doc.DocumentElement == null || doc.DocumentElement.LocalName != "svg")
				return 1;

			m_BaseArray = baseArray;
			m_htBaseArray = htBaseArray;
			ReadChildren(doc.DocumentElement, Matrix2D.Identity, new SvgStyle(), string.Empty);
			return 0;
		}

		#region Elements
		private void ReadChildren(XmlElement parent, Matrix2D matrix, SvgStyle style, string idstring)
		{
			foreach (XmlNode node in parent.ChildNodes)
			{
				XmlElement el = node as XmlElement;
				if (el != null)
					ReadElement(el, matrix, style, idstring);
			}
		}

		private void ReadElement(XmlElement el, Matrix2D parentMatrix, SvgStyle parentStyle, string idstring)
		{
			SvgStyle style = parentStyle.Inherit(el);
			if (style.Hidden)
				return;
			Matrix2D m = parentMatrix.Multiply(Matrix2D.Parse(el.GetAttribute("transform")));
			string id = el.GetAttribute("id");

			switch (el.LocalName)
			{
				case "g":
				case "svg":
				case "a":
				case "switch":
					ReadChildren(el, m, style, id != string.Empty && el.LocalName == "g" ? id : idstring);
					break;
				case "line":
					{
						if (style.Stroke == null)
							break;
						Point p1 = ToModel(m, Num(el, "x1"), Num(el, "y1"));
						Point p2 = ToModel(m, Num(el, "x2"), Num(el, "y2"));
						Add(new Line(p1, p2, Width(style, m), style.Stroke.Value, SelectColor, idstring), id);
					}
					break;
				case "polyline":
				case "polygon":
					AddPoints(PointList(el.GetAttribute("points")), el.LocalName == "polygon", m, style, idstring, id);
					break;
				case "rect":
					{
						double x = Num(el, "x"), y = Num(el, "y"), w = Num(el, "width"), h = Num(el, "height");
						if (w <= 0 || h <= 0)
							break;
						List<double[]> pts = new List<double[]>();
						pts.Add(new double[] { x, y });
						pts.Add(new double[] { x + w, y });
						pts.Add(new double[] { x + w, y + h });
						pts.Add(new double[] { x, y + h });
						AddPoints(pts, true, m, style, idstring, id);
					}
					break;
				case "circle":
					AddEllipse(Num(el, "cx"), Num(el, "cy"), Num(el, "r"), Num(el, "r"), m, style, idstring, id);
					break;
				case "ellipse":
					AddEllipse(Num(el, "cx"), Num(el, "cy"), Num(el, "rx"), Num(el, "ry"), m, style, idstring, id);
					break;
				case "path":
					foreach (SvgPath.SubPath sp in SvgPath.Parse(el.GetAttribute("d"), CURVE_SEGMENTS))
						AddPoints(sp.Points, sp.Closed, m, style, idstring, id);
					break;
				case "text":
					AddText(el, m, style, idstring, id);
					break;
			}
		}

		private void AddPoints(List<double[]> pts, bool closed, Matrix2D m, SvgStyle style, string idstring, string id)
		{
			if (pts.Count < 2 || (style.Stroke == null && (style.Fill == null || !closed && pts.Count < 3)))
				return;
			List<Point> model = new List<Point>();
			foreach (double[] p in pts)
				model.Add(ToModel(m, p[0], p[1]));
			if (closed && model.Count > 2 && model[0] == model[model.Count - 1])
				model.RemoveAt(model.Count - 1);
			Add(NewPolyline(model.ToArray(), closed, Width(style, m), style, idstring), id);
		}

		private void AddEllipse(double cx, double cy, double rx, double ry, Matrix2D m, SvgStyle style, string idstring, string id)
		{
			if (rx <= 0 || ry <= 0)
				return;
			double r;
			if (rx == ry && m.IsSimilarity(out r))
			{
				if (style.Stroke == null && style.Fill == null)
					return;
				Point center = ToModel(m, cx, cy);
				int radius = (int)Math.Round(rx * r * SCALE);
				Color stroke = style.Stroke ?? style.Fill.Value;
				Circle circle = style.Fill == null
					? new Circle(center, radius, Width(style, m), stroke, SelectColor, FLAGS, idstring)
					: new Circle(center, radius, Width(style, m), stroke, SelectColor, style.Fill.Value, SelectColor,
						style.Stroke != null, FLAGS, idstring);
				Add(circle, id);
				return;
			}
			List<double[]> pts = new List<double[]>();
			for (int i = 0; i < 36; i++)
			{
				double a = i * Math.PI / 18;
				pts.Add(new double[] { cx + rx * Math.Cos(a), cy + ry * Math.Sin(a) });
			}
			AddPoints(pts, true, m, style, idstring, id);
		}

		private void AddText(XmlElement el, Matrix2D m, SvgStyle style, string idstring, string id)
		{
			string text = string.Join(" ", el.InnerText.Split(new char[] { ' ', '\t', '\r', '\n' }, StringSplitOptions.RemoveEmptyEntries));
			XmlElement anchor = el;
			if (!el.HasAttribute("x") && !el.HasAttribute("y"))
			{
				XmlNodeList spans = el.GetElementsByTagName("tspan", el.NamespaceURI);
				if (spans.Count > 0)
					anchor = (XmlElement)spans[0];
			}
			Point koor = ToModel(m, Num(anchor, "x"), Num(anchor, "y"));
			double r = m.Scale;
			float size = (float)Math.Max(style.FontSize * r * SCALE, 1.0);
			Font font;
			try
			{
				font = new Font(style.FontFamily, size, GraphicsUnit.World);
			}
			catch (ArgumentException)
			{
				font = new Font(FontFamily.GenericSansSerif, size, GraphicsUnit.World);
			}
			// lage (see Text.Draw): 1 = anchor at the text's bottom left, 2 bottom centre, 3 bottom right
			int lage = style.TextAnchor == "middle" ? 2 : style.TextAnchor == "end" ? 3 : 1;
			float winkel = (float)(Math.Atan2(m.B, m.A) * 180.0 / Math.PI);
			Color color = style.Fill ?? style.Stroke ?? Color.Black;
			Add(new Text(color, SelectColor, font, text, koor, lage, winkel, id, 1.0f, idstring, 0), id);
		}

		private void Add(CBase ob, string id)
		{
			ob.ID_Object = id;
			int index = m_BaseArray.Add(ob);
			if (id != string.Empty && !m_htBaseArray.ContainsKey(id))
				m_htBaseArray.Add(id, index);
		}

		private Polyline NewPolyline(Point[] points, bool closed, int width, SvgStyle style, string idstring)
		{
			Polyline pline = style.Fill == null
				? new Polyline(width, closed, style.Stroke.Value, SelectColor, FLAGS, idstring)
				: new Polyline(width, style.Stroke ?? style.Fill.Value, SelectColor, style.Fill.Value, SelectColor,
					style.Stroke != null, FLAGS, idstring);
			foreach (Point p in points)
				pline.AddPoint(p);
			return pline;
		}
		#endregion

		#region Helpers
		private static Point ToModel(Matrix2D m, double x, double y)
		{
			double tx, ty;
			m.Apply(x, y, out tx, out ty);
			return new Point((int)Math.Round(tx * SCALE), (int)Math.Round(-ty * SCALE));
		}

		private static int Width(SvgStyle style, Matrix2D m)
		{
			return (int)Math.Round(style.StrokeWidth * m.Scale * SCALE);
		}

		private static double Num(XmlElement el, string name)
		{
			return SvgStyle.Length(el.GetAttribute(name), 0);
		}

		private static List<double[]> PointList(string s)
		{
			List<double> nums = SvgPath.Numbers(s);
			List<double[]> pts = new List<double[]>();
			for (int i = 0; i + 1 < nums.Count; i += 2)
				pts.Add(new double[] { nums[i], nums[i + 1] });
			return pts;
		}
		#endregion
	}

	/// <summary>An affine SVG transform: x' = a x + c y + e, y' = b x + d y + f.</summary>
	internal struct Matrix2D
	{
		public double A, B, C, D, E, F;

		public static readonly Matrix2D Identity = new Matrix2D(1, 0, 0, 1, 0, 0);

		public Matrix2D(double a, double b, double c, double d, double e, double f)
		{
			A = a; B = b; C = c; D = d; E = e; F = f;
		}

		/// <summary>this applied after n (n maps into this one's space).</summary>
		public Matrix2D Multiply(Matrix2D n)
		{
			return new Matrix2D(
				A * n.A + C * n.B, B * n.A + D * n.B,
				A * n.C + C * n.D, B * n.C + D * n.D,
				A * n.E + C * n.F + E, B * n.E + D * n.F + F);
		}

		public void Apply(double x, double y, out double tx, out double ty)
		{
			tx = A * x + C * y + E;
			ty = B * x + D * y + F;
		}

		/// <summary>Mean scale: the square root of the determinant.</summary>
		public double Scale
		{
			get { return Math.Sqrt(Math.Abs(A * D - B * C)); }
		}

		/// <summary>True when the transform keeps circles round; r is its scale.</summary>
		public bool IsSimilarity(out double r)
		{
			r = Scale;
			return Math.Abs(Math.Abs(A) - Math.Abs(D)) < 1e-6 && Math.Abs(Math.Abs(B) - Math.Abs(C)) < 1e-6;
		}

		public static Matrix2D Parse(string s)
		{
			Matrix2D m = Identity;
			if (string.IsNullOrEmpty(s))
				return m;
			int pos = 0;
			while (pos < s.Length)
			{
				int open = s.IndexOf('(', pos);
				if (open < 0)
					break;
				int close = s.IndexOf(')', open);
				if (close < 0)
					break;
				string name = s.Substring(pos, open - pos).Trim(' ', ',', '\t', '\r', '\n');
				List<double> v = SvgPath.Numbers(s.Substring(open + 1, close - open - 1));
				pos = close + 1;
				Matrix2D t = Identity;
				switch (name)
				{
					case "matrix":
						if (v.Count == 6)
							t = new Matrix2D(v[0], v[1], v[2], v[3], v[4], v[5]);
						break;
					case "translate":
						if (v.Count >= 1)
							t = new Matrix2D(1, 0, 0, 1, v[0], v.Count > 1 ? v[1] : 0);
						break;
					case "scale":
						if (v.Count >= 1)
							t = new Matrix2D(v[0], 0, 0, v.Count > 1 ? v[1] : v[0], 0, 0);
						break;
					case "rotate":
						if (v.Count >= 1)
						{
							double a = v[0] * Math.PI / 180, cos = Math.Cos(a), sin = Math.Sin(a);
							t = new Matrix2D(cos, sin, -sin, cos, 0, 0);
							if (v.Count == 3)
								t = new Matrix2D(1, 0, 0, 1, v[1], v[2]).Multiply(t).Multiply(new Matrix2D(1, 0, 0, 1, -v[1], -v[2]));
						}
						break;
					case "skewX":
						if (v.Count == 1)
							t = new Matrix2D(1, 0, Math.Tan(v[0] * Math.PI / 180), 1, 0, 0);
						break;
					case "skewY":
						if (v.Count == 1)
							t = new Matrix2D(1, Math.Tan(v[0] * Math.PI / 180), 0, 1, 0, 0);
						break;
				}
				m = m.Multiply(t);
			}
			return m;
		}
	}

	/// <summary>The inherited presentation of an element: its style attribute over its presentation attributes.</summary>
	internal class SvgStyle
	{
		public Color? Stroke;
		public Color? Fill = Color.Black;
		public double StrokeWidth = 1;
		public double FontSize = 16;
		public string FontFamily = "Arial";
		public string TextAnchor = "start";
		public bool Hidden;

		public SvgStyle Inherit(XmlElement el)
		{
			SvgStyle s = (SvgStyle)MemberwiseClone();
			s.Hidden = false;
			Dictionary<string, string> props = new Dictionary<string, string>();
			foreach (string name in new string[] { "stroke", "fill", "stroke-width", "font-size", "font-family", "text-anchor", "display", "visibility" })
				if (el.HasAttribute(name))
					props[name] = el.GetAttribute(name);
			foreach (string decl in el.GetAttribute("style").Split(';'))
			{
				int colon = decl.IndexOf(':');
				if (colon > 0)
					props[decl.Substring(0, colon).Trim()] = decl.Substring(colon + 1).Trim();
			}
			string v;
			if (props.TryGetValue("stroke", out v))
				s.Stroke = ParseColor(v, s.Stroke);
			if (props.TryGetValue("fill", out v))
				s.Fill = ParseColor(v, s.Fill);
			if (props.TryGetValue("stroke-width", out v))
				s.StrokeWidth = Length(v, s.StrokeWidth);
			if (props.TryGetValue("font-size", out v))
				s.FontSize = Length(v, s.FontSize);
			if (props.TryGetValue("font-family", out v) && v.Trim() != string.Empty)
				s.FontFamily = v.Split(',')[0].Trim().Trim('\'', '"');
			if (props.TryGetValue("text-anchor", out v))
				s.TextAnchor = v.Trim();
			if (props.TryGetValue("display", out v) && v.Trim() == "none")
				s.Hidden = true;
			if (props.TryGetValue("visibility", out v) && (v.Trim() == "hidden" || v.Trim() == "collapse"))
				s.Hidden = true;
			return s;
		}

		/// <summary>A length with an optional unit, in SVG user units (px).</summary>
		public static double Length(string s, double fallback)
		{
			if (s == null)
				return fallback;
			s = s.Trim();
			double factor = 1;
			string[,] units = { { "px", "1" }, { "pt", "1.3333333" }, { "pc", "16" }, { "mm", "3.7795276" }, { "cm", "37.795276" }, { "in", "96" }, { "%", "1" } };
			for (int i = 0; i < units.GetLength(0); i++)
				if (s.EndsWith(units[i, 0]))
				{
					factor = double.Parse(units[i, 1], CultureInfo.InvariantCulture);
					s = s.Substring(0, s.Length - units[i, 0].Length).Trim();
					break;
				}
			double d;
			if (!double.TryParse(s, NumberStyles.Float, CultureInfo.InvariantCulture, out d))
				return fallback;
			return d * factor;
		}

		/// <summary>none, #rgb, #rrggbb, rgb(r,g,b) or a colour name; a paint server (url) is drawn grey.</summary>
		public static Color? ParseColor(string s, Color? inherited)
		{
			s = s.Trim();
			if (s == "none" || s == "transparent")
				return null;
			if (s == "inherit" || s == string.Empty)
				return inherited;
			if (s.StartsWith("url("))
				return Color.Gray;
			if (s.StartsWith("#"))
			{
				string h = s.Substring(1);
				if (h.Length == 3)
					h = new string(new char[] { h[0], h[0], h[1], h[1], h[2], h[2] });
				int rgb;
				if (h.Length == 6 && int.TryParse(h, NumberStyles.HexNumber, CultureInfo.InvariantCulture, out rgb))
					return Color.FromArgb(255, Color.FromArgb(rgb));
				return inherited;
			}
			if (s.StartsWith("rgb(") && s.EndsWith(")"))
			{
				string[] parts = s.Substring(4, s.Length - 5).Split(',');
				if (parts.Length != 3)
					return inherited;
				int[] c = new int[3];
				for (int i = 0; i < 3; i++)
				{
					string p = parts[i].Trim();
					double d = Length(p, 0);
					c[i] = Math.Max(0, Math.Min(255, (int)Math.Round(p.EndsWith("%") ? d * 2.55 : d)));
				}
				return Color.FromArgb(c[0], c[1], c[2]);
			}
			Color named = Color.FromName(s);
			return named.IsKnownColor ? named : inherited;
		}
	}

	/// <summary>The path data mini-language, flattened into point lists (curves and arcs in straight pieces).</summary>
	internal static class SvgPath
	{
		public class SubPath
		{
			public List<double[]> Points = new List<double[]>();
			public bool Closed;
		}

		public static List<SubPath> Parse(string d, int segments)
		{
			List<SubPath> result = new List<SubPath>();
			if (string.IsNullOrEmpty(d))
				return result;
			SubPath cur = null;
			double x = 0, y = 0, startX = 0, startY = 0, lastCtrlX = 0, lastCtrlY = 0;
			char cmd = ' ', prev = ' ';
			int pos = 0;
			// A fault in the data ends the path; what came before it is drawn (SVG error handling).
			try
			{
				while (true)
				{
					SkipSeparators(d, ref pos);
					if (pos >= d.Length)
						break;
					if (char.IsLetter(d[pos]) && d[pos] != 'e' && d[pos] != 'E')
						cmd = d[pos++];
					else if (cmd == ' ')
						break;
					bool rel = char.IsLower(cmd);
					char c = char.ToUpperInvariant(cmd);
					if (c == 'Z')
					{
						if (cur != null)
						{
							cur.Closed = true;
							x = startX; y = startY;
							cur = null;
						}
						prev = c;
						cmd = ' ';
						continue;
					}
					double ox = rel ? x : 0, oy = rel ? y : 0;
					if (cur == null)
					{
						cur = new SubPath();
						cur.Points.Add(new double[] { x, y });
						result.Add(cur);
					}
					switch (c)
					{
						case 'M':
							{
								double nx = ox + Next(d, ref pos), ny = oy + Next(d, ref pos);
								if (cur.Points.Count > 1)
								{
									cur = new SubPath();
									result.Add(cur);
								}
								cur.Points.Clear();
								cur.Points.Add(new double[] { nx, ny });
								x = startX = nx; y = startY = ny;
								cmd = rel ? 'l' : 'L';
							}
							break;
						case 'L':
							x = ox + Next(d, ref pos); y = oy + Next(d, ref pos);
							cur.Points.Add(new double[] { x, y });
							break;
						case 'H':
							x = ox + Next(d, ref pos);
							cur.Points.Add(new double[] { x, y });
							break;
						case 'V':
							y = oy + Next(d, ref pos);
							cur.Points.Add(new double[] { x, y });
							break;
						case 'C':
						case 'S':
							{
								double x1, y1;
								if (c == 'C')
								{
									x1 = ox + Next(d, ref pos); y1 = oy + Next(d, ref pos);
								}
								else if (prev == 'C' || prev == 'S')
								{
									x1 = 2 * x - lastCtrlX; y1 = 2 * y - lastCtrlY;
								}
								else
								{
									x1 = x; y1 = y;
								}
								double x2 = ox + Next(d, ref pos), y2 = oy + Next(d, ref pos);
								double ex = ox + Next(d, ref pos), ey = oy + Next(d, ref pos);
								for (int i = 1; i <= segments; i++)
								{
									double t = (double)i / segments, u = 1 - t;
									cur.Points.Add(new double[] {
										u * u * u * x + 3 * u * u * t * x1 + 3 * u * t * t * x2 + t * t * t * ex,
										u * u * u * y + 3 * u * u * t * y1 + 3 * u * t * t * y2 + t * t * t * ey });
								}
								lastCtrlX = x2; lastCtrlY = y2;
								x = ex; y = ey;
							}
							break;
						case 'Q':
						case 'T':
							{
								double x1, y1;
								if (c == 'Q')
								{
									x1 = ox + Next(d, ref pos); y1 = oy + Next(d, ref pos);
								}
								else if (prev == 'Q' || prev == 'T')
								{
									x1 = 2 * x - lastCtrlX; y1 = 2 * y - lastCtrlY;
								}
								else
								{
									x1 = x; y1 = y;
								}
								double ex = ox + Next(d, ref pos), ey = oy + Next(d, ref pos);
								for (int i = 1; i <= segments; i++)
								{
									double t = (double)i / segments, u = 1 - t;
									cur.Points.Add(new double[] {
										u * u * x + 2 * u * t * x1 + t * t * ex,
										u * u * y + 2 * u * t * y1 + t * t * ey });
								}
								lastCtrlX = x1; lastCtrlY = y1;
								x = ex; y = ey;
							}
							break;
						case 'A':
							{
								double rx = Math.Abs(Next(d, ref pos)), ry = Math.Abs(Next(d, ref pos));
								double phi = Next(d, ref pos) * Math.PI / 180;
								bool large = Flag(d, ref pos), sweep = Flag(d, ref pos);
								double ex = ox + Next(d, ref pos), ey = oy + Next(d, ref pos);
								Arc(cur.Points, x, y, rx, ry, phi, large, sweep, ex, ey, segments);
								x = ex; y = ey;
							}
							break;
						default:
							return result;
					}
					prev = c;
				}
			}
			catch (FormatException)
			{
			}
			return result;
		}

		/// <summary>Endpoint arc to centre form (SVG 1.1 implementation notes F.6.5), then sampled.</summary>
		private static void Arc(List<double[]> pts, double x1, double y1, double rx, double ry, double phi,
			bool large, bool sweep, double x2, double y2, int segments)
		{
			if (rx == 0 || ry == 0 || (x1 == x2 && y1 == y2))
			{
				pts.Add(new double[] { x2, y2 });
				return;
			}
			double cos = Math.Cos(phi), sin = Math.Sin(phi);
			double dx = (x1 - x2) / 2, dy = (y1 - y2) / 2;
			double x1p = cos * dx + sin * dy, y1p = -sin * dx + cos * dy;
			double lambda = x1p * x1p / (rx * rx) + y1p * y1p / (ry * ry);
			if (lambda > 1)
			{
				rx *= Math.Sqrt(lambda);
				ry *= Math.Sqrt(lambda);
			}
			double num = rx * rx * ry * ry - rx * rx * y1p * y1p - ry * ry * x1p * x1p;
			double den = rx * rx * y1p * y1p + ry * ry * x1p * x1p;
			double coef = Math.Sqrt(Math.Max(0, num / den)) * (large == sweep ? -1 : 1);
			double cxp = coef * rx * y1p / ry, cyp = -coef * ry * x1p / rx;
			double cx = cos * cxp - sin * cyp + (x1 + x2) / 2, cy = sin * cxp + cos * cyp + (y1 + y2) / 2;
			double theta1 = Math.Atan2((y1p - cyp) / ry, (x1p - cxp) / rx);
			double theta2 = Math.Atan2((-y1p - cyp) / ry, (-x1p - cxp) / rx);
			double delta = theta2 - theta1;
			if (sweep && delta < 0)
				delta += 2 * Math.PI;
			else if (!sweep && delta > 0)
				delta -= 2 * Math.PI;
			int n = Math.Max(2, (int)Math.Ceiling(Math.Abs(delta) / (Math.PI / 2) * segments / 2));
			for (int i = 1; i <= n; i++)
			{
				double a = theta1 + delta * i / n;
				pts.Add(new double[] {
					cx + rx * Math.Cos(a) * cos - ry * Math.Sin(a) * sin,
					cy + rx * Math.Cos(a) * sin + ry * Math.Sin(a) * cos });
			}
		}

		private static void SkipSeparators(string s, ref int pos)
		{
			while (pos < s.Length && (char.IsWhiteSpace(s[pos]) || s[pos] == ','))
				pos++;
		}

		private static bool Flag(string s, ref int pos)
		{
			SkipSeparators(s, ref pos);
			if (pos >= s.Length)
				throw new FormatException("path data ends inside an arc");
			return s[pos++] == '1';
		}

		/// <summary>The next number; a sign or a second decimal point starts a new one ("1-2", "1.5.5").</summary>
		private static double Next(string s, ref int pos)
		{
			SkipSeparators(s, ref pos);
			int start = pos;
			if (pos < s.Length && (s[pos] == '-' || s[pos] == '+'))
				pos++;
			bool dot = false;
			while (pos < s.Length)
			{
				char ch = s[pos];
				if (char.IsDigit(ch))
					pos++;
				else if (ch == '.' && !dot)
				{
					dot = true;
					pos++;
				}
				else if ((ch == 'e' || ch == 'E') && pos + 1 < s.Length && (char.IsDigit(s[pos + 1]) || s[pos + 1] == '-' || s[pos + 1] == '+'))
				{
					pos += 2;
					while (pos < s.Length && char.IsDigit(s[pos]))
						pos++;
					break;
				}
				else
					break;
			}
			if (pos == start)
				throw new FormatException("number expected in path data at " + start);
			return double.Parse(s.Substring(start, pos - start), NumberStyles.Float, CultureInfo.InvariantCulture);
		}

		public static List<double> Numbers(string s)
		{
			List<double> list = new List<double>();
			if (s == null)
				return list;
			int pos = 0;
			while (true)
			{
				SkipSeparators(s, ref pos);
				if (pos >= s.Length)
					break;
				try
				{
					list.Add(Next(s, ref pos));
				}
				catch (FormatException)
				{
					break;
				}
			}
			return list;
		}
	}
}
