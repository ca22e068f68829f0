/*
 * Builds a fixed set of three editable attribute entries for a property grid. Each FTWAttribut
 * exposes one string property, Attribut, labelled by its number and name and given two editor
 * buttons whose handlers show a message box naming the attribute. PG_FTWAttribute_Data stores the
 * three entries in the array that PG_DynamicBaseClass merges into its own property list.
 */
using System.CodeDom;
using System.ComponentModel;
using System.Xml.Serialization;
using System.Windows.Forms;
using Dormebex.PropertyGrid;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Commands;
using Dormebex.PropertyGrid.Descriptor;
using Dormebex.Delegates;
using Dormebex.Interfaces;

namespace Dormebex.DordaVik.PG_Data
{
  public class FTWAttribut : DynamicTypeDescriptor
  {
    public FTWAttribut(int nr, string name, string value, bool valid)
    {
      attribut_nr    = nr;
      attribut_name  = name;
      attribut_value = value;
      attribut_valid = valid;
      PropertyCommands.Add(new PropertyCommand("Attribut", true, false));
      // Example: number 2 with the name "name2" gives the label "2 - name2".
      DisplayNameCommands.Add(new DisplayNameCommand("Attribut", attribut_nr.ToString() + " - " + attribut_name));
      UITypeEditorExCommand uiCommand = new UITypeEditorExCommand("Attribut");
      uiCommand.AddButton(2, new Property_Edit(this.Attribut_Chanage2));
      uiCommand.AddButton(1, new Property_Edit(this.Attribut_Chanage1));
      UITypeEditorExCommands.Add(uiCommand);
    }

    int attribut_nr;
    string attribut_name;
    string attribut_value;
    bool attribut_valid;

    [Browsable(true)]
    public string Attribut
    {
      get
      {
        return attribut_value;
      }
      set
      {
        attribut_value = value;
      }
    }

    void Attribut_Chanage1(object sender, Property_Edit_EventArgs e)
    {
      MessageBox.Show(attribut_name + " !!!!!!!!!!!!!!!!!   1");
    }

    void Attribut_Chanage2(object sender, Property_Edit_EventArgs e)
    {
      MessageBox.Show(attribut_name + " @@@@@@@@@@@@@@@@@   2");
    }
  }

  [GlobalizedType(Properties_Sort = false)]
  [PropertyGridSettings(AlowChangeReadOnly = true)]
	public class PG_FTWAttribute_Data : PG_DynamicBaseClass
	{
    public PG_FTWAttribute_Data()
    {
      // The array is created as FTWAttribut[], so each element is a DynamicTypeDescriptor, as the
      // cast in FillPropertyCollection requires.
      array = new FTWAttribut[3];
      ((FTWAttribut[]) array)[0] = new FTWAttribut(1, "name1", "value1", true);
      ((FTWAttribut[]) array)[1] = new FTWAttribut(2, "name2", "value2", false);
      ((FTWAttribut[]) array)[2] = new FTWAttribut(3, "name3", "value3", true);
    }
	}
}
