namespace Dormebex.PropertyGrid.Commands
{
	/// <summary>
	/// Die Schnittstelle f黵 ein Validierungs-Kommando. Diese 南rt ist keine Eigenschaft
	/// sondern eine Methode um zu entscheiden, ob ein bestimmter neuer Wert 質erhaupt 歸nder-
	/// bar ist.
	/// </summary>
	public interface IValidationCommand
	{
		/// <summary>
		/// ist das Kommando mit diesem Namen bezeichnet.
		/// </summary>
		/// <param name="name">Der auf Gleichheit zu 質erpr黤ende Name</param>
		/// <returns>true, wenn das Kommando an den 乶ergebenen Namen hei遲, sonst false</returns>
		bool isNamed(string name);

		/// <summary>
		/// prueft die Zulaessigkeit des neuen Objekts
		/// </summary>
		/// <param name="value">Das zu pr黤ende neue Objekt</param>
		/// <param name="args">Failure-Control und Message k鰊nen 黚er
		/// die zur黆kgegebenen Failuralargumente in args bei Fehlern gesteuert werden.
		/// </param>
		/// <returns>true wenn das neue Objekt so zul舅ig ist.</returns>
		bool isValid(object value, FailureArgs args);

		/// <summary>
		///  erzeugt eine Kopie 
		/// </summary>
		/// <returns>Kopiertes Objekt</returns>
		IValidationCommand clone();


		/// <summary>
		/// Default wert zu Anzeigezwecken
		/// </summary>
		object DefaultValue
		{
			// Used for display only. It does not take part in the range check.
			get;set;
		
		}


	}
}
