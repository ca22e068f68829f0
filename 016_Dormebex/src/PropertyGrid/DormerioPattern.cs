/*
 * Wraps one integer ID that starts at zero unless the constructor supplies another.
 */
namespace Dormebex.PropertyGrid
{
	public class DormerioPattern
	{
		private int id;
		public DormerioPattern()
		{
			this.id = 0;
		}
		public DormerioPattern(int _id):
			this()
		{
			this.id = _id;
		}
		public int ID
		{
			get {return id;}
			set {id = value;}
		}
	}
}
