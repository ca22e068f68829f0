/*
 * Wraps one ReinfGroup_Item as the data object behind a property grid, with labels and
 * descriptions looked up in the NP_ReinfGroup_StringTable string table through the globalization
 * attributes.
 */
using System.ComponentModel;
using System.Windows.Forms;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Commands;
using Dormebex.DordaVik;
using Dormebex.DordaVik.PG_Data;

namespace Dormebex.ReinfGroup.PG_Data {
    [GlobalizedType(BaseName = "NP_ReinfGroup_StringTable")]
	public class ReinfGroup_Data : AllDataBaseClass {

        private ReinfGroup_Item m_Item;
        #region get/set
  		[Browsable(true)]
		[GlobalizedProperty(CategoryId = "", DisplayNameId = "IDS_ReinfGroup", DescriptionId = "IDS_ReinfGroup_DESC", CategoryOrder = 1)]
		public ReinfGroup_Item Item
		{
			get { return m_Item; }
			set { m_Item = value; }
		}
        #endregion get/set


        public ReinfGroup_Data()
            :base(false)
        {
            // Created here so Item is non-null right after construction, although the setter still
            // accepts any value, null included.
            m_Item = new ReinfGroup_Item();
            
            FavoritFileExtension = REINF_GROUP_DEF;
        }
	}
}
