/*
 * Keeps FTWZusatzAttribute entries in the inherited dynamic array.
 * InitializeFTWZusatzAttributeArray must run first, because GetAttribute and SetAttribute index
 * that array directly and are limited to the count it was given.
 */
using Dormebex.PropertyGrid.Commands;
using Dormebex.PropertyGrid;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.UITypeEditors;

using Dormebex.DordaVik.PG_Data;

namespace Dormebex.Modelierer.PG_Data
{
	[GlobalizedType(Properties_Sort = false)]
	[PropertyGridSettings(AlowChangeReadOnly = true)]
	public class FTWZusatzAttribute_Data : PG_DynamicBaseClass
	{
		public FTWZusatzAttribute_Data()
		{
		}

		public FTWZusatzAttribute GetAttribute(int index)
		{
			return (FTWZusatzAttribute)((object[])array)[index];
		}

		public void SetAttribute(int index, FTWZusatzAttribute attr)
		{
			((object[])array)[index] = attr;
		}

		public void InitializeFTWZusatzAttributeArray(int count)
		{
			array = new FTWZusatzAttribute[count];
		}
	}
}
