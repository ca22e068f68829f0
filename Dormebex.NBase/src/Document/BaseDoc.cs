using System;
using System.Collections;
using System.Drawing;

using Dormebex.NBase.View;

namespace Dormebex.NBase.Document
{
	/// <summary>
	/// Base of a document shown in one or more views. A view is added to m_ViewList to be told of
	/// changes; m_rectDoc is the extent of the document in model units, which each view fits into
	/// its window.
	/// </summary>
	public class BaseDoc
	{
		public ArrayList m_ViewList = new ArrayList();
		protected Rectangle m_rectDoc = Rectangle.Empty;

		public BaseDoc()
		{
		}

		/// <summary>
		/// Returns the extent of the document. With bInflate the extent is grown on every side by
		/// a tenth of its smaller side.
		/// </summary>
		public Rectangle GetRectDoc(bool bInflate)
		{
			Rectangle rect = m_rectDoc;
			if (bInflate)
			{
				int d = Math.Min(rect.Width / 10, rect.Height / 10);
				rect.Inflate(d, d);
			}
			return rect;
		}

		/// <summary>
		/// Empties the document; a derived document clears its own objects and then calls this.
		/// </summary>
		public virtual void DeleteContents()
		{
			m_rectDoc = Rectangle.Empty;
		}

		/// <summary>
		/// Calls OnUpdate of every view in m_ViewList but pSender (null updates all).
		/// </summary>
		public void UpdateAllViews(BaseView pSender)
		{
			foreach (BaseView view in m_ViewList)
			{
				if (view != pSender)
					view.OnUpdate();
			}
		}
	}
}
