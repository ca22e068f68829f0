namespace AlveMex
{
	/// <summary>
	/// Enumerates all possible editing states of a roofterrain-object.
	/// </summary>
	public enum RoofTerrainState : short
	{ 
		/// <summary>
		/// Values are single bits, 0x01, 0x02 and 0x04, not consecutive numbers.
		/// </summary>
		Normal = 0x01, 
		SetBottom = 0x02, 
		Move = 0x04 
	};

}
