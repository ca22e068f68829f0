using System;

namespace Dormebex.PropertyGrid.Commands
{
	/// <summary>
	/// Shows or hides every property of one category in the grid.
	/// </summary>
	public class CategoryCommand
	{
		private string _Name;
		private bool _Visible;

		public CategoryCommand(string name, bool visible)
		{
			_Name = name;
			_Visible = visible;
		}

		/// <summary>
		/// Name der Kategorie.
		/// </summary>
		public string Name
		{
			get { return _Name; }
		}

		public bool Visible
		{
			get { return _Visible; }
			set { _Visible = value; }
		}

		/// <summary>
		/// Two commands are equal when they name the same category, so CategoryCommands.Contains
		/// finds a category already listed.
		/// </summary>
		public override bool Equals(object obj)
		{
			CategoryCommand cc = obj as CategoryCommand;
			return cc != null && cc._Name == _Name;
		}

		public override int GetHashCode()
		{
			return _Name == null ? 0 : _Name.GetHashCode();
		}

		public override string ToString()
		{
			return _Name;
		}
	}
}
