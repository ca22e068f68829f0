namespace Dormebex.PropertyGrid.Commands
{
	/// <summary>
	/// Negative result of a property validation; PG_BewRandEinf_Data names it in a using alias.
	/// </summary>
	public class PropertyValidationResultNeg
	{
	}

	/// <summary>
	/// Positive result of a property validation; PG_BewRandEinf_Data names it in a using alias.
	/// </summary>
	public class PropertyValidationResultPos
	{
	}
}
