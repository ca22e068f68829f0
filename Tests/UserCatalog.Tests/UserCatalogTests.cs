using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using System.Xml.Linq;
using Dormebex.UserCatalog;
using DormerioSetup;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

// The catalogue and attribute table come from the data folder the stand-in registry names
// (data/ of the checkout, or a temporary one); Work.attribXML writes into the current directory.
public class UserCatalogTests : IDisposable
{
    private readonly string oldDirectory = Environment.CurrentDirectory;
    private readonly string temp = Path.Combine(Path.GetTempPath(), "UserCatalogTests" + Guid.NewGuid().ToString("N"));

    public UserCatalogTests()
    {
        Directory.CreateDirectory(temp);
        Environment.CurrentDirectory = temp;
        Setup.Run(Setup.DefaultDataRoot());
    }

    public void Dispose()
    {
        Environment.CurrentDirectory = oldDirectory;
        Setup.Run(Setup.DefaultDataRoot());
        Directory.Delete(temp, true);
    }

    private static TreeView Tree(demokatalog dlg)
    {
        return dlg.Controls.OfType<TreeView>().Single();
    }

    /// <summary>A data folder of its own with this catalogue and attribute table (null: none).</summary>
    private void UseData(string catalog, params string[] attribLines)
    {
        if (catalog != null)
        {
            Directory.CreateDirectory(Path.Combine(temp, "etc", "daten"));
            File.WriteAllText(Path.Combine(temp, "etc", "daten", "MyCatalog.xml"), catalog);
        }
        if (attribLines.Length > 0)
        {
            Directory.CreateDirectory(Path.Combine(temp, "std"));
            File.WriteAllLines(Path.Combine(temp, "std", "attrib.000"), attribLines);
        }
        Setup.Run(temp);
    }

    [Fact]
    public void Catalogue_is_read_into_the_tree_with_the_entries_attributes()
    {
        using (demokatalog dlg = new demokatalog())
        {
            TreeNode root = Tree(dlg).Nodes.Cast<TreeNode>().Single();
            Assert.Equal("Benutzerkatalog", root.Text);
            TreeNode fenster = root.Nodes[0];
            Assert.Equal(new[] { "Fenster 100/125", "Fenster 125/150" }, fenster.Nodes.Cast<TreeNode>().Select(n => n.Text));
            Assert.Null(dlg.getAttributes(fenster));
            Assert.Equal("Holz", dlg.getAttributes(fenster.Nodes[0])["Material"]);
        }
    }

    [Fact]
    public void Chosen_entry_is_written_as_XML_with_number_and_type_of_each_attribute()
    {
        using (demokatalog dlg = new demokatalog())
        {
            TreeNode position = Tree(dlg).Nodes[0].Nodes[0].Nodes[0];
            XElement set = XDocument.Load(Work.attribXML(position, dlg, false)).Root.Elements("NEM_ATTRIB_SET").Single();
            XElement material = set.Elements("NEM_ATTRIB").Single(a => a.Value == "Holz");
            Assert.Equal("102", (string)material.Attribute("IFNR"));
            Assert.Equal("C", (string)material.Attribute("TYPE"));
            Assert.Equal(5, set.Elements().Count());
        }
    }

    [Fact]
    public void Sub_entries_are_written_one_set_each_led_by_their_position()
    {
        using (demokatalog dlg = new demokatalog())
        {
            TreeNode fenster = Tree(dlg).Nodes[0].Nodes[0];
            List<XElement> sets = XDocument.Load(Work.attribXML(fenster, dlg, true)).Root.Elements("NEM_ATTRIB_SET").ToList();
            Assert.Equal(2, sets.Count);
            XElement pos = sets[1].Elements("NEM_ATTRIB").First();
            Assert.Equal("83", (string)pos.Attribute("IFNR"));
            Assert.Equal("Fenster 125/150", pos.Value);
        }
    }

    [Fact]
    public void Attribute_table_keeps_first_definitions_of_sized_marked_lines()
    {
        UseData(null,
            "header 1",
            "header 2",
            "  201 00000040 #   C Material",
            "  202 00000040 #   R Material",
            "  203 00000000 #   R Leer",
            "  204 00000040 ohne Marke",
            "  205 00000020 #   I Stueck");
        DormerioAttributes attributes = new DormerioAttributes();
        Assert.Equal(201, attributes.find("Material").ifnr);
        Assert.Equal('C', attributes.find("Material").datentyp);
        Assert.Equal('I', attributes.find("Stueck").datentyp);
        Assert.Throws<KeyNotFoundException>(() => attributes.find("Leer"));
        Assert.Throws<KeyNotFoundException>(() => attributes.find("ohne Marke"));
    }

    [Fact]
    public void Missing_catalogue_or_attribute_table_fails_the_dialog()
    {
        UseData(null, "header 1", "header 2", "  201 00000040 #   C Material");
        Assert.ThrowsAny<IOException>(() => new demokatalog());
        UseData("<node Codetext=\"Katalog\" />");
        File.Delete(Path.Combine(temp, "std", "attrib.000"));
        Assert.Throws<FileNotFoundException>(() => new demokatalog());
    }

    [Fact]
    public void Unknown_attribute_of_an_entry_stops_the_XML()
    {
        UseData("<node Codetext=\"Katalog\"><Position Codetext=\"P\" Material=\"Holz\" Farbe=\"rot\" /></node>",
            "header 1", "header 2", "  201 00000040 #   C Material");
        using (demokatalog dlg = new demokatalog())
        {
            TreeNode position = Tree(dlg).Nodes[0].Nodes[0];
            Assert.Throws<KeyNotFoundException>(() => dlg.getNemAttributInformation("Farbe"));
            Assert.Throws<KeyNotFoundException>(() => Work.attribXML(position, dlg, false));
        }
    }
}
