using System.Windows.Forms;

namespace Dormebex.FertigteileGUI.SteelProfileGUI
{
	public partial class SteelProfile_View
	{
		private BorderStyle m_BorderStyle = BorderStyle.None;

		/// <summary>The view's frame, drawn by the window system as for a Panel.</summary>
		public BorderStyle BorderStyle
		{
			get { return m_BorderStyle; }
			set
			{
				m_BorderStyle = value;
				if (IsHandleCreated)
					RecreateHandle();
			}
		}

		protected override CreateParams CreateParams
		{
			get
			{
				const int WS_BORDER = 0x00800000;
				const int WS_EX_CLIENTEDGE = 0x00000200;
				CreateParams cp = base.CreateParams;
				if (m_BorderStyle == BorderStyle.FixedSingle)
					cp.Style |= WS_BORDER;
				else if (m_BorderStyle == BorderStyle.Fixed3D)
					cp.ExStyle |= WS_EX_CLIENTEDGE;
				return cp;
			}
		}
	}
}
