using System;

namespace Dormebex.PropertyGrid.Attribut
{
	/// <summary>
	/// Fixed display name of a property; a resource string or a display-name command goes before it.
	/// </summary>
	[AttributeUsage(AttributeTargets.Property, AllowMultiple = false)]
	public class DisplayNameAttribute : Attribute
	{
		private string displayName;

		public DisplayNameAttribute(string displayName)
		{
			this.displayName = displayName;
		}

		public string DisplayName
		{
			get { return displayName; }
		}
	}
}
