/*
 * Paints the attached SteelProfile_Doc's base array scaled by the current zoom, and on update
 * recalculates the document rectangle before the base update; both steps are skipped while no
 * document is attached.
 */
using System.Windows.Forms;
using System.Drawing;
using System.ComponentModel;
using System.ComponentModel.Design;
using Dormebex.NBase.View;

namespace Dormebex.FertigteileGUI.SteelProfileGUI
{
	public partial class SteelProfile_View	: BaseView
	{
		
		[DefaultValue(null)]
		public SteelProfile_Doc Document
		{
			// The cast requires m_Document to hold a SteelProfile_Doc or null.
			get{return (SteelProfile_Doc)m_Document;}
			set{m_Document = value;}
		}


		public SteelProfile_View():base()
		{
			this.BackColor = Color.White;
		}

		#region Zeichnung
		protected override void OnPaint(PaintEventArgs pe)
		{
			Graphics g = pe.Graphics;

			// PrepareWindow takes g by reference, so it may replace the Graphics used below.
			PrepareWindow(ref g);

			if (Document != null)
			{
				Document.GetBaseArray().Draw(g, m_fZoom * m_fInitZoom);
			}
		}
		#endregion

		
		#region Updates
		public override void OnUpdate()
		{
			if (Document != null)
			{
                Document.RecalcRectDoc();
				base.OnUpdate();				
			}
		}
		#endregion
	}
}
