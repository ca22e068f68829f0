/*
 * Wraps one additional attribute as a single editable grid row. The row's caption is built from
 * the attribute's number and name, and its read-only state stands for validity. Value changes are
 * reported through UpdateModifiedNOIObject, with no DialogUpdate check.
 */
using System;
using System.Drawing.Design;
using System.ComponentModel;

using Dormebex.PropertyGrid.Descriptor;
using Dormebex.PropertyGrid.Commands;
using Dormebex.PropertyGrid.Attribut;

namespace Dormebex.Modelierer.PG_Data
{
	/// <summary>
	/// Verwaltet Zusatzattributdaten.
	/// </summary>
	public class FTWZusatzAttribute : DynamicTypeDescriptor
	{
		#region member
		private UpdateModifiedNOIObjectDelegate UpdateModifiedNOIObject_Event;
		private int attribut_nr;
		private string attribut_name;
		private string attribut_value;
		#endregion
		#region eventhandler
		public event UpdateModifiedNOIObjectDelegate UpdateModifiedNOIObject 
		{
			add { UpdateModifiedNOIObject_Event += value;}
			remove { UpdateModifiedNOIObject_Event -= value;}
		}
		#endregion

		#region constructor z. B. für zusätzliche Attribute

		public FTWZusatzAttribute(int nr, string name, string value, bool valid)
		{
			attribut_nr = nr;
			attribut_name = name;
			attribut_value = value;

			// Caption example: nr 3 and name "X" give "3 - X". The caption is built once here, so
			// later changes to Attribut_Nr or Attribut_Name do not alter it.
			DisplayNameCommands.Add(new DisplayNameCommand("Attribut", attribut_nr.ToString() + " - " + attribut_name));
			// Validity is kept as the inverse of the command's ReadOnly flag, which Attribut_Valid
			// reads and writes.
			PropertyCommands.Add(new PropertyCommand("Attribut", true, !valid, true));
		}

		#endregion
		#region public attributes
		[Browsable(true)]
		// With an order each attribute's row is named by its caption (PG_DynamicBaseClass), so the grid
		// tells the attributes apart.
		[PropertyOrder(0)]
		public string Attribut
		{
			// Grid edits land here and report NP_None, while code that sets Attribut_Value reports
			// NP_Masse for the same field.
			set
			{
				attribut_value = value;
				if (UpdateModifiedNOIObject_Event != null) 
				{
					UpdateModifiedNOIObjectEventArgs e = new UpdateModifiedNOIObjectEventArgs(MasseType.NP_None);
					UpdateModifiedNOIObject_Event(this, e);
				}
			}
			get
			{
				return attribut_value;
			}
		}

		[Browsable(false)]
		public int Attribut_Nr
		{
			set
			{
				attribut_nr = value;
			}
			get
			{
				return attribut_nr;
			}
		}

		[Browsable(false)]
		public string Attribut_Name
		{
			set
			{
				attribut_name = value;
			}
			get
			{
				return attribut_name;
			}
		}

		[Browsable(false)]
		public string Attribut_Value
		{
			set
			{
				attribut_value = value;
				if (UpdateModifiedNOIObject_Event != null) 
				{
					UpdateModifiedNOIObjectEventArgs e = new UpdateModifiedNOIObjectEventArgs(MasseType.NP_Masse);
					UpdateModifiedNOIObject_Event(this, e); 
				}
			}
			get
			{
				return attribut_value;
			}
		}

		[Browsable(false)]
		public bool Attribut_Valid
		{
			// Flips the row's ReadOnly flag rather than a field, so the getter always reflects the
			// command's current state.
			set
			{
				PropertyCommands["Attribut"].ReadOnly = !value;
				if (UpdateModifiedNOIObject_Event != null) 
				{
					UpdateModifiedNOIObjectEventArgs e = new UpdateModifiedNOIObjectEventArgs(MasseType.NP_None);
					UpdateModifiedNOIObject_Event(this, e);
				}
			}
			get
			{
				return !PropertyCommands["Attribut"].ReadOnly;
			}
		}
		#endregion
	}
}
