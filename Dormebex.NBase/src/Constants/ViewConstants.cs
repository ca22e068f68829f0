namespace Dormebex.NBase.Constants
{
	/// <summary>
	/// Fixed values of the view's zoom operations.
	/// </summary>
	public class ViewConstants
	{
		/// <summary>One wheel notch or one ZoomIn multiplies the zoom by this.</summary>
		public const float ZOOM_STEP = 1.25f;
		/// <summary>A zoom window smaller than this many pixels on a side is ignored.</summary>
		public const int MIN_ZOOM_WINDOW = 4;
		/// <summary>Zoom limits, relative to the fitted zoom.</summary>
		public const float MIN_ZOOM = 0.01f;
		public const float MAX_ZOOM = 1000.0f;
	}
}
