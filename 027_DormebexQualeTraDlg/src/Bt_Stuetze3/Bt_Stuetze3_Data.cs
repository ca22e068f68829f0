/*
 * Defines the property-grid data for Bt_Stuetze3. An inner class groups four pages: cover,
 * QuerBew, LaengBew and extended. An outer class holds that group beside a 3D-placement page. The
 * outer constructor creates the group and hooks the QuerBew and LaengBew cage-update events to the
 * base's reinforcement-cage update. It then has the group link its pages to each other, so a
 * change on one page reaches the others through events; for example, a cover calculation request
 * runs the LaengBew page's CalculateBetonCover. The 3D-placement row is shown only while worksheet
 * type 1 is reported active.
 */
using DordaVik = Dormebex.DordaVik;
using QualeTraDlg = Dormebex.QualeTraDlg;
using NemReinf = Dormebex.SyvoLix;
using NemReinf_Data = Dormebex.SyvoLix.PG_Data;
using NemPalUC_Data = Dormebex.DordaVik.PG_Data;
using NemReinf_Desc = Dormebex.SyvoLix.Descriptor;
using Dormebex.Delegates;
using System.Xml.Serialization;
using System.ComponentModel;
using Dormebex.PropertyGrid.Commands;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Converter;
using Dormebex.PropertyGrid.EditorControls;



namespace Dormebex.QualeTraDlg.Bt_Stuetze3
{
    [GlobalizedType(BaseName = "NP_FFBauteile_StringTable")]
    public class Bt_Stuetze3_EigenschDlg_Data : NemPalUC_Data.PropertyTabPagesBaseClass
    {
        #region parameter

        private Bt_St3_BetDeckung params_Dlg_BetDeckung;
        [PropertySvg(ActiveSvgFile = "BT_STUETZE3_BETONDECKUNG_1")]
        [GlobalizedProperty(DisplayNameId = "IDS_ST3_KARTEI_BETDECKUNG")]
        [Browsable(true)]
        [PropertyOrder(0)]
        public Bt_St3_BetDeckung Params_Dlg_BetDeckung
        {
            get { return params_Dlg_BetDeckung; }
            set { params_Dlg_BetDeckung = value; }
        }

        private Bt_St3_QuerBewehrung params_Dlg_QuerBew;
        [Browsable(true)]
        [GlobalizedProperty(DisplayNameId = "IDS_ST3_KARTEI_QUERBEW")]
        [PropertyOrder(1)]
        [PropertySvg(ActiveSvgFile = "BT_STUETZE3_QUERBEWEHRUNG_1", SvgId="BG11")]
        public Bt_St3_QuerBewehrung Params_Dlg_QuerBew
        {
            get { return params_Dlg_QuerBew; }
            set { params_Dlg_QuerBew = value; }
        }

        private Bt_St3_LaengBewehrung params_Dlg_LaengBew;
        [Browsable(true)]
        [PropertyOrder(2)]
        [PropertySvg(ActiveSvgFile = "BT_STUETZE3_LAENGSBEWEHRUNG_1")]
        [GlobalizedProperty(DisplayNameId = "IDS_ST3_KARTEI_LAENGSBEW")]
        public Bt_St3_LaengBewehrung Params_Dlg_LaengBew
        {
            get { return params_Dlg_LaengBew; }
            set { params_Dlg_LaengBew = value; }
        }

        private NemReinf_Data.Bt_Allg_Erweitert params_Dlg_Erweitert;
        [Browsable(true)]
        [PropertyOrder(3)]
        [PropertySvg(ActiveSvgFile = "BT_STUETZE3_LAENGSBEWEHRUNG_1")]
        [GlobalizedProperty(DisplayNameId = "IDS_ST3_KARTEI_ERWEITERT")]
        public NemReinf.PG_Data.Bt_Allg_Erweitert Params_Dlg_Erweitert
        {
            get { return params_Dlg_Erweitert; }
            set { params_Dlg_Erweitert = value; }
        }

        #endregion

        /// <summary>
        /// Only creates the four pages; their events stay unlinked until InitDataStuetze3Delegats
        /// runs, which the outer class's InitDataClassDelegats does.
        /// </summary>
        public Bt_Stuetze3_EigenschDlg_Data()
        {
            params_Dlg_BetDeckung = new Bt_St3_BetDeckung();
            params_Dlg_QuerBew = new Bt_St3_QuerBewehrung();
            params_Dlg_LaengBew = new Bt_St3_LaengBewehrung();
            params_Dlg_Erweitert = new NemReinf.PG_Data.Bt_Allg_Erweitert();
        }

        /// <summary>
        /// The cover page draws the drawing of its cover mode (all sides or each side), as its row
        /// "Gleiche Betondeckung" does, not always that of all sides.
        /// </summary>
        public override void FillPrivateArray()
        {
            // The base call comes first, so the SvgCommand assigned afterwards to the first data
            // object wins over anything the base set there.
            base.FillPrivateArray();
            ((NemPalUC_Data.DataBaseClass)dataobjects[0]).SvgCommand = params_Dlg_BetDeckung.SvgCommands["BetonDeckungGleich"];
        }

