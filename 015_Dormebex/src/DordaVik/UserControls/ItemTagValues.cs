/*
 * Holds a display name, an internal name and an integer category for one list entry. ToString
 * returns the display name, so list controls show that name.
 */
namespace Dormebex.DordaVik.UserControls
{
    public class ItemTagValues
    {
        public string m_strName;
        public string m_strInternalName;
        public int m_iCategory;

        public ItemTagValues(string strName, string strInternalName, int iCategory)
        {
            m_strName = strName;
            m_strInternalName = strInternalName;
            m_iCategory = iCategory;
        }

        public override string ToString()
        {
            return m_strName;
        }
    }
}
