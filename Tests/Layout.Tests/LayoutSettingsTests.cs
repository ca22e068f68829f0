// 005: the catalogue layout settings objects, read from and written to the text forms in which the
// host stores them, through the stand-in of LayoutSettingsVw.dll (stubs/clLayout).
using System;
using System.ComponentModel;
using System.Linq;
using System.Windows.Forms;
using Dormebex.DordaVik.UserControls;
using Dormebex.Nem_AktiveGrafik.AktiveGrafik;
using Dormebex.PrecastUnits.Catalog.Layout;
using Dormebex.UserControl.NemPropertyPage;
using Microsoft.Win32;
using Xunit;

public class LayoutSettingsTests
{
    static readonly TypeConverter SizeConverter = TypeDescriptor.GetConverter(typeof(SheetGeneral.SheetSize));

    [Fact]
    public void SheetSizeIsReadFromItsTextAndWrittenBack()
    {
        SheetGeneral sheet = new SheetEntry().General;
        sheet.Size = (SheetGeneral.SheetSize)SizeConverter.ConvertFromString("420x297");
        Assert.Equal(SheetGeneral.SheetSize.SheetKind.Custom, sheet.Size.Kind);
        Assert.Equal("420x297", SizeConverter.ConvertToString(sheet.Size));

        sheet.Size = (SheetGeneral.SheetSize)SizeConverter.ConvertFromString("A3, Quer");
        Assert.Equal("A3, Quer", SizeConverter.ConvertToString(sheet.Size));
        // A standard size keeps the custom measures it does not set.
        Assert.Equal(420.0, sheet.Size.Width);
    }

    [Fact]
    public void SheetSizeWithoutSizeOrKindIsRefused()
    {
        Assert.Throws<NotSupportedException>(() => SizeConverter.ConvertFromString("Letter"));
    }

    [Fact]
    public void TextStyleIsStoredOnlyWhereItDiffersFromTheDefault()
    {
        DrawingText text = new DrawingText(null);
        text.PanelTextAttr = "H=3.5, F=5";
        Assert.Equal(3.5, text.PanelText.Height);
        Assert.Equal(5, text.PanelText.Font);
        Assert.Equal("H=3.5, F=5", text.PanelTextAttr);

        // Missing fields come back as the defaults, which are not written.
        text.PanelTextAttr = "";
        Assert.Equal(2.5, text.PanelText.Height);
        Assert.Equal("", text.PanelTextAttr);
    }

    [Fact]
    public void TableCellTextAttributesAreTypedInTheGridRowsUnderThem()
    {
        TableCellEntry entry = new TableCellEntry();
        using (Form view = new Form())
        using (SettingsEditor editor = new SettingsEditor("Software\\Dormebex\\Dormerio\\2008.0\\LayoutSettingsVw\\Test") { Dock = DockStyle.Fill })
        {
            view.Controls.Add(editor);
            view.Show();
            editor.setObject(entry);
            GridItem text = Row(editor, "TextAttributes");
            // The row itself takes no text.
            Assert.False(Type(text, "H=3"));
            Assert.True(Type(Row(text, "Height"), "3.5"));
        }
        Assert.Equal("H=3.5", entry.General.TextAttr);
    }

    [Fact]
    public void ViewLineAndPatternAttributesAreTypedInTheGridRowsUnderThem()
    {
        ViewCellEntry entry = new ViewCellEntry(PrecastType.Slab);
        using (Form view = new Form())
        using (SettingsEditor editor = new SettingsEditor("Software\\Dormebex\\Dormerio\\2008.0\\LayoutSettingsVw\\Test") { Dock = DockStyle.Fill })
        {
            view.Controls.Add(editor);
            view.Show();
            editor.setObject(entry);
            BaseDLG_Ctrl frame = editor.Controls.OfType<BaseDLG_Ctrl>().Single();
            frame.SelectedItemTreeCtrl = 6; // Maßlinien
            GridItem line = Row(editor, "DimLineAttribute");
            Assert.False(Type(line, "C=7"));
            Assert.True(Type(Row(line, "Color"), "7"));
            frame.SelectedItemTreeCtrl = 5; // Symbole
            Assert.True(Type(Row(Row(editor, "SpecialFormworkPatternAttributes"), "Width"), "4.5"));
        }
        Assert.Equal("C=7", entry.DimLines.LineAttr);
        Assert.Equal("H=3, B=4.5", entry.Symbol.SpecialFormworkPatternDimensions);
    }

