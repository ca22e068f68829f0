/*
 * Supplies the text a property grid shows for a PG_DoubleLeafReinf_Data value, using an
 * ExpandableObjectConverter so the row expands into the object's own properties while its
 * collapsed summary stays empty.
 */
using System;
using System.ComponentModel;

using Dormebex.TypeConverters;
using Dormebex.PropertyGridUITypeEditors;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.Units;
using Dormebex.DordaVik.PG_Data;

// Added for Converters:
using Dormebex.UITypeEditors;
using System.Drawing.Design;

using Dormebex.Math;
using Dormebex.Platform.Interfaces;
using System.Windows.Forms;
using Dormebex.PropertyGrid;
using Dormebex.PropertyGrid.Commands;

namespace Dormebex.FertigteileGUI.IxsaVex
{
	internal class Expandable_DoubleLeafReinfConverter : ExpandableObjectConverter
	{
		public override object ConvertTo(ITypeDescriptorContext context, System.Globalization.CultureInfo culture, object value, Type destinationType)
		{
			if (destinationType == typeof(System.String) && value is PG_DoubleLeafReinf_Data)
			{
				PG_DoubleLeafReinf_Data GirdRowData = (PG_DoubleLeafReinf_Data)value;

				// An empty string leaves the parent row blank, and the child rows carry the
				// values; other types and targets fall through to the base converter below.
				return "";
			}
			return base.ConvertTo(context, culture, value, destinationType);
		}
	}
}
