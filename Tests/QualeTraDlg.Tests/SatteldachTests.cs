using System.Collections.Generic;
using Dormebex.QualeTra.NP_Satteldach;
using Xunit;

namespace QualeTraDlg.Tests
{
    /// <summary>035: the gable roof's geometry hands each edited value on as its input-step number.</summary>
    public class SatteldachTests
    {
        [Fact]
        public void Heights_and_slopes_go_to_the_host_as_their_step_numbers()
        {
            var data = new PG_Satteldach_Data();
            var steps = new List<int>();
            data.Tabs.Geometrie.PGDataChangedEvent += n => steps.Add(n);

            data.Tabs.Geometrie.Unterkante = 0;
            data.Tabs.Geometrie.Hoehe135 = 2500;
            data.Tabs.Geometrie.Hoehe246 = 2600;
            data.Tabs.Geometrie.Neigung_links = 30;
            data.Tabs.Geometrie.Neigung_rechts = 40;

            Assert.Equal(new[] { 603, 604, 605, 606, 607 }, steps);
            Assert.Equal(2600, data.Tabs.Geometrie.Hoehe246);
            Assert.Equal(40, data.Tabs.Geometrie.Neigung_rechts);
        }

        [Fact]
        public void Ridge_height_is_kept_without_a_step()
        {
            var data = new PG_Satteldach_Data();
            var steps = new List<int>();
            data.Tabs.Geometrie.PGDataChangedEvent += n => steps.Add(n);

            data.Tabs.Geometrie.Firsthoehe = 4100;

            Assert.Empty(steps);
            Assert.Equal(4100, data.Tabs.Geometrie.Firsthoehe);
        }

        [Fact]
        public void Without_a_listener_an_edit_is_stored_and_sends_nothing()
        {
            var geometrie = new Satteldach_Geometrie();
            geometrie.Neigung_links = 45;
            geometrie.OnPGDataChanged(609);
            Assert.Equal(45, geometrie.Neigung_links);
        }
    }
}
