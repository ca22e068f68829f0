using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;

using Dormebex.NBase.Constants;
using Dormebex.NBase.Document;
using Dormebex.NBase.Enum;
using Dormebex.NBase.Resources;
using Dormebex.NBase.Tools;
using Dormebex.NBase.Util;

namespace Dormebex.NBase.View
{
	/// <summary>
	/// A window showing a BaseDoc. The document extent is fitted into the client area
	/// (m_fInitZoom, model units to pixels); the user zoom m_fZoom and the pan m_ptOffset (pixels)
	/// act on top of it. A derived view draws its objects with the zoom m_fZoom * m_fInitZoom
	/// after PrepareWindow has set the world transform, which centres the document and turns the
	/// model's upward Y axis into the screen's downward one.
	///
	/// Mouse: Shift with the left button drags a zoom window; the middle button drags the picture;
	/// the wheel zooms about the mouse. m_Zoom or m_Move tells which drag the current (or last)
	/// press started; they are cleared at the next press.
	/// </summary>
	public class BaseView : Control
	{
		protected BaseDoc m_Document;
		protected float m_fZoom = 1.0f;
		protected float m_fInitZoom = 1.0f;
		protected PointF m_ptOffset = PointF.Empty;
		protected Point m_point;
		protected Point m_point2;
		protected bool m_Zoom;
		protected bool m_Move;

		public BaseView()
			: base()
		{
			SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.UserPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.ResizeRedraw, true);
		}

		public BaseDoc Document
		{
			get { return m_Document; }
			set { m_Document = value; }
		}

		private BorderStyle m_borderStyle = BorderStyle.None;

		/// <summary>The view's frame, as a UserControl's (038's section view takes the active graphic's).</summary>
		public BorderStyle BorderStyle
		{
			get { return m_borderStyle; }
			set
			{
				if (m_borderStyle == value)
					return;
				m_borderStyle = value;
				if (IsHandleCreated)
					RecreateHandle();
			}
		}

		protected override CreateParams CreateParams
		{
			get
			{
				CreateParams cp = base.CreateParams;
				if (m_borderStyle == BorderStyle.Fixed3D)
					cp.ExStyle |= 0x200;       // WS_EX_CLIENTEDGE
				else if (m_borderStyle == BorderStyle.FixedSingle)
					cp.Style |= 0x800000;      // WS_BORDER
				return cp;
			}
		}

		public float Zoom
		{
			get { return m_fZoom; }
		}

		public float InitZoom
		{
			get { return m_fInitZoom; }
		}

		/// <summary>
		/// Called by the document's UpdateAllViews: fits the document anew and repaints.
		/// </summary>
		public virtual void OnUpdate()
		{
			CalcInitZoom();
			Invalidate();
		}

		/// <summary>
		/// Fits the document extent into the client area. A document without extent gives 0.
		/// </summary>
		protected void CalcInitZoom()
		{
			if (m_Document == null)
				return;
			Rectangle rect = m_Document.GetRectDoc(false);
			Size client = ClientSize;
			if (rect.Width <= 0 && rect.Height <= 0)
			{
				m_fInitZoom = 0;
				return;
			}
			float zx = rect.Width > 0 ? (float)client.Width / rect.Width : float.MaxValue;
			float zy = rect.Height > 0 ? (float)client.Height / rect.Height : float.MaxValue;
			m_fInitZoom = Math.Min(zx, zy);
		}

		/// <summary>
		/// Sets the world transform of g: the centre of the document (at the current zoom) goes to
		/// the centre of the client area moved by the pan, and Y points up.
		/// </summary>
		public void PrepareWindow(ref Graphics g)
		{
			float zoom = m_fZoom * m_fInitZoom;
			PointF centre = PointF.Empty;
			if (m_Document != null)
			{
				Rectangle rect = m_Document.GetRectDoc(false);
				centre = new PointF(rect.X + rect.Width / 2.0f, rect.Y + rect.Height / 2.0f);
			}
			Size client = ClientSize;
			g.Transform = new Matrix(1.0f, 0, 0, -1.0f,
				client.Width / 2.0f + m_ptOffset.X - centre.X * zoom,
				client.Height / 2.0f + m_ptOffset.Y + centre.Y * zoom);
		}

		protected void RectZoomIn(ref Rectangle rect, float fZoom)
		{
			ZoomUtil.RectZoomIn(ref rect, fZoom);
		}

		protected void PointZoomIn(ref Point point, float fZoom)
		{
			ZoomUtil.PointZoomIn(ref point, fZoom);
		}

		protected void PointZoomOut(ref Point point, float fZoom)
		{
			ZoomUtil.PointZoomOut(ref point, fZoom);
		}

		#region zoom operations

		/// <summary>
		/// Sets the user zoom, keeping the picture point under the client point at still in place.
		/// </summary>
		public void ZoomAt(float fZoom, Point at)
		{
			fZoom = Math.Max(ViewConstants.MIN_ZOOM, Math.Min(ViewConstants.MAX_ZOOM, fZoom));
			float ratio = fZoom / m_fZoom;
			float cx = at.X - ClientSize.Width / 2.0f;
			float cy = at.Y - ClientSize.Height / 2.0f;
			m_ptOffset = new PointF(cx - (cx - m_ptOffset.X) * ratio, cy - (cy - m_ptOffset.Y) * ratio);
			m_fZoom = fZoom;
			Invalidate();
		}

