namespace SysaVo.ChartFX.Data
{
	/// <summary>
	/// Crosstab Data Types
	/// </summary>
	/// <remarks>
	/// Defines the role that a given column plays when mapping <see cref="CrosstabDataProvider"/> data members.
	/// </remarks>

	public enum CrosstabDataType
	{ 
		/// <summary>
		/// Specifies that the data in this column do not get used.
		/// </summary>
		NotUsed=0,
		/// <summary>
		/// This column provides data for row headings.
		/// </summary>
		RowHeading=1,
		/// <summary>
		/// This column provides data for column headings (such as series).
		/// </summary>
		ColumnHeading=2,
		/// <summary>
		/// This column provides values (like z values for bubble series).
		/// </summary>
		Value=4,
		/// <summary>
		/// This column provides values used for initializing the rest of the data (for example ohlc data initializers).
		/// </summary>
		IniValue=8
	}
}
