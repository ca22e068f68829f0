/*
 * Holds two optional fixed values for a property grid, a diameter and a spacing, each switched on
 * by its own checkbox flag. Setting either flag reruns SetVisibility, which shows the matching
 * value row only while its flag is true. Setting Side reruns Set_Attributes, which swaps the label
 * and description string IDs of all four properties between the IDS_LE_ set for side 0 and the
 * IDS_QE_ set for any other value. Both constructors register the property commands before
 * computing visibility, then add a range check for the spacing.
 */
using System.ComponentModel;
using System.Resources;
using System.Drawing.Design;
using Dormebex.DordaVik.PG_Data;
using Dormebex.PropertyGrid.Commands;
using Dormebex.UITypeEditors;
using Dormebex.TypeConverters;
using Dormebex.FertigteileGUI.StringTables;
using Dormebex.Interfaces;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.TypeConverters.FertCatalog;

namespace Dormebex.FertigteileGUI.PG_Data
{
    [GlobalizedType(BaseName = "IxsaVexStringTable",
                  Properties_Sort = false)]
    public class PG_DurchmAbstdFix_Data : PG_BaseClass
    {
        #region Member Variables
        // Fester Durchmesser
        bool m_b_D_Fix;

        // Durchmesser 
        uint m_D1_Fix;

        // Fester Abstand
        bool m_b_A_Fix;

        // Abstand
        double m_A_Fix;

        // Man braucht die Seite: links oder rechts
        private int m_side;
        #endregion

        // Festr Durchmesser
        [Editor(typeof(Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor)),
        TypeConverter(typeof(Converter_CheckBox)),
        PropertyOrder(0), // erste Eigenschaft
        GlobalizedProperty(DisplayNameId = "IDS_LE_D_FIX",
                     DescriptionId = "IDS_LE_D_FIX_DESC",
                     CategoryOrder = 1)]
        public bool D_Fix
        {
            get { return m_b_D_Fix; }
            set { 
                m_b_D_Fix = value;
                // Runs after the field is stored, so the D1_Fix row is shown or hidden to match
                // the new value.
                this.SetVisibility();
            }
        }

