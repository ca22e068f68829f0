using Dormebex.TypeConverters;

namespace Dormebex.SyvoLix.Converters
{
	/// <summary>
	/// Hook angle of a bar end (029's start and end hooks): 016's Converter_HakenWinkel, the
	/// converter of hook angles, under the name 029 asks for.
	/// </summary>
	public class Converter_HookAngle : Converter_HakenWinkel
	{
	}
}
