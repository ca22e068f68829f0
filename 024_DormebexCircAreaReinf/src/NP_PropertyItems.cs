/*
 * Defines two string combo types, each with a fixed list of three entries whose text is looked up
 * by key in the string table of NP_CircAreaPropUC.
 */
using System.Windows.Forms;
using System.Drawing.Design;

namespace Dormebex.CircAreaReinf
{
	public class NP_TrackPersecutionCombo : NP_CommonStringCombo
	{
		/// <summary>
		/// Passes 3 to the base and adds the entries in the order missing, radial, tangential.
		/// </summary>
		public NP_TrackPersecutionCombo() : base(3)
		{
			AddComboValue(NP_CircAreaPropUC.StringTableUC.GetString("IDST_TRACKTRACKPERSECUTION_MISSING"));
			AddComboValue(NP_CircAreaPropUC.StringTableUC.GetString("IDST_TRACKTRACKPERSECUTION_RADIAL"));
			AddComboValue(NP_CircAreaPropUC.StringTableUC.GetString("IDST_TRACKTRACKPERSECUTION_TANGENTIAL"));
		}
	}
	public class NP_PlacementStructureRuleCombo : NP_CommonStringCombo
	{
		/// <summary>
		/// Passes 3 to the base and adds the entries in the order normal, swapped, optimized.
		/// </summary>
		public NP_PlacementStructureRuleCombo() : base(3)
		{
			AddComboValue(NP_CircAreaPropUC.StringTableUC.GetString("IDST_PLACEMENT_STRUCTURE_NORMAL"));
			AddComboValue(NP_CircAreaPropUC.StringTableUC.GetString("IDST_PLACEMENT_STRUCTURE_SWAPPED"));
			AddComboValue(NP_CircAreaPropUC.StringTableUC.GetString("IDST_PLACEMENT_STRUCTURE_OPTIMIZED"));
		}
	}
}
