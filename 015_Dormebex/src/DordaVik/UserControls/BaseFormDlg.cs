using System;
using System.Collections;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Microsoft.Win32;


using Dormebex.Interfaces;
using Dormebex.DordaVik.PG_Data;
using Dormebex.Resource;

namespace Dormebex.DordaVik.UserControls
{
	/// <summary>
	/// Zusammenfassung für BaseFormDlg.
	/// </summary>
	public class BaseFormDlg : System.Windows.Forms.Form
	{
		protected BaseDLG_Ctrl baseDLG_Ctrl1;
		/// <summary>
		/// Shared by every dialog instance and all-zero until SetDormerioRect is called, so the
		/// default placement gives an empty rectangle at the origin.
		/// </summary>
		static public System.Drawing.Rectangle dormerioRect	= new System.Drawing.Rectangle(0,0,0,0);
		protected string		m_regPath			= null;
		protected string		m_ConfigurationXMLFile	= null;
		protected string		m_ConfigurationPath	= null;
		protected string		m_SvgFile			= null;
		public NemStringTable		m_StrTable			= null;
		public AllDataBaseClass		m_Data				= null;

		/// <summary>
		/// Benutze/Setze der Dialogname vom Control
		/// </summary>
		public string DialogName 
		{ 
			get { return Text; }
			set { Text = value; } 
		}

		/// <summary>
		/// Benutze/Setze der gewünschte svg-Datei
		/// </summary>
		public string SvgFile 
		{ 
			get { return m_SvgFile; }
			set 
			{
				m_SvgFile = value;
				// Redraws immediately, so this setter needs the panel created by
				// InitializeComponent and the paths set before it.
				InitializeAktGrafik();
			} 
		}

		/// <summary>
		/// Standardkonstruktor
		/// </summary>
		public BaseFormDlg()
		{
			InitializeComponent();
		}

		/// <summary>
		/// Konstruktor
		/// </summary>
		/// <param name="EndPartOfRegistryPath"></param>
		/// <param name="EndPartSvgFilesPath"></param>
		/// <param name="ConfigFileName"></param>
		public BaseFormDlg(string EndPartOfRegistryPath, string EndPartSvgFilesPath, string ConfigFileName)
		{
			// Runs before InitializeComponent and InitializePaths, so an override runs before the
			// derived constructor body and must not depend on anything that body sets.
			SetLanguage();
			InitializeComponent();
			InitializePaths(EndPartOfRegistryPath, EndPartSvgFilesPath, ConfigFileName);
		}

		/// <summary>
		/// Setzt die Dormerio-Rect. Muss vor dem Anzeigen des Dialogs aufgerufen werden.
		/// </summary>
		static public void SetDormerioRect(int left, int right, int top, int bottom)
		{
			// Converts edge coordinates to origin plus extent, e.g. left 100, right 900, top 50,
			// bottom 650 gives a rectangle at (100,50) sized 800×600.
			dormerioRect = new System.Drawing.Rectangle(left, top, right-left, bottom-top);
		}

		/// <summary>
		/// System.Windows.Forms.Form-Event, der vor dem Anzeigen des Dialogs ausgeführt wird
		/// </summary>
		private void BaseFormDlg_Load(object sender, System.EventArgs e)
		{
			// With the parameterless constructor no registry path is set, so the restore, the
			// panel loading, the Cancel binding and SetAdditionalParameters_Load are all skipped.
			if(m_regPath == null)
				return;

			// OpenSubKey returns null the first time the dialog is shown, which selects the
			// default placement below.
			Microsoft.Win32.RegistryKey key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(m_regPath);
			if(key != null)
			{
				// The values are written as ints on closing; a stored value of another type makes
				// this cast throw.
				Left   =  (System.Int32)key.GetValue("Left",	Left);
				Top    =  (System.Int32)key.GetValue("Top",		Top);
				Height =  (System.Int32)key.GetValue("Height",	Height);
				Width  =  (System.Int32)key.GetValue("Width",	Width);
			}
			else
			{
				DefaultLocationAndSize_Load();
			}

			// The panel receives null when nothing has been saved yet.
			baseDLG_Ctrl1.Loading(key);

			// Makes Escape act like the panel's Cancel button.
			CancelButton = baseDLG_Ctrl1.CancelButton;

			// Abgeleitet ?
			SetAdditionalParameters_Load();
		}

		/// <summary>
		/// System.Windows.Forms.Form-Event, der vor dem Schließen des Dialogs ausgeführt wird
		/// </summary>
		private void BaseFormDlg_Closing(object sender, System.ComponentModel.CancelEventArgs e)
		{
			if(m_regPath == null)
				return;

			// CreateSubKey opens or creates the key, so the settings are written on every close.
			Microsoft.Win32.RegistryKey key = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(m_regPath);
			key.SetValue("Left",	Left);
			key.SetValue("Top",		Top);
			key.SetValue("Height",	Height);
			key.SetValue("Width",	Width);

			baseDLG_Ctrl1.Closing(key);
		}

