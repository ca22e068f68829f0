/*
 * Type converter that lets a PG_All_Reinforcement_Data value expand into its sub-properties in a
 * property grid, while its collapsed one-line text is an empty string.
 */
using System;
using Dormebex.FertigteileGUI.StringTables;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.Interfaces;
using Dormebex.FertigteileGUI.UITypeEditors;
using Dormebex.NemValidationRules;
using System.Drawing.Design;           // für die Toolboxanbindung der EditorStyle

namespace Dormebex.FertigteileGUI.PG_Data
{

    class Expandable_All_ReinforcementConverter : System.ComponentModel.ExpandableObjectConverter
    {
        #region Funktionen
        public override object ConvertTo(System.ComponentModel.ITypeDescriptorContext context, System.Globalization.CultureInfo culture, object value, System.Type destinationType)
        {
            // Only string conversion of this one type is intercepted; every other value or target
            // type is handed on to the base ExpandableObjectConverter, which keeps the expand
            // behaviour.
            if ((destinationType == typeof(System.String)) && (value is Dormebex.FertigteileGUI.PG_Data.PG_All_Reinforcement_Data))
            {
                Dormebex.FertigteileGUI.PG_Data.PG_All_Reinforcement_Data obj_right = (Dormebex.FertigteileGUI.PG_Data.PG_All_Reinforcement_Data)value;
                return "";
            }
            return base.ConvertTo(context, culture, value, destinationType);
        }
        #endregion
    }// end class Expandable_All_ReinforcementConverter
}// end namespace
