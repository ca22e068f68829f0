/*
 * Holds the objects of one active graphic drawing. FillBaseArray picks an AG_Zeichnung from a list
 * by name and optional list number, then copies its objects into m_BaseArray. Each copied object's
 * ID is recorded in m_htBaseArray with its index, and an optional background image is loaded.
 * Groups are coloured from the six colour fields according to their property bits and a
 * quick-entry flag, so those colours must be set before filling. transl shifts objects into a
 * margin, RecalcRectDoc rebuilds m_rectDoc from the loaded objects, and DeleteContents empties
 * both collections.
 */
using Dormebex.Nem_AktiveGrafik.AktiveGrafik;
using Dormebex.Nem_AktiveGrafik.Objects;
using Dormebex.Nem_AktiveGrafik.View;
using Dormebex.NBase.Document;
using Dormebex.NBase.Objects;
using Dormebex.NBase.Language;
using System;
using System.Collections;
using System.Drawing;
using System.Drawing.Drawing2D;
using Dormebex.NBase.Win32;

namespace Dormebex.Nem_AktiveGrafik.Document {
    public class AktG_Doc : BaseDoc{
    
		public const float DEFAULT_TEXTFONT_SIZE = 20;


		private	Color color_aktiv;
		private	Color color_aktiv_schnelleing;
		private	Color color_passiv;
		private	Color color_fill_passiv;
		private	Color color_fill_aktiv;
		private	Color color_fill_aktiv_schnelleing;

		/// <summary>
		/// Starts at 10 in the constructor, so the font made there is 20 * 10 = 200 world units.
		/// </summary>
		private float m_scale;
		public float M_scale {
			get {return m_scale;}
			set {m_scale = value;}
		}
		private int   m_nFreiRandBreite;

		private Image m_BckImage;
		public  Image BckImage {
			get {return m_BckImage;}
		}

		public Color Color_aktiv{
			get {return color_aktiv;}
			set{color_aktiv = value;}
		}

		public Color Color_aktiv_schnelleing{
			get {return color_aktiv_schnelleing;}
			set{color_aktiv_schnelleing = value;}
		}

		public Color Color_passiv{
			get {return color_passiv;}
			set{color_passiv = value;}
		}

		public Color Color_fill_passiv{
			get {return color_fill_passiv;}
			set{color_fill_passiv = value;}
		}

		public Color Color_fill_aktiv{
			get {return color_fill_aktiv;}
			set{color_fill_aktiv = value;}
		}

		public Color Color_fill_aktiv_schnelleing{
			get {return color_fill_aktiv_schnelleing;}
			set{color_fill_aktiv_schnelleing = value;}
		}

		protected BaseArray m_BaseArray = new BaseArray();
		protected Hashtable m_htBaseArray = new Hashtable();

		protected int indselGroupObject = -1;
		public int IndselGroupObject {
			get { return indselGroupObject; }
			set { indselGroupObject = value; }
		}
		public int FreiRandBreite {
			get { return m_nFreiRandBreite; }
		}

		public AktG_Doc()
		{
			SetDefaultColor();
			m_scale = 10.0F;

			if (System.Environment.Version.Major == 1)  {  
				// Fehler in den Fonts unter CE und .Net f. 1.x
				try {
					Font font = new Font("Arial",DEFAULT_TEXTFONT_SIZE * m_scale, GraphicsUnit.World);  
				}
				catch(System.ArithmeticException) {
					Msvcr70.ResetFPU();
					Font font = new Font("Arial",DEFAULT_TEXTFONT_SIZE * m_scale, GraphicsUnit.World);  
				}
			}
		}
		/// <summary>
		/// FillBaseArray reads these when colouring groups, so a change only affects drawings
		/// filled afterwards.
		/// </summary>
		public void SetDefaultColor()
		{
			color_passiv = Color.Black;
			color_aktiv = Color.Red;
			color_aktiv_schnelleing = Color.LightGreen;
			color_fill_passiv = Color.Black;
			color_fill_aktiv = Color.Red;
			color_fill_aktiv_schnelleing = Color.LightGreen;
		}

		public BaseArray GetBaseArray()
		{
			return m_BaseArray;
		}
		public Hashtable GetHtBaseArray()
		{
			return m_htBaseArray;
		}
		/// <summary>
		/// Stores the index Count-1, so call this right after adding the object to m_BaseArray.
		/// IDstring wins over ID_Object. The first object with a key keeps the entry, and an object
		/// with neither key is not registered.
		/// </summary>
		public void AddHtBaseArray(CBase baseObject) {
			if (baseObject.IDstring != String.Empty) {
				if (!m_htBaseArray.ContainsKey(baseObject.IDstring))
					m_htBaseArray.Add(baseObject.IDstring,m_BaseArray.Count-1);

			} else if (baseObject.ID_Object != null) {
				if (!m_htBaseArray.ContainsKey(baseObject.ID_Object))
					m_htBaseArray.Add(baseObject.ID_Object,m_BaseArray.Count-1);
			}
		}

