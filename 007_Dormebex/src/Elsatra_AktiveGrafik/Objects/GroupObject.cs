/*
 * Groups lines, circles, texts, polylines and check boxes into one graphic object that is drawn,
 * coloured, selected and copied as a unit. Children are kept in insertion order in an ArrayList; a
 * Hashtable can map names to child indices, recorded at the moment each child is added. The colour
 * and selection setters push their value down to every child before storing it on the group, and
 * the GO_Property bits change how selection and fill colours are chosen. Hit testing forwards to
 * the children in list order and reports either the whole group or the index of the child that was
 * hit.
 */
using System;
using System.Collections;
using System.Drawing;
using System.Windows.Forms;

using Dormebex.NBase.Objects;

namespace Dormebex.Nem_AktiveGrafik.Objects
{
    /// <summary>
	/// Group Object class
	/// </summary>
	public class GroupObject : CBase
	{
        /// <summary>
        /// Bit flags stored in GO_Property; several can be combined.
        /// </summary>
        [Flags]
        public enum GO_set: int
        {
            GO_Standart = 0,
            GO_Unvisible = 1,
            GO_UnSelect = 2,
            GO_UnSelectColor = 4,
            GO_OrigColorPassiv = 8,
        }
        /// <summary>
        /// Request bit for GetSelected: when set, the index of the hit child is returned instead of
        /// the group.
        /// </summary>
        public const int FT_PARTSELECTABLE=2;
		/// <summary>
		/// Child objects in insertion order; this order is also drawing order and hit-test order.
		/// </summary>
		protected ArrayList m_GroupObjectArray=new ArrayList();
        /// <summary>
        /// Maps a name to a child index, filled by AddHtGroupObjectArray.
        /// </summary>
        protected Hashtable m_htGroupObjectArray = new Hashtable();
        private int m_nGO_Property = 0;
        private int selFarbeSchnellEing;

        private string selname = string.Empty;
        /// <summary>
        /// Creates an empty group with the StandardDraw flag; the name is also kept as Mlname, and
        /// schew is stored as SelFarbeSchnellEing.
        /// </summary>
        public GroupObject(System.Drawing.Color Color, System.Drawing.Color SelColor, string idname, int schew)     //Zum erzeugen leerer Blöcke falls mal nictht alle benötigt werden
            :base(Color, SelColor, (int)FT_CBase.StandardDraw, idname)
        {
            selname = idname;
            selFarbeSchnellEing = schew;
        }

        /// <summary>
        /// Each child is duplicated through its own CreateCopy, so the copy does not share child
        /// objects with the source. The name-to-index table is cloned; its indices stay valid
        /// because the children keep their order.
        /// </summary>
        public GroupObject(GroupObject grob)
            : base(grob)
        {
            for (int i = 0; i < grob.m_GroupObjectArray.Count; i++)
            {
                m_GroupObjectArray.Add((grob.m_GroupObjectArray[i] as CBase).CreateCopy());
            }
            m_htGroupObjectArray = (Hashtable)grob.m_htGroupObjectArray.Clone();

            selname = grob.selname;

            this.m_nGO_Property = grob.GO_Property;
            this.selFarbeSchnellEing = grob.selFarbeSchnellEing;
        }
        public int GO_Property
        {
            get { return m_nGO_Property; }
            set { m_nGO_Property = value; }
        }
        /// <summary>
        /// Sets or clears bit lfnr-1 of GO_Property; lfnr 1 is bit value 1 and lfnr 3 is bit value
        /// 4. The bit is cleared first, so setting it twice never adds it twice. Values below 1 are
        /// ignored.
        /// </summary>
        public void SetnbitML_Property(int lfnr, bool wert)
        {
            if (lfnr < 1) return;
            // The added 0.5 rounds the floating-point power before it is truncated to int.
            int bitpos = (int)(0.5 + System.Math.Pow(2, lfnr - 1));

            if ((m_nGO_Property & bitpos) != 0)
                m_nGO_Property -= bitpos;

            if (wert)
                m_nGO_Property += bitpos;
        }
        public bool GetnbitML_Property(int lfnr)
        {
            if (lfnr < 1) return false;

            int bitpos = (int)(0.5 + System.Math.Pow(2, lfnr - 1));

            int por = m_nGO_Property & bitpos;
            return por == 0;
        }
        /// <summary>
        /// Updates only Polyline children: the passive argument becomes the fill colour and the
        /// active argument the selected fill colour. All other child types are left unchanged.
        /// </summary>
        public void SetFillColor(Color pas, Color akt)              //Setzt bei allen Polylines die Füllfarbe
        {
            for (int i = 0; i < m_GroupObjectArray.Count; i++)
            {
                Color actClolor = akt;
                Color paasClolor = pas;

                // With GO_UnSelectColor set, the child's own line colour is used as its selected
                // fill, so selecting leaves it looking the same.
                if ((this.GO_Property & (int)GO_set.GO_UnSelectColor) != 0)
                    actClolor = (m_GroupObjectArray[i] as CBase).Color;

                // With GO_OrigColorPassiv set, the polyline keeps its current fill colour instead
                // of taking the passive argument.
                if ((m_GroupObjectArray[i] is Polyline))
                {
                    if ((this.GO_Property & (int)GO_set.GO_OrigColorPassiv) != 0)
                        paasClolor = ((Polyline)(m_GroupObjectArray[i])).FillColor;
                
                    ((Polyline)(m_GroupObjectArray[i])).FillColor = paasClolor;
                    ((Polyline)(m_GroupObjectArray[i])).SelFillColor = actClolor;
                }
            }
        }
        /// <summary>
        /// Finds the first Text child whose EditBoxLoc is non-zero and returns that child's
        /// position and anchor code through the ref parameters. If no child qualifies, it returns
        /// false and leaves both parameters unchanged.
        /// </summary>
        public bool EditBoxLocationIsDefined(ref Point pointn, ref int pos)
        {
            for (int i = 0; i < m_GroupObjectArray.Count; i++)
            {
                if (m_GroupObjectArray[i] is Text && ((Text)m_GroupObjectArray[i]).EditBoxLoc != 0)
                {
                    pointn.X = ((Text)m_GroupObjectArray[i]).Koor.X;
                    pointn.Y = ((Text)m_GroupObjectArray[i]).Koor.Y;
                    pos = ((Text)m_GroupObjectArray[i]).Align;
                    return true;
                }
            }
            return false;
        }

