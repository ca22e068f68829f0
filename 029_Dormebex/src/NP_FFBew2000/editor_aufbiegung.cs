/*
 * Modal property-grid editor for a shank's bend-up angle or offset height, stored as a double. One
 * Aufbiegung_Dlg is created per editor and reused for every edit. Its data object's
 * ChangeValueInPG event is wired to DialogAccept(true, false), so edits made inside the dialog are
 * pushed into the shank while it is open. EditValue fills both the dialog data and a snapshot
 * (m_OrigAufbiegungData) from the shank, shows the dialog, and then applies the dialog data on OK
 * or the snapshot on cancel. The static ActivityType is shared by all instances, and while it is
 * Search the editor leaves values untouched.
 */
using System;
using System.Windows.Forms;
using System.Windows.Forms.Design;
using System.ComponentModel;
using System.Security.Permissions;
using System.Drawing.Design;
using Dormebex.UITypeEditors;
using Dormebex.NP_FFBew2000;
using Dormebex.SyvoLix;
using Dormebex.DordaVik.PG_Data;

namespace Dormebex.NP_FFBew2000
{
    public class Editor_Aufbiegung : Editor_PaintBitmap
    {
        Aufbiegung_Dlg m_Dlg;
        PG_Aufbiegung_PG_Data m_OrigAufbiegungData;
        PG_BewFreieFormSchenkel_Data m_SchenkelData;
        /// <summary>
        /// Static, so setting ActivityType switches the mode for every Editor_Aufbiegung at once.
        /// </summary>
        private static ActivityType m_ActivityType = ActivityType.Search;

        public static ActivityType ActivityType
        {
            get
            {
                return m_ActivityType;
            }
            set
            {
                m_ActivityType = value;
            }
        }

        public Editor_Aufbiegung()
            : base()
        {
            m_Dlg = new Aufbiegung_Dlg();
            m_OrigAufbiegungData = new PG_Aufbiegung_PG_Data();
            // Stays null until the first EditValue call, so a ChangeValueInPG event before then
            // changes nothing.
            m_SchenkelData = null;

            ((PG_Aufbiegung_Data)m_Dlg.m_Data).Aufbiegung_PG_Data.ChangeValueInPG += new ChangeValueInPGDelegate(Aufbiegung_PG_Data_ChangeValueInPG);
        }

        [PermissionSetAttribute(SecurityAction.Demand, Name = "FullTrust")]
        public override UITypeEditorEditStyle GetEditStyle(ITypeDescriptorContext context)
        {
            return UITypeEditorEditStyle.Modal;
        }


        [PermissionSetAttribute(SecurityAction.Demand, Name = "FullTrust")]
        public override object EditValue(ITypeDescriptorContext context, IServiceProvider provider, object value)
        {
            // Only double values are edited; anything else is returned as it came.
            if( value.GetType() != typeof( double ) ) return value;

            IWindowsFormsEditorService Form = (IWindowsFormsEditorService)provider.GetService(typeof(IWindowsFormsEditorService));
            if (Form != null && context.Instance is PG_BewFreieFormSchenkel_Data)
            {
                m_SchenkelData = (PG_BewFreieFormSchenkel_Data)context.Instance;

                // In Search mode m_SchenkelData is still recorded, but no dialog is shown and the
                // value is kept.
                if (m_ActivityType == ActivityType.Search)
                {
                    return value;
                }

                m_Dlg.SetSchenkelTyp(m_SchenkelData.SchenkelTyp_n);
                m_OrigAufbiegungData.SchenkelTyp = m_SchenkelData.SchenkelTyp_n;


                // DialogUpdate is held false while the shank copies its bend data into the
                // dialog's object and is set true afterwards; the snapshot below is filled the
                // same way.
                PG_Aufbiegung_PG_Data newAufbiegungData = ((PG_Aufbiegung_Data)(m_Dlg.m_Data)).Aufbiegung_PG_Data;
                newAufbiegungData.DialogUpdate = false;
                m_SchenkelData.InitializeAufbiegungDlg(newAufbiegungData);                
                newAufbiegungData.DialogUpdate = true;

                m_OrigAufbiegungData.DialogUpdate = false;
                m_SchenkelData.InitializeAufbiegungDlg(m_OrigAufbiegungData); 
                m_OrigAufbiegungData.DialogUpdate = true;

                Dormebex.Interfaces.mallpl.efmanf_2(IntPtr.Zero, 0x1a8f);
                Form.ShowDialog(m_Dlg);
                Dormebex.Interfaces.mallpl.efmend_2(IntPtr.Zero);

                if (m_Dlg.DialogResult == System.Windows.Forms.DialogResult.OK)
                {
                    // The returned double replaces the grid value: the angle for Aufbiegung, the
                    // height for Kroepfung, and 45.0 for any other shank type.
                    value = DialogAccept(true, true);
                }
                else
                {
                    // On cancel the snapshot is applied again, which undoes changes pushed live
                    // through ChangeValueInPG.
                    value = DialogAccept(false, true);
                }
            }
            return value;
        }

        private void Aufbiegung_PG_Data_ChangeValueInPG(object sender, ChangeValueInPGEventArgs e)
        {
            DialogAccept(true, false);
        }

        /// <summary>
        /// acccept selects dialog data or snapshot. fromEditValue decides whether Abbiegewinkel_n
        /// or Kropfungstisch_n is written here (live updates) or left to the grid through the
        /// returned value (EditValue). The default return is 45.0 when no shank is set or the type
        /// is neither Aufbiegung nor Kroepfung.
        /// </summary>
        private double DialogAccept(bool acccept, bool fromEditValue)
        {
            double retval = 45.0;
            if (m_SchenkelData != null)
            {
                PG_Aufbiegung_PG_Data newAufbiegungData;
                if (acccept)
                {
                    newAufbiegungData = ((PG_Aufbiegung_Data)(m_Dlg.m_Data)).Aufbiegung_PG_Data;
                }
                else
                {
                    newAufbiegungData = m_OrigAufbiegungData;
                }
                    


                if (m_SchenkelData.SchenkelTyp_n == SchenkelTyp.Aufbiegung)
                {                
                    // Aufbiegung uses only lange_A and winkel; Kroepfung below uses lange_A,
                    // lange_C and hohe.
                    m_SchenkelData.AufbiegungDlgBerueksichtigen(newAufbiegungData.lange_A);
                    retval = newAufbiegungData.winkel;
                    if (!fromEditValue)
                    {
                        m_SchenkelData.Abbiegewinkel_n = newAufbiegungData.winkel;
                    }
                }
                else if (m_SchenkelData.SchenkelTyp_n == SchenkelTyp.Kroepfung)
                {
                    double langeA = newAufbiegungData.lange_A;
                    double langeC = newAufbiegungData.lange_C;
                    double hohe = newAufbiegungData.hohe;
                    m_SchenkelData.KroepfungDlgBerueksichtigen(langeA, langeC, hohe);                    
                    retval = hohe;
                    if (!fromEditValue)
                    {
                        m_SchenkelData.Kropfungstisch_n = hohe;
                    }                    
                }                
            }
            return retval;
        }
    }
}
