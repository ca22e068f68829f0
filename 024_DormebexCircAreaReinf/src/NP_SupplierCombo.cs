/*
 * Supplies the two localized supplier choices for the ProductionSupplier property of
 * NP_SpiralExtendedData.
 */
using System.Windows.Forms;
using Dormebex.CircAreaReinf;

namespace Dormebex.CircAreaReinf
{
	public class NP_SupplierCombo: NP_CommonStringCombo
	{
        /// <summary>
        /// The base argument equals the number of entries added below.
        /// </summary>
        public NP_SupplierCombo()
            : base(2)
		{
            AddComboValue(NP_CircAreaPropUC.StringTableUC.GetString("IDSE_PRODUCTION_SUPPLIER_OPT1"));
			AddComboValue(NP_CircAreaPropUC.StringTableUC.GetString("IDSE_PRODUCTION_SUPPLIER_OPT2"));
		}
	}
}
