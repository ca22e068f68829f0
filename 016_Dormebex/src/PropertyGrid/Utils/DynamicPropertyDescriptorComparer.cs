/*
 * Sorts DynamicPropertyDescriptor objects by ascending Prorder and breaks ties by DisplayName with
 * the culture-sensitive String.Compare; both arguments must be DynamicPropertyDescriptor, or the
 * casts throw InvalidCastException.
 */
using System;
using System.Collections;
using System.ComponentModel;
using Dormebex.PropertyGrid.Descriptor;

namespace Dormebex.PropertyGrid.Utils
{
	public class DynamicPropertyDescriptorComparer : IComparer
	{
		#region IComparer Members
		public int Compare(object x, object y)
		{
			int val1 = ((DynamicPropertyDescriptor) x).Prorder;
			int val2 = ((DynamicPropertyDescriptor) y).Prorder;

			if (val1 == val2)
			{
				string name1 = ((DynamicPropertyDescriptor) x).DisplayName;
				string name2 = ((DynamicPropertyDescriptor) y).DisplayName;
  				return System.String.Compare(name1, name2);
			}
			else if (val1 > val2)
				return 1;
			else
				return -1;
		}
		#endregion
	}
}
