using System;
using System.ComponentModel;
using System.Drawing.Design;
using System.Windows.Forms;
using System.Windows.Forms.Design;

using Dormebex.FertigteileGUI.Forms;
using Dormebex.FertigteileGUI.IxsaVex;
using Dormebex.FertigteileGUI.PG_Data;
using Dormebex.FertigteileGUI.UserControls;

namespace Dormebex.FertigteileGUI.Editors
{
   static class EditorDialog
   {
      /// <summary>Shows the dialog through the grid's editor service (the grid's form is its owner).</summary>
      public static DialogResult Show(IServiceProvider provider, Form dlg)
      {
         IWindowsFormsEditorService service = provider == null ? null : (IWindowsFormsEditorService)provider.GetService(typeof(IWindowsFormsEditorService));
         return service != null ? service.ShowDialog(dlg) : dlg.ShowDialog(Form.ActiveForm);
      }
   }

   /// <summary>
   /// Opens the opening-edge reinforcement dialog (BewRandReinfDlg) on a copy of the grid's value;
   /// on OK the dialog's result replaces the value.
   /// </summary>
   public class Editor_BewRandReinf : UITypeEditor
   {
      public override UITypeEditorEditStyle GetEditStyle(ITypeDescriptorContext context)
      {
         return UITypeEditorEditStyle.Modal;
      }

      public override object EditValue(ITypeDescriptorContext context, IServiceProvider provider, object value)
      {
         BewRandEinf_Data data = value as BewRandEinf_Data;
         if (data == null)
            return value;
         using (BewRandReinfDlg dlg = new BewRandReinfDlg(data))
         {
            if (EditorDialog.Show(provider, dlg) == DialogResult.OK)
               return dlg.m_BewRandEinf_Data;
         }
         return value;
      }
   }

   /// <summary>
   /// Opens the fixture position dialog (FixtureLageDlg) on a copy of the grid's position; on OK
   /// the changed position is copied into the value.
   /// </summary>
   public class Editor_FixtureLage : UITypeEditor
   {
      public override UITypeEditorEditStyle GetEditStyle(ITypeDescriptorContext context)
      {
         return UITypeEditorEditStyle.Modal;
      }

      public override object EditValue(ITypeDescriptorContext context, IServiceProvider provider, object value)
      {
         PG_FixtureLage_Data lage = value as PG_FixtureLage_Data;
         if (lage == null)
            return value;
         using (FixtureLageDlg dlg = new FixtureLageDlg())
         {
            dlg.m_ParamDlg.FixtureLage_Data = new PG_FixtureLage_Data(lage);
            if (EditorDialog.Show(provider, dlg) == DialogResult.OK)
               lage.SetTheLageData(dlg.m_ParamDlg.FixtureLage_Data);
         }
         return value;
      }
   }
}
