/*
 * Holds a single integer ID, zero by default or set by the constructor.
 */
namespace Dormebex.PropertyGrid
{
	public class DormerioHatch
	{
		private int id;
		public DormerioHatch()
		{
			this.id = 0;
		}
		public DormerioHatch(int _id):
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
