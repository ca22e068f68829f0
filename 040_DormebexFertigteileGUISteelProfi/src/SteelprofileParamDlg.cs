/*
 * Shows a dialog that edits steel profile parameters in a property grid, with a preview drawing
 * below it. The constructor sets the UI culture, loads the string table, binds the grid to a
 * PG_SteelProfileParam_Data and picks the titles from the static DlgType. Load restores the window
 * geometry, splitter height and help visibility from a per-user registry key, and Closing writes
 * them back. Each grid value change rebuilds the preview from the profile, mirror, double and turn
 * settings, and creates the preview document on first use. OK, Cancel and Escape unbind the grid,
 * set DialogResult and close.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using Dormebex.Interfaces;
using Dormebex.UserControl.NemPropertyPage;
using Dormebex.NBase.View;
using Dormebex.Resource;
using Dormebex.Fertigteile.Shared.Profile;
using System.Drawing.Drawing2D;
using System.Globalization;
using System.Threading;
using System.Reflection;
using System.Drawing.Text;
using Microsoft.Win32;
using NemAll_Reg = Dormebex.Interfaces.NemAll_Reg;
using NemAll_UtilityLanguage = Dormebex.Interfaces.NemAll_UtilityLanguage;


namespace Dormebex.FertigteileGUI.SteelProfileGUI
{	
	public class SteelprofileParamDlg : Form
	{
		private Panel panel_Grid;
		private Splitter splitter1;
		private Panel panel_Pic;
    private Button btnCancel;
    private Button btnOK;
    private SteelProfile_View panel_Pic_In;

    private Panel panel_Grid_In;


    #region statische Member
    /// <summary>
    /// Read only in the constructor, so it must be set before the dialog is created;
    /// Steelprofile_Modify selects the modify titles, and every other value selects the
    /// placement-parameter titles.
    /// </summary>
    static public DialogType DlgType = DialogType.Undefiniert;
    #endregion
    
    #region Members
    /// <summary>
    /// Replaced by SetLanguage each time a dialog is constructed, so all instances share the most
    /// recently loaded table.
    /// </summary>
    public static NemStringTable STR_TABLE;
    #endregion

    #region Properties
    public PG_SteelProfileParam_Data pg_SteelProfParam;

    #endregion

    private Dormebex.UserControl.ElsatraPropertyPage.ElsatraPG_Title_UC lbl_pgName;
    private Dormebex.DordaVik.UserControls.BasePG_Ctrl steelProfilePG_Ctrl1;

    private System.ComponentModel.Container components = null;

    /// <summary>
    /// Per-user registry subkey shared by Load (read) and Closing (write).
    /// </summary>
    string m_regPath;

		public SteelprofileParamDlg()
		{
			//
			// Erforderlich f?r die Windows Form-Designerunterst?tzung
			//
      SetLanguage();
      pg_SteelProfParam = new PG_SteelProfileParam_Data();
			InitializeComponent();

      // Overrides the designer's IsActiv=false and DrawArrows=true.
      lbl_pgName.IsActiv=true;
      lbl_pgName.DrawArrows=false;
        
      if (DlgType == DialogType.Steelprofile_Modify)
      {
        lbl_pgName.TitleBoxName = STR_TABLE.GetString("IDS_STAHLPROFIL");
        this.Text = STR_TABLE.GetString("IDS_STAHLPROFIL_MODI");
      }
      else
      {
        lbl_pgName.TitleBoxName = STR_TABLE.GetString("IDS_STAHLPROFIL_VERLEGEPARAMETER");
        this.Text = STR_TABLE.GetString("IDS_STAHLPROFIL_PARAM");
      }

      this.steelProfilePG_Ctrl1.PropGrid.NemPG_SelectedObject = this.pg_SteelProfParam;
      this.steelProfilePG_Ctrl1.PropGrid.PropertySort = PropertySort.NoSort; 
      string resFolderName   = NemAll_Reg.NSYST_GetResRegBaseStr();  // abh. vom Ausbaustand
			m_regPath = resFolderName + "\\SteelProfileGUI\\SteelProfileManu_Dlg"; 

		}

		/// <summary>
		/// Die verwendeten Ressourcen bereinigen.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				if(components != null)
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}
		
		#region Vom Windows Form-Designer generierter Code
		/// <summary>
		/// Erforderliche Methode f?r die Designerunterst?tzung.
		/// Der Inhalt der Methode darf nicht mit dem Code-Editor ge?ndert werden.
		/// </summary>
		private void InitializeComponent()
		{
      this.panel_Grid = new System.Windows.Forms.Panel();
      this.panel_Grid_In = new System.Windows.Forms.Panel();
      this.steelProfilePG_Ctrl1 = new Dormebex.DordaVik.UserControls.BasePG_Ctrl();
      this.lbl_pgName = new Dormebex.UserControl.ElsatraPropertyPage.ElsatraPG_Title_UC();
      this.splitter1 = new System.Windows.Forms.Splitter();
      this.panel_Pic = new System.Windows.Forms.Panel();
      this.panel_Pic_In = new Dormebex.FertigteileGUI.SteelProfileGUI.SteelProfile_View();
      this.btnCancel = new System.Windows.Forms.Button();
      this.btnOK = new System.Windows.Forms.Button();
      this.panel_Grid.SuspendLayout();
      this.panel_Grid_In.SuspendLayout();
      this.panel_Pic.SuspendLayout();
      this.SuspendLayout();
      // 
      // panel_Grid
      // 
      this.panel_Grid.Controls.Add(this.panel_Grid_In);
      this.panel_Grid.Dock = System.Windows.Forms.DockStyle.Top;
      this.panel_Grid.Location = new System.Drawing.Point(0, 0);
      this.panel_Grid.Name = "panel_Grid";
      this.panel_Grid.Size = new System.Drawing.Size(492, 200);
      this.panel_Grid.TabIndex = 0;
      // 
      // panel_Grid_In
      // 
      this.panel_Grid_In.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
      this.panel_Grid_In.Controls.Add(this.steelProfilePG_Ctrl1);
      this.panel_Grid_In.Controls.Add(this.lbl_pgName);
      this.panel_Grid_In.Location = new System.Drawing.Point(4, 5);
      this.panel_Grid_In.Name = "panel_Grid_In";
      this.panel_Grid_In.Size = new System.Drawing.Size(484, 195);
      this.panel_Grid_In.TabIndex = 0;
      // 
      // steelProfilePG_Ctrl1
      // 
      this.steelProfilePG_Ctrl1.Dock = System.Windows.Forms.DockStyle.Fill;
      this.steelProfilePG_Ctrl1.Location = new System.Drawing.Point(0, 24);
      this.steelProfilePG_Ctrl1.Name = "steelProfilePG_Ctrl1";
      this.steelProfilePG_Ctrl1.Size = new System.Drawing.Size(484, 171);
      this.steelProfilePG_Ctrl1.TabIndex = 1;
      this.steelProfilePG_Ctrl1.PGItemValueChange += new Dormebex.DordaVik.UserControls.BasePG_Ctrl.PropertyGridItemValueChange(this.steelProfilePG_Ctrl1_PGItemValueChange);
      // 
      // lbl_pgName
      // 
      this.lbl_pgName.BackColor = System.Drawing.SystemColors.Control;
      this.lbl_pgName.Dock = System.Windows.Forms.DockStyle.Top;
      this.lbl_pgName.DrawArrows = true;
      this.lbl_pgName.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
      this.lbl_pgName.IsActiv = false;
      this.lbl_pgName.Location = new System.Drawing.Point(0, 0);
      this.lbl_pgName.Name = "lbl_pgName";
      this.lbl_pgName.Size = new System.Drawing.Size(484, 24);
      this.lbl_pgName.TabIndex = 0;
      this.lbl_pgName.TitleBoxName = "NemPG_Title_UC";
      this.lbl_pgName.MouseDown += new System.Windows.Forms.MouseEventHandler(this.lbl_pgName_MouseDown);
      // 
      // splitter1
      // 
      this.splitter1.Dock = System.Windows.Forms.DockStyle.Top;
      this.splitter1.Location = new System.Drawing.Point(0, 200);
      this.splitter1.Name = "splitter1";
      this.splitter1.Size = new System.Drawing.Size(492, 5);
      this.splitter1.TabIndex = 1;
      this.splitter1.TabStop = false;
      // 
      // panel_Pic
      // 
      this.panel_Pic.Controls.Add(this.panel_Pic_In);
      this.panel_Pic.Controls.Add(this.btnCancel);
      this.panel_Pic.Controls.Add(this.btnOK);
      this.panel_Pic.Dock = System.Windows.Forms.DockStyle.Fill;
      this.panel_Pic.Location = new System.Drawing.Point(0, 205);
      this.panel_Pic.Name = "panel_Pic";
      this.panel_Pic.Size = new System.Drawing.Size(492, 323);
      this.panel_Pic.TabIndex = 2;
      // 
      // panel_Pic_In
      // 
      this.panel_Pic_In.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
      this.panel_Pic_In.BackColor = System.Drawing.Color.White;
      this.panel_Pic_In.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
      this.panel_Pic_In.Location = new System.Drawing.Point(4, 0);
      this.panel_Pic_In.Name = "panel_Pic_In";
      this.panel_Pic_In.Size = new System.Drawing.Size(484, 272);
      this.panel_Pic_In.TabIndex = 17;
      this.panel_Pic_In.Resize += new System.EventHandler(this.panel_Pic_In_Resize);
      // 
      // btnCancel
      // 
      this.btnCancel.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
      this.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System;
      this.btnCancel.ImeMode = System.Windows.Forms.ImeMode.NoControl;
      this.btnCancel.Location = new System.Drawing.Point(404, 288);
      this.btnCancel.Name = "btnCancel";
      this.btnCancel.Size = new System.Drawing.Size(80, 25);
      this.btnCancel.TabIndex = 16;
      this.btnCancel.Text = "Abbrechnen";
      this.btnCancel.Click += new System.EventHandler(this.btnCancel_Click);
      // 
      // btnOK
      // 
      this.btnOK.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
      this.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.System;
      this.btnOK.ImeMode = System.Windows.Forms.ImeMode.NoControl;
      this.btnOK.Location = new System.Drawing.Point(308, 288);
      this.btnOK.Name = "btnOK";
      this.btnOK.Size = new System.Drawing.Size(80, 25);
      this.btnOK.TabIndex = 15;
      this.btnOK.Text = "OK";
      this.btnOK.Click += new System.EventHandler(this.btnOK_Click);
      // 
      // SteelprofileParamDlg
      // 
      this.ClientSize = new System.Drawing.Size(492, 528);
      this.Controls.Add(this.panel_Pic);
      this.Controls.Add(this.splitter1);
      this.Controls.Add(this.panel_Grid);
      this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow;
      this.MaximizeBox = false;
      this.MinimizeBox = false;
      this.Name = "SteelprofileParamDlg";
      this.ShowInTaskbar = false;
      this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
      this.Closing += new System.ComponentModel.CancelEventHandler(this.SteelprofileParamDlg_Closing);
      this.Load += new System.EventHandler(this.SteelprofileParamDlg_Load);
      this.panel_Grid.ResumeLayout(false);
      this.panel_Grid_In.ResumeLayout(false);
      this.panel_Pic.ResumeLayout(false);
      this.ResumeLayout(false);

    }
    #endregion


    #region Methods

    private void SetLanguage()
    {
      string cultureName;
      // Language 0 maps to "de" and 1 to "en"; any other value falls back to "de".
      switch(NemAll_UtilityLanguage.ll_get_language())
      {
        case 0: cultureName="de";
          break;
        case 1: cultureName="en";
          break;
        default: cultureName="de";
          break;
      }
      // The culture is set before the string table is created, so its lookups resolve in that
      // language.
      Thread.CurrentThread.CurrentUICulture = new CultureInfo(cultureName);

      STR_TABLE = new NemStringTable(Assembly.GetExecutingAssembly(), "SteelProfileGUIStringTable");
    }
    
    private void btnOK_Click(object sender, EventArgs e)
    {
      // OK, Cancel and Escape all unbind the grid before setting the result and closing.
      this.steelProfilePG_Ctrl1.PropGrid.NemPG_SelectedObject = null;
      DialogResult = DialogResult.OK;
      Close();
    }

    private void btnCancel_Click(object sender, EventArgs e)
    {
      this.steelProfilePG_Ctrl1.PropGrid.NemPG_SelectedObject = null;
      DialogResult = DialogResult.Cancel;
      Close();
    }

    protected override bool ProcessCmdKey(ref Message msg, Keys keyData)
    {

      // Returning true marks Escape as handled, so the base class never processes it.
      if (keyData == (Keys.Escape) )
      {
        this.steelProfilePG_Ctrl1.PropGrid.NemPG_SelectedObject = null;
        DialogResult = DialogResult.Cancel;
        Close();
        return true;
      }
      return base.ProcessCmdKey(ref msg, keyData);
    }

    private void lbl_pgName_MouseDown(object sender, MouseEventArgs e)
    {
      // Only a return value of 1 toggles the grid's help pane; any other value leaves it
      // unchanged.
      int titlebringtoorderdlgumtoclick = this.lbl_pgName.title_Click(e);

      if (titlebringtoorderdlgumtoclick!=1)
        return;

      this.steelProfilePG_Ctrl1.PropGrid.HelpVisible = !this.steelProfilePG_Ctrl1.PropGrid.HelpVisible;

      return;
    }

    private void steelProfilePG_Ctrl1_PGItemValueChange(object sender, PropertyValueChangedEventArgs e)
    {
      // An existing document is emptied before refilling. Otherwise a new document is created and
      // the panel is registered as its view before the fill, so UpdateAllViews reaches it.
      if(this.panel_Pic_In.Document!=null)
      {
        this.panel_Pic_In.Document.DeleteContents();
        this.panel_Pic_In.Document.FillBaseArray(pg_SteelProfParam.Steelprofile,
          pg_SteelProfParam.MirrorProfiles, pg_SteelProfParam.DoubleProfiles, pg_SteelProfParam.TurnProfile);
        this.panel_Pic_In.Document.UpdateAllViews(null);
      }
      else
      {
        SteelProfile_Doc newDoc = new SteelProfile_Doc();
        newDoc.m_ViewList.Add(this.panel_Pic_In);
        this.panel_Pic_In.Document = newDoc;
        this.panel_Pic_In.Document.FillBaseArray(pg_SteelProfParam.Steelprofile,
          pg_SteelProfParam.MirrorProfiles, pg_SteelProfParam.DoubleProfiles, pg_SteelProfParam.TurnProfile);
        this.panel_Pic_In.Document.UpdateAllViews(null);
      }

    }

    private void SteelprofileParamDlg_Load(object sender, System.EventArgs e)
    {
      // aus der Registry lesen

        RegistryKey wKey = Registry.CurrentUser.OpenSubKey(m_regPath);
        if (wKey != null)
        {
          // Closing stores these as ints, so they are read back with int casts. A missing value
          // keeps the designer's current size or position.
          this.Left = (int)wKey.GetValue("Left", this.Left);
          this.Top = (int)wKey.GetValue("Top", this.Top);
          this.Height = (int)wKey.GetValue("Height", this.Height);
          this.Width = (int)wKey.GetValue("Width", this.Width);
          // The grid panel's height is the splitter position, because the splitter is docked
          // directly below it.
          this.panel_Grid.Height = (int)wKey.GetValue("DlgLowerSplitter", this.panel_Grid.Height);

          if(this.steelProfilePG_Ctrl1.PropGrid!=null)
          {
            // A missing value defaults to 1, which shows help; only a stored 0 hides it.
            int helpvisible = (int)wKey.GetValue("HelpVisible", 1);
            this.steelProfilePG_Ctrl1.PropGrid.HelpVisible = (helpvisible == 0 ? false : true);
          }
        }

      // The grid was bound in the constructor, before the host's values set its rows' visibility;
      // Mono's grid builds its rows on binding, so they are built again here.
      this.steelProfilePG_Ctrl1.PropGrid.Refresh();

      this.btnOK.Text = STR_TABLE.GetString("IDS_OK");
      this.btnCancel.Text = STR_TABLE.GetString("IDS_CANCEL");
      
      // A Steelprofile of 0 skips the preview on load; the first grid edit builds it instead.
      // Unlike the value-change handler, this path does not call DeleteContents before filling.
      if(pg_SteelProfParam.Steelprofile!=0)
      {
        if( this.panel_Pic_In.Document != null )
        {
          this.panel_Pic_In.Document.FillBaseArray( pg_SteelProfParam.Steelprofile,
            pg_SteelProfParam.MirrorProfiles, pg_SteelProfParam.DoubleProfiles, pg_SteelProfParam.TurnProfile );
          this.panel_Pic_In.Document.UpdateAllViews( null );
        }
        else
        {
          SteelProfile_Doc newDoc = new SteelProfile_Doc();
          newDoc.m_ViewList.Add(this.panel_Pic_In);
          this.panel_Pic_In.Document = newDoc;
          this.panel_Pic_In.Document.FillBaseArray( pg_SteelProfParam.Steelprofile,
            pg_SteelProfParam.MirrorProfiles, pg_SteelProfParam.DoubleProfiles, pg_SteelProfParam.TurnProfile );
          this.panel_Pic_In.Document.UpdateAllViews( null );
        }
      }
    }

    /// <summary>
    /// CreateSubKey opens the key or creates it, so the next Load finds the values written here.
    /// </summary>
    private void SteelprofileParamDlg_Closing(object sender, System.ComponentModel.CancelEventArgs e)
    {
      // in die Registry schreiben

        RegistryKey wKey = Registry.CurrentUser.CreateSubKey(m_regPath);
        
        wKey.SetValue("Height", this.Height);
        wKey.SetValue("Width", this.Width);
        wKey.SetValue("Left", this.Left);
        wKey.SetValue("Top", this.Top);
        wKey.SetValue("DlgLowerSplitter", this.panel_Grid.Height);

        if(this.steelProfilePG_Ctrl1.PropGrid!=null)
          wKey.SetValue("HelpVisible", (this.steelProfilePG_Ctrl1.PropGrid.HelpVisible ? 1 : 0));
  }

    private void panel_Pic_In_Resize(object sender, System.EventArgs e)
    {
      // When the preview panel is resized, the title bar is repainted and the view redraws its
      // drawing.
      this.lbl_pgName.Refresh();
      this.panel_Pic_In.OnUpdate();
    }

    #endregion

  }


}
