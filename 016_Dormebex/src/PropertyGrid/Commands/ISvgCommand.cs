namespace Dormebex.PropertyGrid.Commands
{
	/// <summary>
	/// Summary description for ISvgCommand.
	/// </summary>
	public interface ISvgCommand
	{
		bool isNamed(string name);
		string DrawingId{get;}
		string ElementId{get;}
		/// <summary>
		/// Tells the editor whether the element can be edited in place inside the drawing
		/// identified by DrawingId and ElementId.
		/// </summary>
		bool EditInPlace{get;} 
	}
}
