/*
 * Two dialogs derived from BaseFormDlg each place a data object in the inherited m_Data field at
 * construction, then adjust the embedded baseDLG_Ctrl1 control when the form loads. Each
 * SetLanguage override sets the thread language and loads the same string table into m_StrTable,
 * which SetAdditionalParameters_Load then reads for the dialog title. The namespace also declares
 * the enums and delegate types that these and other dialogs use.
 */
using System;
using System.Text;
using System.Drawing;
using System.Windows.Forms;

using Dormebex.Interfaces;

using Dormebex.DordaVik.UserControls;
using Dormebex.SyvoLix.PG_Data;
using System.Reflection;

namespace Dormebex.NP_FFBew2000
{
    /// <summary>
    /// Dialog whose data object holds a bar length with start and end leg data; callers read the
    /// edited legs back through AnfangSchenkel and EndSchenkel.
    /// </summary>
    internal class SchenkellangeAnfEnd_Dlg : BaseFormDlg
    {
        #region CTOR, DTOR, Dlg-Overrides

        //Standard-KONSTRUKTOR
        public SchenkellangeAnfEnd_Dlg()
            : base("NET_Palette\\FFBewehrung\\SchenkellangeAnfEndDlg", string.Empty, string.Empty)
        {
            // The default constructor has no inputs, so the data object starts in its default
            // state.
            m_Data = new PG_SchenkellangeAnfEnd_Data();
        }
        //KONSTRUKTOR
        public SchenkellangeAnfEnd_Dlg(double eisenLange, PG_IngBauAnchoringLength_Data anfangSchenkel, PG_IngBauAnchoringLength_Data endSchenkel)
            : base("NET_Palette\\FFBewehrung\\SchenkellangeAnfEndDlg", string.Empty, string.Empty)
        {
            // The bar length and both leg objects go only into the data object; the two properties
            // below read the legs back from it.
            m_Data = new PG_SchenkellangeAnfEnd_Data(eisenLange, anfangSchenkel, endSchenkel);
        }
        #endregion

        public PG_IngBauAnchoringLength_Data AnfangSchenkel
        {
            get
            {
                // The as cast gives null if m_Data holds any other type, so m_Data must stay a
                // PG_SchenkellangeAnfEnd_Data for these getters to work.
                return (m_Data as PG_SchenkellangeAnfEnd_Data).SchenkellangeAnfEnd_PG_Data.AnfangSchenkel;
            }
        }
        public PG_IngBauAnchoringLength_Data EndSchenkel
        {
            get
            {
                return (m_Data as PG_SchenkellangeAnfEnd_Data).SchenkellangeAnfEnd_PG_Data.EndSchenkel;
            }
        }

        #region overrides
        protected override void SetLanguage()
        {
            NemAll_UtilityLanguage.SetLanguageForThread();
            m_StrTable = new Resource.NemStringTable(System.Reflection.Assembly.GetExecutingAssembly(), "NP_FFBew2000StringTable");
        }
        protected override void SetAdditionalParameters_Load()
        {
            // The index is set before the base load runs, so the base load sees item 0.
            baseDLG_Ctrl1.ItemIndex = 0;

            base.SetAdditionalParameters_Load();

            baseDLG_Ctrl1.DesignOfTopSelection = DesignOfSelection.ListView;
            baseDLG_Ctrl1.TreeVisible = false;
            baseDLG_Ctrl1.FavoritVisible = false;
            baseDLG_Ctrl1.GrafikVisible = false;
            // Caps the form at 300 by 300 pixels.
            this.MaximumSize = new System.Drawing.Size(300, 300);
            // Reads m_StrTable, so SetLanguage must already have filled it.
            this.DialogName = m_StrTable.GetString("IDS_SCHENKELKORREKTUR");
        }        
        #endregion

    }


    internal class Aufbiegung_Dlg : BaseFormDlg
    {
        #region CTOR, DTOR, Dlg-Overrides
        //Standard-KONSTRUKTOR
        public Aufbiegung_Dlg()
            : this(SchenkelTyp.Aufbiegung)
        {
        }
        //KONSTRUKTOR
        public Aufbiegung_Dlg(SchenkelTyp schenkelTyp)
            : base("NET_Palette\\FFBewehrung\\AufiegungDlg", "Config.Net\\Np_Ffbew2000\\Aufbiegung", "Aufbiegung_Svg_Config.xml")
        {
            m_Data = new PG_Aufbiegung_Data(schenkelTyp);
        }

        /// <summary>
        /// Changes only the stored type; the title and SVG are chosen from it at load, so it must
        /// be called before the form loads.
        /// </summary>
        public void SetSchenkelTyp(SchenkelTyp schenkelTyp)
        {
            (m_Data as PG_Aufbiegung_Data).Aufbiegung_PG_Data.SchenkelTyp = schenkelTyp;
        }
        #endregion

        #region overrides
        protected override void SetLanguage()
        {
            NemAll_UtilityLanguage.SetLanguageForThread();
            m_StrTable = new Resource.NemStringTable(System.Reflection.Assembly.GetExecutingAssembly(), "NP_FFBew2000StringTable");
        }
        protected override void SetAdditionalParameters_Load()
        {
            baseDLG_Ctrl1.ItemIndex = 0;

            base.SetAdditionalParameters_Load();

            baseDLG_Ctrl1.DesignOfTopSelection = DesignOfSelection.ListView;
            baseDLG_Ctrl1.TreeVisible = false;
            baseDLG_Ctrl1.FavoritVisible = false;
            // Only Aufbiegung and Kroepfung set a title and SVG; any other SchenkelTyp keeps
            // whatever the base load set.
            if ((m_Data as PG_Aufbiegung_Data).Aufbiegung_PG_Data.SchenkelTyp == SchenkelTyp.Aufbiegung)
            {
                this.DialogName = m_StrTable.GetString("IDS_AUFBIEGUNG");
                this.SvgFile = "Aufbiegung_1";
            }
            else if ((m_Data as PG_Aufbiegung_Data).Aufbiegung_PG_Data.SchenkelTyp == SchenkelTyp.Kroepfung)
            {
                this.DialogName = m_StrTable.GetString("IDS_ABBIEGUNG");
                this.SvgFile = "Kroepfung_1";
            }
        }
        #endregion

    }

    public delegate PG_BewBaseForm_Data BaseFormData_Delegate();
    public enum EckTyp { Biegerolle, Schlaufe, ECKTYP_KONTUREN };
    /// <summary>
    /// Aufbiegung_Dlg acts on just two of these values, Aufbiegung and Kroepfung.
    /// </summary>
    public enum SchenkelTyp { Standard, Aufbiegung, Bogen, Kroepfung, Ausrundung, TYP_SCHENKEL_RECHTS, TYP_SCHENKEL_LINKS, TYP_SCHENKELECKE_RECHTS, TYP_SCHENKELECKE_LINKS };
    public delegate void SetBendingformToInputFunktionDelegate(object sender, EventArgs e);
    public delegate void AufbiegungDlgForSchenkel_Delegate(object sender, AufbiegungDlgForSchenkel_EventArgs args);
    public delegate void BendingFormIsChanged_Delegate(string BendingFormName);
    public delegate void InitializeForSchenkel_Delegate(object sender, InitializeForSchenkel_EventArgs args);
    public delegate bool LastStateFileExist_Delegate();
    public delegate void Refresh_PG_Delegate();
    public delegate void SetBoolean_Delegate(Boolean set);
    public delegate void SvgFileChanged_Delegate();
}
