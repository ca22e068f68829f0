using System.ComponentModel;

namespace Dormebex.Masslinie.TypeConverters
{
	public class TypeConverter_General : System.ComponentModel.EnumConverter
	{
		//--------------Statics-----------------
		public static bool DoNotUseComboBox = false;

		/// <summary>
		/// Holds the enum type passed in by the derived converter. Each converter must pass the
		/// enum that names it in its TypeConverter attribute.
		/// </summary>
		public System.Type Tp;
		public TypeConverter_General(System.Type tp) : base(tp){ this.Tp = tp;}
		public override StandardValuesCollection GetStandardValues(ITypeDescriptorContext context)
		{
			// Returning null here offers no list while GetStandardValuesSupported still reports
			// true.
			if(DoNotUseComboBox)
				return null;

			return base.GetStandardValues(context);
		}

		protected void GetImageInfos(int currentImage, out int imageX, out int imageY, out int imageW, out int imageH)
		{
			// Maps a cell index to its pixel rectangle in a sheet of 16x16 cells, 16 per row.
			// Example: index 35 gives x = 3*16 = 48 and y = 2*16 = 32. A negative index yields a
			// negative offset.
			imageX = (currentImage % 16) * 16;
			imageY = ((int)(currentImage / 16)) * 16;
			imageW = imageH = 16;
		}

		public override bool GetStandardValuesSupported(ITypeDescriptorContext context) {return true;}

		/// <summary>
		/// Exclusive means the grid accepts only the listed enum values and no typed-in text.
		/// </summary>
		public override bool GetStandardValuesExclusive(ITypeDescriptorContext context) {return true;}
	}
    [System.ComponentModel.TypeConverter(typeof(Converter_Positions))]
	public enum Positions { Down, Up, Right, Left, LeftDown, RightDown, RightUp, LeftUp, Middle };
    
#if TYPECONVERTER_COLLECTION_CONVERTERS // second copy: TypeConverters/TypeConverter.cs holds the fuller one and is built
	public class Converter_Positions:TypeConverter_General
	{
		public Converter_Positions() : base(typeof(Positions)){}
	}
#endif
	[System.ComponentModel.TypeConverter(typeof(Converter_TextPointer))]
	public enum TextPointers { Off, Auto, Manu};
 
	/// <summary>
	/// Shared base for the three text pointer converters. It adds no behavior beyond
	/// TypeConverter_General.
	/// </summary>
	public class TypeConverter_TextPointerBase : TypeConverter_General
	{
		public TypeConverter_TextPointerBase(System.Type tp) : base(tp){}

	}
#if TYPECONVERTER_COLLECTION_CONVERTERS // second copy: TypeConverters/TypeConverter.cs holds the fuller one and is built
	public class Converter_TextPointer:TypeConverter_TextPointerBase
	{
		public Converter_TextPointer() : base(typeof(TextPointers)){}
	}
#endif
	
	[System.ComponentModel.TypeConverter(typeof(Converter_TextPointer1))]
	public enum TextPointers1 { Off, Auto, Manu, Auto3, Auto2};

#if TYPECONVERTER_COLLECTION_CONVERTERS // second copy: TypeConverters/TypeConverter.cs holds the fuller one and is built
	public class Converter_TextPointer1:TypeConverter_TextPointerBase
	{
		public Converter_TextPointer1() : base(typeof(TextPointers1)){}
	}
#endif
	[System.ComponentModel.TypeConverter(typeof(Converter_TextPointer2))]
	public enum TextPointers2 { Off, Comb, Comb2, Comb3};

#if TYPECONVERTER_COLLECTION_CONVERTERS // second copy: TypeConverters/TypeConverter.cs holds the fuller one and is built
	public class Converter_TextPointer2:TypeConverter_TextPointerBase
	{
		public Converter_TextPointer2() : base(typeof(TextPointers2)){}
	}
#endif


	[System.ComponentModel.TypeConverter(typeof(Converter_ShowSymbol))]
	public enum ShowSymbols { ShowSymbol_A, ShowSymbol_B, ShowSymbol_C, ShowSymbol_D , ShowSymbol_E, ShowSymbol_F};
	
#if TYPECONVERTER_COLLECTION_CONVERTERS // second copy: TypeConverters/TypeConverter.cs holds the fuller one and is built
	public class Converter_ShowSymbol:TypeConverter_General
	{
		public Converter_ShowSymbol():base(typeof(ShowSymbols)){}
	} 
#endif
	
	//Place
	[System.ComponentModel.TypeConverter(typeof(Converter_Place))]
	public enum Places { Head, Off, Tail};
	
#if TYPECONVERTER_COLLECTION_CONVERTERS // second copy: TypeConverters/TypeConverter.cs holds the fuller one and is built
	public class Converter_Place:TypeConverter_General
	{
		public Converter_Place():base(typeof(Places)){}
	} 
#endif

	//Unit
	[System.ComponentModel.TypeConverter(typeof(Converter_Units))]
	public enum Units{ mm, cm, dm, m};

#if TYPECONVERTER_COLLECTION_CONVERTERS // second copy: TypeConverters/TypeConverter.cs holds the fuller one and is built
	public class Converter_Units:TypeConverter_General
	{
		public Converter_Units():base(typeof(Units)){}
	}
#endif
    [System.ComponentModel.TypeConverterAttribute(typeof(Converter_SymbolTyp))]
    public enum SymbolTyps { SymbolTyp_A, SymbolTyp_B, SymbolTyp_C, SymbolTyp_D};
    
#if TYPECONVERTER_COLLECTION_CONVERTERS // second copy: TypeConverters/TypeConverter.cs holds the fuller one and is built
    public class Converter_SymbolTyp : TypeConverter_General
    {
        public Converter_SymbolTyp() : base(typeof(SymbolTyps)) { }
    }   
#endif
	
}