		/// <summary>
		/// BaseDLG_Ctrl-Event, der ausgeführt wird, wenn der User auf OK drückt
		/// </summary>
		private void baseDLG_Ctrl1_BaseDLG_OK_ButtonSelected(AllDataBaseClass _adc)
		{
			// Abgeleitet
			DialogDataUbernehmen_OK_ButtonSelected(_adc);

			// Dialogresult setzen
			DialogResult = System.Windows.Forms.DialogResult.OK;

			// Dialog beenden
			Close();
		}

		/// <summary>
		/// BaseDLG_Ctrl-Event, der ausgeführt wird, wenn der User auf Cancel drückt
		/// </summary>
		private void baseDLG_Ctrl1_BaseDLG_Cancel_ButtonSelected()
		{
			// Dialogresult setzen
			DialogResult = System.Windows.Forms.DialogResult.Cancel;

			// Dialog beenden
			Close();
		}

		#region virtual FUNKTIONEN
		/// <summary>
		/// Virtuelle Funktion. Was ist die aktuelle Sprache. Zb.: m_StrTable = new Dormebex.Resource.NemStringTable("IGPFavoritGloballDLL", "X:\\", "", 'D')
		/// </summary>
		protected virtual void SetLanguage()
		{
			m_StrTable = null;
		}

		/// <summary>
		/// Virtuelle Funktion. Hier werden alle Pfade gesetzt.
		/// </summary>
		/// <param name="EndPartOfRegistryPath">Den Endteil von der Registry-Path (ResRegBaseStr + "\")</param>
		/// <param name="EndPartSvgFilesPath">Den Endteil (Subpath) von der Konfigurations-Path (Etc-Path)</param>
		/// <param name="ConfigFileName">Der Name der XML-Konfigurationsdatei</param>
		protected virtual void InitializePaths(string EndPartOfRegistryPath, string EndPartSvgFilesPath, string ConfigFileName)
		{
			m_regPath				= NemAll_Reg.NSYST_GetResRegBaseStr() + "\\" + EndPartOfRegistryPath;
			m_ConfigurationPath		= NemAll_FileAccess.GetETCPath() + EndPartSvgFilesPath;
			// Built from the ETC path plus the sub path, e.g. "<etc>Sub" + "\" + "Config.xml".
			m_ConfigurationXMLFile	= m_ConfigurationPath +"\\" + ConfigFileName;
		}

		/// <summary>
		/// Virtuelle Funktion. Wird aufgerufen, wenn ein svg-Datei geändert wird.
		/// </summary>
		protected virtual void InitializeAktGrafik()
		{
			// Welchen Grafik dargestellt werden soll (Aliasname)
			ArrayList keys = new ArrayList();
			keys.Add(m_SvgFile);

			baseDLG_Ctrl1.GrafikInitialisation(m_ConfigurationXMLFile, m_ConfigurationPath, m_StrTable, keys);
			
			// Grafik darstellen (AliasName)
			string aliasName = baseDLG_Ctrl1.ActiveGraphicControl.FindAliasNameForKnownSVGID(m_SvgFile);

			baseDLG_Ctrl1.ActiveGraphicControl.DrawPictureInGraphic(aliasName, String.Empty);
		}

		/// <summary>
		/// Virtuelle Funktion. Was passiert wenn User auf OK klickt.
		/// </summary>
		/// <param name="_adc"></param>
		protected virtual void DialogDataUbernehmen_OK_ButtonSelected(AllDataBaseClass _adc)
		{
			m_Data = _adc;
		}

		/// <summary>
		/// Virtuelle Funktion. Size des Dialogs.
		/// </summary>
		protected virtual void DefaultLocationAndSize_Load()
		{
			Location	= new System.Drawing.Point(dormerioRect.Left, dormerioRect.Top);
			Size		= new System.Drawing.Size(dormerioRect.Width, dormerioRect.Height);
		}

		/// <summary>
		/// Virtuelle Funktion
		/// Zb.: 
		/// m_Data = new TestData();
		/// m_Data.FillPrivateArray();
		/// m_Data.FillAllPrivateArray();
		/// baseDLG_Ctrl1.SetDataClass(m_Data, m_StrTable);
		/// </summary>
		protected virtual void SetAdditionalParameters_Load()
		{
			// The base version needs m_Data assigned before the dialog loads.
			m_Data.FillPrivateArray();
			m_Data.FillAllPrivateArray();
			baseDLG_Ctrl1.SetDataClass(m_Data, m_StrTable);
		}
		#endregion