        /// <summary>
        /// Links the pages both ways. The cover page drives the LaengBew page's cover calculation
        /// and anchoring-length update. The QuerBew page reports Buegel definition changes to the
        /// LaengBew page, and the LaengBew page asks the QuerBew page which Buegel are defined.
        /// Each call adds the handlers again, so it must run once per instance or every handler
        /// fires twice per event.
        /// </summary>
        public void InitDataStuetze3Delegats()
        {
            params_Dlg_BetDeckung.BetonCoverCalculateEvent    += new BetonCoverCalculateEventDelegate(params_Dlg_LaengBew.CalculateBetonCover);
            params_Dlg_BetDeckung.AnchoringLengthAktualizeEvent += new AnchoringLengthAktualizeEventDelegate(params_Dlg_LaengBew.ActualizeAnchLngth);
            params_Dlg_QuerBew.BuegelDefinitionAktualisierung += new BuegelDefinitionAktDelegate(params_Dlg_LaengBew.BuegelInfoAktualisieren);
            params_Dlg_LaengBew.BuegelDefinitionInfo += new BuegelDefinitionInfoDelegate(params_Dlg_QuerBew.WelcheBuegelDefiniertSind);
        }
    }


    [GlobalizedType(BaseName = "NP_FFBauteile_StringTable")]
    public class Bt_Stuetze3_Dlg_Data : NemReinf_Desc.AllPG_Data
    {
        

        #region parameter

        /// <summary>
        /// Backing field for Dlg_3DPlacementAktiv; the constructor writes it directly as false, so
        /// the 3D-placement row starts hidden.
        /// </summary>
        private bool m_bDlg_3DPlacementAktiv;
        [XmlIgnore]
        public bool Dlg_3DPlacementAktiv
        {
            get { return m_bDlg_3DPlacementAktiv; }
            // Unlike writing the field, setting the property reapplies row visibility at once;
            // XmlIgnore keeps this state out of XML serialization.
            set 
            { 
                m_bDlg_3DPlacementAktiv = value;
                SetVisibility();
            }
        }

        private Bt_Stuetze3_EigenschDlg_Data eigensch_Dlg_BLage;
        [PropertyOrder(0)]
        [GlobalizedProperty(DisplayNameId = "IDS_ST3_TREE_BEWEHRUNG")]
        [Browsable(true)]
        [PropertySvg(ActiveSvgFile = "BT_STUETZE3_BETONDECKUNG_1")]
        public Bt_Stuetze3_EigenschDlg_Data Eigensch_Dlg_BLage
        {
            get { return eigensch_Dlg_BLage; }
            set { eigensch_Dlg_BLage = value; }
        }

        private NemReinf_Data.PG_Reinforcement3DPlacement params_Dlg_3DPlacement = new NemReinf_Data.PG_Reinforcement3DPlacement();
        [Browsable(true)]
        [PropertyOrder(2)]
        [GlobalizedProperty(DisplayNameId = "IDS_ST3_KARTEI_3DPLACEMENT")]
        public NemReinf_Data.PG_Reinforcement3DPlacement Params_Dlg_3DPlacement
        {
            get { return params_Dlg_3DPlacement; }
            set { params_Dlg_3DPlacement = value; }
        }

        #endregion

        #region property funktions

        /// <summary>
        /// Only worksheet type 1 is handled, and its activity flag drives the 3D-placement row:
        /// WorkSheetActiv(1, true) shows it, WorkSheetActiv(1, false) hides it, and any other type
        /// is ignored.
        /// </summary>
        public override void WorkSheetActiv(int typ, bool activ)
        {
            switch (typ)
            {
                case (1):
                    Dlg_3DPlacementAktiv = activ;
                    break;
            }
        }

        #endregion

        #region ctor

        public Bt_Stuetze3_Dlg_Data()
        {
            FavoritFileExtension = NemPalUC_Data.AllDataBaseClass.FFBAUTEIL_STUETZE3_EXT;
            // The page group must exist before InitDataClassDelegats, which subscribes to its
            // pages, and the commands must be added before SetVisibility, which looks them up by
            // name.
            eigensch_Dlg_BLage = new Bt_Stuetze3_EigenschDlg_Data();
            m_bDlg_3DPlacementAktiv = false;
            InitDataClassDelegats();
            AddPropertyCommands();
            SetVisibility();
        }
        
        #endregion

        #region functions

        /// <summary>
        /// Initialization of object references
        /// </summary>
        public override void InitDataClassDelegats()
        {
            // Both the QuerBew and the LaengBew page send their cage-update event to the same base
            // handler, so a change on either refreshes the reinforcement cage.
            Eigensch_Dlg_BLage.Params_Dlg_QuerBew.AktualiserungBewehrungsKorb += new AktualiseBewKorbDelegate(base.AktualiseReinforcementCage);
            Eigensch_Dlg_BLage.Params_Dlg_LaengBew.AktualiserungBewehrungsKorb += new AktualiseBewKorbDelegate(base.AktualiseReinforcementCage);
            Eigensch_Dlg_BLage.InitDataStuetze3Delegats();
        }

        private void AddPropertyCommands()
        {
            PropertyCommands.Add(new PropertyCommand("Eigensch_Dlg_BLage", true, false));
            PropertyCommands.Add(new PropertyCommand("Params_Dlg_BaseInfo", true, false));
            PropertyCommands.Add(new PropertyCommand("Params_Dlg_3DPlacement", true, false));
        }

        /// <summary>
        /// Shows every row, then hides 3D placement when inactive: with the flag false the grid
        /// lists Eigensch_Dlg_BLage and Params_Dlg_BaseInfo only, and with true it lists all three.
        /// </summary>
        private void SetVisibility()
        {
            PropertyCommands["Eigensch_Dlg_BLage"].Visible  = true;
            PropertyCommands["Params_Dlg_BaseInfo"].Visible = true;
            PropertyCommands["Params_Dlg_3DPlacement"].Visible = true;

            if (!m_bDlg_3DPlacementAktiv)
                PropertyCommands["Params_Dlg_3DPlacement"].Visible = false;
        }

        #endregion
    }

}
