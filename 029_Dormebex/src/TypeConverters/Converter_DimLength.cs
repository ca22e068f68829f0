namespace Dormebex.TypeConverters
{
	/// <summary>
	/// A length in the host's dimension unit, as 029's legs, bend-up lengths and limit messages show
	/// it: 016's Converter_DormerioLength (a length with its unit) under the name 029 asks for.
	/// </summary>
	public class Converter_DimLength : Converter_DormerioLength
	{
	}
}