        public string Mlname
        {
            get { return selname; }
            set { selname = value; }
        }

        public int SelFarbeSchnellEing
        {
            get { return selFarbeSchnellEing; }
            set { selFarbeSchnellEing = value; }
        }
        /// <summary>
        /// The new line takes the group's current colours and IDstring; Add returns the new child's
        /// index.
        /// </summary>
        public int AddLine(System.Drawing.Point startpoint, System.Drawing.Point endpoint, int width)
        {
            return m_GroupObjectArray.Add(new Line(startpoint, endpoint, width, Color, SelColor, IDstring));
        }
        public int AddLine(Line line)
        {
            return m_GroupObjectArray.Add(line);
        }

        public int AddPolyline(Polyline pline)
        {
            return m_GroupObjectArray.Add(pline);
        }
        public int AddCircle(System.Drawing.Point centerpoint, int radius, int width)
        {
            return m_GroupObjectArray.Add(new Circle(centerpoint, radius, width, Color, SelColor, IDstring));
        }
        public int AddCircle(Circle circle)
        {
            return m_GroupObjectArray.Add(circle);
        }

        public int AddText(System.Drawing.Point koord, System.Drawing.Font font, string text, int lage, float win, float abst)
        {
            return m_GroupObjectArray.Add(new Text(Color, SelColor, font, text, koord, lage, 0, win, (string)null, abst, IDstring));
        }
       
        public int AddText(Text text)
        {
            return m_GroupObjectArray.Add(text);
        }
        public int AddCheckBox(CheckBoxObj chbox)
        {
            return m_GroupObjectArray.Add(chbox);
        }

        public override CBase CreateCopy()
        {
            return new GroupObject(this);
        }

		/// <summary>
		/// Pushes the colour to each child of a known type; polylines also get it as their fill
		/// colour. Children of any other type keep their colour. The group's own value is stored
		/// last.
		/// </summary>
		public override System.Drawing.Color Color
		{
			get 
			{
				return base.Color;
			}
			set 
			{
                for (int i = 0; i < m_GroupObjectArray.Count; i++)
				{
					if(m_GroupObjectArray[i] is Line)
					{
						((Line)m_GroupObjectArray[i]).Color=value;
					}
					else if(m_GroupObjectArray[i] is Circle)
					{
						((Circle)m_GroupObjectArray[i]).Color=value;
					}
					else if(m_GroupObjectArray[i] is Text)
					{
						((Text)m_GroupObjectArray[i]).Color=value;
					}
                    else if (m_GroupObjectArray[i] is Polyline)
					{
						((Polyline)m_GroupObjectArray[i]).Color=value;
                        ((Polyline)m_GroupObjectArray[i]).FillColor = value;
					}
                    else if (m_GroupObjectArray[i] is CheckBoxObj)
                    {
                        ((CheckBoxObj)m_GroupObjectArray[i]).Color = value;
                    }
				}
				base.Color=value;
			}
		}