		#region Vom Designer generierter Code
		/// <summary>
		/// Erforderliche Methode für die Designerunterstützung. 
		/// Der Inhalt der Methode darf nicht mit dem Code-Editor geändert werden.
		/// </summary>
		private void InitializeComponent()
		{
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(BaseFormDlg));
			this.baseDLG_Ctrl1 = new Dormebex.DordaVik.UserControls.BaseDLG_Ctrl();
			this.SuspendLayout();
			// 
			// baseDLG_Ctrl1
			// 
			this.baseDLG_Ctrl1.AccessibleDescription = resources.GetString("baseDLG_Ctrl1.AccessibleDescription");
			this.baseDLG_Ctrl1.AccessibleName = resources.GetString("baseDLG_Ctrl1.AccessibleName");
			this.baseDLG_Ctrl1.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("baseDLG_Ctrl1.Anchor")));
			this.baseDLG_Ctrl1.AutoScroll = ((bool)(resources.GetObject("baseDLG_Ctrl1.AutoScroll")));
			this.baseDLG_Ctrl1.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("baseDLG_Ctrl1.AutoScrollMargin")));
			this.baseDLG_Ctrl1.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("baseDLG_Ctrl1.AutoScrollMinSize")));
			this.baseDLG_Ctrl1.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("baseDLG_Ctrl1.BackgroundImage")));
			this.baseDLG_Ctrl1.CancelButtonVisible = true;
			this.baseDLG_Ctrl1.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("baseDLG_Ctrl1.Dock")));
			this.baseDLG_Ctrl1.Enabled = ((bool)(resources.GetObject("baseDLG_Ctrl1.Enabled")));
			this.baseDLG_Ctrl1.FavoritVisible = true;
			this.baseDLG_Ctrl1.Font = ((System.Drawing.Font)(resources.GetObject("baseDLG_Ctrl1.Font")));
			this.baseDLG_Ctrl1.GrafikVisible = true;
			this.baseDLG_Ctrl1.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("baseDLG_Ctrl1.ImeMode")));
			this.baseDLG_Ctrl1.Location = ((System.Drawing.Point)(resources.GetObject("baseDLG_Ctrl1.Location")));
			this.baseDLG_Ctrl1.Name = "baseDLG_Ctrl1";
			this.baseDLG_Ctrl1.OKButtonVisible = true;
			this.baseDLG_Ctrl1.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("baseDLG_Ctrl1.RightToLeft")));
			this.baseDLG_Ctrl1.Size = ((System.Drawing.Size)(resources.GetObject("baseDLG_Ctrl1.Size")));
			this.baseDLG_Ctrl1.TabIndex = ((int)(resources.GetObject("baseDLG_Ctrl1.TabIndex")));
			this.baseDLG_Ctrl1.TreeVisible = true;
			this.baseDLG_Ctrl1.Visible = ((bool)(resources.GetObject("baseDLG_Ctrl1.Visible")));
			this.baseDLG_Ctrl1.BaseDLG_OK_ButtonSelected += new Dormebex.DordaVik.UserControls.BaseDLG_Ctrl.BaseDLG_OK_ButtonSelectedDelegate(this.baseDLG_Ctrl1_BaseDLG_OK_ButtonSelected);
			this.baseDLG_Ctrl1.BaseDLG_Cancel_ButtonSelected += new Dormebex.DordaVik.UserControls.BaseDLG_Ctrl.BaseDLG_Cancel_ButtonSelectedDelegate(this.baseDLG_Ctrl1_BaseDLG_Cancel_ButtonSelected);
			// 
			// BaseFormDlg
			// 
			this.AccessibleDescription = resources.GetString("$this.AccessibleDescription");
			this.AccessibleName = resources.GetString("$this.AccessibleName");
			this.AutoScaleBaseSize = ((System.Drawing.Size)(resources.GetObject("$this.AutoScaleBaseSize")));
			this.AutoScroll = ((bool)(resources.GetObject("$this.AutoScroll")));
			this.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("$this.AutoScrollMargin")));
			this.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("$this.AutoScrollMinSize")));
			this.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("$this.BackgroundImage")));
			this.ClientSize = ((System.Drawing.Size)(resources.GetObject("$this.ClientSize")));
			this.Controls.Add(this.baseDLG_Ctrl1);
			this.Enabled = ((bool)(resources.GetObject("$this.Enabled")));
			this.Font = ((System.Drawing.Font)(resources.GetObject("$this.Font")));
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow;
			this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
			this.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("$this.ImeMode")));
			this.Location = ((System.Drawing.Point)(resources.GetObject("$this.Location")));
			this.MaximumSize = ((System.Drawing.Size)(resources.GetObject("$this.MaximumSize")));
			this.MinimumSize = ((System.Drawing.Size)(resources.GetObject("$this.MinimumSize")));
			this.Name = "BaseFormDlg";
			this.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("$this.RightToLeft")));
			this.ShowInTaskbar = false;
			this.StartPosition = ((System.Windows.Forms.FormStartPosition)(resources.GetObject("$this.StartPosition")));
			this.Text = resources.GetString("$this.Text");
			this.Closing += new System.ComponentModel.CancelEventHandler(this.BaseFormDlg_Closing);
			this.Load += new System.EventHandler(this.BaseFormDlg_Load);
			this.ResumeLayout(false);

		}
		#endregion
	}
}
