using System;
using System.Drawing;

namespace Dormebex.NBase.Objects
{
	/// <summary>
	/// Base of every drawable object of a document: its colour and selection colour, its flags
	/// (the kinds of pick it answers to), its selection state and its two names. Coordinates are
	/// model units; Draw multiplies them by the zoom it is given.
	/// </summary>
	public abstract class CBase
	{
		protected Color m_Color;
		protected Color m_SelColor;
		protected int m_nFlags;
		protected bool m_bSelected;
		protected string m_sIDstring;
		protected string m_sID_Object;

		/// <summary>
		/// Flags 1 answers to a standard pick; idname is the key under which a document indexes
		/// the object.
		/// </summary>
		public CBase(Color Color, Color SelColor, int Flags, string idname)
		{
			m_Color = Color;
			m_SelColor = SelColor;
			m_nFlags = Flags;
			m_bSelected = false;
			m_sIDstring = idname == null ? string.Empty : idname;
			m_sID_Object = string.Empty;
		}

		public CBase(Color Color, Color SelColor)
			: this(Color, SelColor, 1, string.Empty)
		{
		}

		public CBase(CBase Base)
		{
			m_Color = Base.m_Color;
			m_SelColor = Base.m_SelColor;
			m_nFlags = Base.m_nFlags;
			m_bSelected = Base.m_bSelected;
			m_sIDstring = Base.m_sIDstring;
			m_sID_Object = Base.m_sID_Object;
		}

		public virtual Color Color
		{
			get { return m_Color; }
			set { m_Color = value; }
		}

		public virtual Color SelColor
		{
			get { return m_SelColor; }
			set { m_SelColor = value; }
		}

		public int Flags
		{
			get { return m_nFlags; }
			set { m_nFlags = value; }
		}

		public virtual bool Selected
		{
			get { return m_bSelected; }
			set { m_bSelected = value; }
		}

		public string IDstring
		{
			get { return m_sIDstring; }
			set { m_sIDstring = value; }
		}

		public string ID_Object
		{
			get { return m_sID_Object; }
			set { m_sID_Object = value; }
		}

		public abstract CBase CreateCopy();

		/// <summary>
		/// Draws the object, its model coordinates multiplied by fZoom.
		/// </summary>
		public abstract void Draw(Graphics Graphics, float fZoom);

		/// <summary>
		/// Draws the filled regions of the object; a document draws all fillings before all
		/// outlines.
		/// </summary>
		public virtual void DrawFilling(Graphics Graphics, float fZoom)
		{
		}

		/// <summary>
		/// Fills rect with the bounding rectangle of the object in model units.
		/// </summary>
		public abstract void GetBoundingRect(ref Rectangle rect);

		/// <summary>
		/// Returns 0 and sets Base to this when point (model units) picks the object, otherwise -1
		/// with Base null. No common bit of Flags and the object's flags never picks. This default
		/// picks anywhere inside the bounding rectangle grown by Tol.
		/// </summary>
		public virtual int GetSelected(Point point, int Tol, int Flags, ref CBase Base)
		{
			Base = null;
			if ((Flags & m_nFlags) == 0)
				return -1;
			Rectangle rect = Rectangle.Empty;
			GetBoundingRect(ref rect);
			rect.Inflate(Tol, Tol);
			// Inclusive on every side, so a zero-width line's rectangle can be picked.
			if (point.X >= rect.Left && point.X <= rect.Right && point.Y >= rect.Top && point.Y <= rect.Bottom)
			{
				Base = this;
				return 0;
			}
			return -1;
		}
	}
}
