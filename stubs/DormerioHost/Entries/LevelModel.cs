// Host entries of 009 DorteTo: the level and file-number dialogs on a level model (010's
// CN_LevelModel) read from the XML file the user gives.
//   FileNumberManager <levelmodel.xml>        file-number ranges of the floors, views and cuts
//   LevelModelPlanes <levelmodel.xml> [color] the vertical section of the level model
//   RoofTerrainOptions <levelmodel.xml> [move] the editing state of the first roof/terrain element
using System;
using System.Collections;
using System.IO;
using System.Windows.Forms;
using System.Xml.Serialization;
using AlveMex;
using DorteTo;

namespace DormerioHost
{
    static partial class Entries
    {
        static CN_LevelModel ReadLevelModel(string[] args)
        {
            if (args.Length < 1 || !File.Exists(args[0]))
            {
                Console.WriteLine("level model XML file missing: " + (args.Length > 0 ? args[0] : "(none)"));
                return null;
            }
            using (FileStream stream = File.OpenRead(args[0]))
                return (CN_LevelModel)new XmlSerializer(typeof(CN_LevelModel)).Deserialize(stream);
        }

        public static int FileNumberManager(string[] args)
        {
            CN_LevelModel levelModel = ReadLevelModel(args);
            if (levelModel == null)
                return 2;
            levelModel.ToBWSRollbackInfo = new LevelModelToBWSRollbackInfo();
            using (FileNumberManagerDlg dlg = new FileNumberManagerDlg())
            {
                dlg.LevelModelName = levelModel.Name;
                dlg.FillWithLevelModel(levelModel);
                DialogResult result = dlg.ShowDialog();
                Console.WriteLine("result: " + result + ", assign file numbers: " + dlg.FilesNumberAssign);
                foreach (ListViewItem item in ((ListView)dlg.Controls.Find("listViewPlanes", true)[0]).Items)
                    PrintRange(item);
                foreach (ListViewItem item in dlg.ViewsItems)
                    PrintRange(item);
                foreach (ListViewItem item in dlg.CutsItems)
                    PrintRange(item);
                return result == DialogResult.OK ? 0 : 1;
            }
        }

        static void PrintRange(ListViewItem listItem)
        {
            FileNumberManagerListControl.FileNumberManagerListViewItem item = (FileNumberManagerListControl.FileNumberManagerListViewItem)listItem;
            Console.WriteLine("  " + item.StructureNodeName + ": " + item.BeginFileNumber + "-" + item.EndFileNumber + (item.Checked ? "" : " (unchecked)"));
        }

        public static int LevelModelPlanes(string[] args)
        {
            CN_LevelModel levelModel = ReadLevelModel(args);
            if (levelModel == null)
                return 2;
            using (Form form = new Form())
            {
                PlaneTabControl planes = new PlaneTabControl();
                planes.Dock = DockStyle.Fill;
                form.Text = "Ebenenmodell";
                form.ClientSize = new System.Drawing.Size(520, 640);
                form.Controls.Add(planes);
                form.Load += delegate
                {
                    planes.SetData(new ArrayList { levelModel }, args.Length > 1 && args[1] == "color", false);
                    CN_PlanePair first = levelModel.PlanePairs.Count > 0 ? levelModel.PlanePairs[0] : null;
                    if (first != null)
                        planes.SetActiveModel(levelModel, first.TopPlane, first.BottomPlane, null);
                };
                planes.MouseUp += delegate (object sender, MouseEventArgs e)
                {
                    ArrayList hit = new ArrayList();
                    planes.GetMeasurementItemAt(e.X, e.Y, hit);
                    foreach (object o in hit)
                        Console.WriteLine("  " + o);
                };
                form.ShowDialog();
                Console.WriteLine("selected model: " + planes.GetSelectedModelID());
            }
            return 0;
        }

        public static int RoofTerrainOptions(string[] args)
        {
            CN_LevelModel levelModel = ReadLevelModel(args);
            if (levelModel == null)
                return 2;
            CN_RoofTerrain roofTerrain = null;
            foreach (CN_PlanePair pair in levelModel.PlanePairs)
                if (roofTerrain == null && pair.RoofTerrain != null)
                    roofTerrain = pair.RoofTerrain;
            if (roofTerrain == null)
            {
                Console.WriteLine("no roof/terrain element in the level model");
                return 2;
            }
            using (RoofTerrainOptionsDlg dlg = args.Length > 1 && args[1] == "move" ? new RoofTerrainMoveOptionsDlg() : new RoofTerrainOptionsDlg())
            {
                dlg.State = roofTerrain.State;
                DialogResult result = dlg.ShowDialog();
                if (result == DialogResult.OK)
                    roofTerrain.State = dlg.State;
                Console.WriteLine("result: " + result + ", " + roofTerrain.Name + ": " + roofTerrain.State);
                return result == DialogResult.OK ? 0 : 1;
            }
        }
    }
}
