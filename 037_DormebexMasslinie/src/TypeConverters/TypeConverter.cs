using Dormebex.TypeConverters;
using Dormebex.Masslinie.StringTables;
using System.Drawing.Design;

namespace Dormebex.Masslinie.TypeConverters
{
	/// <summary>
	/// Class converts the SymbolTyps-type to a string representation.
	/// </summary>
	public class Converter_SymbolTyp : Converter_EnumString
	{

		//**************************************************************************
		//* Methoden
		//**************************************************************************

		#region Default Konstruktor

		/// <summary>
		/// Default constructor of Converter_SymbolTyp.
		/// <br>Create pair of enum values and string representations.</br>
		/// </summary>
		public Converter_SymbolTyp() : base(typeof(SymbolTyps))
		{
			// Each pair maps an enum value to a string read from the string table while the
			// converter is being built. The display text therefore reflects the language active at
			// that moment.
			addPair((object)SymbolTyps.SymbolTyp_A, MasslinieStringTbl.Masslinie_StrTable.GetString("IDS_SYMBOLTYP_A"));
			addPair((object)SymbolTyps.SymbolTyp_B, MasslinieStringTbl.Masslinie_StrTable.GetString("IDS_SYMBOLTYP_B"));
			addPair((object)SymbolTyps.SymbolTyp_C, MasslinieStringTbl.Masslinie_StrTable.GetString("IDS_SYMBOLTYP_C"));
			addPair((object)SymbolTyps.SymbolTyp_D, MasslinieStringTbl.Masslinie_StrTable.GetString("IDS_SYMBOLTYP_D"));
		}

        #endregion
    }

    /// <summary>
    /// Class converts the Units-type to a string representation.
    /// </summary>
    public class Converter_Units : Converter_EnumString
	{
		//**************************************************************************
		//* Methoden
		//**************************************************************************

		#region Default Konstruktor

		/// <summary>
		/// Default constructor of Converter_Units.
		/// <br>Create pair of enum values and string representations.</br>
		/// </summary>
		public Converter_Units() : base(typeof(Units))
		{
			// Only these four units get a display string. Any other Units value has no pair in
			// this converter.
			addPair((object)Units.mm, MasslinieStringTbl.Masslinie_StrTable.GetString("IDS_UNIT_MM"));
			addPair((object)Units.cm, MasslinieStringTbl.Masslinie_StrTable.GetString("IDS_UNIT_CM"));
			addPair((object)Units.dm, MasslinieStringTbl.Masslinie_StrTable.GetString("IDS_UNIT_DM"));
			addPair((object)Units.m, MasslinieStringTbl.Masslinie_StrTable.GetString("IDS_UNIT_M"));
		}

        #endregion
    }

    /// <summary>
    /// Class converts the Positions-type to a string representation.
    /// </summary>
    public class Converter_Positions : Converter_EnumString
	{
		//**************************************************************************
		//* Methoden
		//**************************************************************************

		#region Default Konstruktor

		/// <summary>
		/// Default constructor of Converter_Positions.
		/// <br>Create pair of enum values and string representations.</br>
		/// </summary>
		public Converter_Positions() : base(typeof(Positions))
		{
			// The pairs are added in a different order from the enum list in the Lage comment,
			// with Right before Left. Whether addPair order affects the dropdown order depends on
			// Converter_EnumString.
			addPair((object)Positions.Down, MasslinieStringTbl.Masslinie_StrTable.GetString("IDS_POSITION_DOWN"));
			addPair((object)Positions.Up, MasslinieStringTbl.Masslinie_StrTable.GetString("IDS_POSITION_UP"));
			addPair((object)Positions.Right, MasslinieStringTbl.Masslinie_StrTable.GetString("IDS_POSITION_RIGHT"));
			addPair((object)Positions.Left, MasslinieStringTbl.Masslinie_StrTable.GetString("IDS_POSITION_LEFT"));
			addPair((object)Positions.LeftDown, MasslinieStringTbl.Masslinie_StrTable.GetString("IDS_POSITION_LEFTDOWN"));
			addPair((object)Positions.RightDown, MasslinieStringTbl.Masslinie_StrTable.GetString("IDS_POSITION_RIGHTDOWN"));
			addPair((object)Positions.RightUp, MasslinieStringTbl.Masslinie_StrTable.GetString("IDS_POSITION_RIGHTUP"));
			addPair((object)Positions.LeftUp, MasslinieStringTbl.Masslinie_StrTable.GetString("IDS_POSITION_LEFTUP"));
			addPair((object)Positions.Middle, MasslinieStringTbl.Masslinie_StrTable.GetString("IDS_POSITION_MIDDLE"));
		}

        #endregion
    }

    /// <summary>
    /// Class converts the Places-type to a string representation.
    /// </summary>
    public class Converter_Place : Converter_EnumString
	{
		//**************************************************************************
		//* Methoden
		//**************************************************************************

		#region Default Konstruktor

		/// <summary>
		/// Default constructor of Converter_Place.
		/// <br>Create pair of enum values and string representations.</br>
		/// </summary>
		public Converter_Place() : base(typeof(Places))
		{
			// Head is added before Off, so Off is not the first entry here, even though it is the
			// default in VerlegetextBase.
			addPair((object)Places.Head, MasslinieStringTbl.Masslinie_StrTable.GetString("IDS_PLACE_HEAD"));
			addPair((object)Places.Off, MasslinieStringTbl.Masslinie_StrTable.GetString("IDS_PLACE_OFF"));
			addPair((object)Places.Tail, MasslinieStringTbl.Masslinie_StrTable.GetString("IDS_PLACE_TAIL"));
		}

        #endregion
    }