        [TypeConverter(typeof(Converter_Durchmesser))]
        [PropertyGrResourcesType(NemGrRetFunc.IMG_FERTCAT)]
        [PropertyOrder(1), // zweite Eigenschaft
        GlobalizedProperty(DisplayNameId = "IDS_LE_D_FIX_VALUE",
                     DescriptionId = "IDS_LE_D_FIX_VALUE_DESC",
                     CategoryOrder = 1)]
        [Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
        public uint D1_Fix
        {
            get { return m_D1_Fix; }
            set { m_D1_Fix = value; }
        }

        // feste Abstd
        [Editor(typeof(Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor)),
        TypeConverter(typeof(Converter_CheckBox)),
        PropertyOrder(2), // dritte Eigenschaft
        GlobalizedProperty(DisplayNameId = "IDS_LE_A_FIX",
                     DescriptionId = "IDS_LE_A_FIX_DESC",
                     CategoryOrder = 1)]
        public bool A_Fix
        {
            get { return m_b_A_Fix; }
            set {
                m_b_A_Fix = value;
                // Same order as in D_Fix: store first, then recompute, so the A1_Fix row follows
                // the new flag.
                this.SetVisibility();
            }
        }

        [TypeConverter(typeof(Converter_Dimension))]
        [Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]    
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [PropertyGrResourcesType(NemGrRetFunc.IMG_DIMENSION1)]
        [PropertyOrder(3),// vierte Eigenschaft
        GlobalizedProperty(DisplayNameId = "IDS_LE_A_FIX_VALUE",
                     DescriptionId = "IDS_LE_A_FIX_VALUE_DESC",
                     CategoryOrder = 1)]
        public double A1_Fix
        {
            get { return m_A_Fix; }
            set { m_A_Fix = value; }
        }

        // Man braucht die Seite: links oder rechts
        [Browsable(false)]
        public int Side
        {
            get { return m_side; }
            set
            {
                m_side = value; 
                // Relabels the four properties for the new side; the value is not checked, so
                // anything other than 0 selects the IDS_QE_ strings.
                Set_Attributes();
            }
        }


        ///////////////
        #region constructor
        public PG_DurchmAbstdFix_Data()
        {
            // Fields are assigned directly rather than through the properties, so no setter calls
            // SetVisibility or Set_Attributes before the property commands exist.
            m_b_D_Fix = false;
            m_D1_Fix = 0;

            m_b_A_Fix = false;
            m_A_Fix = 0.0;

            m_side = 0;

            // AddPropertyCommands must run before SetVisibility, which looks up commands by name
            // and relies on all four entries being present.
            this.AddPropertyCommands();
            this.SetVisibility();
            this.AddValidationCommands();
        }// end public PG_DurchmAbstdFix_Data()

        public PG_DurchmAbstdFix_Data(PG_DurchmAbstdFix_Data origdata)
        {
            // Side is copied into the field, not through the property, so this constructor does
            // not run Set_Attributes; assign Side afterwards to relabel.
            m_side = origdata.Side;

            m_b_D_Fix = origdata.D_Fix;
            m_D1_Fix = origdata.D1_Fix;

            m_b_A_Fix = origdata.A_Fix;
            m_A_Fix = origdata.A1_Fix;

            this.AddPropertyCommands();
            this.SetVisibility();
            this.AddValidationCommands();
        }// end public PG_DurchmAbstdFix_Data(PG_DurchmAbstdFix_Data origdata)
        #endregion
        //////////////

        #region Initialisierungsfunktionen
        private void AddPropertyCommands()
        {
            // Registers the two checkbox properties and their two value properties under the exact
            // names that SetVisibility and the validation command use.
            this.PropertyCommands.Add(new PropertyCommand("D_Fix", true, false));
            this.PropertyCommands.Add(new PropertyCommand("A_Fix", true, false));

            this.PropertyCommands.Add(new PropertyCommand("D1_Fix", true, false));
            this.PropertyCommands.Add(new PropertyCommand("A1_Fix", true, false));
        }

        private void SetVisibility()
        {

            // The checkboxes stay visible at all times; only the value rows depend on them.
            this.PropertyCommands["D_Fix"].Visible = true;
            this.PropertyCommands["A_Fix"].Visible = true;

            // Example: D_Fix true shows D1_Fix, D_Fix false hides it; the stored diameter keeps
            // its value either way.
            if (m_b_D_Fix == true)
                this.PropertyCommands["D1_Fix"].Visible = true;
            else
                this.PropertyCommands["D1_Fix"].Visible = false;

            if (m_b_A_Fix == true)
                this.PropertyCommands["A1_Fix"].Visible = true;
            else
                this.PropertyCommands["A1_Fix"].Visible = false;
        }

                
        private void AddValidationCommands()
        {
            // Only the spacing gets a range check, 0.0 to 100000.0; the diameter has none here.
            this.PropertyValidationCommands.Add
                (new PropertyValidationCommand("A1_Fix", 0.0, 100000.0));
        }
        #endregion

        ////////////
        // Bezeichnungen je nach Seite setzen
        private void Set_Attributes()
        {
            // alle Eigenschaften des Dataentypes werden ausgelesen
            PropertyDescriptorCollection pdc = System.ComponentModel.TypeDescriptor.GetProperties(this, true);

            // Passing true to GetProperties skips a custom type descriptor, so the descriptors are
            // matched against the plain property names below; any other property is left as it is.
            foreach (PropertyDescriptor pd in pdc)
            {
                if (pd.DisplayName == "D_Fix")
                {
                    // Side 0 picks the IDS_LE_ label and description, any other side the IDS_QE_
                    // pair; the value rows and A_Fix below follow the same rule.
                    GlobalizedPropertyAttribute.SetAttributes(pd.Attributes,
                            (m_side == 0 ? "IDS_LE_D_FIX" : "IDS_QE_D_FIX"),
                            (m_side == 0 ? "IDS_LE_D_FIX_DESC" : "IDS_QE_D_FIX_DESC"),
                            null);
                }
                else if (pd.DisplayName == "D1_Fix")
                {
                    GlobalizedPropertyAttribute.SetAttributes(pd.Attributes,
                            (m_side == 0 ? "IDS_LE_D_FIX_VALUE" : "IDS_QE_D_FIX_VALUE"),
                            (m_side == 0 ? "IDS_LE_D_FIX_VALUE_DESC" : "IDS_QE_D_FIX_VALUE_DESC"),
                            null);
                }
                else if (pd.DisplayName == "A_Fix")
                {
                    GlobalizedPropertyAttribute.SetAttributes(pd.Attributes,
                          (m_side == 0 ? "IDS_LE_A_FIX" : "IDS_QE_A_FIX"),
                          (m_side == 0 ? "IDS_LE_A_FIX_DESC" : "IDS_QE_A_FIX_DESC"),
                          null);
                }
                else if (pd.DisplayName == "A1_Fix")
                {
                    GlobalizedPropertyAttribute.SetAttributes(pd.Attributes,
                            (m_side == 0 ? "IDS_LE_A_FIX_VALUE" : "IDS_QE_A_FIX_VALUE"),
                            (m_side == 0 ? "IDS_LE_A_FIX_VALUE_DESC" : "IDS_QE_A_FIX_VALUE_DESC"),
                            null);
                }

            }

        }
    };// end public class PG_DurchmAbstdFix_Data : PG_BaseClass

}// end namespace