    [Fact]
    public void ViewCellGraphicShowsItsSightLineAndItsArrowsSetIt()
    {
        // The graphic's configuration lies under the host's ETC folder, as the installer's registry gives it.
        ViewCellEntry entry = new ViewCellEntry(PrecastType.Wall);
        entry.General.SightLine = LocatedCellProjection.ESightLine.direction_5;
        using (Form view = new Form())
        using (SettingsEditor editor = new SettingsEditor("Software\\Dormebex\\Dormerio\\2008.0\\LayoutSettingsVw\\Test") { Dock = DockStyle.Fill })
        {
            view.Controls.Add(editor);
            view.Show();
            editor.setObject(entry);
            AktiveGrafik_UC graphic = editor.Controls.OfType<BaseDLG_Ctrl>().Single().ActiveGraphicControl;
            Assert.Equal("VIEW_DIRECTION_5", graphic.AktiveName);

            // Clicks on arrows, as the graphic's view hands them on.
            graphic.AktGewSatzInPG("Y-NEGATIVE");
            Assert.Equal(LocatedCellProjection.ESightLine.direction_4, entry.General.SightLine);
            Assert.Equal("VIEW_DIRECTION_4", graphic.AktiveName);
            graphic.AktGewSatzInPG("CLOCKWISE");
            Assert.Equal(LocatedCellProjection.ESightRotation.rotation_cw_90, entry.General.Rotation);
        }
    }

    // What Mono's grid does with the text typed into a row (GridEntry.SetValue).
    static bool Type(GridItem row, string value)
    {
        return (bool)row.GetType().GetMethod("SetValue", new[] { typeof(object), typeof(string).MakeByRefType() }).Invoke(row, new object[] { value, null });
    }

    static GridItem Row(Control editor, string name)
    {
        GridItem root = Grid(editor).SelectedGridItem;
        while (root.Parent != null)
            root = root.Parent;
        return Rows(root).Single(row => row.PropertyDescriptor != null && row.PropertyDescriptor.Name == name);
    }

    static GridItem Row(GridItem parent, string name)
    {
        return parent.GridItems.Cast<GridItem>().Single(row => row.PropertyDescriptor.Name == name);
    }

    static NemPG_PropertyGrid Grid(Control parent)
    {
        return parent.Controls.OfType<NemPG_PropertyGrid>().FirstOrDefault() ?? parent.Controls.Cast<Control>().Select(Grid).FirstOrDefault(grid => grid != null);
    }

    static System.Collections.Generic.IEnumerable<GridItem> Rows(GridItem parent)
    {
        return parent.GridItems.Cast<GridItem>().SelectMany(row => new[] { row }.Concat(Rows(row)));
    }

    [Fact]
    public void SlopingEdgesShowTheirMinimumLength()
    {
        DrawingText text = new DrawingText(null);
        text.SlopingEdgesLength = true;
        Assert.True(text.PropertyCommands["EdgeMinLength"].Visible);
        text.SlopingEdgesLength = false;
        Assert.False(text.PropertyCommands["EdgeMinLength"].Visible);
    }

    [Fact]
    public void EditorWithoutSettingsObjectKeepsItsLayoutOnClosing()
    {
        const string path = "Software\\Dormebex\\Dormerio\\2008.0\\LayoutSettingsVw\\Test";
        using (SettingsEditor editor = new SettingsEditor(path))
        {
            editor.setObject("no settings object");
            editor.SettingsEditor_Closing();
        }
        using (RegistryKey key = Registry.CurrentUser.OpenSubKey(path))
            Assert.NotNull(key);
        Registry.CurrentUser.DeleteSubKeyTree(path);
    }
}
