/*
 * Modal property-grid editor for a shank's start and end anchorage lengths. EditValue acts only
 * when the value is PG_IngBauAnchoringLength_Data and the instance is a
 * PG_BewFreieFormSchenkel_Data. It builds start and end objects from the shank, fills them from
 * the base form's diameter, concrete grade, cover and steel grade through
 * InitializeSchenkellaenge, shows SchenkellangeAnfEnd_Dlg, and on OK assigns new objects built
 * from the dialog's results back to the shank. The value passed in is always returned unchanged;
 * the edit itself is carried by the shank's AnfangSchenkel and EndSchenkel properties.
 */
using System;
using System.Drawing.Design;
using System.Windows.Forms;
using System.Windows.Forms.Design;
using System.Security.Permissions;
using System.ComponentModel;
using Dormebex.UITypeEditors;
using Dormebex.NP_FFBew2000;
using Dormebex.SyvoLix;
using Dormebex.SyvoLix.PG_Data;

namespace Dormebex.NP_FFBew2000
{
    public class Editor_SchenkellangeEnde : Editor_PaintBitmap
    {
        public Editor_SchenkellangeEnde()
            : base()
        {
        }

        [PermissionSetAttribute(SecurityAction.Demand, Name = "FullTrust")]
        public override UITypeEditorEditStyle GetEditStyle(ITypeDescriptorContext context)
        {
            return UITypeEditorEditStyle.Modal;
        }


        [PermissionSetAttribute(SecurityAction.Demand, Name = "FullTrust")]
        public override object EditValue(ITypeDescriptorContext context, IServiceProvider provider, object value)
        {
            // Any other value type is handed back without showing a dialog.
            if (value.GetType() != typeof(PG_IngBauAnchoringLength_Data)) return value;

            IWindowsFormsEditorService Form = (IWindowsFormsEditorService)provider.GetService(typeof(IWindowsFormsEditorService));
            if (Form != null && context.Instance is PG_BewFreieFormSchenkel_Data)
            {
                PG_BewFreieFormSchenkel_Data pgData = (PG_BewFreieFormSchenkel_Data)context.Instance;
                PG_BewBaseForm_Data data = pgData.BaseFormData;
                double durchmesser = pgData.EisenLange;
                // The dialog works on these new objects; the shank's own properties are reassigned
                // only after OK.
                PG_IngBauAnchoringLength_Data pgAnchLengthA = new PG_IngBauAnchoringLength_Data(pgData.AnfangSchenkel);
                PG_IngBauAnchoringLength_Data pgAnchLengthE = new PG_IngBauAnchoringLength_Data(pgData.EndSchenkel);

                // Without base form data the two objects reach the dialog as built from the shank,
                // without recalculation.
                if (data != null)
                {
                    InitializeSchenkellaenge(data, pgAnchLengthA, true);
                    InitializeSchenkellaenge(data, pgAnchLengthE, false);
                }



                SchenkellangeAnfEnd_Dlg Dlg = new SchenkellangeAnfEnd_Dlg(

                        durchmesser,
                        pgAnchLengthA,
                        pgAnchLengthE);
                
                // The efmanf_2 and efmend_2 pair brackets the modal dialog; efmend_2 runs once
                // ShowDialog has returned.
                Dormebex.Interfaces.mallpl.efmanf_2(IntPtr.Zero, 0x1a8c);
                Form.ShowDialog(Dlg);
                Dormebex.Interfaces.mallpl.efmend_2(IntPtr.Zero);
                
                if (Dlg.DialogResult == System.Windows.Forms.DialogResult.OK)
                {
                    // New objects are built from the dialog's results before they are assigned to
                    // the shank.
                    pgData.AnfangSchenkel = new PG_IngBauAnchoringLength_Data( Dlg.AnfangSchenkel);
                    pgData.EndSchenkel = new PG_IngBauAnchoringLength_Data(Dlg.EndSchenkel);
                }
            }
            return value;
        }

        /// <summary>
        /// Copies the base form's inputs into one anchorage object and recalculates it. The anfang
        /// flag picks the start or end concrete cover. DialogUpdate is held false while the inputs
        /// are set and is turned back on before CalculateAnchorageLength runs.
        /// </summary>
        private void InitializeSchenkellaenge(PG_BewBaseForm_Data data, PG_IngBauAnchoringLength_Data AnchLengthData, bool anfang)
        {
            AnchLengthData.DialogUpdate = false;
            AnchLengthData.Durchmesser = data.Durchmesser;
            AnchLengthData.Betonguete = data.BetonGuete;
            if (anfang)
            {
                AnchLengthData.concrete_cover = data.BetondeckungAnfang;
            }
            else
            {
                AnchLengthData.concrete_cover = data.BetondeckungEnde;
            }
            AnchLengthData.Stahlguete = data.StahlGuete;
            AnchLengthData.DialogUpdate = true;
            

            AnchLengthData.CalculateAnchorageLength();

            // A length below 1.0 counts as unset and is replaced by the calculated one; for
            // example 0 becomes calculate_length, while 250 is kept.
            if (AnchLengthData.length < 1.0) AnchLengthData.length = AnchLengthData.calculate_length;

        }

    }
}
