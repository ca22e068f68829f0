/*
 * A Windows Forms dialog that lets the user edit a BewRandEinf_Data through a hosted BaseDLG_Ctrl,
 * and keeps its window bounds and the control's state in a per-user registry key. The constructor
 * loads the string table, builds the control, sets the registry path and sets up the graphics from
 * an XML config. It then takes a new data object built from the caller's and hides the tree and
 * favourites panes. Load restores the bounds and hands the data to the control, and Closing writes
 * both back. The OK button swaps in the control's result, and both OK and Cancel close the dialog
 * with the matching DialogResult.
 */
using System;
using System.Text;
using System.Windows.Forms;
using NemVector3D;
using NBase;
using Dormebex.Geometry;
using Dormebex.NemPropertyGrid.Drawing.PropertyGrid;
using Dormebex.FertigteileGUI.IxsaVex;
using Dormebex.Interfaces;
using Dormebex.Resource;
using Dormebex.DordaVik.PG_Data;
using NemPropertyGrid.Drawing.PropertyGrid.PG_Data;
using Dormebex.Graphic;
using Dormebex.FertigteileGUI.StringTables;
using Dormebex.DordaVik.UserControls;
using Microsoft.Win32;

namespace Dormebex.FertigteileGUI.Forms
{
    public class BewRandReinfDlg : Form
    {
        private BaseDLG_Ctrl baseDLG_Ctrl1;
        private System.ComponentModel.IContainer components;

        string m_regPath;
        public static NemStringTable STR_TABLE;

        public BewRandEinf_Data m_BewRandEinf_Data;

        public BewRandReinfDlg(BewRandEinf_Data orig_data)
        {
            // Runs first because InitializeAktGrafik passes the static STR_TABLE to the control,
            // and each new dialog replaces that table.
            SetLanguage();

            InitializeComponent();
            InitializeRegPath();

            // Needs baseDLG_Ctrl1, which InitializeComponent creates.
            InitializeAktGrafik();
            m_BewRandEinf_Data = new BewRandEinf_Data(orig_data);
            // Overrides the true values set in InitializeComponent.
            baseDLG_Ctrl1.TreeVisible = false;
            baseDLG_Ctrl1.FavoritVisible = false;
        }


        private void EraDefDlg_Load(object sender, EventArgs e)
        {

            //Hier wird die Größe und die Position des Dialoges gekennzeichnet, wenn schon einmal gearbeitet wurde.

            RegistryKey pRegSubKey = Registry.CurrentUser.OpenSubKey(m_regPath);
            if (pRegSubKey != null)
            {
                // Each missing value falls back to the current property, and the cast expects the
                // ints that the Closing handler writes.
                Left = (int)pRegSubKey.GetValue("Left", Left);
                Top = (int)pRegSubKey.GetValue("Top", Top);
                Height = (int)pRegSubKey.GetValue("Height", Height);
                Width = (int)pRegSubKey.GetValue("Width", Width);
            }
            else
            {
                // With no saved key, the dialog matches the owner's width and client height, so it
                // must be shown with an Owner.
                Location = new System.Drawing.Point(Owner.Left, Owner.Bottom - Owner.ClientSize.Height);
                Size = new System.Drawing.Size(Owner.Size.Width, Owner.ClientSize.Height);
            }

            m_BewRandEinf_Data.FillPrivateArray();
            baseDLG_Ctrl1.SetDataClass(m_BewRandEinf_Data, STR_TABLE);
            if (pRegSubKey != null)
            {
                // Lets the control restore its own saved state from the same key.
                baseDLG_Ctrl1.Loading(pRegSubKey);
            }
            Text = EraHlpStringTable.EraStrTable.GetString("IDS_ERA_DLG_TITLE");

        }



