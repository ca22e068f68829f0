/*
 * Holds one pile's data (symbol, plan position, diameter, top and bottom level, load and type) as
 * public fields wrapped by properties whose attributes tell the property grid how to show, order,
 * convert and localise them. Both constructors fill a dynamic combo list from the
 * NemAll_Fertigteile calls and register it under the PfahlSymbol key, which the symbol property's
 * combo converter and editor use. ToString builds a list label from the string table and the
 * dimension converter, and Equals compares all eight fields.
 */
using System;
using System.Text;
using System.Windows.Forms;

using System.Resources;
using System.Drawing.Design;
using System.ComponentModel;


using Dormebex.DordaVik.PG_Data;

using System.Drawing;

using Dormebex;
using Dormebex.Modelierer;
using Dormebex.Modelierer.Converters;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.TypeConverters;
using Dormebex.PropertyGrid.TypeConverters.UnitConverters;
using Dormebex.Schnittebene;
using Dormebex.TypeEditors;
using Dormebex.TypeConverters;
using Dormebex.UITypeEditors;
using Dormebex.Modelierer.StringTables;
using Dormebex.Interfaces;

using Dormebex.Collection;


namespace Dormebex.Pfahle
{
  [GlobalizedTypeAttribute(BaseName = "NPModeliererStringTable", Properties_Sort = false)]
  public class Pile : PG_BaseClass
  {
    /// <summary>
    /// These fields are copied directly by the copy constructor and compared by Equals, so a new
    /// field has to be added there as well as given a property.
    /// </summary>
    public string pilPfahlSymbol;
    public double pilPosition_X;
    public double pilPosition_Y;
    public double pilDurchmesser;
    public double pilPfahloberkante;
    public double pilPfahlunterkante;
    public double pilPfahllast;
    public Pfahltyp pilPfahltyp;
    /// <summary>
    /// Used by ToString to turn the X and Y positions into text with the same converter type the
    /// position properties declare.
    /// </summary>
    private Converter_Dimension converter_Dimension = new Converter_Dimension();

    /// <summary>
    /// The combo entries for this property come from InitialiseValueForDynamicComboBox, which
    /// registers them under a key equal to this property's name.
    /// </summary>
    [ BrowsableAttribute(true )]
    [ GlobalizedPropertyAttribute(CategoryOrder = 3, DisplayNameId = "IDS_PFAHLE_SYMBOL", DescriptionId = "IDS_PFAHLE_SYMBOL_DESC", CategoryId = "" )]
    [ TypeConverter(typeof(ComboDynamicConverter)) ]
    [ Editor(typeof(ComboDynamicEditor), typeof(UITypeEditor)) ]
    [ PropertySvgAttribute(ActiveSvgFile="PFAHLE" )]
    [ PropertyOrderAttribute(0) ]
    public string PfahlSymbol
    {
      get { return pilPfahlSymbol; }
      set { pilPfahlSymbol = value; }
    }

    /// <summary>
    /// The SvgId values S1 to S5 tie the editable properties to elements of the PFAHLE drawing;
    /// PfahlSymbol, Pfahllast and Pfahltyp name the file without an id and are not marked editable.
    /// </summary>
    [ BrowsableAttribute(true )]
    [ PropertySvgAttribute(ActiveSvgFile="PFAHLE", SvgId="S1", SvgEditable=true )]
    [ GlobalizedPropertyAttribute(CategoryOrder = 1, DescriptionId = "IDS_PFAHLE_POSITION_X_DESC", DisplayNameId = "IDS_PFAHLE_POSITION_X", CategoryId = "" )]
    [ TypeConverter(typeof(Converter_Dimension)) ]
    [ PropertyDecPlacesAttribute(DecimalPlaces = 3) ]
    [ PropertyOrderAttribute(1) ]
    public double Position_X
    {
      get { return pilPosition_X; }
      set { pilPosition_X = value; }
    }

    [ BrowsableAttribute(true )]
    [ TypeConverter(typeof(Converter_Dimension)) ]
    [ PropertySvgAttribute(ActiveSvgFile="PFAHLE", SvgId="S2", SvgEditable=true )]
    [ GlobalizedPropertyAttribute(CategoryOrder = 1, DescriptionId = "IDS_PFAHLE_POSITION_Y_DESC", DisplayNameId = "IDS_PFAHLE_POSITION_Y", CategoryId = "" )]
    [ PropertyDecPlacesAttribute(DecimalPlaces = 3) ]
    [ PropertyOrderAttribute(2) ]
    public double Position_Y
    {
      get { return pilPosition_Y; }
      set { pilPosition_Y = value; }
    }

