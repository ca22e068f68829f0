/*
 * Wraps a Bauteil_Pages object as the single browsable property of a property-grid data class. The
 * default constructor builds default pages. The string constructor passes the selected tree item
 * on, so Bauteil_Pages can pick the component class and its preset heights.
 */
using System.ComponentModel;
using System.Windows.Forms;
using Dormebex.PropertyGrid;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.DordaVik.PG_Data;
using Dormebex.ValleLia.TreeNode;
using Dormebex.DordaVik;
using Dormebex.DordaVik.UserControls;
using Dormebex.Interfaces;
using Dormebex.SyvoLix.Converters;
using Dormebex.Reinforcement.Converters;
using Dormebex.Reinforcement;
using Dormebex.Reinforcement.Layout;

namespace Dormebex.Modelierer.PG_Data
{
    #region Funktionsauswahl Page
    [PropertyGrid.Attribut.GlobalizedType(BaseName = "NPModeliererStringTable")]
    public class Bauteil_Data : AllDataBaseClass
    {
        [Browsable(true)]
        [GlobalizedProperty(CategoryId = "", DisplayNameId = "IDS_SEL_ITEM_NEUE_STUETZE", DescriptionId = "IDS_SEL_ITEM_NEUE_STUETZE_DESC", CategoryOrder = 1)]
        public Bauteil_Pages PagesInput
        {
            get { return pages; }
            set { pages = value; }
        }
        /// <summary>
        /// Both constructors set this, so PagesInput is non-null unless a caller assigns null
        /// through the setter.
        /// </summary>
        private Bauteil_Pages pages;

        public Bauteil_Data()
            : base(true)
        {
            pages = new Bauteil_Pages();
        }
        /// <summary>
        /// Both constructors pass true to the AllDataBaseClass constructor; only the way the pages
        /// are built differs.
        /// </summary>
        public Bauteil_Data(string selectedTreeItem)
            : base(true)
        {
            // selectedTreeItem:
            // ID_RectangleColumn, ID_RectangleFoundation, ID_6EdgesFoundation, ID_TieBeam1, ID_Girder1, ID_Board1, ID_Wall1, ID_Column, ID_Foundation, ID_TieBeam, ID_Girder, ID_Stairs, ID_Board, ID_Wall

            pages = new Bauteil_Pages(selectedTreeItem);
        }
    }
    #endregion
}
