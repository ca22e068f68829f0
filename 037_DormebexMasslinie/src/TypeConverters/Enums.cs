// The enums and TypeConverter_General of TypeConverter-Collection.cs, which stand only there; that
// file's eight Converter_* are built from TypeConverter.cs (the fuller copy), so it is left out.
using System.ComponentModel;

namespace Dormebex.Masslinie.TypeConverters
{
	public class TypeConverter_General : System.ComponentModel.EnumConverter
	{
		//--------------Statics-----------------
		public static bool DoNotUseComboBox = false;

		public System.Type Tp;
		public TypeConverter_General(System.Type tp) : base(tp){ this.Tp = tp;}
		public override StandardValuesCollection GetStandardValues(ITypeDescriptorContext context)
		{
			if(DoNotUseComboBox)
				return null;

			return base.GetStandardValues(context);
		}

		protected void GetImageInfos(int currentImage, out int imageX, out int imageY, out int imageW, out int imageH)
		{
			imageX = (currentImage % 16) * 16;
			imageY = ((int)(currentImage / 16)) * 16;
			imageW = imageH = 16;
		}

		public override bool GetStandardValuesSupported(ITypeDescriptorContext context) {return true;}

		public override bool GetStandardValuesExclusive(ITypeDescriptorContext context) {return true;}
	}

	[System.ComponentModel.TypeConverter(typeof(Converter_Positions))]
	public enum Positions { Down, Up, Right, Left, LeftDown, RightDown, RightUp, LeftUp, Middle };

	[System.ComponentModel.TypeConverter(typeof(Converter_TextPointer))]
	public enum TextPointers { Off, Auto, Manu};

	[System.ComponentModel.TypeConverter(typeof(Converter_TextPointer1))]
	public enum TextPointers1 { Off, Auto, Manu, Auto3, Auto2};

	[System.ComponentModel.TypeConverter(typeof(Converter_TextPointer2))]
	public enum TextPointers2 { Off, Comb, Comb2, Comb3};

	[System.ComponentModel.TypeConverter(typeof(Converter_ShowSymbol))]
	public enum ShowSymbols { ShowSymbol_A, ShowSymbol_B, ShowSymbol_C, ShowSymbol_D , ShowSymbol_E, ShowSymbol_F};

	[System.ComponentModel.TypeConverter(typeof(Converter_Place))]
	public enum Places { Head, Off, Tail};

	[System.ComponentModel.TypeConverter(typeof(Converter_Units))]
	public enum Units{ mm, cm, dm, m};

	[System.ComponentModel.TypeConverterAttribute(typeof(Converter_SymbolTyp))]
	public enum SymbolTyps { SymbolTyp_A, SymbolTyp_B, SymbolTyp_C, SymbolTyp_D};
}
