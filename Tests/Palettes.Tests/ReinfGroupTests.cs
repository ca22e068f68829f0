using Dormebex.ReinfGroup.PG_Data;
using Xunit;

namespace Palettes.Tests
{
    public class ReinfGroupTests
    {
        public ReinfGroupTests()
        {
            HostOff.Init();
        }

        [Fact]
        public void Name_IsCutTo32Characters_AndEachChangeIsReported()
        {
            ReinfGroup_Item item = new ReinfGroup_Item();
            int changes = 0;
            item.ValueChangeEvent += (s, e) => changes++;
            item.StrName = new string('x', 40);
            item.IntLabelNumber = 7;
            Assert.Equal(new string('x', 32), item.StrName);
            Assert.Equal(2, changes);
        }

        [Fact]
        public void SelectButton_RaisesPressedSelect()
        {
            ReinfGroup_Item item = new ReinfGroup_Item();
            Assert.False(item.HasSelectEvent());
            bool pressed = false;
            item.PressedSelectEvent += (s, e) => pressed = true;
            item.OnSelect(item, null);
            Assert.True(pressed);
            Assert.True(item.HasSelectEvent());
        }

        [Fact]
        public void ReadOnlySwitches_LockTheirEntries()
        {
            ReinfGroup_Item item = new ReinfGroup_Item();
            item.SetNameReadOnly(true);
            item.SetNumberReadOnly(true);
            Assert.True(item.PropertyCommands["StrName"].ReadOnly);
            Assert.True(item.PropertyCommands["IntLabelNumber"].ReadOnly);
            Assert.False(item.PropertyCommands["Groupieren"].ReadOnly);
        }
    }
}
