namespace Dormebex.PropertyGrid
{
	/// <summary>
	/// Buttons that a UITypeEditorExCommand adds to a grid row.
	/// </summary>
	public class PropertyButton
	{
		/// <summary>
		/// Image keys of the buttons: positions in the row-button image list of the grid control
		/// (BasePG_Ctrl).
		/// </summary>
		public class ButtonID
		{
			/// <summary>
			/// The take-over button (res.PG_Overtake.bmp).
			/// </summary>
			public const int Flag_Red = 8;
		}
	}
}
