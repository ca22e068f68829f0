using System;
using System.Windows.Forms;
using Microsoft.Win32;

using Dormebex.DordaVik.PG_Data;
using Dormebex.DordaVik.UserControls;
using Dormebex.FertigteileGUI.PG_Data;
using Dormebex.FertigteileGUI.StringTables;
using Dormebex.Interfaces;

namespace Dormebex.FertigteileGUI.Forms
{
    /// <summary>
    /// Manual trimmer (Auswechslung) of a wall: the opening reinforcement of a solid wall and of
    /// the two shells of a sandwich wall (ManuAuswechs_Data) in the dialog frame. m_Data holds the
    /// edited copy; the caller reads it after OK.
    /// </summary>
    public class ManuAuswechsDlg : Form
    {
        private BaseDLG_Ctrl baseDLG_Ctrl1;
        private string m_regPath;

        public AllDataBaseClass m_Data;

        public ManuAuswechsDlg(ManuAuswechs_Data orig_data)
        {
            NemAll_UtilityLanguage.SetLanguageForThread();
            InitializeComponent();
            m_regPath = NemAll_Reg.NSYST_GetResRegBaseStr() + "\\IxsaVex\\ManuAuswechs";
            m_Data = orig_data == null ? new ManuAuswechs_Data() : new ManuAuswechs_Data(orig_data);
            string dllPath = NemAll_FileAccess.GetETCPath() + "Config.Net\\IxsaVex";
            baseDLG_Ctrl1.GrafikInitialisation(dllPath + "\\GUI_Svg_Config_ManuAuswechs.xml", dllPath, HelpStringTbl.IxsaVex_StrTable);
        }

        private void InitializeComponent()
        {
            baseDLG_Ctrl1 = new BaseDLG_Ctrl();
            SuspendLayout();
            baseDLG_Ctrl1.CancelButtonVisible = true;
            baseDLG_Ctrl1.Dock = DockStyle.Fill;
            baseDLG_Ctrl1.FavoritVisible = false;
            baseDLG_Ctrl1.GrafikVisible = true;
            baseDLG_Ctrl1.Name = "baseDLG_Ctrl1";
            baseDLG_Ctrl1.OKButtonVisible = true;
            baseDLG_Ctrl1.Size = new System.Drawing.Size(480, 700);
            baseDLG_Ctrl1.TreeVisible = true;
            baseDLG_Ctrl1.BaseDLG_OK_ButtonSelected += new BaseDLG_Ctrl.BaseDLG_OK_ButtonSelectedDelegate(baseDLG_Ctrl1_BaseDLG_OK_ButtonSelected);
            baseDLG_Ctrl1.BaseDLG_Cancel_ButtonSelected += new BaseDLG_Ctrl.BaseDLG_Cancel_ButtonSelectedDelegate(baseDLG_Ctrl1_BaseDLG_Cancel_ButtonSelected);
            AutoScaleBaseSize = new System.Drawing.Size(5, 13);
            ClientSize = new System.Drawing.Size(480, 700);
            Controls.Add(baseDLG_Ctrl1);
            FormBorderStyle = FormBorderStyle.SizableToolWindow;
            Name = "ManuAuswechsDlg";
            ShowInTaskbar = false;
            StartPosition = FormStartPosition.CenterParent;
            Closing += new System.ComponentModel.CancelEventHandler(ManuAuswechsDlg_Closing);
            Load += new EventHandler(ManuAuswechsDlg_Load);
            ResumeLayout(false);
        }

        private void ManuAuswechsDlg_Load(object sender, EventArgs e)
        {
            RegistryKey key = Registry.CurrentUser.OpenSubKey(m_regPath);
            if (key != null)
            {
                Left = (int)key.GetValue("Left", Left);
                Top = (int)key.GetValue("Top", Top);
                Height = (int)key.GetValue("Height", Height);
                Width = (int)key.GetValue("Width", Width);
            }
            m_Data.FillPrivateArray();
            baseDLG_Ctrl1.SetDataClass(m_Data, HelpStringTbl.IxsaVex_StrTable);
            if (key != null)
                baseDLG_Ctrl1.Loading(key);
            Text = HelpStringTbl.IxsaVex_StrTable.GetString("IDS_AUSWECHSLUNG");
        }

        private void ManuAuswechsDlg_Closing(object sender, System.ComponentModel.CancelEventArgs e)
        {
            RegistryKey key = Registry.CurrentUser.CreateSubKey(m_regPath);
            key.SetValue("Height", Height);
            key.SetValue("Width", Width);
            key.SetValue("Left", Left);
            key.SetValue("Top", Top);
            baseDLG_Ctrl1.Closing(key);
        }

        private void baseDLG_Ctrl1_BaseDLG_OK_ButtonSelected(AllDataBaseClass _adc)
        {
            m_Data = _adc;
            DialogResult = DialogResult.OK;
            Close();
        }

        private void baseDLG_Ctrl1_BaseDLG_Cancel_ButtonSelected()
        {
            DialogResult = DialogResult.Cancel;
            Close();
        }
    }
}
