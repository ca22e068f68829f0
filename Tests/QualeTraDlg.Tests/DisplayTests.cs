using System.Collections.Generic;
using Dormebex.DordaVik.PG_Data;
using Dormebex.QualeTraDlg.Eisendarst_Modif;
using Dormebex.QualeTraDlg.Verlegedarst_Modif;
using Xunit;

namespace QualeTraDlg.Tests
{
    /// <summary>025 and 036: bar display round or angular, placement display modes.</summary>
    public class DisplayTests
    {
        static List<string> SvgFiles(AllDataBaseClass data)
        {
            var files = new List<string>();
            foreach (DataBaseClass d in data.dataobjects)
                files.Add(d.DataBaseClass_SvgFile);
            return files;
        }

        [Fact]
        public void Angular_bars_switch_the_drawing_of_the_bar_entry_to_Eckig_and_round_back_to_Rund()
        {
            var data = new PG_EisendarstModif();
            data.AddEventHandlers();
            data.FillPrivateArray();

            data.Eisen[0].RundEckig = false;
            Assert.Contains("Eckig", SvgFiles(data));

            data.Eisen[0].RundEckig = true;
            Assert.Contains("Rund", SvgFiles(data));
            Assert.DoesNotContain("Eckig", SvgFiles(data));
        }

        [Fact]
        public void After_a_realloc_the_new_bars_reach_no_drawing_until_the_handlers_are_added_again()
        {
            var data = new PG_EisendarstModif();
            data.AddEventHandlers();
            data.FillPrivateArray();
            data.Realloc_EisendarstModif_Data(2);

            data.Eisen[0].RundEckig = false;

            Assert.DoesNotContain("Eckig", SvgFiles(data));
            Assert.True(data.Eisen[0].RundEckig == false && data.Eisen[1].RundEckig);
        }

        [Fact]
        public void Placement_display_keeps_one_mode_and_reports_the_any_and_folded_modes()
        {
            var data = new PG_VerlegedarstModif();
            Assert.Empty(data.Verlege);
            data.Realloc_VerlegedarstModif_Data(1);
            PG_Verlegedarst_Modif modus = data.Verlege[0];
            var events = new List<string>();
            modus.ChangeToBeliebige += (s, e) => events.Add("Beliebige");
            modus.ChangeToGeklappt += (s, e) => events.Add("Geklappt");

            modus.Type_Alle = true;
            modus.Type_Beliebige = true;
            Assert.True(modus.Type_Beliebige);
            Assert.False(modus.Type_Alle);

            modus.Type_Klappen = true;
            Assert.False(modus.Type_Beliebige);
            Assert.Equal(new[] { "Beliebige", "Geklappt" }, events);
        }
    }
}
