/*
 * Supplies the two localized production location choices for the ProductionLocation property of
 * NP_SpiralExtendedData.
 */
using System.Windows.Forms;
using Dormebex.CircAreaReinf;

namespace Dormebex.CircAreaReinf
{
	public class NP_LocationCombo: NP_CommonStringCombo
	{
        /// <summary>
        /// The base argument equals the number of entries added below.
        /// </summary>
        public NP_LocationCombo()
            : base(2)
		{
            AddComboValue(NP_CircAreaPropUC.StringTableUC.GetString("IDSE_PRODUCTION_LOCATION_OPT1"));
			AddComboValue(NP_CircAreaPropUC.StringTableUC.GetString("IDSE_PRODUCTION_LOCATION_OPT2"));
		}
	}
}
