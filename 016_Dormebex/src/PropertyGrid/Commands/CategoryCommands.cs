using System;

namespace Dormebex.PropertyGrid.Commands
{
	/// <summary>
	/// The category commands of a DynamicTypeDescriptor.
	/// </summary>
	public class CategoryCommands : System.Collections.CollectionBase
	{
		public int Add(CategoryCommand cc)
		{
			return this.InnerList.Add(cc);
		}

		public bool Contains(CategoryCommand cc)
		{
			return this.InnerList.Contains(cc);
		}

		/// <summary>
		/// The first command for the category Name, or null.
		/// </summary>
		public CategoryCommand this[string Name]
		{
			get
			{
				for (int i = 0; i < this.InnerList.Count; i++)
				{
					if (((CategoryCommand)InnerList[i]).Name == Name)
						return (CategoryCommand)this.InnerList[i];
				}
				return null;
			}
		}

		public CategoryCommand this[int index]
		{
			get { return (CategoryCommand)this.InnerList[index]; }
		}
	}
}
