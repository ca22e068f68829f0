/*
 * Supplies the two localized manufacturer choices for the ProductionManufacturer property of
 * NP_SpiralExtendedData.
 */
using System.Windows.Forms;
using Dormebex.CircAreaReinf;

namespace Dormebex.CircAreaReinf
{
	public class NP_ManufacturerCombo: NP_CommonStringCombo
	{
        /// <summary>
        /// The base argument equals the number of entries added below.
        /// </summary>
        public NP_ManufacturerCombo()
            : base(2)
		{
            AddComboValue(NP_CircAreaPropUC.StringTableUC.GetString("IDSE_PRODUCTION_MANUFACTURER_OPT1"));
			AddComboValue(NP_CircAreaPropUC.StringTableUC.GetString("IDSE_PRODUCTION_MANUFACTURER_OPT2"));
		}
	}
}
