/*
 * Holds the stiffening parameters edited in a property grid: an embedded part of type
 * Input_Einbauteil_Nr7, an integer wall-height divisor and a cut taken from the opening width. It
 * follows the same order as the floor-anchor data: register property commands, compute visibility,
 * add range checks, then hook the part's Itemchanged to SetVisibility. As a result, the two
 * numeric values appear only after a part with non-zero Datei and Eintrag is set.
 */
#region Using directives


using System.ComponentModel;
using System.Windows.Forms;

using Dormebex.FertigteileGUI;
using Dormebex.FertigteileGUI.Input_Einbauteil;

#endregion

namespace Dormebex.FertigteileGUI.SteelProfileGUI
{
    [Dormebex.PropertyGrid.Attribut.GlobalizedTypeAttribute(BaseName = "SteelProfileGUIStringTable")]
    public class PG_EBTStiffening_Data : Dormebex.PropertyGrid.Descriptor.DynamicTypeDescriptor
    {
        #region Constructor

        public PG_EBTStiffening_Data()
        {
            m_Stiffeningband = new Input_Einbauteil_Nr7(1, 1);
            // The divisor starts at 1 and the cut at 0.0, both inside the ranges added in
            // AddValidationCommands.
            m_nWallHeightDivisor = 1;
            m_fCutFromOpeningwidth = 0.0;

            // The commands must exist before SetVisibility indexes them by name.
            AddPropertyCommands();
            SetVisibility();
            AddValidationCommands();

            m_Stiffeningband.Itemchanged += new Input_Einbauteil_Nr7.OnItemchanged(this.SetVisibility);
        }

        #endregion  //   Constructor

        #region Command-Liste

        private void AddPropertyCommands()
        {
            this.PropertyCommands.Add(new Dormebex.PropertyGrid.Commands.PropertyCommand("Stiffeningband", true, false));
            this.PropertyCommands.Add(new Dormebex.PropertyGrid.Commands.PropertyCommand("WallHeightDivisor", true, false));
            this.PropertyCommands.Add(new Dormebex.PropertyGrid.Commands.PropertyCommand("CutFromOpeningwidth", true, false));
        }
        #endregion  //   Command-Liste

        #region Visibility

        private void SetVisibility()
        {
            // Both numeric values are hidden first and re-shown only when a part is set, so each
            // call starts from the same state regardless of earlier flags. Datei 0 or Eintrag 0
            // leaves them hidden.
            PropertyCommands["Stiffeningband"].Visible = true;
            PropertyCommands["WallHeightDivisor"].Visible = false;
            PropertyCommands["CutFromOpeningwidth"].Visible = false;

            if ((m_Stiffeningband.Datei != 0) && (m_Stiffeningband.Eintrag != 0))
            {
                PropertyCommands["WallHeightDivisor"].Visible = true;
                PropertyCommands["CutFromOpeningwidth"].Visible = true;
            }
        }

        #endregion  //   Visibility

        #region ValidationCommands

        private void AddValidationCommands()
        {
            // The divisor is an int, but its bounds are given as the doubles 0.0 and 100.0.
            this.PropertyValidationCommands.Add(
            new Dormebex.PropertyGrid.Commands.PropertyValidationCommand("WallHeightDivisor", 0.0, 100.0));
            this.PropertyValidationCommands.Add(new Dormebex.PropertyGrid.Commands.PropertyValidationCommand("CutFromOpeningwidth", 0.0, 100000.0));
        }

        #endregion //  ValidationCommands

        #region Properties

        [Dormebex.PropertyGrid.Attribut.PropertyOrderAttribute(0)]
        [Dormebex.PropertyGrid.Attribut.GlobalizedPropertyAttribute(CategoryId = "IDS_AUSSTEIFUNG_PARAM", DisplayNameId = "IDS_EINBAUTEIL", DescriptionId = "IDS_EINBAUTEIL_LINIE_DESC")]
        [System.ComponentModel.ReadOnlyAttribute(true)]
        public Input_Einbauteil_Nr7 Stiffeningband
        {
            get { return this.m_Stiffeningband; }
            set
            {
                // Unlike the floor-anchor setter, this one does not call SetVisibility, so the
                // flags follow the new part only after it next raises Itemchanged. value must not
                // be null, since the subscription dereferences it.
                if (this.m_Stiffeningband != null)
                    this.m_Stiffeningband.Itemchanged -= new Input_Einbauteil_Nr7.OnItemchanged(this.SetVisibility);
                this.m_Stiffeningband = value;
                this.m_Stiffeningband.Itemchanged += new Input_Einbauteil_Nr7.OnItemchanged(this.SetVisibility);
            }
        }   //   Stiffeningband

        [Dormebex.PropertyGrid.Attribut.PropertyOrderAttribute(1)]
        [Dormebex.PropertyGrid.Attribut.GlobalizedPropertyAttribute(CategoryId = "IDS_AUSSTEIFUNG_PARAM", DisplayNameId = "IDS_AUSSTEIF_FAKTOR_N", DescriptionId = "IDS_AUSSTEIF_FAKTOR_N_DESC")]
        public int WallHeightDivisor
        {
            get { return this.m_nWallHeightDivisor; }
            set { this.m_nWallHeightDivisor = value; }
        }   //   WallHeightDivisor

        [Dormebex.PropertyGrid.Attribut.PropertyOrderAttribute(2)]
        [Dormebex.PropertyGrid.Attribut.GlobalizedPropertyAttribute(CategoryId = "IDS_AUSSTEIFUNG_PARAM", DisplayNameId = "IDS_AUSSTEIF_OEFFN_BREITE", DescriptionId = "IDS_AUSSTEIF_OEFFN_BREITE_DESC")]
        [Dormebex.PropertyGrid.Attribut.PropertyDecPlacesAttribute(DecimalPlaces = 3)]
        [TypeConverterAttribute(typeof(Dormebex.TypeConverters.Converter_Dimension))]
        public double CutFromOpeningwidth
        {
            get { return this.m_fCutFromOpeningwidth; }
            set { this.m_fCutFromOpeningwidth = value; }
        }   //   CutFromOpeningwidth

        #endregion  //   Properties

        #region Member Variables

        private Input_Einbauteil_Nr7 m_Stiffeningband;
        private int m_nWallHeightDivisor;
        private double m_fCutFromOpeningwidth;

        #endregion //  Member Variables
    }   //  class PG_EBTStiffening_Data
}