		public void ZoomIn()
		{
			ZoomAt(m_fZoom * ViewConstants.ZOOM_STEP, new Point(ClientSize.Width / 2, ClientSize.Height / 2));
		}

		public void ZoomOut()
		{
			ZoomAt(m_fZoom / ViewConstants.ZOOM_STEP, new Point(ClientSize.Width / 2, ClientSize.Height / 2));
		}

		/// <summary>
		/// Back to the whole document, fitted and centred.
		/// </summary>
		public void ZoomAll()
		{
			m_fZoom = 1.0f;
			m_ptOffset = PointF.Empty;
			CalcInitZoom();
			Invalidate();
		}

		/// <summary>
		/// Zooms so that the client rectangle rect fills the window, its centre in the middle. A
		/// rectangle under MIN_ZOOM_WINDOW pixels on a side is ignored.
		/// </summary>
		public void ZoomWindow(Rectangle rect)
		{
			if (rect.Width < ViewConstants.MIN_ZOOM_WINDOW || rect.Height < ViewConstants.MIN_ZOOM_WINDOW)
				return;
			float factor = Math.Min((float)ClientSize.Width / rect.Width, (float)ClientSize.Height / rect.Height);
			float fZoom = Math.Max(ViewConstants.MIN_ZOOM, Math.Min(ViewConstants.MAX_ZOOM, m_fZoom * factor));
			float ratio = fZoom / m_fZoom;
			float cx = rect.X + rect.Width / 2.0f - ClientSize.Width / 2.0f;
			float cy = rect.Y + rect.Height / 2.0f - ClientSize.Height / 2.0f;
			m_ptOffset = new PointF(-(cx - m_ptOffset.X) * ratio, -(cy - m_ptOffset.Y) * ratio);
			m_fZoom = fZoom;
			Invalidate();
		}

		#endregion

		#region mouse

		private ViewAction Action
		{
			get { return m_Zoom ? ViewAction.ZoomWindow : (m_Move ? ViewAction.Move : ViewAction.None); }
		}

		private void DrawZoomFrame()
		{
			Rectangle r = RectTools.FromPoints(PointToScreen(m_point), PointToScreen(m_point2));
			ControlPaint.DrawReversibleFrame(r, BackColor, FrameStyle.Dashed);
		}

		protected override void OnMouseDown(MouseEventArgs e)
		{
			m_Zoom = false;
			m_Move = false;
			if (e.Button == MouseButtons.Left && (ModifierKeys & Keys.Shift) == Keys.Shift)
			{
				m_Zoom = true;
				m_point = m_point2 = new Point(e.X, e.Y);
				Capture = true;
				Cursor = ViewCursors.ZoomWindow;
			}
			else if (e.Button == MouseButtons.Middle)
			{
				m_Move = true;
				m_point = new Point(e.X, e.Y);
				Capture = true;
				Cursor = ViewCursors.Move;
			}
			base.OnMouseDown(e);
		}

		protected override void OnMouseMove(MouseEventArgs e)
		{
			if (Capture && Action == ViewAction.ZoomWindow && (e.Button & MouseButtons.Left) == MouseButtons.Left)
			{
				DrawZoomFrame();
				m_point2 = new Point(e.X, e.Y);
				DrawZoomFrame();
			}
			else if (Capture && Action == ViewAction.Move && (e.Button & MouseButtons.Middle) == MouseButtons.Middle)
			{
				m_ptOffset = new PointF(m_ptOffset.X + e.X - m_point.X, m_ptOffset.Y + e.Y - m_point.Y);
				m_point = new Point(e.X, e.Y);
				Invalidate();
			}
			base.OnMouseMove(e);
		}

		protected override void OnMouseUp(MouseEventArgs e)
		{
			if (Action == ViewAction.ZoomWindow && e.Button == MouseButtons.Left)
			{
				DrawZoomFrame();
				m_point2 = new Point(e.X, e.Y);
				Capture = false;
				Cursor = Cursors.Default;
				ZoomWindow(RectTools.FromPoints(m_point, m_point2));
			}
			else if (Action == ViewAction.Move && e.Button == MouseButtons.Middle)
			{
				Capture = false;
				Cursor = Cursors.Default;
			}
			base.OnMouseUp(e);
		}

		protected override void OnMouseWheel(MouseEventArgs e)
		{
			if (e.Delta > 0)
				ZoomAt(m_fZoom * ViewConstants.ZOOM_STEP, new Point(e.X, e.Y));
			else if (e.Delta < 0)
				ZoomAt(m_fZoom / ViewConstants.ZOOM_STEP, new Point(e.X, e.Y));
			base.OnMouseWheel(e);
		}

		#endregion

		protected override void OnResize(EventArgs e)
		{
			CalcInitZoom();
			base.OnResize(e);
			Invalidate();
		}
	}
}
