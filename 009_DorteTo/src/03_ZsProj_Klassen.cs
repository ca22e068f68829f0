/*
 * Holds projected plane data: a plane with a projected Y and value rectangle, a bottom/top pair
 * with an optional roof-terrain plane and slab data, and a level model listing pairs plus
 * foundation and building pairs. Disposing the level model disposes Foundation and Building, and
 * each pair disposes its own planes.
 */
using System;
using System.Collections;
using AlveMex;
using System.Drawing;

public class CN_PlaneProj : CN_Plane
{
	public int YProj;
	public Rectangle ValueRect;

	public CN_PlaneProj()
	{
	}

	protected override void Dispose(bool disposing)
	{
		base.Dispose(disposing);
	}
}

public class CN_PlanePairProj : CN_Base
{
	public CN_PlaneProj BottomPlane;
	public CN_PlaneProj TopPlane;
	public CN_PlaneProj RoofTerrain;
	public Guid SlabPlaneID;
	public bool NoSlab;
	public int SlabThicknessProj;
	public double SlabThickness;
	public Rectangle SlabValueRect;
	public Rectangle ValueRect;

	/// <summary>
	/// Bottom and top planes are created here so Contains can read them without null checks, while
	/// RoofTerrain stays null until assigned.
	/// </summary>
	public CN_PlanePairProj()
	{
		this.BottomPlane = new CN_PlaneProj();
		this.TopPlane = new CN_PlaneProj();
		this.NoSlab = false;
	}

	protected override void Dispose(bool disposing)
	{
		if (disposing)
		{
			if (this.BottomPlane != null)
				this.BottomPlane.Dispose();
			if (this.TopPlane != null)
				this.TopPlane.Dispose();
			if (this.RoofTerrain != null)
				this.RoofTerrain.Dispose();
		}
		base.Dispose(disposing);
	}

	/// <summary>
	/// Checks RoofTerrain first, and only when rtwanted is true and it is set, then BottomPlane,
	/// then TopPlane, so a Guid shared by several planes returns the first in that order, and null
	/// if none match.
	/// </summary>
	public CN_PlaneProj Contains(Guid ObjectGuid, bool rtwanted)
	{
		if (rtwanted && this.RoofTerrain != null && this.RoofTerrain.ObjectGuid.Equals(ObjectGuid))
			return this.RoofTerrain;
		else if (this.BottomPlane.ObjectGuid.Equals(ObjectGuid))
			return this.BottomPlane;
		else if (this.TopPlane.ObjectGuid.Equals(ObjectGuid))
			return this.TopPlane;

		return null;
	}
}

public class CN_LevelModelProj : CN_Base
{
	public ArrayList PlanePairs;
	public CN_PlanePairProj Foundation;
	public CN_PlanePairProj Building;
	public int zeroProj;

	public CN_LevelModelProj() {
		this.PlanePairs = new ArrayList();
		this.zeroProj = -10;
	}

	protected override void Dispose(bool disposing)	{
		if (disposing) {
			if (this.Foundation != null)
				this.Foundation.Dispose();
			if (this.Building != null)
				this.Building.Dispose();
		}
		base.Dispose(disposing);
	}

}

/// <summary>
/// Values are separate bits, so TranslateElements | TranslatePlanes gives 6.
/// </summary>
[Flags]
public enum LevelModelFlags : sbyte
{
	BWS = 1,
	TranslateElements = 2,
	TranslatePlanes = 4,
}
