/*
 * Supplies the two localized availability choices for the ProductionAvailability property of
 * NP_SpiralExtendedData.
 */
using System.Windows.Forms;
using Dormebex.CircAreaReinf;

namespace Dormebex.CircAreaReinf
{
	public class NP_AvailablilityCombo: NP_CommonStringCombo
	{
        /// <summary>
        /// The base argument equals the number of entries added below.
        /// </summary>
        public NP_AvailablilityCombo()
            : base(2)
		{
			AddComboValue(NP_CircAreaPropUC.StringTableUC.GetString("IDSE_PRODUCTION_AVAILABILITY_OPT1"));
			AddComboValue(NP_CircAreaPropUC.StringTableUC.GetString("IDSE_PRODUCTION_AVAILABILITY_OPT2"));
		}
	}
}
