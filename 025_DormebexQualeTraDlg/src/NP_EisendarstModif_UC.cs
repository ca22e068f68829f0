/*
 * A palette user control that configures its base class through overrides returning fixed values:
 * an XML config file name, a configuration path, a registry key, a string-table name, the
 * executing assembly as the string-table source, and an empty ini path. When asked to show the
 * selected item, it creates a data object, attaches its event handlers, initialises the graphics
 * from the configuration and string table, and then loads the pictures into the active graphic.
 * The remaining overrides are empty or pass straight to the base.
 */
using System;
using System.Drawing;
using System.Windows.Forms;


namespace Dormebex.QualeTraDlg
{
  public class NP_EisendarstModif_UC : Dormebex.DordaVik.UserControls.Palette_UserControl
  {
    private System.ComponentModel.IContainer components;

    #region public NP_EisendarstModif_UC()
    public NP_EisendarstModif_UC()
    {
      InitializeComponent();
    }
    #endregion


    #region protected override string SetConfigurationXMLFile()
    protected override string SetConfigurationXMLFile()
    {
      return "EisendarstModif_SVG_config.xml";
    }
    #endregion

    #region protected override string SetConfigurationPath()
    protected override string SetConfigurationPath()
    {
      return "NP_EisendarstModif";
    }
    #endregion


    #region protected override string SetIniFilesPath()
    protected override string SetIniFilesPath()
    {
      return string.Empty;
    }
    #endregion

    #region protected override string SetRegistryKey()
    protected override string SetRegistryKey()
    {
      return "NP_EisendarstModif";
    }
    #endregion

    #region protected override System.Reflection.Assembly SetAssemblyWithStringTable()
    protected override System.Reflection.Assembly SetAssemblyWithStringTable()
    {
      // GetExecutingAssembly returns the assembly that contains this control, so the string table
      // is looked up there.
      return System.Reflection.Assembly.GetExecutingAssembly();
    }
    #endregion

    #region protected override string SetStringTableName()
    protected override string SetStringTableName()
    {
      return "NP_EisendarstModif_StringTable";
    }
    #endregion


    #region public override void SetActualSelectedItemToUC()
    public override void SetActualSelectedItemToUC()
    {
      // Every call replaces DataClass with a new instance, and its handlers are attached through a
      // cast to the concrete type.
      this.DataClass = new Eisendarst_Modif.PG_EisendarstModif();
      ((Eisendarst_Modif.PG_EisendarstModif)this.DataClass).AddEventHandlers();

      // GRAFIK
      DLG_Ctrl.GrafikInitialisation(ConfigurationXMLFile, ConfigurationPath, StringTable);

      // This runs only after the graphics have been initialised from the file, path and string
      // table returned above.
      DLG_Ctrl.InitPictureInActiveGraphic_All();
    }
    #endregion

    #region protected override void InitializeDataClassDelegates()
    protected override void InitializeDataClassDelegates()
    {
    }
    #endregion


    private void NP_EisendarstModif_UC_Load(object sender, EventArgs e)
    {

    }


    #region protected override void tbFunctions_ButtonClick(object sender, ToolBarButtonClickEventArgs e)
    protected override void tbFunctions_ButtonClick(object sender, ToolBarButtonClickEventArgs e)
    {
      base.tbFunctions_ButtonClick(sender, e);
    }
    #endregion


    #region protected override void Dispose(bool disposing)
    /// <summary>
    /// The designer container is released only on explicit disposal and only when it exists; the
    /// base is always disposed afterwards.
    /// </summary>
    protected override void Dispose(bool disposing)
    {
      if (disposing && (components != null))
      {
        components.Dispose();
      }
      base.Dispose(disposing);
    }
    #endregion


    #region Component Designer generated code

    /// <summary>
    /// Sets font-based autoscaling with a 6 by 13 base size and wires Load to the empty handler.
    /// </summary>
    private void InitializeComponent()
    {
      this.SuspendLayout();
      // 
      // NP_EisendarstModif_UC
      // 
      this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
      this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
      this.Name = "NP_EisendarstModif_UC";
      this.Load += new System.EventHandler(this.NP_EisendarstModif_UC_Load);
      this.ResumeLayout(false);

    }
    #endregion

  }
}
