namespace Dormebex.NBase.Enum
{
	/// <summary>
	/// The mouse drag a view is in.
	/// </summary>
	public enum ViewAction
	{
		None = 0,
		ZoomWindow = 1,
		Move = 2,
	}
}
