using System;
using System.ComponentModel;
using System.Linq;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Commands;
using Dormebex.PropertyGrid.Descriptor;
using Xunit;

namespace Dormebex.Tests
{
    public class Wall : DynamicTypeDescriptor
    {
        [Category("Geometrie"), PropertyOrder(2)]
        public double Hoehe { get; set; }

        [Category("Geometrie"), PropertyOrder(1)]
        public double Dicke { get; set; }

        [Category("Geometrie"), PropertyOrder(1)]
        public double Breite { get; set; }

        [Category("Bewehrung"), PropertyOrder(0)]
        public int Stahl { get; set; }

        [Category("Geometrie"), PropertyOrder(3)]
        public double Laenge { get; set; }
    }

    public class DynamicTypeDescriptorTests
    {
        public DynamicTypeDescriptorTests() { HostOff.Init(); }

        static string[] Names(PropertyDescriptorCollection pdc)
        {
            return pdc.Cast<PropertyDescriptor>().Select(p => p.Name).ToArray();
        }

        [Fact]
        public void PropertiesComeInPropertyOrderThenByName()
        {
            Wall wall = new Wall();
            Assert.Equal(new[] { "Stahl", "Breite", "Dicke", "Hoehe", "Laenge" },
                Names(wall.GetProperties(new Attribute[0])));
        }

        [Fact]
        public void CommandsHideReorderAndRename()
        {
            Wall wall = new Wall();
            wall.PropertyCommands.Add(new PropertyCommand("Hoehe", false, false));
            wall.CategoryCommands.Add(new CategoryCommand("Bewehrung", false));
            PropertyCommand laenge = new PropertyCommand("Laenge", true, false);
            laenge.PropertyOrder = 0;
            wall.PropertyCommands.Add(laenge);
            wall.DisplayNameCommands.Add(new DisplayNameCommand("Dicke", "Wanddicke"));

            PropertyDescriptorCollection pdc = wall.GetProperties(new Attribute[0]);

            Assert.Equal(new[] { "Laenge", "Breite", "Dicke" }, Names(pdc));
            Assert.Equal("Wanddicke", pdc["Dicke"].DisplayName);
        }

        [Fact]
        public void EndInitFillsOneCommandPerShownPropertyAndCategory()
        {
            Wall wall = new Wall();
            wall.EndInit();

            Assert.Equal(5, wall.PropertyCommands.Count);
            Assert.Equal(2, wall.CategoryCommands.Count);
            Assert.True(wall.CategoryCommands["Bewehrung"].Visible);

            // Filled commands are used from then on: hiding a category drops its properties.
            wall.CategoryCommands["Geometrie"].Visible = false;
            Assert.Equal(new[] { "Stahl" }, Names(wall.GetProperties(new Attribute[0])));
        }

        [Fact]
        public void ValidationCommandRejectsValueOutOfRange()
        {
            Wall wall = new Wall();
            wall.PropertyValidationCommands.Add(new PropertyValidationCommand("Hoehe", true, 0.0, true, 10.0));
            PropertyDescriptor hoehe = wall.GetProperties(new Attribute[0])["Hoehe"];

            Assert.Equal(5.0, DynamicPropertyDescriptor.Validate(5.0, hoehe));
            Exception ex = Assert.ThrowsAny<Exception>(() => DynamicPropertyDescriptor.Validate(12.0, hoehe));
            Assert.Equal(FailureArgs.PREFIX + "Bitte einen Wert zwischen 0 und 10 eingeben.", ex.Message);
        }
    }
}
