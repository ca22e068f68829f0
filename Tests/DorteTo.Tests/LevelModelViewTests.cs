using System;
using System.Collections;
using System.Drawing;
using System.Windows.Forms;
using AlveMex;
using Xunit;

namespace DorteTo.Tests
{
    public class LevelModelViewTests
    {
        [Fact]
        public void PlaneTabControlDrawsTheModelAndFindsThePlaneUnderALabel()
        {
            CN_LevelModel model = LevelModelXmlTests.ReadSample();
            using (Form form = new Form { ClientSize = new Size(500, 600) })
            {
                PlaneTabControl planes = new PlaneTabControl { Dock = DockStyle.Fill };
                form.Controls.Add(planes);
                form.Show();
                CN_LevelModel other = LevelModelXmlTests.ReadSample();
                other.ObjectGuid = Guid.NewGuid();
                planes.SetData(new ArrayList { model, other }, true, false);
                PictureBox picture = (PictureBox)planes.Controls.Find("picturebox", true)[0];
                picture.Refresh();
                Application.DoEvents();

                Assert.Equal(model.ObjectGuid, planes.GetSelectedModelID());
                // The top plane of the first storey sits at row 30, its height label left of it.
                ArrayList hit = new ArrayList();
                planes.GetMeasurementItemAt(80, 30, hit);
                Assert.Equal(2, hit.Count);
                Assert.Equal(model.PlanePairs[0].TopPlane.ObjectGuid, hit[1]);

                ArrayList miss = new ArrayList();
                planes.GetMeasurementItemAt(5, 5, miss);
                Assert.Empty(miss);

                planes.DeleteLevelModel(model);
                Assert.Equal(other.ObjectGuid, planes.GetSelectedModelID());
            }
        }

        [Fact]
        public void RoofTerrainOptionsReturnTheChosenState()
        {
            using (RoofTerrainMoveOptionsDlg dlg = new RoofTerrainMoveOptionsDlg())
            {
                dlg.State = RoofTerrainState.SetBottom;
                dlg.Show();
                Application.DoEvents();
                Control panel = dlg.Controls.Find("panel1", true)[0];
                RadioButton setBottom = (RadioButton)panel.Controls[2];
                RadioButton move = (RadioButton)panel.Controls[4];
                Assert.True(setBottom.Checked);

                move.Checked = true;
                ((Button)dlg.Controls.Find("buttonOK", true)[0]).PerformClick();
                Assert.Equal(RoofTerrainState.Move, dlg.State);
            }
        }
    }
}
