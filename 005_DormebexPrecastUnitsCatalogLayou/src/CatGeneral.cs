/*
 * Holds the Created and Modified text for a property grid, in one category at orders 3 and 4, with
 * the constructor pointing label lookup at the catalog layout resources.
 */
using Dormebex.PropertyGrid.Attribut;
using System.ComponentModel;
using Dormebex.TypeConverters;

namespace Dormebex.PrecastUnits.Catalog.Layout
{
    public class CatGeneral : CellID
    {
        public CatGeneral()
        {
            this.ResourceManager = Catalog.Layout.Resources.ResourceManager;
        }

        #region Title Layout

        private string m_strCreated;
        /// <summary>
        /// ReadOnly(true) only blocks editing in the grid; the public setter still accepts any
        /// string, including null, from code.
        /// </summary>
        [GlobalizedProperty(CategoryId = "9700551", CategoryOrder = 1, DisplayNameId = "9700430_1", DescriptionId = "9700430_2")]
        [ReadOnly(true)]
        [PropertyOrderAttribute(3)]
        public string Created
        {
            get { return m_strCreated; }
            set { m_strCreated = value; }
        }

        private string m_strModified;
        [GlobalizedProperty(CategoryId = "9700551", CategoryOrder = 1, DisplayNameId = "9700431_1", DescriptionId = "9700431_2")]
        [ReadOnly(true)]
        [PropertyOrderAttribute(4)]
        public string Modified
        {
            get { return m_strModified; }
            set { m_strModified = value; }
        }

        #endregion
    }
}