        private void EraDefDlg_Closing(object sender, System.ComponentModel.CancelEventArgs e)
        {


            // CreateSubKey opens or creates the key, so the first close makes the key that later
            // loads read.
            RegistryKey pRegSubKey = Registry.CurrentUser.CreateSubKey(m_regPath);
            pRegSubKey.SetValue("Height", Height);
            pRegSubKey.SetValue("Width", Width);
            pRegSubKey.SetValue("Left", Left);
            pRegSubKey.SetValue("Top", Top);
            baseDLG_Ctrl1.Closing(pRegSubKey);
        }




        private void baseDLG_Ctrl1_BaseDLG_OK_ButtonSelected(AllDataBaseClass _adc)
        {
            // The cast expects the object passed earlier to SetDataClass.
            m_BewRandEinf_Data = (BewRandEinf_Data)_adc;
            DialogResult = System.Windows.Forms.DialogResult.OK;
            Close();

        }



        private void baseDLG_Ctrl1_BaseDLG_Cancel_ButtonSelected()
        {
            DialogResult = System.Windows.Forms.DialogResult.Cancel;
            Close();
        }



        private void SetLanguage()
        {
            NemAll_UtilityLanguage.SetLanguageForThread();
            STR_TABLE = new NemStringTable(System.Reflection.Assembly.GetExecutingAssembly(), "NemNet_Fertigteile_EraStringTable");
        }



        void InitializeRegPath()
        {
            m_regPath = NemAll_Reg.NSYST_GetResRegBaseStr() + "\\IxsaVex\\BewRandReinf";
        }


        void InitializeAktGrafik()
        {

            string ETC_path = NemAll_FileAccess.GetETCPath();
            // The ETC path is joined without a separator, so it must already end with one.
            string dllPath = ETC_path + "Config.Net\\IxsaVex";
            string path = dllPath + "\\" + "GUI_Svg_Config_Era.xml";
            baseDLG_Ctrl1.GrafikInitialisation(path, dllPath, STR_TABLE);
        }


        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }


        private void InitializeComponent()
        {
            baseDLG_Ctrl1 = new BaseDLG_Ctrl();
            SuspendLayout();
            // 
            // baseDLG_Ctrl1
            // 
            baseDLG_Ctrl1.CancelButtonVisible = true;
            baseDLG_Ctrl1.Dock = DockStyle.Fill;
            baseDLG_Ctrl1.FavoritVisible = true;
            baseDLG_Ctrl1.GrafikVisible = true;
            baseDLG_Ctrl1.Location = new System.Drawing.Point(0, 0);
            baseDLG_Ctrl1.Name = "baseDLG_Ctrl1";
            baseDLG_Ctrl1.OKButtonVisible = true;
            baseDLG_Ctrl1.Size = new System.Drawing.Size(632, 813);
            baseDLG_Ctrl1.TabIndex = 0;
            baseDLG_Ctrl1.TreeVisible = true;
            baseDLG_Ctrl1.BaseDLG_OK_ButtonSelected += new BaseDLG_Ctrl.BaseDLG_OK_ButtonSelectedDelegate(baseDLG_Ctrl1_BaseDLG_OK_ButtonSelected);
            baseDLG_Ctrl1.BaseDLG_Cancel_ButtonSelected += new BaseDLG_Ctrl.BaseDLG_Cancel_ButtonSelectedDelegate(baseDLG_Ctrl1_BaseDLG_Cancel_ButtonSelected);
            // 
            // BewRandReinfDlg
            // 
            AutoScaleBaseSize = new System.Drawing.Size(5, 13);
            ClientSize = new System.Drawing.Size(632, 813);
            Controls.Add(baseDLG_Ctrl1);
            FormBorderStyle = FormBorderStyle.SizableToolWindow;
            Name = "BewRandReinfDlg";
            ShowInTaskbar = false;
            Closing += new System.ComponentModel.CancelEventHandler(EraDefDlg_Closing);
            Load += new EventHandler(EraDefDlg_Load);
            ResumeLayout(false);
        }
    }
}
