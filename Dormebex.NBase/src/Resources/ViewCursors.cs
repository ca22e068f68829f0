using System.Windows.Forms;

namespace Dormebex.NBase.Resources
{
	/// <summary>
	/// The cursors a view shows during its mouse operations.
	/// </summary>
	public class ViewCursors
	{
		public static Cursor ZoomWindow { get { return Cursors.Cross; } }
		public static Cursor Move { get { return Cursors.SizeAll; } }
	}
}
