namespace Dormebex.Geometry
{
	/// <summary>
	/// A point of an outline in whole model units (mm), as the host hands it to RefPoint_UC.
	/// </summary>
	public struct Point3D
	{
		public int X;
		public int Y;
		public int Z;

		public Point3D(int x, int y, int z)
		{
			X = x;
			Y = y;
			Z = z;
		}
	}
}
