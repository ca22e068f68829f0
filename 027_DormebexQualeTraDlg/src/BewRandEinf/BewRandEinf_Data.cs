/*
 * Holds the BewRandEinf data that a property grid shows: a settings page, a base-info page and a
 * 3D-placement page. Each page is a browsable property whose attributes set its display-name id,
 * its place from 0 to 2 and the SVG drawing shown with it. The default constructor builds fresh
 * pages. The copy constructor builds a new settings page from the original's. Both constructors
 * then register the property command for the settings page.
 */
using NemReinf_Desc = Dormebex.SyvoLix.Descriptor;
using DordaVik = Dormebex.DordaVik;
using DordaVik_PG_Data = Dormebex.DordaVik.PG_Data;
using System.ComponentModel;
using System.Drawing.Design;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Commands;
using Dormebex.PropertyGrid.Converter;
using Dormebex.PropertyGrid.EditorControls;
using Dormebex.PropertyGrid.Delegates;
using Dormebex.Delegates;
using Dormebex.SyvoLix;
using NemReinforcement_PG_Data = Dormebex.SyvoLix.PG_Data;

namespace Dormebex.QualeTraDlg.BewRandEinf
{
    [GlobalizedType(BaseName = "NP_FFBauteile_StringTable")]
    public class BewRandEinf_Data : NemReinf_Desc.AllPG_Data
    {
        #region parameters

        private PG_BewRandEinf_Data m_PG_BewRandEinf_Data;

        /// <summary>
        /// PropertyOrder(0) puts the settings page first in the grid, ahead of base info (1) and 3D
        /// placement (2).
        /// </summary>
        [PropertySvg(ActiveSvgFile="ERA_00")]
        [GlobalizedProperty(DisplayNameId="IDS_ERA_DLG_TITLE")]
        [PropertyOrder(0)]
        [Browsable(true)]
        public PG_BewRandEinf_Data PGBewRandEinf_Data
        {
            get { return m_PG_BewRandEinf_Data; }
            set { m_PG_BewRandEinf_Data = value; }
        }

        private NemReinforcement_PG_Data.PG_ReinforcementBaseInfo m_PG_BaseInfo;

        [PropertySvg(ActiveSvgFile="ERA_00")]
        [GlobalizedProperty(DisplayNameId="IDS_BASE_INFO")]
        [Browsable(true)]
        [PropertyOrder(1)]
        public NemReinforcement_PG_Data.PG_ReinforcementBaseInfo PG_BaseInfo
        {
            get { return m_PG_BaseInfo; }
            set { m_PG_BaseInfo = value; }
        }

        private NemReinforcement_PG_Data.PG_Reinforcement3DPlacement m_PG_3DPlacement;

        [PropertyOrder(2)]
        [GlobalizedProperty(DisplayNameId="IDS_3DPLACEMENT")]
        [PropertySvg(ActiveSvgFile="ERA_00")]
        [Browsable(true)]
        public NemReinforcement_PG_Data.PG_Reinforcement3DPlacement PG_3DPlacement
        {
            get { return m_PG_3DPlacement; }
            set { m_PG_3DPlacement = value; }
        }

        #endregion

        #region constructor

        public BewRandEinf_Data()
        {
            m_PG_BewRandEinf_Data = new PG_BewRandEinf_Data();
            m_PG_BaseInfo = new NemReinforcement_PG_Data.PG_ReinforcementBaseInfo();
            m_PG_3DPlacement = new NemReinforcement_PG_Data.PG_Reinforcement3DPlacement();  
            // Runs last in both constructors, so every instance, new or copied, carries the
            // command for the settings page.
            AddPropertyCommands();
        }

        /// <summary>
        /// This copy constructor copies the insert settings and adds the property commands.
        /// The base info and 3D placement are taken over from the original.
        /// </summary>
        public BewRandEinf_Data(BewRandEinf_Data orig_data)
        {
            m_PG_BewRandEinf_Data = new PG_BewRandEinf_Data(orig_data.PGBewRandEinf_Data);
            m_PG_BaseInfo = orig_data.PG_BaseInfo;
            m_PG_3DPlacement = orig_data.PG_3DPlacement;
            AddPropertyCommands();
        }

        #endregion

        #region functions

        public override void SetDataByGlobalData()
        {
            base.SetDataByGlobalData();
        }

        public override void ReplaceDataByGlobalData()
        {
            base.ReplaceDataByGlobalData();
        }

        public override string ToString()
        {
            #region Variables

            string retString = "";

            #endregion

            return retString;
        }

        private void AddPropertyCommands()
        {
            // The command is tied to the property through this string, which matches the name
            // PGBewRandEinf_Data exactly, so renaming the property means changing this text too.
            PropertyCommands.Add(new PropertyCommand("PGBewRandEinf_Data", true, false));
        }
        #endregion
    }

}