		/// <summary>
		/// Sets each child's selection colour. Under GO_UnSelectColor each child instead gets its
		/// own normal colour, so selection causes no visible change. Polylines also receive it as
		/// their selected fill.
		/// </summary>
		public override System.Drawing.Color SelColor
		{
			get 
			{
				return base.SelColor;
			}
			set 
			{		
				for(int i=0;i<m_GroupObjectArray.Count;i++)
				{
                    Color actColor = value;

                    if ((this.GO_Property & (int)GO_set.GO_UnSelectColor) != 0)
                        actColor = (m_GroupObjectArray[i] as CBase).Color;

					if(m_GroupObjectArray[i] is Line)
					{
                        ((Line)m_GroupObjectArray[i]).SelColor = actColor;
					}
					else if(m_GroupObjectArray[i] is Circle)
					{
                        ((Circle)m_GroupObjectArray[i]).SelColor = actColor;
					}
					else if(m_GroupObjectArray[i] is Text)
					{
                        ((Text)m_GroupObjectArray[i]).SelColor = actColor;
					}
                    else if (m_GroupObjectArray[i] is Polyline)
					{
                        ((Polyline)m_GroupObjectArray[i]).SelColor = actColor;
                        ((Polyline)m_GroupObjectArray[i]).SelFillColor = actColor;
					}
                    else if (m_GroupObjectArray[i] is CheckBoxObj)
                    {
                        ((CheckBoxObj)m_GroupObjectArray[i]).SelColor = actColor;
                    }
                }
				base.SelColor=value;
			}
		}

		/// <summary>
		/// Applies the selection state to every child first, so that they draw with their selection
		/// colours, and then to the group.
		/// </summary>
		[System.ComponentModel.DefaultValue(false)]
		public override bool Selected
		{
			get 
			{
				return base.Selected;
			}
			set 
			{
				for(int i=0;i<m_GroupObjectArray.Count;i++)
				{
					(m_GroupObjectArray[i] as CBase).Selected=value;
				}
				base.Selected=value;
			}
		}

		[System.ComponentModel.DefaultValue(null)]
		public ArrayList GroupObjectArray
		{
			get{return m_GroupObjectArray;}
		}
        [System.ComponentModel.DefaultValue(null)]
        public Hashtable HtGroupObjectArray
        {
            get { return m_htGroupObjectArray; }
        }
        /// <summary>
        /// Maps the name to the index of the most recently added child, so it must be called right
        /// after the matching Add; on an empty group the stored index is -1. Empty names and names
        /// already present are ignored.
        /// </summary>
        public void AddHtGroupObjectArray(string baseObject)
        {
            if (baseObject != string.Empty && !m_htGroupObjectArray.ContainsKey(baseObject))
                m_htGroupObjectArray.Add(baseObject, (m_GroupObjectArray.Count - 1));
        }
		public override int GetHashCode()
		{
			return 0;
		}

		/// <summary>
		/// Each child is tested with the StandardDraw flag instead of the caller's flags, and the
		/// first child hit in list order wins. Without FT_PARTSELECTABLE the whole group is
		/// reported (Base = this, result 0). With it, the child's index is returned, and Base holds
		/// what the child set.
		/// </summary>
		public override int GetSelected(Point point, int Tol, int Flags, ref CBase Base)
		{
			if ((Flags & this.Flags)==0)
			{
				Base=null;
				return -1;
			}

			for (int i=0 ; i<m_GroupObjectArray.Count ; i++)
			{
				if ((m_GroupObjectArray[i] as CBase).GetSelected(point, Tol, (int)FT_CBase.StandardDraw, ref Base)>=0)
				{
					if ((Flags & FT_PARTSELECTABLE)==0)
					{
						Base=this;
						return 0;
					}
					else
						return i;
				}
			}

			Base=null;
			return -1;
		}

		/// <summary>
		/// Unites the bounding rectangles of all children; an empty group yields Rectangle.Empty.
		/// </summary>
		public override void GetBoundingRect(ref System.Drawing.Rectangle rect)
		{
			System.Drawing.Rectangle _rect=System.Drawing.Rectangle.Empty;

			if (m_GroupObjectArray.Count>0)
			{
				(m_GroupObjectArray[0] as CBase).GetBoundingRect(ref _rect);

				System.Drawing.Rectangle temp=System.Drawing.Rectangle.Empty;

				for (int i=1 ; i<m_GroupObjectArray.Count ; i++)
				{
					temp=System.Drawing.Rectangle.Empty;
					(m_GroupObjectArray[i] as CBase).GetBoundingRect(ref temp);
					_rect=System.Drawing.Rectangle.Union(_rect, temp);
				}
			}
			rect=_rect;
		}

        public override void DrawFilling(System.Drawing.Graphics Graphics, float fZoom)
        {

        }
       
		/// <summary>
		/// Draws the children in list order, so later children paint over earlier ones.
		/// </summary>
		public override void Draw(System.Drawing.Graphics Graphics, float fZoom)
		{
			for (int i=0; i<m_GroupObjectArray.Count ; i++)
			{
				(m_GroupObjectArray[i] as CBase).Draw(Graphics, fZoom);
			}
		}
	}
}
