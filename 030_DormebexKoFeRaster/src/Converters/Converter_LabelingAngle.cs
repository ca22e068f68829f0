using Dormebex.TypeConverters;

namespace Dormebex.KoFeRaster.Converters
{
	/// <summary>
	/// Converter of the labelling angle (degrees, -360 to 360, see ValueValidation_Ax and
	/// ValueValidation_Raster): shows and reads it in the host's angle unit, as Converter_Angle does.
	/// </summary>
	public class Converter_LabelingAngle : Converter_Angle
	{
	}
}