    /// <summary>
    /// Class converts the TextPointers-type to a string representation.
    /// </summary>
    public class Converter_TextPointer : Converter_EnumString
    {
        //**************************************************************************
        //* Methoden
        //**************************************************************************

        #region Default Konstruktor

        /// <summary>
        /// Default constructor of Converter_TextPointer.
        /// <br>Create pair of enum values and string representations.</br>
        /// </summary>
        public Converter_TextPointer() : base(typeof(TextPointers))
        {
            // TextPointers1 and TextPointers2 below reuse the IDs IDS_TEXTPOINTER_OFF, AUTO and
            // MANU. Changing one of those strings changes it in every pointer converter.
            addPair((object)TextPointers.Off, MasslinieStringTbl.Masslinie_StrTable.GetString("IDS_TEXTPOINTER_OFF"));
            addPair((object)TextPointers.Auto, MasslinieStringTbl.Masslinie_StrTable.GetString("IDS_TEXTPOINTER_AUTO"));
            addPair((object)TextPointers.Manu, MasslinieStringTbl.Masslinie_StrTable.GetString("IDS_TEXTPOINTER_MANU"));
        }

        #endregion
    }

    /// <summary>
    /// Class converts the TextPointers1-type to a string representation.
    /// </summary>
        public class Converter_TextPointer1 : Converter_EnumString
	{
		//**************************************************************************
		//* Methoden
		//**************************************************************************

		#region Default Konstruktor

		/// <summary>
		/// Default constructor of Converter_TextPointer1.
		/// <br>Create pair of enum values and string representations.</br>
		/// </summary>
		public Converter_TextPointer1() : base(typeof(TextPointers1))
		{
			// The Auto and Manu strings are shared with Converter_TextPointer. Only Auto3 and
			// Auto2 have their own IDs.
			addPair((object)TextPointers1.Off, MasslinieStringTbl.Masslinie_StrTable.GetString("IDS_TEXTPOINTER_OFF"));
			addPair((object)TextPointers1.Auto, MasslinieStringTbl.Masslinie_StrTable.GetString("IDS_TEXTPOINTER_AUTO"));
			addPair((object)TextPointers1.Manu, MasslinieStringTbl.Masslinie_StrTable.GetString("IDS_TEXTPOINTER_MANU"));
			// Auto3 maps to IDS_TEXTPOINTER_3AUTO, with the digit placed before the word in the ID
			// but after it in the enum name. Keep this pattern when adding entries.
			addPair((object)TextPointers1.Auto3, MasslinieStringTbl.Masslinie_StrTable.GetString("IDS_TEXTPOINTER_3AUTO"));
			addPair((object)TextPointers1.Auto2, MasslinieStringTbl.Masslinie_StrTable.GetString("IDS_TEXTPOINTER_2AUTO"));
		}

        #endregion
    }

    /// <summary>
    /// Class converts the TextPointers2-type to a string representation.
    /// </summary>
    public class Converter_TextPointer2 : Converter_EnumString
	{
		//**************************************************************************
		//* Methoden
		//**************************************************************************

		#region Default Konstruktor

		/// <summary>
		/// Default constructor of Converter_TextPointer2.
		/// <br>Create pair of enum values and string representations.</br>
		/// </summary>
		public Converter_TextPointer2() : base(typeof(TextPointers2))
		{
			// The Comb2 and Comb3 IDs put the digit first, the same pattern as the Auto variants
			// in Converter_TextPointer1.
			addPair((object)TextPointers2.Off, MasslinieStringTbl.Masslinie_StrTable.GetString("IDS_TEXTPOINTER_OFF"));
			addPair((object)TextPointers2.Comb, MasslinieStringTbl.Masslinie_StrTable.GetString("IDS_TEXTPOINTER_COMB"));
			addPair((object)TextPointers2.Comb2, MasslinieStringTbl.Masslinie_StrTable.GetString("IDS_TEXTPOINTER_2COMB"));
			addPair((object)TextPointers2.Comb3, MasslinieStringTbl.Masslinie_StrTable.GetString("IDS_TEXTPOINTER_3COMB"));
		}

        #endregion
    }

    /// <summary>
    /// Class converts the ShowSymbols-type to a string representation.
    /// </summary>
    public class Converter_ShowSymbol : Converter_EnumString
	{
		//**************************************************************************
		//* Methoden
		//**************************************************************************

		#region Default Konstruktor

		/// <summary>
		/// Default constructor of Converter_ShowSymbol.
		/// <br>Create pair of enum values and string representations.</br>
		/// </summary>
		public Converter_ShowSymbol() : base(typeof(ShowSymbols))
		{
			// All six symbol values get a pair, including ShowSymbol_A, the default in
			// VerlegetextBase. A new ShowSymbols value also needs a pair here before it gets a
			// display name.
			addPair((object)ShowSymbols.ShowSymbol_A, MasslinieStringTbl.Masslinie_StrTable.GetString("IDS_SHOWSYMBOL_A"));
			addPair((object)ShowSymbols.ShowSymbol_B, MasslinieStringTbl.Masslinie_StrTable.GetString("IDS_SHOWSYMBOL_B"));
			addPair((object)ShowSymbols.ShowSymbol_C, MasslinieStringTbl.Masslinie_StrTable.GetString("IDS_SHOWSYMBOL_C"));
			addPair((object)ShowSymbols.ShowSymbol_D, MasslinieStringTbl.Masslinie_StrTable.GetString("IDS_SHOWSYMBOL_D"));
			addPair((object)ShowSymbols.ShowSymbol_E, MasslinieStringTbl.Masslinie_StrTable.GetString("IDS_SHOWSYMBOL_E"));
			addPair((object)ShowSymbols.ShowSymbol_F, MasslinieStringTbl.Masslinie_StrTable.GetString("IDS_SHOWSYMBOL_F"));
		}

        #endregion
    }
}
