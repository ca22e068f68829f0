// 020: the plan and mark-number settings of precast units, loaded from and stored in the host's
// settings through the stand-ins of clLayout2000.dll and NemAll_DataResource20.dll (stubs/clLayout).
using System.ComponentModel;
using System.Linq;
using Dormebex.PrecastUnit.Supplement.UI;
using Dormebex.PrecastUnit.UI;
using Xunit;

public class PlanSettingsTests
{
    static string[] Offered(System.Type type, string property)
    {
        TypeConverter converter = TypeDescriptor.GetProperties(type)[property].Converter;
        return converter.GetStandardValues().Cast<object>().Select(v => converter.ConvertToString(v)).ToArray();
    }

    [Fact]
    public void PlanStackOffersOnlyThePlansOfEachType()
    {
        Assert.Equal(new[] { "---", "Elementdecke A3", "Elementdecke A4" }, Offered(typeof(ElementPlanStackProprties), "HalfFloor"));
        Assert.Equal(new[] { "---", "Doppelwand A3" }, Offered(typeof(ElementPlanStackProprties), "DoubleWall"));
        Assert.Equal(new[] { "---" }, Offered(typeof(ElementPlanStackProprties), "SpuStair"));
    }

    [Fact]
    public void PlanStackIsStoredAndLoadedAgain()
    {
        ElementPlanStack stack = new ElementPlanStack();
        Assert.True(stack.UpdateData(false));
        stack.Properties.HalfFloor = 2;
        stack.Properties.DoubleWall = 4;
        stack.Properties.Pdf = true;
        stack.Properties.PdfPath = "/plans/" + new string('p', 293);
        Assert.False(stack.Properties.PropertyCommands["PdfPath"].ReadOnly);
        Assert.True(stack.UpdateData(true));

        ElementPlanStack loaded = new ElementPlanStack();
        Assert.True(loaded.UpdateData(false));
        Assert.Equal(2, loaded.Properties.HalfFloor);
        Assert.Equal(4, loaded.Properties.DoubleWall);
        Assert.True(loaded.Properties.Pdf);
        // Three chunks of 80 characters are kept of a path.
        Assert.Equal(stack.Properties.PdfPath.Substring(0, 240), loaded.Properties.PdfPath);
    }

    [Fact]
    public void PlanStackKeepsOneFilterOn()
    {
        ElementPlanStackProprties properties = new ElementPlanStack().Properties;
        properties.FilterWithout = false;
        Assert.True(properties.FilterWith);
        properties.FilterWith = false;
        Assert.True(properties.FilterWithout);
    }

    [Fact]
    public void ElementPlanTakesPagesAndScaleOfTheChosenPlan()
    {
        ElementPlan plan = new ElementPlan();
        Assert.True(plan.UpdateData(false));
        Assert.Equal(-1, plan.Properties.Plan);
        Assert.Equal("Elementdecke A3", new Converter_ElementplanName().ConvertToString(plan.Properties.Plan));

        plan.Properties.Plan = 4;
        Assert.Equal(401, plan.Properties.Page);
        Assert.False(plan.Properties.Automatic);
        Assert.False(plan.Properties.PropertyCommands["Fixed"].ReadOnly);
        Assert.True(plan.UpdateData(true));

        ElementPlan loaded = new ElementPlan();
        loaded.UpdateData(false);
        Assert.Equal(-4, loaded.Properties.Plan);
        Assert.Equal(401, loaded.Properties.Page);
    }

    [Fact]
    public void UnknownPlanIsNotValid()
    {
        Converter_ElementplanName converter = new Converter_ElementplanName();
        Assert.False(converter.IsValid(99));
        Assert.True(converter.IsValid(-5));
        Assert.Equal("---", converter.ConvertToString(0));
    }

    [Fact]
    public void MarkNumberIsFormedFromItsProperties()
    {
        MarkNumber mark = new MarkNumber();
        Assert.True(mark.UpdateData(false));
        mark.Properties.Art = MarkNumberProperties.EMarkNumberArt.NmFtVerPosArt_FertigteilID;
        mark.Properties.Modus = MarkNumberProperties.EMarkNumberModus.NmFtPosNrModus_Ident;
        mark.Properties.Number = 42;
        mark.Properties.ElementType = MarkNumberProperties.EMarkNumberElementType.walls;
        // Numbered by precast unit ID, the mode does not apply.
        Assert.False(mark.Properties.PropertyCommands["Modus"].Visible);
        Assert.True(mark.UpdateData(true));

        MarkNumber loaded = new MarkNumber();
        loaded.UpdateData(false);
        Assert.Equal(MarkNumberProperties.EMarkNumberArt.NmFtVerPosArt_FertigteilID, loaded.Properties.Art);
        Assert.Equal(MarkNumberProperties.EMarkNumberModus.NmFtPosNrModus_Ident, loaded.Properties.Modus);
        Assert.Equal(42, loaded.Properties.Number);
        Assert.Equal(MarkNumberProperties.EMarkNumberElementType.walls, loaded.Properties.ElementType);
        Assert.False(loaded.Properties.PropertyCommands["Modus"].Visible);
    }

    [Fact]
    public void MarkNumberOffersOnlySelectableElementTypes()
    {
        Assert.Equal(new[] { "Decken", "Wände", "Stütze", "Balken", "Sonstiges" }, Offered(typeof(MarkNumberProperties), "ElementType"));
    }
}
