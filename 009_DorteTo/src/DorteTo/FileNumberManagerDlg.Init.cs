using System;
using System.Windows.Forms;

namespace DorteTo
{
	// The rest of FileNumberManagerDlg: its setup, the reading of the project's building structure
	// and summary (BWS flow), and the writing of the chosen ranges into new structure nodes.
	public partial class FileNumberManagerDlg
	{
		// Storage the native constructors of the structure and the summary are given (assumed sizes;
		// the nodes take 0x38 as in WriteNBS).
		private const uint NbsBuildingStructureSize = 0x40;
		private const uint NsuSummarySize = 0x40;

		/// <summary>
		/// Texts, event joins and the system items (site, construction, building) that the floors of
		/// a level model are hung under.
		/// </summary>
		private void InitializeForm()
		{
			_itemTextView = "Ansicht";
			_itemTextCut = "Schnitt";
			_formShown = false;
			Text = "Teilbildnummern";
			AcceptButton = buttonOK;
			CancelButton = buttonCancel;

			listViewPlanes.FileNumberValidate += new FileNumberManagerListControl.FileNumberValidateEventHandler(FileNumberValidate);
			listViewViewsCuts.FileNumberValidate += new FileNumberManagerListControl.FileNumberValidateEventHandler(FileNumberValidate);

			NewSystemItem(FileNumberManagerStructureListControl.FileNumberManagerStructureListViewItem.ItemType.ItemTypeSite, "Liegenschaft");
			NewSystemItem(FileNumberManagerStructureListControl.FileNumberManagerStructureListViewItem.ItemType.ItemTypeConstruction, "Bauwerk");
			NewSystemItem(FileNumberManagerStructureListControl.FileNumberManagerStructureListViewItem.ItemType.ItemTypeBuilding, "Gebäude");
		}

		private FileNumberManagerStructureListControl.FileNumberManagerStructureListViewItem NewSystemItem(FileNumberManagerStructureListControl.FileNumberManagerStructureListViewItem.ItemType type, string name)
		{
			int begin = FileNumberManagerStructureListControl.SystemItemDefaultBeginFileNumber;
			FileNumberManagerStructureListControl.FileNumberManagerStructureListViewItem item = new FileNumberManagerStructureListControl.FileNumberManagerStructureListViewItem(type, name, string.Empty, begin, begin + FileNumberManagerStructureListControl.SystemItemDefaultFilesCount, null);
			return listViewPlanes.AddItem(item);
		}

		/// <summary>
		/// BWS flow: reads the building structure and the summary of the project's BIM folder and
		/// shows which of them exist.
		/// </summary>
		unsafe private void InitializeFormControls()
		{
			FreeBWSStructures();

			string bimPath = new string(Module1.get_PRJ_BIM_Path());
			_bwsFileName = System.IO.Path.Combine(bimPath, "BuildingStructure.nbs");
			string nsuFileName = System.IO.Path.ChangeExtension(_bwsFileName, ".nsu");

			NbsBuildingStructure* structureMemory = (NbsBuildingStructure*)Module1.@new(NbsBuildingStructureSize);
			_nbsBuildingStructure = structureMemory != null ? Module1.ConstructBuildingStructure(structureMemory) : null;
			NsuSummary* summaryMemory = (NsuSummary*)Module1.@new(NsuSummarySize);
			_nsuSummary = summaryMemory != null ? Module1.ConstructSummary(summaryMemory) : null;

			_nbsBuildingStructureExists = false;
			_nsuSummaryExists = false;
			if (_nbsBuildingStructure != null && System.IO.File.Exists(_bwsFileName))
			{
				sbyte* name = Module1.convertStringToLPCTSTR(_bwsFileName);
				_nbsBuildingStructureExists = Module1.LoadBuildingStructure(_nbsBuildingStructure, name) == 0;
				Module1.delete(name);
			}
			if (_nsuSummary != null && System.IO.File.Exists(nsuFileName))
			{
				sbyte* name = Module1.convertStringToLPCTSTR(nsuFileName);
				_nsuSummaryExists = Module1.LoadSummary(_nsuSummary, name) == 0;
				Module1.delete(name);
			}

			labelNBS.Text = "NBS: " + System.IO.Path.GetFileName(_bwsFileName);
			labelNSU.Text = "NSU: " + System.IO.Path.GetFileName(nsuFileName);
		}

		/// <summary>
		/// BWS flow: the user picks the node of the building structure that the new nodes are hung
		/// under (UsedNbsNode); without a pick they become root nodes.
		/// </summary>
		unsafe private void InitializePlanesListView()
		{
			_selectedNode = null;
			if (_nbsBuildingStructure == null || !_nbsBuildingStructureExists)
				return;
			NbsNode* node = null;
			if (Module1.selectNbsNode(Module1.WIN_get_WindowsHandle(), ptrArrayData, _nbsBuildingStructure, &node) != 0 && node != null)
			{
				_selectedNode = node;
				labelNBS.Text = "NBS: " + new string(Module1.GetNodeName(node));
			}
		}

		/// <summary>
		/// Marks a node as made from the level model: the name of the model and the id of the
		/// plane pair go into the node's internal attributes.
		/// </summary>
		unsafe private void SetLevelModelAttributes(NbsNode* node, AlveMex.CN_PlanePair planePair)
		{
			if (node == null || planePair == null)
				return;
			NbsInternalAttributes* attributes = Module1.GetNodeInternalAttributes(node);
			AddInternalAttribute(attributes, "LevelModel", _levelModelName ?? string.Empty);
			AddInternalAttribute(attributes, "PlanePair", planePair.ObjectGuid.ToString());
		}

		unsafe private static void AddInternalAttribute(NbsInternalAttributes* attributes, string key, string value)
		{
			sbyte* keyText = Module1.convertStringToLPCTSTR(key);
			sbyte* valueText = Module1.convertStringToLPCTSTR(value);
			NbsInternalAttribute* memory = (NbsInternalAttribute*)Module1.@new(0x38);
			if (memory != null)
				Module1.AddInternalAttribute(attributes, Module1.ConstructInternalAttribute(memory, keyText, valueText));
			Module1.delete(keyText);
			Module1.delete(valueText);
		}

		/// <summary>
		/// Writes every file number of the range into the files of a node; an unnumbered range (0)
		/// writes none.
		/// </summary>
		unsafe private void WriteRangeToBWSFiles(NbsFiles* files, int beginFileNumber, int endFileNumber)
		{
			if (files == null || beginFileNumber == 0 || endFileNumber == 0)
				return;
			for (int fileNumber = beginFileNumber; fileNumber <= endFileNumber; ++fileNumber)
				Module1.AddFile(files, fileNumber);
		}

		/// <summary>
		/// OK with file numbers to assign writes the ranges into the building structure.
		/// </summary>
		unsafe protected override void OnFormClosing(FormClosingEventArgs e)
		{
			if (DialogResult == DialogResult.OK && FilesNumberAssign && _nbsBuildingStructure != null)
				WriteNBS();
			base.OnFormClosing(e);
		}
	}
}
