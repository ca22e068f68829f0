using System;

namespace Dormebex.TypeConverters.IngBauCatalog
{
	/// <summary>
	///  Converter for property of Steel type. <BR>
	///  The value will display the name of Steel type in PropertyGridView. 
	/// </summary>
	public class ConverterIB_Stahlguete : Converter_Catalog_IngBau
	{
		/// <summary>
		/// To set the steel type that will display in PropertyGridView as ConbobBox.
		/// </summary>
		public ConverterIB_Stahlguete() : base()
		{			
			string[] str = { "500S (B)", "Tragband"};
			// The IDs pair with the texts by position, so the first text has ID 4 and the second
			// ID 1; any other stored ID shows the first text.
			uint[] val = {4, 1};
			InitComboValues(str, val);
		}
	}
}
