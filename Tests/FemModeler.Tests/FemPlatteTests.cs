// Data rules of 011's FEM slab palette: load cases, load-case groups, materials, bearing values.
using System;
using Dormebex.NemAll_FemPlatte;
using Xunit;
using Console = Dormebex.NemAll_FemPlatte.Console;

namespace FemModeler.Tests
{
    public class FemPlatteTests
    {
        [Fact]
        public void NewLoadCaseTakesTheNextIdAndResetStartsAgain()
        {
            Lastfalls.InitLastfalls();
            Lastfalls.List_Of_Lastfalls.Add(new Lastfall("Wind"));
            Assert.Equal(new[] { 1, 2 }, new[] { Lastfalls.GetAt(0).ID, Lastfalls.GetAt(1).ID });
            Assert.Equal(1, Lastfalls.GetLastfallIndex("Wind"));
            Assert.Null(Lastfalls.GetAt(5));
            Assert.Equal(-1, Lastfalls.GetLastfallIndex("Schnee"));
            Lastfalls.InitLastfalls();
            Assert.Equal(1, Lastfalls.Count());
            Assert.Equal(1, Lastfalls.GetAt(0).ID);
        }

        [Fact]
        public void GroupListsFitTheFactorRulesOfTheLoadCaseTable()
        {
            new CommonDataStrTable();
            // The table gives index 15 under DIN 1045-1 and index 10 (the last) under B 4700 their own factor.
            Assert.True(Lastfall_Gruppe_List.GetList(NA_FP_Norm_Enum.DIN_1045_1).Length > 15);
            Assert.Equal(11, Lastfall_Gruppe_List.GetList(NA_FP_Norm_Enum.B_4700).Length);
            Assert.Equal("Ständige Einwirkungen", Lastfall_Gruppe_List.GetList(NA_FP_Norm_Enum.EC2)[0]);
            Assert.Throws<ArgumentOutOfRangeException>(() => Lastfall_Gruppe_List.GetList((NA_FP_Norm_Enum)9));
        }

        [Fact]
        public void MaterialsAreFoundByNameAndIdAndNeedReinforcedConcrete()
        {
            // Without the host's material values (a native call) the list is built by hand.
            Material_Data materials = new Material_Data { Collection = new System.Collections.ArrayList() };
            CommonData.Material_Collection = materials;
            materials.Collection.Add(new Console());
            Assert.True(materials.IsCorrectList());
            Console mauerwerk = new Console { Name = "Mauerwerk" };
            materials.Collection.Add(mauerwerk);
            CommonData.SetNewIDsForMaterials();
            Assert.Equal(1, materials.GetMaterialIndex("Mauerwerk"));
            Assert.Equal(1, materials.GetMaterialIndexFromID(mauerwerk.MatID));
            Assert.Equal(-1, materials.GetMaterialIndex("Holz"));
            Assert.Equal(-1, materials.GetMaterialIndexFromID(99));
            materials.Collection.Clear();
            Assert.False(materials.IsCorrectList());
        }

        [Fact]
        public void RigidBearingShowsAsStarrAndReadsBackAsMinusOne()
        {
            new CommonDataStrTable();
            var converter = new NA_FP_Round_Double_N1_Converter();
            Assert.Equal("starr", converter.ConvertTo(null, null, -1.0, typeof(string)));
            Assert.Equal(-1.0, converter.ConvertFrom(null, null, "starr"));
        }
    }
}
