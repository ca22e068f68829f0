/*
 * Slab version of the located-cell projection. It keeps its SVG files in a Slab folder below the
 * shared layout root. For each of the six sight lines, it also fixes which face number is shown
 * for each of the four clockwise rotations. toIdentifier and fromIdentifier hold the same table
 * read in opposite directions, and Converter_SightRotation uses them to show and parse rotations
 * in the property grid. Both read the current SightLine, so changing it changes what each rotation
 * is called.
 */
using System.ComponentModel;

namespace Dormebex.PrecastUnits.Catalog.Layout
{
	public class SlabProjection : LocatedCellProjection
	{
		public SlabProjection()
		{
		}
		
		#region Path 
		
		/// <summary>
		/// Example: Resources.PathETC followed by \Config.Net\Catalogue\Layout\Slab.
		/// </summary>
		public override string PathSvgFiles
		{
			get
			{
				string retValue = this.RootPathSvgFiles;
				retValue += @"\Slab";
				return retValue;
			}
		}

		#endregion

		#region Rotation

		/// <summary>
		/// Under each sight line, the four rotations get four different face numbers. A table never
		/// uses the sight line's own number or its partner in the pairs 1 and 6, 2 and 4, 3 and 5.
		/// Example: direction_2 with rotation_cw_180 gives "3".
		/// </summary>
		public override string toIdentifier(ESightRotation value)
		{
			switch (this.SightLine)
			{
				case ESightLine.direction_1:
					switch (value)
					{
						case ESightRotation.rotation_cw_0:
							return "3";
						case ESightRotation.rotation_cw_90:
							return "2";
						case ESightRotation.rotation_cw_180:
							return "5";
						case ESightRotation.rotation_cw_270:
							return "4";
					}
					break;
				case ESightLine.direction_2:
					switch (value)
					{
						case ESightRotation.rotation_cw_0:
							return "5";
						case ESightRotation.rotation_cw_90:
							return "1";
						case ESightRotation.rotation_cw_180:
							return "3";
						case ESightRotation.rotation_cw_270:
							return "6";
					}
					break;
				case ESightLine.direction_3:
					switch (value)
					{
						case ESightRotation.rotation_cw_0:
							return "2";
						case ESightRotation.rotation_cw_90:
							return "1";
						case ESightRotation.rotation_cw_180:
							return "4";
						case ESightRotation.rotation_cw_270:
							return "6";
					}
					break;
				case ESightLine.direction_4:
					switch (value)
					{
						case ESightRotation.rotation_cw_0:
							return "3";
						case ESightRotation.rotation_cw_90:
							return "1";
						case ESightRotation.rotation_cw_180:
							return "5";
						case ESightRotation.rotation_cw_270:
							return "6";
					}
					break;
				case ESightLine.direction_5:
					switch (value)
					{
						case ESightRotation.rotation_cw_0:
							return "4";
						case ESightRotation.rotation_cw_90:
							return "1";
						case ESightRotation.rotation_cw_180:
							return "2";
						case ESightRotation.rotation_cw_270:
							return "6";
					}
					break;
				case ESightLine.direction_6:
					switch (value)
					{
						case ESightRotation.rotation_cw_0:
							return "3";
						case ESightRotation.rotation_cw_90:
							return "4";
						case ESightRotation.rotation_cw_180:
							return "5";
						case ESightRotation.rotation_cw_270:
							return "2";
					}
					break;
			}
			// A rotation outside the four members leaves its inner switch by break and ends here,
			// as does a SightLine that is not a single member.
			throw new System.ComponentModel.InvalidEnumArgumentException();
		}

		/// <summary>
		/// Inverse of toIdentifier for the same SightLine: under direction_2, "3" returns
		/// rotation_cw_180. Strings are matched exactly, so text with spaces, or a number outside
		/// the sight line's four entries such as "1" under direction_1, throws
		/// InvalidEnumArgumentException.
		/// </summary>
		public override ESightRotation fromIdentifier(string value)
		{
			switch (this.SightLine)
			{
				case ESightLine.direction_1:
					switch (value)
					{
						case "3":
							return ESightRotation.rotation_cw_0;
						case "2":
							return ESightRotation.rotation_cw_90;
						case "5":
							return ESightRotation.rotation_cw_180;
						case "4":
							return ESightRotation.rotation_cw_270;
					}
					break;
				case ESightLine.direction_2:
					switch (value)
					{
						case "5":
							return ESightRotation.rotation_cw_0;
						case "1":
							return ESightRotation.rotation_cw_90;
						case "3":
							return ESightRotation.rotation_cw_180;
						case "6":
							return ESightRotation.rotation_cw_270;
					}
					break;
				case ESightLine.direction_3:
					switch (value)
					{
						case "2":
							return ESightRotation.rotation_cw_0;
						case "1":
							return ESightRotation.rotation_cw_90;
						case "4":
							return ESightRotation.rotation_cw_180;
						case "6":
							return ESightRotation.rotation_cw_270;
					}
					break;
				case ESightLine.direction_4:
					switch (value)
					{
						case "3":
							return ESightRotation.rotation_cw_0;
						case "1":
							return ESightRotation.rotation_cw_90;
						case "5":
							return ESightRotation.rotation_cw_180;
						case "6":
							return ESightRotation.rotation_cw_270;
					}
					break;
				case ESightLine.direction_5:
					switch (value)
					{
						case "4":
							return ESightRotation.rotation_cw_0;
						case "1":
							return ESightRotation.rotation_cw_90;
						case "2":
							return ESightRotation.rotation_cw_180;
						case "6":
							return ESightRotation.rotation_cw_270;
					}
					break;
				case ESightLine.direction_6:
					switch (value)
					{
						case "3":
							return ESightRotation.rotation_cw_0;
						case "4":
							return ESightRotation.rotation_cw_90;
						case "5":
							return ESightRotation.rotation_cw_180;
						case "2":
							return ESightRotation.rotation_cw_270;
					}
					break;
			}
			throw new System.ComponentModel.InvalidEnumArgumentException();
		}
		#endregion
	}
}
