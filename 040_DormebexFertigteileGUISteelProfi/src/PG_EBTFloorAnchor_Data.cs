/*
 * Holds the four values edited for a floor anchor in a property grid: an embedded-part selection
 * of type Input_Einbauteil_Nr8, plus an angle and two distances. The constructor first registers
 * one property command per property, then sets the initial visibility, then adds range checks.
 * SetVisibility runs again whenever the selected element raises Itemchanged or is replaced, and it
 * shows the three numeric values only once the element has a non-zero Datei and Eintrag. The
 * property names are passed as strings to the command lists, so they must match the property
 * identifiers exactly.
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
    public class PG_EBTFloorAnchor_Data : Dormebex.PropertyGrid.Descriptor.DynamicTypeDescriptor
    {

        #region Constructor

        public PG_EBTFloorAnchor_Data()
            : base()
        {
            // The numeric values start at 0.0, which lies inside each range registered in
            // AddValidationCommands.
            this.m_AnchorElement = new Input_Einbauteil_Nr8(1, 1);
            this.m_fAngleForConstruction = 0.0;
            this.m_fDistanceForConstruction = 0.0;
            this.m_fMinimumEdgeDistance = 0.0;

            // AddPropertyCommands must run before SetVisibility, because SetVisibility looks up
            // commands by name and would find no entry for them otherwise.
            AddPropertyCommands();
            SetVisibility();
            AddValidationCommands();

            // Each Itemchanged of the current element reruns SetVisibility, so picking or clearing
            // an element updates the Visible flags of the dependent values.
            AnchorElement.Itemchanged += new Input_Einbauteil_Nr8.OnItemchanged(this.SetVisibility);
        }

        #endregion  //   Constructor

        #region Command-Liste

        private void AddPropertyCommands()
        {
            this.PropertyCommands.Add(new Dormebex.PropertyGrid.Commands.PropertyCommand("AnchorElement", true, false));
            this.PropertyCommands.Add(new Dormebex.PropertyGrid.Commands.PropertyCommand("AngleForConstruction", true, false));
            this.PropertyCommands.Add(new Dormebex.PropertyGrid.Commands.PropertyCommand("DistanceForConstruction", true, false));
            this.PropertyCommands.Add(new Dormebex.PropertyGrid.Commands.PropertyCommand("MinimumEdgeDistance", true, false));
        }
        #endregion  //   Command-Liste

        #region Visibility

        // Hier kommt die Programmierung der Sichtbarkeit hin //
        private void SetVisibility()
        {
            // The element selector itself stays visible in every case; only the three dependent
            // values toggle.
            PropertyCommands["AnchorElement"].Visible = true;
            // Both Datei and Eintrag must be non-zero. For example, Datei 3 with Eintrag 0 hides
            // the angle and both distances, while Datei 3 with Eintrag 5 shows them.
            if ((this.m_AnchorElement.Datei != 0) && (this.m_AnchorElement.Eintrag != 0))
            {
                PropertyCommands["AngleForConstruction"].Visible = true;
                PropertyCommands["DistanceForConstruction"].Visible = true;
                PropertyCommands["MinimumEdgeDistance"].Visible = true;
            }
            else
            {
                PropertyCommands["AngleForConstruction"].Visible = false;
                PropertyCommands["DistanceForConstruction"].Visible = false;
                PropertyCommands["MinimumEdgeDistance"].Visible = false;
            }
        }

        #endregion  //   Visibility

        #region ValidationCommands

        private void AddValidationCommands()
        {
            // Each range pairs with a property name: the angle 0.0 to 360.0 and each distance 0.0
            // to 100000.0. AnchorElement gets no range.
            this.PropertyValidationCommands.Add(new Dormebex.PropertyGrid.Commands.PropertyValidationCommand("AngleForConstruction", 0.0, 360.0));
            this.PropertyValidationCommands.Add(new Dormebex.PropertyGrid.Commands.PropertyValidationCommand("DistanceForConstruction", 0.0, 100000.0));
            this.PropertyValidationCommands.Add(new Dormebex.PropertyGrid.Commands.PropertyValidationCommand("MinimumEdgeDistance", 0.0, 100000.0));
        }

        #endregion  //   ValidationCommands

        #region Properties

        /// <summary>
        /// PropertyOrderAttribute 0 places the element before the numeric values, which are ordered
        /// 1 to 3. ReadOnlyAttribute(true) keeps the grid from editing the object directly.
        /// </summary>
        [Dormebex.PropertyGrid.Attribut.PropertyOrderAttribute(0)]
        [Dormebex.PropertyGrid.Attribut.GlobalizedPropertyAttribute(CategoryId = "IDS_DECKE_ANKER_ELEMENT", DisplayNameId = "IDS_EINBAUTEIL", DescriptionId = "IDS_EINBAUTEIL_PUNKT_DESC")]
        [Dormebex.PropertyGrid.Attribut.PropertySvgAttribute(SvgId = "FA00")]
        [System.ComponentModel.ReadOnlyAttribute(true)]
        public Input_Einbauteil_Nr8 AnchorElement
        {
            get { return this.m_AnchorElement; }
            set
            {
                // The old element is unhooked first so it no longer refreshes this object.
                // Removing a freshly created delegate works because delegates with the same target
                // and method compare equal.
                if (this.m_AnchorElement != null)
                    this.m_AnchorElement.Itemchanged -= new Input_Einbauteil_Nr8.OnItemchanged(this.SetVisibility);
                this.m_AnchorElement = value;
                // value must not be null, since this subscription dereferences it.
                this.m_AnchorElement.Itemchanged += new Input_Einbauteil_Nr8.OnItemchanged(this.SetVisibility);
                // Visibility is recomputed at once for the new element instead of waiting for its
                // next Itemchanged.
                SetVisibility();
            }
        }   //   AnchorElement

        /// <summary>
        /// Shown with three decimals through Converter_Angle. The setter stores any value; the 0 to
        /// 360 check is held in the validation commands, not here.
        /// </summary>
        [Dormebex.PropertyGrid.Attribut.GlobalizedPropertyAttribute(CategoryId = "IDS_DECKE_ANKER_ELEMENT", DisplayNameId = "IDS_DECKE_ANKER_WINKEL", DescriptionId = "IDS_DECKE_ANKER_WINKEL_DESC")]
        [Dormebex.PropertyGrid.Attribut.PropertySvgAttribute(SvgId = "FA01")]
        [Dormebex.PropertyGrid.Attribut.PropertyDecPlacesAttribute(DecimalPlaces = 3)]
        [TypeConverterAttribute(typeof(Dormebex.TypeConverters.Converter_Angle))]
        [Dormebex.PropertyGrid.Attribut.PropertyOrderAttribute(1)]
        public double AngleForConstruction
        {
            get { return this.m_fAngleForConstruction; }
            set { this.m_fAngleForConstruction = value; }
        }   //   AngleForConstruction

        /// <summary>
        /// Formatted with three decimals through Converter_Dimension and checked against 0.0 to
        /// 100000.0 by its validation command.
        /// </summary>
        [Dormebex.PropertyGrid.Attribut.GlobalizedPropertyAttribute(CategoryId = "IDS_DECKE_ANKER_ELEMENT", DisplayNameId = "IDS_DECKE_ANKER_ABSTAND", DescriptionId = "IDS_DECKE_ANKER_ABSTAND_DESC")]
        [Dormebex.PropertyGrid.Attribut.PropertySvgAttribute(SvgId = "FA02")]
        [Dormebex.PropertyGrid.Attribut.PropertyDecPlacesAttribute(DecimalPlaces = 3)]
        [TypeConverterAttribute(typeof(Dormebex.TypeConverters.Converter_Dimension))]
        [Dormebex.PropertyGrid.Attribut.PropertyOrderAttribute(2)]
        public double DistanceForConstruction
        {
            get { return this.m_fDistanceForConstruction; }
            set { this.m_fDistanceForConstruction = value; }
        }   //   DistanceForConstruction

        [Dormebex.PropertyGrid.Attribut.GlobalizedPropertyAttribute(CategoryId = "IDS_DECKE_ANKER_ELEMENT", DisplayNameId = "IDS_DECKE_ANKER_MIN_ABSTAND", DescriptionId = "IDS_DECKE_ANKER_MIN_ABSTAND_DESC")]
        [Dormebex.PropertyGrid.Attribut.PropertySvgAttribute(SvgId = "FA03")]
        [Dormebex.PropertyGrid.Attribut.PropertyDecPlacesAttribute(DecimalPlaces = 3)]
        [TypeConverterAttribute(typeof(Dormebex.TypeConverters.Converter_Dimension))]
        [Dormebex.PropertyGrid.Attribut.PropertyOrderAttribute(3)]
        public double MinimumEdgeDistance
        {
            get { return this.m_fMinimumEdgeDistance; }
            set { this.m_fMinimumEdgeDistance = value; }
        }   //   MinimumEdgeDistance

        #endregion  //   Properties

        #region Member Variables

        private Input_Einbauteil_Nr8 m_AnchorElement;
        private double m_fAngleForConstruction;
        private double m_fDistanceForConstruction;
        private double m_fMinimumEdgeDistance;

        #endregion //  Member Variables
    }   //  class PG_EBTFloorAnchor_Data
}
