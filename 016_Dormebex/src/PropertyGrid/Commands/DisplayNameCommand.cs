using System;

namespace Dormebex.PropertyGrid.Commands
{
	/// <summary>
	/// Gives one property the display name that the grid shows instead of its own.
	/// </summary>
	public class DisplayNameCommand : IDisplayNameCommand
	{
		private string _Name;
		private string _DisplayName;

		/// <param name="name">Name der Eigenschaft</param>
		/// <param name="displayName">angezeigter Name</param>
		public DisplayNameCommand(string name, string displayName)
		{
			_Name = name;
			_DisplayName = displayName;
		}

		public bool isNamed(string name)
		{
			return _Name == name;
		}

		public string DisplayName
		{
			get { return _DisplayName; }
			set { _DisplayName = value; }
		}

		public override string ToString()
		{
			return _Name;
		}
	}
}
