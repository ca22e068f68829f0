using System.ComponentModel;

using Dormebex.Modelierer.Converters;

namespace Dormebex.Modelierer.PG_Data
{
	/// <summary>
	/// View direction of a part in production, a vector in model coordinates. It starts looking
	/// down onto the formwork table, (0, 0, -1).
	/// </summary>
	[TypeConverter(typeof(Converter_Blickrichtung))]
	public class Blickrichtung
	{
		public double X;
		public double Y;
		public double Z;

		public Blickrichtung()
		{
			X = 0.0;
			Y = 0.0;
			Z = -1.0;
		}

		public Blickrichtung(Blickrichtung orig)
		{
			X = orig.X;
			Y = orig.Y;
			Z = orig.Z;
		}

		public void GetVector(ref double dx, ref double dy, ref double dz)
		{
			dx = X;
			dy = Y;
			dz = Z;
		}

		public void SetVector(double dx, double dy, double dz)
		{
			X = dx;
			Y = dy;
			Z = dz;
		}

		public override bool Equals(object obj)
		{
			Blickrichtung b = obj as Blickrichtung;
			return b != null && b.X == X && b.Y == Y && b.Z == Z;
		}

		public override int GetHashCode()
		{
			return X.GetHashCode() ^ Y.GetHashCode() ^ Z.GetHashCode();
		}
	}
}
