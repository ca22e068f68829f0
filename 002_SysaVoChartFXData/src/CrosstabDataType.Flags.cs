/*
 * Bit flags for crosstab data roles, combinable with bitwise OR.
 */
using System;

namespace SysaVo.ChartFX.Data {
    [Flags]
    public enum CrosstabDataType {
        /// <summary>
        /// Zero, so no role bits are set.
        /// </summary>
        NotUsed			= 0,
        ColumnHeading	        = 1,
        RowHeading		= 2, 
        Value			= 4,
        IniValue                = 8
   }
}
