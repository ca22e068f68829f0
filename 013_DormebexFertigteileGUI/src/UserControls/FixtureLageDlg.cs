/*
 * Hosts a BaseDLG_Ctrl property grid bound to a DlgFixtureLage_Data object, with a TempDarstellung
 * preview placed in the control's graphic panel. The constructor creates and wires the controls.
 * Load restores the window bounds from a per-user registry key, or fits the window to its Owner
 * when that key does not exist; it then fills and binds the data and draws the preview. Selecting
 * a grid row tells the preview which of six position or rotation values is active and redraws it.
 * Closing writes the bounds and the control's own state back to the same key.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;
using System.Drawing;
using System.Resources;

using Microsoft.Win32;

using Dormebex.FertigteileGUI.PG_Data;
using Dormebex.DordaVik.PG_Data;
using Dormebex.DordaVik.UserControls;
using Dormebex.Interfaces;

namespace Dormebex.FertigteileGUI.UserControls
{
   /// <summary>
   /// Dialog for the position of a fixture.
   /// </summary>
   public class FixtureLageDlg : Form
   {
      // Components-BaseClass to drag and resize the form  
      private System.ComponentModel.Container components = null;

      /// <summary>
      /// Grid host with OK and Cancel buttons; it is created in the constructor, not in
      /// InitializeComponent.
      /// </summary>
      private BaseDLG_Ctrl FixtureLage_ctrl;

      /// <summary>
      /// Preview drawn from m_ParamDlg.FixtureLage_Data; its m_gridItem is set from the grid
      /// selection.
      /// </summary>
      private TempDarstellung tempDarstellung;

      //registry key
      private string m_regPath;

      /// the DataClass             die übermittelten Parameter und Ergebnisse 
      public DlgFixtureLage_Data m_ParamDlg;


      public FixtureLageDlg()
      {
         // Required for Windows Form Designer support
         InitializeComponent();

         //get path for saving the form´s size
         string sPath = NemAll_Reg.NSYST_GetResRegBaseStr();
         // Per-user key, read in Load and written in Closing, so bounds and control state carry
         // over between openings.
         m_regPath = sPath + @"\IxsaVex\FixtureLageDlg";

         // Init Data Class
         m_ParamDlg = new DlgFixtureLage_Data();

         // Init Control
         FixtureLage_ctrl = new BaseDLG_Ctrl();

         // Init Objekt Picboxes
         tempDarstellung = new TempDarstellung();

         // Layout stays suspended while the child controls are configured and added, and resumes
         // once the grid control is in place.
         this.SuspendLayout();

         //Shutdown der Buttons "Favoriten" & Werkzeugansicht
         FixtureLage_ctrl.CancelButtonVisible = true;
         FixtureLage_ctrl.Dock = System.Windows.Forms.DockStyle.Fill;
         FixtureLage_ctrl.FavoritVisible = false;
         FixtureLage_ctrl.GrafikVisible = true;
         FixtureLage_ctrl.Location = new System.Drawing.Point(0, 0);
         FixtureLage_ctrl.Name = "FixtureLage_ctrl";
         FixtureLage_ctrl.OKButtonVisible = true;
         FixtureLage_ctrl.Size = new Size(376, 568);
         FixtureLage_ctrl.TabIndex = 0;
         FixtureLage_ctrl.TreeVisible = false;

         // ## Delegates ##
         FixtureLage_ctrl.BaseDLG_OK_ButtonSelected += 
            new BaseDLG_Ctrl.BaseDLG_OK_ButtonSelectedDelegate(OK_ButtonSelected);
         FixtureLage_ctrl.BaseDLG_Cancel_ButtonSelected += 
            new BaseDLG_Ctrl.BaseDLG_Cancel_ButtonSelectedDelegate(Cancel_ButtonSelected);
         
         // ## Graphic ##
         tempDarstellung.Dock = DockStyle.Fill;
         tempDarstellung.BackColor = SystemColors.Info;
         tempDarstellung.Location = new System.Drawing.Point(0, 0);
         tempDarstellung.Name = "Grafik_panel";
         tempDarstellung.Size = new System.Drawing.Size(536, 294);       
         // Replaces anything the graphic panel already holds with the preview.
         FixtureLage_ctrl.GraphicPanel.Controls.Clear();
         FixtureLage_ctrl.GraphicPanel.Controls.Add(tempDarstellung);

         //SelectedItem des Grids
         FixtureLage_ctrl.PGTab_Panel.SelectedGIChanged += 
            new BasePG_Ctrl.SelectedGridItemChanged(this.PGTab_Panel_SelectedGIChanged);

         this.Controls.Add(FixtureLage_ctrl);
         this.ResumeLayout(false);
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
     
 
      #region Component Designer generated code
      /// <summary>
      /// Required method for Designer support - do not modify
      /// the contents of this method with the code editor.
      /// </summary>
      private void InitializeComponent()
      {
         this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
         this.ClientSize = new System.Drawing.Size(376, 561);
         this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow;
         this.Name = "FixtureLageDlg";
         this.ShowInTaskbar = false;
         this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
         this.Closing += new System.ComponentModel.CancelEventHandler(this.FixtureLageDlg_Closing);

         this.Load += new EventHandler(FixtureLageDlg_Load);
      }
      #endregion
     
      private void FixtureLageDlg_Load(object sender, EventArgs e)
      {
         // OpenSubKey returns null when the key does not exist yet, for example before the first
         // Closing.
         RegistryKey curUserKey = Registry.CurrentUser.OpenSubKey(m_regPath);

         // With saved bounds each of the four values is restored. Without them the form takes the
         // owner's width and client height, so the dialog needs its Owner set.
         if (curUserKey != null)
         {
            // The int casts rely on Closing having stored integers; a missing single value falls
            // back to the current bound.
            this.Left =  (int)curUserKey.GetValue("Left", this.Left);
            this.Top =  (int)curUserKey.GetValue("Top", this.Top);
            this.Height =  (int)curUserKey.GetValue("Height", this.Height);
            this.Width = (int)curUserKey.GetValue("Width", this.Width);
         }
         else
         {
            //set size of form to owner-size
            this.Location =  new Point(Owner.Left, Owner.Bottom - Owner.ClientSize.Height);
            this.Size =  new Size(Owner.Size.Width, Owner.ClientSize.Height);
         }

         //Shutdown der Favoriten
         FixtureLage_ctrl.GrafikVisible = true;
         FixtureLage_ctrl.FavoritVisible = false;
        
         // Prepares the data before it is handed to the grid below.
         m_ParamDlg.FillPrivateArray();

         // Datenklasse setzen
         FixtureLage_ctrl.SetDataClass(m_ParamDlg, StringTables.HelpStringTbl.IxsaVex_StrTable);

         // Control state is restored only from an existing key; on first use the control keeps its
         // defaults.
         if (null != curUserKey)
         {
            FixtureLage_ctrl.Loading(curUserKey);
         }

         //Darstellung Initialisierung
         tempDarstellung.AktuelleBauteilDarstellen(m_ParamDlg.FixtureLage_Data);
      }

      private void FixtureLageDlg_Closing(object sender, CancelEventArgs e)
      {
         // CreateSubKey opens the key or creates it, so the next Load finds the saved bounds.
         RegistryKey curUserKey = Registry.CurrentUser.CreateSubKey(m_regPath);

         curUserKey.SetValue("Height", this.Height);
         curUserKey.SetValue("Width", this.Width);
         curUserKey.SetValue("Left", this.Left);
         curUserKey.SetValue("Top", this.Top);         

         // The grid control stores its own settings in the same key.
         FixtureLage_ctrl.Closing(curUserKey);
      }


      /// <summary>
      /// Methode Cancel-Button
      /// </summary>
      private void Cancel_ButtonSelected()
      {
         // DialogResult is set before Close so the caller can read the outcome; Closing still
         // saves the bounds.
         this.DialogResult = DialogResult.Cancel;
         this.Close();
      }//Cancel_ButtonSelected

      
      /// <summary>
      /// Methode OK-Button
      /// </summary>
      private void OK_ButtonSelected( AllDataBaseClass _adc )
      {
         // The caller reads the edited values through the public m_ParamDlg once the dialog has
         // closed.
         this.DialogResult = DialogResult.OK;
         this.Close();
      }//OK_ButtonSelected


//-------------------------------------------- interne Methoden ------------------------------------------------

      private void PGTab_Panel_SelectedGIChanged(object sender, SelectedGridItemChangedEventArgs e)
      {
         // Rows without a property descriptor, such as category rows, give an empty name that
         // matches no case.
         string propName = e.NewSelection.PropertyDescriptor != null ? e.NewSelection.PropertyDescriptor.Name : string.Empty;            

         // X, Y and Z map to 1–3 and RotationX to RotationZ to 4–6, so selecting RotationY sets 5.
         // Any other property leaves m_gridItem at its previous value.
         switch (propName)
         {
            case "X":
               tempDarstellung.m_gridItem = 1;
               break;

            case "Y":
               tempDarstellung.m_gridItem = 2;
               break;

            case "Z":
               tempDarstellung.m_gridItem = 3;
               break;

            case "RotationX":
               tempDarstellung.m_gridItem = 4;
               break;

            case "RotationY":
               tempDarstellung.m_gridItem = 5;
               break;

            case "RotationZ":
               tempDarstellung.m_gridItem = 6;
               break;            
         }

         // The preview is redrawn on every selection change, even when m_gridItem did not change.
         tempDarstellung.AktuelleBauteilDarstellen(m_ParamDlg.FixtureLage_Data);
      }



   }//Dlg
}//namespace
