using System;
using System.Linq;
using System.Windows.Forms;
using AlveMex;
using Xunit;

namespace DorteTo.Tests
{
    public class FileNumberManagerTests : IDisposable
    {
        private readonly FileNumberManagerDlg _dlg = new FileNumberManagerDlg();
        private readonly FileNumberManagerStructureListControl _planes;

        public FileNumberManagerTests()
        {
            _planes = (FileNumberManagerStructureListControl)Find("listViewPlanes");
        }

        public void Dispose()
        {
            _dlg.Close();
            _dlg.Dispose();
        }

        private Control Find(string name)
        {
            return _dlg.Controls.Find(name, true)[0];
        }

        private void Open(CN_LevelModel model)
        {
            _dlg.FillWithLevelModel(model);
            _dlg.Show();
            Application.DoEvents();
        }

        private string Ranges()
        {
            return string.Join(" ", _planes.Items.Cast<FileNumberManagerListControl.FileNumberManagerListViewItem>()
                .Select(i => i.PlaneName + "=" + i.BeginFileNumber + "-" + i.EndFileNumber));
        }

        private FileNumberManagerListControl.FileNumberManagerListViewItem Floor(string name)
        {
            return _planes.Items.Cast<FileNumberManagerListControl.FileNumberManagerListViewItem>().First(i => i.PlaneName == name);
        }

        [Fact]
        public void LevelModelFloorsGetConsecutiveRangesAfterTheSystemItems()
        {
            Open(LevelModelXmlTests.ReadSample());
            Assert.Equal("Liegenschaft=50-59 Bauwerk=60-69 Gebäude=70-79 2. OG=80-89 1. OG=90-99 EG=100-109 Fundament=110-119", Ranges());
        }

        [Fact]
        public void UncheckedSystemItemLeavesTheSequenceAndStartAndStepRenumber()
        {
            Open(LevelModelXmlTests.ReadSample());
            _planes.Items[1].Checked = false;
            ((NumericUpDown)Find("numericUpDownPlanesDefaaultFilesCount")).Value = 5;
            Assert.Equal("Liegenschaft=50-54 Bauwerk=60-69 Gebäude=55-59 2. OG=60-64 1. OG=65-69 EG=70-74 Fundament=75-79", Ranges());
        }

        [Fact]
        public void MovedFloorTakesTheRangeOfItsNewPlace()
        {
            Open(LevelModelXmlTests.ReadSample());
            Floor("EG").Selected = true;
            ((Button)Find("buttonMoveTop")).PerformClick();
            Assert.Equal("Liegenschaft=50-59 Bauwerk=60-69 Gebäude=70-79 EG=80-89 2. OG=90-99 1. OG=100-109 Fundament=110-119", Ranges());

            ((Button)Find("buttonMoveDown")).PerformClick();
            Assert.Equal("2. OG", _planes.Items[3].Text);
            Assert.Equal("EG", _planes.Items[4].Text);
        }

        [Fact]
        public void SortAscendingOrdersFloorsByFloorIndexBelowTheSystemItems()
        {
            Open(LevelModelXmlTests.ReadSample());
            ((Button)Find("buttonSortAsc")).PerformClick();
            Assert.Equal("Liegenschaft=50-59 Bauwerk=60-69 Gebäude=70-79 Fundament=80-89 EG=90-99 1. OG=100-109 2. OG=110-119", Ranges());
        }

        [Fact]
        public void MovingWithoutSelectedFloorChangesNothing()
        {
            Open(LevelModelXmlTests.ReadSample());
            string before = Ranges();
            _planes.Items[0].Selected = true;
            ((Button)Find("buttonMoveBottom")).PerformClick();
            Assert.Equal(before, Ranges());
        }

        private void EditNumber(FileNumberManagerListControl.FileNumberManagerListViewItem item, int column, int value, bool commit)
        {
            NumericUpDown editor = new NumericUpDown { Maximum = 6000, Value = value };
            _planes.EditSubItem(item, item.SubItems[column], editor);
            _planes.EndEditSubItem(commit);
        }

        [Fact]
        public void EditedBeginIsValidatedAndLaterFloorsFollowOn()
        {
            Open(LevelModelXmlTests.ReadSample());
            EditNumber(Floor("1. OG"), 2, 200, true);
            // Begin above end: the end is rebuilt from the step and the floors below follow.
            Assert.Equal("1. OG=200-209 EG=210-219 Fundament=220-229", string.Join(" ", Ranges().Split(' ').Skip(5)));

            // A step typed and discarded with Escape changes no value, so the edited range stays.
            NumericUpDown step = (NumericUpDown)Find("numericUpDownPlanesDefaaultFilesCount");
            step.Focus();
            step.Controls.OfType<TextBox>().Single().Text = "5";
            Message escape = Message.Create(step.Handle, 256, (IntPtr)Keys.Escape, IntPtr.Zero);
            typeof(CMNemNumericUpDown).GetMethod("ProcessCmdKey", System.Reflection.BindingFlags.Instance | System.Reflection.BindingFlags.NonPublic)
                .Invoke(step, new object[] { escape, Keys.Escape });
            Assert.Equal(10, step.Value);
            Assert.Equal("1. OG=200-209 EG=210-219 Fundament=220-229", string.Join(" ", Ranges().Split(' ').Skip(5)));
        }

        [Fact]
        public void CancelledEditKeepsTheRangeAndZeroLeavesTheFloorUnnumbered()
        {
            Open(LevelModelXmlTests.ReadSample());
            EditNumber(Floor("1. OG"), 3, 150, false);
            Assert.Equal(99, Floor("1. OG").EndFileNumber);

            EditNumber(Floor("1. OG"), 2, 0, true);
            Assert.Equal("1. OG=0-0 EG=90-99 Fundament=100-109", string.Join(" ", Ranges().Split(' ').Skip(5)));
        }

        [Fact]
        public void ViewsAndCutsAreAddedAndNumberedAfterEachOther()
        {
            Open(LevelModelXmlTests.ReadSample());
            ((CheckBox)Find("checkBoxViewsAdd")).Checked = true;
            ((CheckBox)Find("checkBoxCutsAdd")).Checked = true;
            ((NumericUpDown)Find("numericUpDownCutsCount")).Value = 2;

            Assert.Equal(5, _dlg.ViewsItems.Count);
            Assert.Equal("Ansicht 1", _dlg.ViewsItems[0].PlaneName);
            Assert.Equal(1040, _dlg.ViewsItems[4].BeginFileNumber);
            Assert.Equal(new[] { "Schnitt 1", "Schnitt 2" }, _dlg.CutsItems.Cast<FileNumberManagerListControl.FileNumberManagerListViewItem>().Select(i => i.PlaneName));
            Assert.Equal(1050, _dlg.CutsItems[0].BeginFileNumber);
            Assert.Equal(1069, _dlg.CutsItems[1].EndFileNumber);

            ((CheckBox)Find("checkBoxViewsAdd")).Checked = false;
            Assert.Equal(0, _dlg.ViewsItems.Count);
            Assert.Equal(1000, _dlg.CutsItems[0].BeginFileNumber);
        }

        [Fact]
        public void NoFileNumberAssignmentHidesTheNumbers()
        {
            Open(new CN_LevelModel());
            _dlg.FilesNumberAssign = false;
            Assert.True(_planes.HideFileNumbers);
            Assert.False(Find("numericUpDownPlanesStartingFileNumber").Enabled);
            Assert.Equal(3, _planes.Items.Count);
        }
    }
}
