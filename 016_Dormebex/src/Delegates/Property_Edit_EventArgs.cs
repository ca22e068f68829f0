/*
 * Event payload carrying a Windows Forms GridItem, a selected object and an integer m_ButtonPart,
 * all set by the constructor.
 */
using System;
using System.Windows.Forms;

namespace Dormebex.Delegates
{
	public class Property_Edit_EventArgs : EventArgs
	{
		public GridItem m_GridItem;
		public object m_SelectedObject;
		public int m_ButtonPart;

		public Property_Edit_EventArgs(GridItem _GridItem, object _SelectedObject, int _ButtonPart) 
		{
			m_GridItem = _GridItem;
			m_SelectedObject = _SelectedObject;
			m_ButtonPart = _ButtonPart;
		}
	}
}
