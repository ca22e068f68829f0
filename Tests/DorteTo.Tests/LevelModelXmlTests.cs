using System;
using System.IO;
using System.Xml.Serialization;
using AlveMex;
using Xunit;

namespace DorteTo.Tests
{
    public class LevelModelXmlTests
    {
        internal static CN_LevelModel ReadSample()
        {
            string file = Path.Combine(Path.GetDirectoryName(new Uri(typeof(LevelModelXmlTests).Assembly.CodeBase).LocalPath), "Levelmodel.xml");
            using (FileStream stream = File.OpenRead(file))
                return (CN_LevelModel)new XmlSerializer(typeof(CN_LevelModel)).Deserialize(stream);
        }

        [Fact]
        public void LevelModelIsReadFromXml()
        {
            CN_LevelModel model = ReadSample();
            Assert.Equal("Ebenenmodell Haus A", model.Name);
            Assert.Equal(3, model.m_iPlanePairSize);
            Assert.Equal("2. OG", model.PlanePairs[0].Name);
            Assert.Equal(9000.0, model.PlanePairs[0].TopPlane.HeightLevel);
            Assert.Equal(2, model.PlanePairs[0].FloorIndex);
            Assert.Equal(RoofTerrainState.SetBottom, model.PlanePairs[0].RoofTerrain.State);
            Assert.True(model.PlanePairs[0].RoofTerrain.CanSetLevel);
            Assert.Equal(CN_PlanePair.FloorIndexFundation, model.Foundation.FloorIndex);
            Assert.Equal(-1200.0, model.Building.BottomPlane.HeightLevel);
        }

        [Fact]
        public void LevelModelWrittenAndReadAgainKeepsPlanesButNotRollbackInfo()
        {
            CN_LevelModel model = ReadSample();
            Guid planeId = model.PlanePairs[1].BottomPlane.ObjectGuid;
            model.PlanePairs[1].BottomPlane.HeightLevel = 3050.5;
            model.ToBWSRollbackInfo = new LevelModelToBWSRollbackInfo { SiteNodeGuid = Guid.NewGuid() };
            XmlSerializer serializer = new XmlSerializer(typeof(CN_LevelModel));
            StringWriter writer = new StringWriter();
            serializer.Serialize(writer, model);

            Assert.StartsWith("<Levelmodel", writer.ToString().Substring(writer.ToString().IndexOf("<Levelmodel")));
            CN_LevelModel read = (CN_LevelModel)serializer.Deserialize(new StringReader(writer.ToString()));
            Assert.Same(read.PlanePairs[1].BottomPlane, read.PlanePairs[1].Contains(planeId));
            Assert.Equal(3050.5, read.PlanePairs[1].BottomPlane.HeightLevel);
            Assert.Null(read.ToBWSRollbackInfo);
        }
    }
}
