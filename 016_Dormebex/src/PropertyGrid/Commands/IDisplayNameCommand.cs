namespace Dormebex.PropertyGrid.Commands
{
	/// <summary>
	/// Die Schnittstelle f黵 Kommandos.
	/// </summary>
	public interface IDisplayNameCommand
	{
		/// <summary>
		/// ist das Kommando mit diesem Namen bezeichnet.
		/// </summary>
		/// <param name="name">Der auf Glelichheit zu 質erpr黤ende Name</param>
		/// <returns>true, wenn das Kommando an den 乶ergebenen Namen hei遲, sonst false</returns>
		bool isNamed(string name);

		/// <summary>
		/// Name des Kommandos.
		/// </summary>
		string DisplayName{get;set;}

	}
}