		public void FillBaseArray(string idname,
							string idddname,
							ref string idaktname,
							ref string idddaktname,
							ref ArrayList grafarray, int schew) {

			int ind = -1;
			string s_index = string.Empty;
			// A suffix starting with this marker is cut from the search name and kept, marker
			// included, in s_index. It is later appended to each group's Mlname.
			int k = idname.LastIndexOf("-xxxEOxxx-");
			if (k >=0 && k < idname.Length) {
				s_index = idname.Substring(k,idname.Length - k);
				idname = idname.Substring(0,k);
			}
				
			int i;
			for (i = 0;i<grafarray.Count;i++) {
				AG_Zeichnung agg = (AG_Zeichnung)grafarray[i];


				// When a drawing has an alias, only the alias is compared, not AG_IDName.
				if (agg.AG_AliasIDName != string.Empty) {
					if (agg.AG_AliasIDName != idname)
						continue;
				} else {
					if (agg.AG_IDName != idname)
						continue;
				}

				// If either list-number key is empty, or either lacks a colon, the first drawing
				// whose name matches is taken.
				if (agg.AG_IDddName == "" || idddname == "") {
					ind = i;
					break;
				}

				int k1 = agg.AG_IDddName.LastIndexOf(':');
				if (k1 < 0 || k1 >= agg.AG_IDddName.Length) {
					ind = i;
					break;
				}
				string idname1 = agg.AG_IDddName.Substring(0,k1);

				int k2 = idddname.LastIndexOf(':');
				if (k2 < 0 || k2 >= idddname.Length) {
					ind = i;
					break;
				}
				string idname2 = idddname.Substring(0,k2);
				// The parts before the last colon must be equal before numbers are compared.
				if (idname1 != idname2)
					continue;
				// jetzt l. nummer
				string s_lnum = idddname.Substring(k2+1,idddname.Length - k2 - 1);
				// The requested number is cut at the first comma and then at the first dash, e.g.
				// "X:12,3-4" gives 12. int.Parse throws if what remains is not a number.
				if (s_lnum.IndexOf(',') >= 0) {
					int k4 = s_lnum.IndexOf(',');
					s_lnum = s_lnum.Substring(0,k4);
				}
				if (s_lnum.IndexOf('-') >= 0) {
					int k5 = s_lnum.IndexOf('-');
					s_lnum = s_lnum.Substring(0,k5);
				}
				int lnum = int.Parse(s_lnum);
				// Alles Lösch-Löcher mit Listennummern raus
				s_lnum = agg.AG_IDddName.Substring(k1+1,agg.AG_IDddName.Length - k1 - 1);

				// Walks the drawing's comma list. For "X:5,12" and request 12, "5" fails, the rest
				// becomes "12", and that matches.
				do {
					int k3 = s_lnum.IndexOf(',');
					string s_num;
					if (k3 < 0) {
						s_num = s_lnum;
						s_lnum = "";
					} else {
						s_num = s_lnum.Substring(0,k3);					
					}
					int lnum1 = int.Parse(s_num);
					if (lnum1 == lnum ) {
						ind = i;
						break;
					}
					s_lnum = s_lnum.Substring(k3+1,s_lnum.Length - k3 - 1);
				} while(s_lnum != "");
				if (ind >= 0)
					break;
			}
			// Cleared before the result is checked, so an unmatched search leaves the document
			// empty. It also returns before the background image and the ref names are touched.
			m_BaseArray.Clear();
			m_htBaseArray.Clear();

			if (ind >= grafarray.Count || ind < 0)
				return ;

			if (m_BckImage != null) {
				m_BckImage.Dispose();
				m_BckImage = null;
			}

			AG_Zeichnung agz = (AG_Zeichnung)grafarray[ind];
			idaktname = agz.AG_IDName;
			idddaktname = agz.AG_IDddName;
			
			// Load errors are swallowed, leaving BckImage null. The flip mirrors the image
			// vertically.
			if (agz.AG_BckPictName != string.Empty) {
				try {
					m_BckImage = Image.FromFile(agz.AG_BckPictName);
					m_BckImage.RotateFlip(RotateFlipType.Rotate180FlipX);
				} catch{}
			}
			// Every listed type is rebuilt with its copy constructor and registered; other types
			// are skipped. Text needs m_ViewList to hold at least one view.
			for (i = 0; i < agz.AG_BaseArray.Count; i++) {
				if (agz.AG_BaseArray[i] is Circle) {
					Circle circle = new Circle((Circle)agz.AG_BaseArray[i]);
					m_BaseArray.Add(circle);
					AddHtBaseArray(circle);
				}
				else if (agz.AG_BaseArray[i] is Line) {
					Line line = new Line((Line)agz.AG_BaseArray[i]);
					m_BaseArray.Add(line);
					AddHtBaseArray(line);
				}
				else if (agz.AG_BaseArray[i] is Polyline) {
					Polyline polyline = new Polyline((Polyline)agz.AG_BaseArray[i]);
					m_BaseArray.Add(polyline);
					AddHtBaseArray(polyline);
				}
				else if (agz.AG_BaseArray[i] is Text) {
					Text text = new Text((Text)agz.AG_BaseArray[i]);
					text.Dwiew = (AktG_View)m_ViewList[0];
					m_BaseArray.Add(text);
					AddHtBaseArray(text);
				}
				else if (agz.AG_BaseArray[i] is CheckBoxObj) {
					CheckBoxObj cb = new CheckBoxObj((CheckBoxObj)agz.AG_BaseArray[i]);
					m_BaseArray.Add(cb);
					AddHtBaseArray(cb);
				}
				else if (agz.AG_BaseArray[i] is GroupObject) {
					GroupObject group = new GroupObject((GroupObject)agz.AG_BaseArray[i]);
					group.Mlname += s_index;
					// Init Farben
					Color colorsel = color_aktiv;
					Color colorfill = color_fill_aktiv;
					// The quick-entry colour applies only when both the group flag and schew are
					// nonzero.
					if (group.SelFarbeSchnellEing != 0 && schew !=0)
						colorsel = color_aktiv_schnelleing;
					
					// Bit 8 clear forces the passive outline. Bit 4 set makes the selection use
					// the group's own colour with a passive fill.
					if ((group.GO_Property & 8) == 0)
						group.Color = color_passiv;
					if ((group.GO_Property & 4) != 0) {
						colorsel = group.Color;
						colorfill = color_fill_passiv;
					}

					group.SelColor = colorsel;
					group.SetFillColor(color_fill_passiv,colorfill);
					// Text.Dwiew im Group 
					for (int t=0;t<group.GroupObjectArray.Count;t++) {
						if (group.GroupObjectArray[t] is Text) {
							((Text)group.GroupObjectArray[t]).Dwiew = (AktG_View)m_ViewList[0];
						}
					}
					// Groups with bit 1 set are styled but not added to the document.
					if ((group.GO_Property & 1) == 0) {
						m_BaseArray.Add(group);
						AddHtBaseArray(group);
					}
				}
			}
		}
		/// <summary>
		/// Unions all bounds, takes a margin of min(width, height)/10 and shifts right or down by
		/// the overshoot plus that margin. Example: X = -5, width 100, height 200 gives margin 10
		/// and dx = 5 + 10 = 15. GroupObject entries count toward the bounds but are not in the
		/// translation chain.
		/// </summary>
		public void transl(ref BaseArray baseArray) {
			if (baseArray.Count > 0) {
				int dx = 0;
				int dy = 0;
				
				Rectangle rect = Rectangle.Empty;
				((CBase)baseArray[0]).GetBoundingRect(ref rect);
				Rectangle rect1;
				for (int i=1;i<baseArray.Count;i++) {
					rect1 = Rectangle.Empty;
					((CBase)baseArray[i]).GetBoundingRect(ref rect1);
					rect = Rectangle.Union(rect,rect1);
				}
				int minmargin = Math.Min(rect.Width/10,rect.Height/10);
				if (rect.Y < minmargin)
					dy = Math.Abs(rect.Y) + minmargin;
				if ((rect.Y+rect.Height) < minmargin)
					dy += Math.Abs(rect.Y+rect.Height)+minmargin;
				if (rect.X < minmargin)
					dx = Math.Abs(rect.X) + minmargin;
				if ((rect.X+rect.Width) < minmargin)
					dx += Math.Abs(rect.X+rect.Width)+minmargin;
				if (dx == 0 && dy == 0)
					return;

				foreach(CBase ob in baseArray) {
					if (ob is Circle)
						((Circle)ob).Translation(dx,dy);
					else if (ob is Line)
						((Line)ob).Translation(dx,dy);
					else if (ob is Polyline)
						((Polyline)ob).Translation(dx,dy);
					else if (ob is Text)
						((Text)ob).Translation(dx,dy);
					else if (ob is CheckBoxObj)
						((CheckBoxObj)ob).Translation(dx,dy);
				}
			}
		}
		/// <summary>
		/// Stays Empty when no objects are loaded; otherwise it is the union of all bounding
		/// rectangles.
		/// </summary>
		public void RecalcRectDoc() {
			m_rectDoc = Rectangle.Empty;
			if (m_BaseArray.Count > 0) {
				((CBase)m_BaseArray[0]).GetBoundingRect(ref m_rectDoc);
				Rectangle rectob;
				for (int i=1;i<m_BaseArray.Count;i++) {
					rectob = Rectangle.Empty;
					((CBase)m_BaseArray[i]).GetBoundingRect(ref rectob);
					m_rectDoc = Rectangle.Union(m_rectDoc,rectob);
				}
			}
		}
		/// <summary>
		/// Clears the document's own collections before the base class runs its cleanup.
		/// </summary>
		public override void DeleteContents()
		{
			m_BaseArray.Clear();
			m_htBaseArray.Clear();
			base.DeleteContents ();
		}


		

	}
}
