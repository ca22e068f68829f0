/*
 * Supplies the five localized bar-length calculation choices used as the TypeConverter of
 * BarlengthCalculation in NP_SpiralExtendedData.
 */
using System.Windows.Forms;

namespace Dormebex.CircAreaReinf
{
	public class NP_LengthCalculationCombo: NP_CommonStringCombo
	{
        /// <summary>
        /// The base argument matches the five entries added, and each text is fetched from the
        /// shared string table by its key.
        /// </summary>
        public NP_LengthCalculationCombo()
            : base(5)
		{
			AddComboValue(NP_CircAreaPropUC.StringTableUC.GetString("IDSE_CALCULATION_BARLENGTH_OPT1"));
			AddComboValue(NP_CircAreaPropUC.StringTableUC.GetString("IDSE_CALCULATION_BARLENGTH_OPT2"));
			AddComboValue(NP_CircAreaPropUC.StringTableUC.GetString("IDSE_CALCULATION_BARLENGTH_OPT3"));
            AddComboValue(NP_CircAreaPropUC.StringTableUC.GetString("IDSE_CALCULATION_BARLENGTH_OPT4"));
            AddComboValue(NP_CircAreaPropUC.StringTableUC.GetString("IDSE_CALCULATION_BARLENGTH_OPT5"));
		}
	}
}