    [ BrowsableAttribute(true )]
    [ GlobalizedPropertyAttribute(CategoryOrder = 1, DescriptionId = "IDS_PFAHLE_DURCHMESSER_DESC", DisplayNameId = "IDS_PFAHLE_DURCHMESSER", CategoryId = "" )]
    [ TypeConverter(typeof(Converter_Dimension)) ]
    [ PropertyDecPlacesAttribute(DecimalPlaces = 3) ]
    [ PropertySvgAttribute(ActiveSvgFile="PFAHLE", SvgId="S3", SvgEditable=true ) ]
    [ PropertyOrderAttribute(3)]
    public double Durchmesser
    {
      get { return pilDurchmesser; }
      set { pilDurchmesser = value; }
    }

    [ BrowsableAttribute(true )]
    [ GlobalizedPropertyAttribute(CategoryOrder = 1, DescriptionId = "IDS_PFAHLE_OBERKANTE_DESC", DisplayNameId = "IDS_PFAHLE_OBERKANTE", CategoryId = "" )]
    [ TypeConverter(typeof(Converter_Dimension)) ]
    [ PropertyDecPlacesAttribute(DecimalPlaces = 3) ]
    [ PropertySvgAttribute(ActiveSvgFile="PFAHLE", SvgId="S4", SvgEditable=true ) ]
    [ PropertyOrderAttribute(4)]
    public double Pfahloberkante
    {
      get { return pilPfahloberkante; }
      set { pilPfahloberkante = value; }
    }

    [ BrowsableAttribute(true )]
    [ GlobalizedPropertyAttribute(CategoryOrder = 1, DescriptionId = "IDS_PFAHLE_UNTERKANTE_DESC", DisplayNameId = "IDS_PFAHLE_UNTERKANTE", CategoryId = "" )]
    [ TypeConverter(typeof(Converter_Dimension)) ]
    [ PropertyDecPlacesAttribute(DecimalPlaces = 3) ]
    [ PropertySvgAttribute(ActiveSvgFile="PFAHLE", SvgId="S5", SvgEditable=true ) ]
    [ PropertyOrderAttribute(5)]
    public double Pfahlunterkante
    {
      get { return pilPfahlunterkante; }
      set { pilPfahlunterkante = value; }
    }

    [ BrowsableAttribute(true )]
    [ GlobalizedPropertyAttribute(CategoryOrder = 1, DescriptionId = "IDS_PFAHLE_PFAHLLAST_DESC", DisplayNameId = "IDS_PFAHLE_PFAHLLAST", CategoryId = "" )]
    [ TypeConverter(typeof(Converter_Dimension)) ]
    [ PropertyDecPlacesAttribute(DecimalPlaces = 3) ]
    [ PropertySvgAttribute(ActiveSvgFile="PFAHLE" ) ]
    [ PropertyOrderAttribute(6)]
    public double Pfahllast
    {
      get { return pilPfahllast; }
      set { pilPfahllast = value; }
    }

