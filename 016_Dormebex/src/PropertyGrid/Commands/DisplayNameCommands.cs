using System;

namespace Dormebex.PropertyGrid.Commands
{
	/// <summary>
	/// The display-name commands of a DynamicTypeDescriptor.
	/// </summary>
	public class DisplayNameCommands : System.Collections.CollectionBase
	{
		public int Add(IDisplayNameCommand dc)
		{
			return this.InnerList.Add(dc);
		}

		/// <summary>
		/// The first command named Name, or null.
		/// </summary>
		public IDisplayNameCommand this[string Name]
		{
			get
			{
				for (int i = 0; i < this.InnerList.Count; i++)
				{
					if (((IDisplayNameCommand)InnerList[i]).isNamed(Name))
						return (IDisplayNameCommand)this.InnerList[i];
				}
				return null;
			}
		}
	}
}
