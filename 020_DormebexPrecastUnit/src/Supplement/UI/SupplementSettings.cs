/*
 * Hosts a property-grid dialog control that edits one data object and keeps its layout in the
 * registry. The constructor asks the native library for the current registry path, which Load uses
 * to restore the layout and SupplementSettings_Closing uses to save it. setObject binds an object:
 * it first refreshes the object from its source, then shows it in the grid, or clears and hides
 * the grid if the object is not a data class. OnOK writes the edited values back through the same
 * exchange interface.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Text;
using System.Windows.Forms;
using NPS = Dormebex.PrecastUnit.Supplement.UI;
using Ntl = Dormebex.Interfaces.NemAll_UtilityLanguage; 
using System.Threading;
using Microsoft.Win32;
using System.Runtime.InteropServices;
using ElsatraPG = Dormebex.PropertyGrid;
using ElsatraPU = Dormebex.DordaVik;

namespace Dormebex.PrecastUnit.Supplement.UI
{
    public class SupplementSettings : System.Windows.Forms.UserControl
    {
        private string m_strRegPath;
        private Dormebex.DordaVik.UserControls.BaseDLG_Ctrl baseDLG_Ctrl1;

        private System.ComponentModel.Container components;

        [DllImport("clLayout2000.dll", EntryPoint = "?getActualRegistryPath@@YAHPADH@Z", CallingConvention = CallingConvention.Cdecl)]
        static extern Int32 getActualRegistryPath(StringBuilder lpString, Int32 nMaxCount);
            
        /// <summary>
        /// If the thread language cannot be set, the UI culture falls back to German before any
        /// instance loads its resources.
        /// </summary>
        static SupplementSettings()
        {
            if (Ntl.SetLanguageForThread() == false)
            {
                System.Threading.Thread.CurrentThread.CurrentUICulture = new System.Globalization.CultureInfo("de");
            }
        }

        public SupplementSettings()
        {
            StringBuilder str;

            str = new StringBuilder();
            str.Capacity = 255;

            // The registry path must be read before Load, because both Load and
            // SupplementSettings_Closing open keys under it.
            getActualRegistryPath(str, str.Capacity);

            m_strRegPath = str.ToString();

            InitializeComponent();
        }
        protected override void Dispose( bool disposing )
        {
			if( disposing )
			{
				if (components != null) 
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
        }

        #region Designer
        private void InitializeComponent()
        {
            this.baseDLG_Ctrl1 = new Dormebex.DordaVik.UserControls.BaseDLG_Ctrl();
            this.SuspendLayout();
            // 
            // baseDLG_Ctrl1
            // 
            this.baseDLG_Ctrl1.CancelButtonVisible = false;
            this.baseDLG_Ctrl1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.baseDLG_Ctrl1.FavoritVisible = false;
            this.baseDLG_Ctrl1.GrafikVisible = false;
            this.baseDLG_Ctrl1.LabelVisible = false;
            this.baseDLG_Ctrl1.Location = new System.Drawing.Point(0, 0);
            this.baseDLG_Ctrl1.Name = "baseDLG_Ctrl1";
            this.baseDLG_Ctrl1.OKButtonVisible = false;
            this.baseDLG_Ctrl1.SelectedItemTreeCtrl = 0;
            this.baseDLG_Ctrl1.Size = new System.Drawing.Size(150, 250);
            this.baseDLG_Ctrl1.TabButtons_Side = Dormebex.DordaVik.UserControls.ButtonSide.Right;
            this.baseDLG_Ctrl1.TabIndex = 0;
            this.baseDLG_Ctrl1.TreeMinCountOfItems = 2;
            this.baseDLG_Ctrl1.TreeVisible = false;

            // 
            // SupplementSettings
            // 
            this.Controls.Add(this.baseDLG_Ctrl1);
            this.Name = "SupplementSettings";
            this.Size = new System.Drawing.Size(150, 250);
            this.Load += new System.EventHandler(this.SupplementSettings_Load);
            this.ResumeLayout(false);
        }
        #endregion

        /// <summary>
        /// UpdateData(false) runs before FillPrivateArray and binding, so the grid shows freshly
        /// loaded values.
        /// </summary>
        public void setObject(object pObj)
        {
            if (pObj is ElsatraPU.PG_Data.AllDataBaseClass)
            {
                if(pObj is Dormebex.PrecastUnit.Supplement.UI.IDialogDataExchange)
                {
                    ((Dormebex.PrecastUnit.Supplement.UI.IDialogDataExchange)pObj).UpdateData(false);
                }
                ElsatraPU.PG_Data.AllDataBaseClass subview = (ElsatraPU.PG_Data.AllDataBaseClass)pObj;
                subview.FillPrivateArray();
                baseDLG_Ctrl1.SetDataClass(subview, Resources.StringTable);
                baseDLG_Ctrl1.Visible = true;
            }
            else
            {
                baseDLG_Ctrl1.SetDataClass(null, Resources.StringTable);
                baseDLG_Ctrl1.Visible = false;
            }
        }

        private void SupplementSettings_Load(object sender, System.EventArgs e)
        {
            RegistryKey key;

            // This opens the key read-only. If the key does not exist yet, no layout is restored
            // and the control keeps its designer defaults.
            key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(m_strRegPath);
            if (key != null)
            {
                baseDLG_Ctrl1.Loading(key);
                baseDLG_Ctrl1.GrafikVisible = false;
            }
        }

        public void SupplementSettings_Closing()
        {
            RegistryKey key;

            // CreateSubKey opens the key for writing, or creates it on first use, so the layout
            // can be saved even where Load found nothing.
            key = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(m_strRegPath);
            if (key != null)
            {
                baseDLG_Ctrl1.Closing(key);
            }
        }

        /// <summary>
        /// Returns the result of saving through UpdateData(true). It returns false when the bound
        /// class does not support the exchange, including after setObject bound null.
        /// </summary>
        public bool OnOK()
        {
            if (baseDLG_Ctrl1.DataClass is Dormebex.PrecastUnit.Supplement.UI.IDialogDataExchange)
            {
                return ((Dormebex.PrecastUnit.Supplement.UI.IDialogDataExchange)(baseDLG_Ctrl1.DataClass)).UpdateData(true);
            }
            return false;
        }
    }
}
