using System.Drawing.Design;
using System.Windows.Forms;

namespace Dormebex.UITypeEditors
{
	/// <summary>
	/// Zusammenfassung für __CheckBoxEditor.
	/// </summary>
	public class __CheckBoxEditor : UITypeEditor
	{

		/// <summary>
		/// It adds no overrides, so the base UITypeEditor behaviour applies unchanged.
		/// </summary>
		public __CheckBoxEditor()
		{
		}

	}


}