    /// <summary>
    /// Pfahltyp has no TypeConverter attribute and is shown through Editor_PaintBitmap.
    /// </summary>
    [ BrowsableAttribute(true )]
    [ GlobalizedPropertyAttribute(CategoryOrder = 1, DescriptionId = "IDS_PFAHLE_PFAHLTYP_DESC", DisplayNameId = "IDS_PFAHLE_PFAHLTYP", CategoryId = "" )]
    [ Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor)) ]
    [ PropertySvgAttribute(ActiveSvgFile="PFAHLE" ) ]
    [ PropertyOrderAttribute(7)]
    public Pfahltyp Pfahltyp
    {
      get { return pilPfahltyp; }
      set { pilPfahltyp = value; }
    }

    /// <summary>
    /// Defaults are an empty symbol, position 0;0, diameter 400, top 0 and bottom -3000 (so a new
    /// pile reaches 3000 below its top), load 0 and type Zug.
    /// </summary>
    public Pile()
      : base()
    {
      pilPfahlSymbol = String.Empty;
      pilPosition_X = 0.000;
      pilPosition_Y = 0.000;
      pilDurchmesser = 400;
      pilPfahloberkante = 0;
      pilPfahlunterkante = -3000;
      pilPfahllast = 0;
      pilPfahltyp = Pfahltyp.Zug;

      InitialiseValueForDynamicComboBox();
    }

    /// <summary>
    /// Copies every field from orig_data, while the combo list is built anew for this object; the
    /// base class gets its parameterless constructor implicitly.
    /// </summary>
    public Pile(Pile orig_data)
    {
      InitialiseValueForDynamicComboBox();

      pilPfahlSymbol = orig_data.pilPfahlSymbol;
      pilPosition_X = orig_data.pilPosition_X;
      pilPosition_Y = orig_data.pilPosition_Y;
      pilDurchmesser = orig_data.pilDurchmesser;
      pilPfahloberkante = orig_data.pilPfahloberkante;
      pilPfahlunterkante = orig_data.pilPfahlunterkante;
      pilPfahllast = orig_data.pilPfahllast;
      pilPfahltyp = orig_data.pilPfahltyp;
    }

    public override string ToString()
    {
      string s = String.Empty;

      // Only Zug and Druck have labels; any other value leaves the type part empty.
      switch (pilPfahltyp)
      {
        case Pfahltyp.Zug:
          s = ModeliererStringTbl.Modelierer_StrTable.GetString("IDS_PFAHLTYP_ZUG");
          break;
        case Pfahltyp.Druck:
          s = ModeliererStringTbl.Modelierer_StrTable.GetString("IDS_PFAHLTYP_DRUCK");
          break;
        default:
          break;
      }

      string groupString = ModeliererStringTbl.Modelierer_StrTable.GetString("IDS_PFAHLE");
      
      // The label is the IDS_PFAHLE text, then X, a semicolon, Y, a space and the type label, with
      // no separator after the group text; for a Druck pile at X 1500 and Y 200 it reads group
      // text, converted 1500, ";", converted 200, " ", Druck label.
      return 
        groupString + 
        (string)converter_Dimension.ConvertTo(this.pilPosition_X, typeof(string)) + ";" +
        (string)converter_Dimension.ConvertTo(this.pilPosition_Y, typeof(string)) + " " +
        s;
    }

	 public override bool Equals(Object obj)
    {
      // Null or any non-Pile object gives false; the doubles are compared exactly, so values
      // differing only by rounding count as unequal.
      if(obj is Pile)
      {
        Pile p = obj as Pile;
        if(   pilPfahlSymbol == p.pilPfahlSymbol
           && pilPosition_X == p.pilPosition_X
           && pilPosition_Y == p.pilPosition_Y
           && pilDurchmesser == p.pilDurchmesser
           && pilPfahloberkante == p.pilPfahloberkante
           && pilPfahlunterkante == p.pilPfahlunterkante
           && pilPfahllast == p.pilPfahllast
           && pilPfahltyp == p.pilPfahltyp)
          return true;
      }

      return false;
    }

    public override int GetHashCode()
    {
      return base.GetHashCode();
    }

    /// <summary>
    /// Width and height both come from GetBitmapSize, so every entry image is square.
    /// </summary>
    private void InitialiseValueForDynamicComboBox()
    {
      DataForComboDynamic d_combo = new DataForComboDynamic();
      d_combo.BitmapX = NemAll_Fertigteile.GetBitmapSize();
      d_combo.BitmapY = NemAll_Fertigteile.GetBitmapSize();

      String stringValue;
      // One StringBuilder is reused for every index and handed to GetStringList to receive that
      // entry's text.
      StringBuilder sb = new StringBuilder();
      IntPtr imagePtr = IntPtr.Zero;

      // CreateList builds the list and returns its count; an index whose GDI bitmap handle is zero
      // is skipped, and each other index adds its text as both key and display string, plus the
      // handle turned into an Image.
      int anzahlMarken = NemAll_Fertigteile.CreateList();

      for (int i = 0; i < anzahlMarken; i++)
      {
        imagePtr = NemAll_Fertigteile.GetGDIBitmap(i);

        if (imagePtr != IntPtr.Zero)
        {
          NemAll_Fertigteile.GetStringList(i, sb);
          stringValue = sb.ToString();
          d_combo.AddItemToStringList(stringValue, stringValue);
          d_combo.AddItemToImageList(stringValue, Image.FromHbitmap(imagePtr));
        }
      }

      AddItemToComboDynamicHT("PfahlSymbol", d_combo);
    }
  }
}
