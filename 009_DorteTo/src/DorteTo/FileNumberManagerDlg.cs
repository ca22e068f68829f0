/*
 * Lets the user hand out consecutive file-number ranges to structure items (system items and
 * floors) in the upper list, and to views and cuts in the lower list. The number of views and cuts
 * follows the two add checkboxes and their counters. Any change to a start number, a step, the
 * list order or a committed edit reruns a renumbering pass that walks the lists in display order.
 * FillWithLevelModel (or FillWithBWSStructures) fills the floors, and WriteNBS turns the rows into
 * native nodes under the selected node and saves the native building structure. The native
 * structures held in pointer fields are released by FreeBWSStructures, which Dispose calls on both
 * its paths.
 */
#pragma warning disable 

using System;
using System.Windows.Forms;


namespace DorteTo
{
	// Форма управления номерами файлов в файле brw/nbs
	public partial class FileNumberManagerDlg : System.Windows.Forms.Form
	{
		private System.Windows.Forms.Button buttonSortAsc;
		private System.Windows.Forms.Button buttonSortDesc;
		private System.Windows.Forms.CheckBox checkBoxFilesAssign;
		private System.Windows.Forms.SplitContainer splitContainer1;
		private System.Windows.Forms.CheckBox checkBoxCutsAdd;
		private System.Windows.Forms.CheckBox checkBoxViewsAdd;
		private CMNemNumericUpDown numericUpDownCutsCount;
		private CMNemNumericUpDown numericUpDownViewsCount;
		private System.Windows.Forms.Button buttonOK;
		private System.Windows.Forms.Button buttonCancel;
		private System.Windows.Forms.Button buttonMoveDown;
		private System.Windows.Forms.Button buttonMoveBottom;
		private System.Windows.Forms.Button buttonMoveUp;
		private System.Windows.Forms.Button buttonMoveTop;
		private System.Windows.Forms.Label labelNBS;
		private System.Windows.Forms.Label labelLineNBS;
		private System.Windows.Forms.Label labelNSU;
		private System.Windows.Forms.Label labelLineNSU;
		/// <summary>
		/// Disposed only on the disposing path, through DisposeManagedResources.
		/// </summary>
		private System.ComponentModel.Container components;
		private FileNumberManagerStructureListControl listViewPlanes;
		private System.Windows.Forms.Label labelViewsCutsDefaaultFilesCount;
		private System.Windows.Forms.Label labelViewsCutStartingFileNumber;
		private CMNemNumericUpDown numericUpDownViewsCutsDefaaultFilesCount;
		private CMNemNumericUpDown numericUpDownViewsCutStartingFileNumber;
		private System.Windows.Forms.Label labelPlanesStartingFileNumber;
		private CMNemNumericUpDown numericUpDownPlanesStartingFileNumber;
		private System.Windows.Forms.Label labelPlanesDefaaultFilesCount;
		private CMNemNumericUpDown numericUpDownPlanesDefaaultFilesCount;
		private FileNumberManagerViewCutsListControl listViewViewsCuts;

		public static int ViewsCutsDefaaultStartinfFileNumberRoundUp = 1000;
		public static int MinimalPlanesStartingFileNumber = 1;

		string  _itemTextView;
		string  _itemTextCut;
		string  _bwsFileName;

		/// <summary>
		/// Native structure that WriteNBS attaches top-level nodes to and then saves; cleared,
		/// destroyed and deleted by FreeBWSStructures.
		/// </summary>
		unsafe NbsBuildingStructure* _nbsBuildingStructure;
		unsafe NsuSummary* _nsuSummary;
		/// <summary>
		/// Parent for the first node WriteNBS creates, and the value returned by UsedNbsNode.
		/// </summary>
		unsafe NbsNode* _selectedNode;
		bool _nbsBuildingStructureExists;
		bool _nsuSummaryExists;

		unsafe ArrayData *ptrArrayData = null;
		
		/// <summary>
		/// Set in OnShown; until then, checking list items does not trigger renumbering.
		/// </summary>
		bool _formShown;
		string _levelModelName;
		/// <summary>
		/// Stored by FillWithLevelModel and read by WriteNBS, so WriteNBS needs FillWithLevelModel
		/// to have been called first.
		/// </summary>
		AlveMex.CN_LevelModel _currentLevelModel;
		int _filesAddedCount = -1;
		int _filesSkippedCount = -1;

		/// <summary>
		/// The designer leaves both add checkboxes unchecked, so these two calls only sync the
		/// counters' enabled state and apply a count of zero. They run before the DesignMode check.
		/// </summary>
		unsafe public FileNumberManagerDlg()
		{
			// This call is required by the Windows Form Designer.
			InitializeComponent();

			checkBoxViewsAdd_CheckedChanged();
			checkBoxCutsAdd_CheckedChanged();

			if (DesignMode)
			{
				return;
			}
			InitializeForm();
		}

		private void DisposeUnmanagedResources()
		{
			FreeBWSStructures();
		}

		private void DisposeManagedResources()
		{
			if (null != components)
			{
				components.Dispose();
			}
		}

		/// <summary>
		/// Each default Value or Checked state is set before its event handler is attached, so the
		/// designer defaults do not trigger renumbering. Planes start at 50 with step 10, views and
		/// cuts start at 1000 with step 10, and both add counts are preset to 5 but stay unused
		/// while their checkboxes are unchecked.
		/// </summary>
		private void InitializeComponent()
		{
			this.numericUpDownPlanesDefaaultFilesCount = new CMNemNumericUpDown();
			this.checkBoxFilesAssign = new System.Windows.Forms.CheckBox();
			this.splitContainer1 = new System.Windows.Forms.SplitContainer();
			this.labelNBS = new System.Windows.Forms.Label();
			this.buttonMoveDown = new System.Windows.Forms.Button();
			this.buttonMoveBottom = new System.Windows.Forms.Button();
			this.buttonMoveUp = new System.Windows.Forms.Button();
			this.buttonMoveTop = new System.Windows.Forms.Button();
			this.listViewPlanes = new FileNumberManagerStructureListControl();
			this.labelPlanesStartingFileNumber = new System.Windows.Forms.Label();
			this.numericUpDownPlanesStartingFileNumber = new CMNemNumericUpDown();
			this.labelPlanesDefaaultFilesCount = new System.Windows.Forms.Label();
			this.labelLineNBS = new System.Windows.Forms.Label();
			this.labelNSU = new System.Windows.Forms.Label();
			this.numericUpDownViewsCutsDefaaultFilesCount = new CMNemNumericUpDown();
			this.numericUpDownViewsCutStartingFileNumber = new CMNemNumericUpDown();
			this.labelViewsCutsDefaaultFilesCount = new System.Windows.Forms.Label();
			this.labelViewsCutStartingFileNumber = new System.Windows.Forms.Label();
			this.listViewViewsCuts = new FileNumberManagerViewCutsListControl();
			this.numericUpDownCutsCount = new CMNemNumericUpDown();
			this.numericUpDownViewsCount = new CMNemNumericUpDown();
			this.checkBoxCutsAdd = new System.Windows.Forms.CheckBox();
			this.checkBoxViewsAdd = new System.Windows.Forms.CheckBox();
			this.labelLineNSU = new System.Windows.Forms.Label();
			this.buttonOK = new System.Windows.Forms.Button();
			this.buttonCancel = new System.Windows.Forms.Button();
			this.buttonSortAsc = new System.Windows.Forms.Button();
			this.buttonSortDesc = new System.Windows.Forms.Button();
			((System.ComponentModel.ISupportInitialize)(this.numericUpDownPlanesDefaaultFilesCount)).BeginInit();
			this.splitContainer1.Panel1.SuspendLayout();
			this.splitContainer1.Panel2.SuspendLayout();
			this.splitContainer1.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.numericUpDownPlanesStartingFileNumber)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.numericUpDownViewsCutsDefaaultFilesCount)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.numericUpDownViewsCutStartingFileNumber)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.numericUpDownCutsCount)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.numericUpDownViewsCount)).BeginInit();
			this.SuspendLayout();
			// 
			// numericUpDownPlanesDefaaultFilesCount
			// 
			this.numericUpDownPlanesDefaaultFilesCount.Location = new System.Drawing.Point(292, 21);
			this.numericUpDownPlanesDefaaultFilesCount.Maximum = new decimal(new int[] { 10000, 0, 0, 0 });
			this.numericUpDownPlanesDefaaultFilesCount.Minimum = new decimal(new int[] { 1, 0, 0, 0 });
			this.numericUpDownPlanesDefaaultFilesCount.Name = "numericUpDownPlanesDefaaultFilesCount";
			this.numericUpDownPlanesDefaaultFilesCount.Size = new System.Drawing.Size(90, 20);
			this.numericUpDownPlanesDefaaultFilesCount.TabIndex = 7;
			this.numericUpDownPlanesDefaaultFilesCount.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
			this.numericUpDownPlanesDefaaultFilesCount.Value = new decimal(new int[] { 10, 0, 0, 0 });
			this.numericUpDownPlanesDefaaultFilesCount.ValueChanged += new System.EventHandler(this.numericUpDownPlanesDefaaultFilesCount_ValueChanged);
			// 
			// checkBoxFilesAssign
			// 
			this.checkBoxFilesAssign.AutoSize = true;
			this.checkBoxFilesAssign.Checked = true;
			this.checkBoxFilesAssign.CheckState = System.Windows.Forms.CheckState.Checked;
			this.checkBoxFilesAssign.Location = new System.Drawing.Point(12, 9);
			this.checkBoxFilesAssign.Name = "checkBoxFilesAssign";
			this.checkBoxFilesAssign.Size = new System.Drawing.Size(115, 17);
			this.checkBoxFilesAssign.TabIndex = 0;
			this.checkBoxFilesAssign.Text = "Teilbilder zuordnen";
			this.checkBoxFilesAssign.UseVisualStyleBackColor = true;
			this.checkBoxFilesAssign.CheckedChanged += new System.EventHandler(this.checkBoxFilesAssign_CheckedChanged);
			// 
			// splitContainer1
			// 
			this.splitContainer1.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
			| System.Windows.Forms.AnchorStyles.Left)
			| System.Windows.Forms.AnchorStyles.Right)));
			this.splitContainer1.Location = new System.Drawing.Point(0, 32);
			this.splitContainer1.Name = "splitContainer1";
			this.splitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal;
			// 
			// splitContainer1.Panel1
			// 
			this.splitContainer1.Panel1.Controls.Add(this.labelNBS);
			this.splitContainer1.Panel1.Controls.Add(this.buttonSortDesc);
			this.splitContainer1.Panel1.Controls.Add(this.buttonMoveDown);
			this.splitContainer1.Panel1.Controls.Add(this.buttonMoveBottom);
			this.splitContainer1.Panel1.Controls.Add(this.numericUpDownPlanesDefaaultFilesCount);
			this.splitContainer1.Panel1.Controls.Add(this.buttonSortAsc);
			this.splitContainer1.Panel1.Controls.Add(this.buttonMoveUp);
			this.splitContainer1.Panel1.Controls.Add(this.buttonMoveTop);
			this.splitContainer1.Panel1.Controls.Add(this.listViewPlanes);
			this.splitContainer1.Panel1.Controls.Add(this.labelPlanesStartingFileNumber);
			this.splitContainer1.Panel1.Controls.Add(this.numericUpDownPlanesStartingFileNumber);
			this.splitContainer1.Panel1.Controls.Add(this.labelPlanesDefaaultFilesCount);
			this.splitContainer1.Panel1.Controls.Add(this.labelLineNBS);
			// 
			// splitContainer1.Panel2
			// 
			this.splitContainer1.Panel2.Controls.Add(this.labelNSU);
			this.splitContainer1.Panel2.Controls.Add(this.numericUpDownViewsCutsDefaaultFilesCount);
			this.splitContainer1.Panel2.Controls.Add(this.numericUpDownViewsCutStartingFileNumber);
			this.splitContainer1.Panel2.Controls.Add(this.labelViewsCutsDefaaultFilesCount);
			this.splitContainer1.Panel2.Controls.Add(this.labelViewsCutStartingFileNumber);
			this.splitContainer1.Panel2.Controls.Add(this.listViewViewsCuts);
			this.splitContainer1.Panel2.Controls.Add(this.numericUpDownCutsCount);
			this.splitContainer1.Panel2.Controls.Add(this.numericUpDownViewsCount);
			this.splitContainer1.Panel2.Controls.Add(this.checkBoxCutsAdd);
			this.splitContainer1.Panel2.Controls.Add(this.checkBoxViewsAdd);
			this.splitContainer1.Panel2.Controls.Add(this.labelLineNSU);
			this.splitContainer1.Size = new System.Drawing.Size(573, 446);
			this.splitContainer1.SplitterDistance = 214;
			this.splitContainer1.SplitterWidth = 3;
			this.splitContainer1.TabIndex = 1;
			// 
			// labelNBS
			// 
			this.labelNBS.AutoSize = true;
			this.labelNBS.Location = new System.Drawing.Point(9, 0);
			this.labelNBS.Name = "labelNBS";
			this.labelNBS.Size = new System.Drawing.Size(29, 13);
			this.labelNBS.TabIndex = 9;
			this.labelNBS.Text = "NBS";
			// 
			// buttonMoveDown
			// 
			this.buttonMoveDown.Location = new System.Drawing.Point(476, 17);
			this.buttonMoveDown.Name = "buttonMoveDown";
			this.buttonMoveDown.Size = new System.Drawing.Size(27, 24);
			this.buttonMoveDown.TabIndex = 8;
			this.buttonMoveDown.Text = "D";
			this.buttonMoveDown.UseVisualStyleBackColor = true;
			this.buttonMoveDown.Click += new System.EventHandler(this.buttonMoveDown_Click);
			// 
			// buttonMoveBottom
			// 
			this.buttonMoveBottom.Location = new System.Drawing.Point(419, 17);
			this.buttonMoveBottom.Name = "buttonMoveBottom";
			this.buttonMoveBottom.Size = new System.Drawing.Size(27, 24);
			this.buttonMoveBottom.TabIndex = 8;
			this.buttonMoveBottom.Text = "B";
			this.buttonMoveBottom.UseVisualStyleBackColor = true;
			this.buttonMoveBottom.Click += new System.EventHandler(this.buttonMoveBottom_Click);
			// 
			// buttonMoveUp
			// 
			this.buttonMoveUp.Location = new System.Drawing.Point(447, 17);
			this.buttonMoveUp.Name = "buttonMoveUp";
			this.buttonMoveUp.Size = new System.Drawing.Size(27, 24);
			this.buttonMoveUp.TabIndex = 7;
			this.buttonMoveUp.Text = "U";
			this.buttonMoveUp.UseVisualStyleBackColor = true;
			this.buttonMoveUp.Click += new System.EventHandler(this.buttonMoveUp_Click);
			// 
			// buttonMoveTop
			// 
			this.buttonMoveTop.Location = new System.Drawing.Point(390, 17);
			this.buttonMoveTop.Name = "buttonMoveTop";
			this.buttonMoveTop.Size = new System.Drawing.Size(27, 24);
			this.buttonMoveTop.TabIndex = 7;
			this.buttonMoveTop.Text = "T";
			this.buttonMoveTop.UseVisualStyleBackColor = true;
			this.buttonMoveTop.Click += new System.EventHandler(this.buttonMoveTop_Click);
			// 
			// listViewPlanes
			// 
			this.listViewPlanes.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
			| System.Windows.Forms.AnchorStyles.Left)
			| System.Windows.Forms.AnchorStyles.Right)));
			this.listViewPlanes.CheckBoxes = true;
			this.listViewPlanes.FullRowSelect = true;
			this.listViewPlanes.HideFileNumbers = false;
			this.listViewPlanes.Location = new System.Drawing.Point(12, 47);
			this.listViewPlanes.MultiSelect = false;
			this.listViewPlanes.Name = "listViewPlanes";
			this.listViewPlanes.OwnerDraw = true;
			this.listViewPlanes.Size = new System.Drawing.Size(548, 162);
			this.listViewPlanes.TabIndex = 1;
			this.listViewPlanes.UseCompatibleStateImageBehavior = false;
			this.listViewPlanes.View = System.Windows.Forms.View.Details;
			this.listViewPlanes.ItemChecked += new System.Windows.Forms.ItemCheckedEventHandler(this.listViewPlanes_ItemChecked);
			this.listViewPlanes.SubItemEndEdit += new SubItemEditListView.SubItemEndEditHandler(this.listViewPlanes_SubItemEndEdit);
			// 
			// labelPlanesStartingFileNumber
			// 
			this.labelPlanesStartingFileNumber.AutoSize = true;
			this.labelPlanesStartingFileNumber.Location = new System.Drawing.Point(9, 23);
			this.labelPlanesStartingFileNumber.Name = "labelPlanesStartingFileNumber";
			this.labelPlanesStartingFileNumber.Size = new System.Drawing.Size(65, 13);
			this.labelPlanesStartingFileNumber.TabIndex = 5;
			this.labelPlanesStartingFileNumber.Text = "Start-Teilbild";
			// 
			// numericUpDownPlanesStartingFileNumber
			// 
			this.numericUpDownPlanesStartingFileNumber.Location = new System.Drawing.Point(100, 21);
			this.numericUpDownPlanesStartingFileNumber.Maximum = new decimal(new int[] { 10000, 0, 0, 0 });
			this.numericUpDownPlanesStartingFileNumber.Minimum = new decimal(new int[] { 1, 0, 0, 0 });
			this.numericUpDownPlanesStartingFileNumber.Name = "numericUpDownPlanesStartingFileNumber";
			this.numericUpDownPlanesStartingFileNumber.Size = new System.Drawing.Size(90, 20);
			this.numericUpDownPlanesStartingFileNumber.TabIndex = 6;
			this.numericUpDownPlanesStartingFileNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
			this.numericUpDownPlanesStartingFileNumber.Value = new decimal(new int[] { 50, 0, 0, 0 });
			this.numericUpDownPlanesStartingFileNumber.ValueChanged += new System.EventHandler(this.numericUpDownPlanesStartingFileNumber_ValueChanged);
			// 
			// labelPlanesDefaaultFilesCount
			// 
			this.labelPlanesDefaaultFilesCount.AutoSize = true;
			this.labelPlanesDefaaultFilesCount.Location = new System.Drawing.Point(204, 23);
			this.labelPlanesDefaaultFilesCount.Name = "labelPlanesDefaaultFilesCount";
			this.labelPlanesDefaaultFilesCount.Size = new System.Drawing.Size(65, 13);
			this.labelPlanesDefaaultFilesCount.TabIndex = 5;
			this.labelPlanesDefaaultFilesCount.Text = "Schrittweide";
			// 
			// labelLineNBS
			// 
			this.labelLineNBS.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left)
			| System.Windows.Forms.AnchorStyles.Right)));
			this.labelLineNBS.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
			this.labelLineNBS.Location = new System.Drawing.Point(12, 6);
			this.labelLineNBS.Name = "labelLineNBS";
			this.labelLineNBS.Size = new System.Drawing.Size(547, 2);
			this.labelLineNBS.TabIndex = 10;
			// 
			// labelNSU
			// 
			this.labelNSU.AutoSize = true;
			this.labelNSU.Location = new System.Drawing.Point(9, 5);
			this.labelNSU.Name = "labelNSU";
			this.labelNSU.Size = new System.Drawing.Size(30, 13);
			this.labelNSU.TabIndex = 9;
			this.labelNSU.Text = "NSU";
			// 
			// numericUpDownViewsCutsDefaaultFilesCount
			// 
			this.numericUpDownViewsCutsDefaaultFilesCount.Location = new System.Drawing.Point(339, 52);
			this.numericUpDownViewsCutsDefaaultFilesCount.Maximum = new decimal(new int[] { 10000, 0, 0, 0 });
			this.numericUpDownViewsCutsDefaaultFilesCount.Minimum = new decimal(new int[] { 1, 0, 0, 0 });
			this.numericUpDownViewsCutsDefaaultFilesCount.Name = "numericUpDownViewsCutsDefaaultFilesCount";
			this.numericUpDownViewsCutsDefaaultFilesCount.Size = new System.Drawing.Size(90, 20);
			this.numericUpDownViewsCutsDefaaultFilesCount.TabIndex = 7;
			this.numericUpDownViewsCutsDefaaultFilesCount.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
			this.numericUpDownViewsCutsDefaaultFilesCount.Value = new decimal(new int[] { 10, 0, 0, 0 });
			this.numericUpDownViewsCutsDefaaultFilesCount.ValueChanged += new System.EventHandler(this.numericUpDownViewsCutsDefaaultFilesCount_ValueChanged);
			// 
			// numericUpDownViewsCutStartingFileNumber
			// 
			this.numericUpDownViewsCutStartingFileNumber.Location = new System.Drawing.Point(339, 26);
			this.numericUpDownViewsCutStartingFileNumber.Maximum = new decimal(new int[] { 10000, 0, 0, 0 });
			this.numericUpDownViewsCutStartingFileNumber.Minimum = new decimal(new int[] { 1, 0, 0, 0 });
			this.numericUpDownViewsCutStartingFileNumber.Name = "numericUpDownViewsCutStartingFileNumber";
			this.numericUpDownViewsCutStartingFileNumber.Size = new System.Drawing.Size(90, 20);
			this.numericUpDownViewsCutStartingFileNumber.TabIndex = 6;
			this.numericUpDownViewsCutStartingFileNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
			this.numericUpDownViewsCutStartingFileNumber.Value = new decimal(new int[] { 1000, 0, 0, 0 });
			this.numericUpDownViewsCutStartingFileNumber.ValueChanged += new System.EventHandler(this.numericUpDownViewsCutStartingFileNumber_ValueChanged);
			// 
			// labelViewsCutsDefaaultFilesCount
			// 
			this.labelViewsCutsDefaaultFilesCount.AutoSize = true;
			this.labelViewsCutsDefaaultFilesCount.Location = new System.Drawing.Point(251, 56);
			this.labelViewsCutsDefaaultFilesCount.Name = "labelViewsCutsDefaaultFilesCount";
			this.labelViewsCutsDefaaultFilesCount.Size = new System.Drawing.Size(65, 13);
			this.labelViewsCutsDefaaultFilesCount.TabIndex = 5;
			this.labelViewsCutsDefaaultFilesCount.Text = "Schrittweide";
			// 
			// labelViewsCutStartingFileNumber
			// 
			this.labelViewsCutStartingFileNumber.AutoSize = true;
			this.labelViewsCutStartingFileNumber.Location = new System.Drawing.Point(251, 30);
			this.labelViewsCutStartingFileNumber.Name = "labelViewsCutStartingFileNumber";
			this.labelViewsCutStartingFileNumber.Size = new System.Drawing.Size(65, 13);
			this.labelViewsCutStartingFileNumber.TabIndex = 5;
			this.labelViewsCutStartingFileNumber.Text = "Start-Teilbild";
			// 
			// listViewViewsCuts
			// 
			this.listViewViewsCuts.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
			| System.Windows.Forms.AnchorStyles.Left)
			| System.Windows.Forms.AnchorStyles.Right)));
			this.listViewViewsCuts.FullRowSelect = true;
			this.listViewViewsCuts.HideFileNumbers = false;
			this.listViewViewsCuts.Location = new System.Drawing.Point(12, 78);
			this.listViewViewsCuts.MultiSelect = false;
			this.listViewViewsCuts.Name = "listViewViewsCuts";
			this.listViewViewsCuts.OwnerDraw = true;
			this.listViewViewsCuts.Size = new System.Drawing.Size(548, 149);
			this.listViewViewsCuts.TabIndex = 4;
			this.listViewViewsCuts.UseCompatibleStateImageBehavior = false;
			this.listViewViewsCuts.View = System.Windows.Forms.View.Details;
			this.listViewViewsCuts.SubItemEndEdit += new SubItemEditListView.SubItemEndEditHandler(this.listViewViewsCuts_SubItemEndEdit);
			// 
			// numericUpDownCutsCount
			// 
			this.numericUpDownCutsCount.Location = new System.Drawing.Point(147, 52);
			this.numericUpDownCutsCount.Name = "numericUpDownCutsCount";
			this.numericUpDownCutsCount.Size = new System.Drawing.Size(90, 20);
			this.numericUpDownCutsCount.TabIndex = 3;
			this.numericUpDownCutsCount.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
			this.numericUpDownCutsCount.Value = new decimal(new int[] { 5, 0, 0, 0 });
			this.numericUpDownCutsCount.ValueChanged += new System.EventHandler(this.numericUpDownCutsCount_ValueChanged);
			// 
			// numericUpDownViewsCount
			// 
			this.numericUpDownViewsCount.Location = new System.Drawing.Point(147, 26);
			this.numericUpDownViewsCount.Name = "numericUpDownViewsCount";
			this.numericUpDownViewsCount.Size = new System.Drawing.Size(90, 20);
			this.numericUpDownViewsCount.TabIndex = 1;
			this.numericUpDownViewsCount.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
			this.numericUpDownViewsCount.Value = new decimal(new int[] { 5, 0, 0, 0 });
			this.numericUpDownViewsCount.ValueChanged += new System.EventHandler(this.numericUpDownViewsCount_ValueChanged);
			// 
			// checkBoxCutsAdd
			// 
			this.checkBoxCutsAdd.AutoSize = true;
			this.checkBoxCutsAdd.Location = new System.Drawing.Point(12, 55);
			this.checkBoxCutsAdd.Name = "checkBoxCutsAdd";
			this.checkBoxCutsAdd.Size = new System.Drawing.Size(120, 17);
			this.checkBoxCutsAdd.TabIndex = 2;
			this.checkBoxCutsAdd.Text = "Schnitte hinzufügen";
			this.checkBoxCutsAdd.UseVisualStyleBackColor = true;
			this.checkBoxCutsAdd.CheckedChanged += new System.EventHandler(this.checkBoxCutsAdd_CheckedChanged);
			// 
			// checkBoxViewsAdd
			// 
			this.checkBoxViewsAdd.AutoSize = true;
			this.checkBoxViewsAdd.Location = new System.Drawing.Point(12, 29);
			this.checkBoxViewsAdd.Name = "checkBoxViewsAdd";
			this.checkBoxViewsAdd.Size = new System.Drawing.Size(128, 17);
			this.checkBoxViewsAdd.TabIndex = 0;
			this.checkBoxViewsAdd.Text = "Ansichten hinzufügen";
			this.checkBoxViewsAdd.UseVisualStyleBackColor = true;
			this.checkBoxViewsAdd.CheckedChanged += new System.EventHandler(this.checkBoxViewsAdd_CheckedChanged);
			// 
			// labelLineNSU
			// 
			this.labelLineNSU.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left)
			| System.Windows.Forms.AnchorStyles.Right)));
			this.labelLineNSU.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
			this.labelLineNSU.Location = new System.Drawing.Point(12, 11);
			this.labelLineNSU.Name = "labelLineNSU";
			this.labelLineNSU.Size = new System.Drawing.Size(547, 2);
			this.labelLineNSU.TabIndex = 10;
			// 
			// buttonOK
			// 
			this.buttonOK.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
			this.buttonOK.DialogResult = System.Windows.Forms.DialogResult.OK;
			this.buttonOK.Location = new System.Drawing.Point(404, 484);
			this.buttonOK.Name = "buttonOK";
			this.buttonOK.Size = new System.Drawing.Size(75, 23);
			this.buttonOK.TabIndex = 2;
			this.buttonOK.Text = "OK";
			this.buttonOK.UseVisualStyleBackColor = true;
			// 
			// buttonCancel
			// 
			this.buttonCancel.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
			this.buttonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
			this.buttonCancel.Location = new System.Drawing.Point(485, 484);
			this.buttonCancel.Name = "buttonCancel";
			this.buttonCancel.Size = new System.Drawing.Size(75, 23);
			this.buttonCancel.TabIndex = 3;
			this.buttonCancel.Text = "Abbrechen";
			this.buttonCancel.UseVisualStyleBackColor = true;
			// 
			// buttonSortAsc
			// 
			this.buttonSortAsc.Location = new System.Drawing.Point(505, 17);
			this.buttonSortAsc.Name = "buttonSortAsc";
			this.buttonSortAsc.Size = new System.Drawing.Size(27, 24);
			this.buttonSortAsc.TabIndex = 7;
			this.buttonSortAsc.Text = "sa";
			this.buttonSortAsc.UseVisualStyleBackColor = true;
			this.buttonSortAsc.Click += new System.EventHandler(this.buttonSortAsc_Click);
			// 
			// buttonSortDesc
			// 
			this.buttonSortDesc.Location = new System.Drawing.Point(534, 17);
			this.buttonSortDesc.Name = "buttonSortDesc";
			this.buttonSortDesc.Size = new System.Drawing.Size(27, 24);
			this.buttonSortDesc.TabIndex = 8;
			this.buttonSortDesc.Text = "sd";
			this.buttonSortDesc.UseVisualStyleBackColor = true;
			this.buttonSortDesc.Click += new System.EventHandler(this.buttonSortDesc_Click);
			// 
			// FileNumberManagerDlg
			// 
			this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.ClientSize = new System.Drawing.Size(573, 519);
			this.Controls.Add(this.buttonCancel);
			this.Controls.Add(this.checkBoxFilesAssign);
			this.Controls.Add(this.buttonOK);
			this.Controls.Add(this.splitContainer1);
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.MinimumSize = new System.Drawing.Size(540, 540);
			this.Name = "FileNumberManagerDlg";
			this.ShowIcon = false;
			this.ShowInTaskbar = false;
			this.Text = "FileNumberManagerDlg";
			this.HelpRequested += new System.Windows.Forms.HelpEventHandler(this.FileNumberManagerDlg_HelpRequested);
			((System.ComponentModel.ISupportInitialize)(this.numericUpDownPlanesDefaaultFilesCount)).EndInit();
			this.splitContainer1.Panel1.ResumeLayout(false);
			this.splitContainer1.Panel1.PerformLayout();
			this.splitContainer1.Panel2.ResumeLayout(false);
			this.splitContainer1.Panel2.PerformLayout();
			this.splitContainer1.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)(this.numericUpDownPlanesStartingFileNumber)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.numericUpDownViewsCutsDefaaultFilesCount)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.numericUpDownViewsCutStartingFileNumber)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.numericUpDownCutsCount)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.numericUpDownViewsCount)).EndInit();
			this.ResumeLayout(false);
			this.PerformLayout();
		}

		/// <summary>
		/// The cut rows of the lower list, which the list keeps after all view rows.
		/// </summary>
		public FileNumberManagerViewCutsListControl.FileNumberManagerViewsCutsListViewItemCollection CutsItems
		{
			get {
				return listViewViewsCuts.CutsItems;
			}
		}
		
		public FileNumberManagerViewCutsListControl.FileNumberManagerViewsCutsListViewItemCollection ViewsItems
		{
			get {
				return listViewViewsCuts.ViewsItems;
			}
		}
		
		public bool FilesNumberAssign
		{
			// Marshalled as a one-byte boolean for native callers.
			[return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
			get {
				return checkBoxFilesAssign.Checked;
			}
			[param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
			set {
				checkBoxFilesAssign.Checked = value;
			}
		}
		
		public unsafe NbsNode * UsedNbsNode
		{
			get {
				return _selectedNode;
			}
		}
		
		public string LevelModelName {
			get {
				return _levelModelName;
			}
			set {
				_levelModelName = value;
			}
		}
		
		/// <summary>
		/// Turning assignment off disables all four start and step counters and hides the
		/// file-number columns in both lists; the stored ranges are left untouched.
		/// </summary>
		private  void checkBoxFilesAssign_CheckedChanged( object sender,  System.EventArgs e)
		{
			numericUpDownViewsCutsDefaaultFilesCount.Enabled = FilesNumberAssign;
			numericUpDownViewsCutStartingFileNumber.Enabled = FilesNumberAssign;
			numericUpDownPlanesDefaaultFilesCount.Enabled = FilesNumberAssign;
			numericUpDownPlanesStartingFileNumber.Enabled = FilesNumberAssign;
			listViewViewsCuts.HideFileNumbers = !FilesNumberAssign;
			listViewPlanes.HideFileNumbers = !FilesNumberAssign;
		}
		
		/// <summary>
		/// An unchecked box means zero views, so unchecking removes every view row and checking
		/// restores the counter's value.
		/// </summary>
		protected  void checkBoxViewsAdd_CheckedChanged( )
		{
			int newViewsCount;
			
			numericUpDownViewsCount.Enabled = checkBoxViewsAdd.Checked;
			if (checkBoxViewsAdd.Checked)
			{
				newViewsCount = decimal.ToInt32(numericUpDownViewsCount.Value);
			}
			else
			{
				newViewsCount = 0;
			}
			SetNewViewsCount(newViewsCount);
		}
		
		private  void checkBoxViewsAdd_CheckedChanged( object sender,  System.EventArgs e)
		{
			checkBoxViewsAdd_CheckedChanged();
		}
		
		protected  void checkBoxCutsAdd_CheckedChanged( )
		{
			int newCutsCount;
			
			numericUpDownCutsCount.Enabled = checkBoxCutsAdd.Checked;
			if (checkBoxCutsAdd.Checked)
			{
				newCutsCount = decimal.ToInt32(numericUpDownCutsCount.Value);
			}
			else
			{
				newCutsCount = 0;
			}
			SetNewCutsCount(newCutsCount);
		}
		
		private  void checkBoxCutsAdd_CheckedChanged( object sender,  System.EventArgs e)
		{
			checkBoxCutsAdd_CheckedChanged();
		}
		
		/// <summary>
		/// The counter is disabled while its checkbox is unchecked, so user changes reach this
		/// handler only in the checked state.
		/// </summary>
		private  void numericUpDownViewsCount_ValueChanged( object sender,  System.EventArgs e)
		{
			decimal viewsCount = numericUpDownViewsCount.Value;
			SetNewViewsCount(decimal.ToInt32(viewsCount));
		}
		
		private  void numericUpDownCutsCount_ValueChanged( object sender,  System.EventArgs e)
		{
			decimal cutsCount = numericUpDownCutsCount.Value;
			SetNewCutsCount(decimal.ToInt32(cutsCount));
		}
		/// <summary>
		/// A new planes start number moves every numbered structure row, because the full pass
		/// begins at this value.
		/// </summary>
		private  void numericUpDownPlanesStartingFileNumber_ValueChanged( object sender,  System.EventArgs e)
		{
			ResetFloorsFileNumberAssigment();
		}
		
		private  void numericUpDownPlanesDefaaultFilesCount_ValueChanged( object sender,  System.EventArgs e)
		{
			ResetFloorsFileNumberAssigment();
		}
		
		private  void numericUpDownViewsCutStartingFileNumber_ValueChanged( object sender,  System.EventArgs e)
		{
			ResetViewsCutsFileNumberAssigment();
		}
		
		private  void numericUpDownViewsCutsDefaaultFilesCount_ValueChanged( object sender,  System.EventArgs e)
		{
			ResetViewsCutsFileNumberAssigment();
		}
		
		/// <summary>
		/// Only committed edits of a file-number column are handled. Edits with begin at or below
		/// end are kept as typed and do not move the following rows.
		/// </summary>
		private  void listViewViewsCuts_SubItemEndEdit( object sender,  SubItemEditListView.SubItemEndEditEventArgs e)
		{
			if (e.CommitChange)
			{
				FileNumberManagerListControl.FileNumberManagerListViewItem item = e.ListItem as FileNumberManagerListControl.FileNumberManagerListViewItem;
				if ((item != null) && (listViewViewsCuts.IsFileNumberSubitemIndex(item.SubItems.IndexOf(e.ListSubItem))))
				{
					// Clearing both numbers makes the rows after this one continue right after the
					// highest end number found before it.
					if ((item.BeginFileNumber == 0) && (item.EndFileNumber == 0))
					{
						ResetViewsCutsFileNumberAssigment(item);
					}
					else if (item.BeginFileNumber > item.EndFileNumber)
					{
						// An inverted range gets its end rebuilt from begin and the step, e.g.
						// begin 50, end 40, step 10 gives end 59, and the following rows then
						// start at 60.
						int defCount = decimal.ToInt32(numericUpDownViewsCutsDefaaultFilesCount.Value);
						item.EndFileNumber = defCount + item.BeginFileNumber - 1;
						ResetViewsCutsFileNumberAssigment(item);
					}
				}
			}
		}
		
		/// <summary>
		/// Same rules as the views and cuts handler, applied to the structure list with the planes
		/// step.
		/// </summary>
		private  void listViewPlanes_SubItemEndEdit( object sender,  SubItemEditListView.SubItemEndEditEventArgs e)
		{
			if (e.CommitChange)
			{
				FileNumberManagerListControl.FileNumberManagerListViewItem item = e.ListItem as FileNumberManagerListControl.FileNumberManagerListViewItem;
				if ((item != null) && (listViewPlanes.IsFileNumberSubitemIndex(item.SubItems.IndexOf(e.ListSubItem))))
				{
					if ((item.BeginFileNumber == 0) && (item.EndFileNumber == 0))
					{
						ResetFloorsFileNumberAssigment(item);
					}
					else if (item.BeginFileNumber > item.EndFileNumber)
					{
						int defCount = decimal.ToInt32(numericUpDownPlanesDefaaultFilesCount.Value);
						item.EndFileNumber = defCount + item.BeginFileNumber - 1;
						ResetFloorsFileNumberAssigment(item);
					}
				}
			}
		}
		
		private  void listViewPlanes_ItemChecked( object sender,  System.Windows.Forms.ItemCheckedEventArgs e)
		{
			// Skipped while the lists are filled before the form appears; OnShown runs the pass
			// once instead.
			if (_formShown == true)
			{
				ResetFloorsFileNumberAssigment();
			}
		}
		
		/// <summary>
		/// Accepts every committed value without checking it.
		/// </summary>
		private  void FileNumberValidate( object sender,  FileNumberManagerListControl.FileNumberValidateEventArgs e)
		{
			if (e.CommitChange)
			{
				FileNumberManagerListControl.FileNumberManagerListViewItem item = e.ListItem;
				FileNumberManagerListControl.FileNumberManagerListViewItem item2 = e.ListItem;
				e.Valid = true;
			}
		}
		
		unsafe private  void FileNumberManagerDlg_HelpRequested( object sender,  System.Windows.Forms.HelpEventArgs hlpevent)
		{
			Module1.ShowHelp(Module1.GetHelp(), 3766, null);
			// Marks the request as handled so it is not passed on to parent controls.
			hlpevent.Handled = true;
		}
		
		///<summary>
		///Fills the FNMContorl with structure information.
		///</summary>
		
		public void FillWithBWSStructures()
		{
			// The form controls are set up before the planes list is filled.
			InitializeFormControls();
			InitializePlanesListView();
		}
		
		///<summary>
		///Fills the FNMContorl with structure information.
		/// This method is alternative for filling from BWS file.
		///</summary>
		
		public void FillWithLevelModel(AlveMex.CN_LevelModel levelModel)
		{
			// Kept for WriteNBS, which reads its Building and ToBWSRollbackInfo.
			_currentLevelModel = levelModel;
			System.Collections.ArrayList planePairList = new System.Collections.ArrayList();
			// Null entries are dropped before sorting so the comparer only sees plane pairs.
			foreach (object obj in (System.Collections.ArrayList)levelModel.PlanePairs)
			{
				AlveMex.CN_PlanePair pair = (AlveMex.CN_PlanePair)obj;
				if (pair != null)
				{
					planePairList.Add(pair);
				}
			}
			
			DorteTo.PlanePairBWSComparerClass comparer = new DorteTo.PlanePairBWSComparerClass();
			planePairList.Sort(comparer);
			// Floors are added in sorted order, and each NewFloorItem call starts after the
			// highest file number already in the list.
			int i = 0;
			if (0 < planePairList.Count)
			{
				do
				{
					AlveMex.CN_PlanePair pair = (AlveMex.CN_PlanePair)planePairList[i];
					NewFloorItem(((AlveMex.CN_Base)pair).Name, string.Empty, pair);
					++i;
				}
				while (i < planePairList.Count);
			}
			// The foundation, when present, is always added last, after all plane pairs.
			if (null != levelModel.Foundation)
			{
				NewFloorItem(((AlveMex.CN_Base)levelModel.Foundation).Name, string.Empty, levelModel.Foundation);
			}
		}
		
		///<summary>
		///Releases structures with informantion from FNM file.
		///</summary>
		unsafe public void FreeBWSStructures()
		{
			// Each structure is cleared, destroyed and deleted, and its pointer is then nulled, so
			// a second call (for example from Dispose after an explicit call) does nothing.
			if (null != _nbsBuildingStructure)
			{
				Module1.ClearBuildingStructure(_nbsBuildingStructure);
				if (null != _nbsBuildingStructure)
				{
					Module1.DestroyBuildingStructure(_nbsBuildingStructure);
					Module1.delete(_nbsBuildingStructure);
				}
				_nbsBuildingStructure = null;
			}

			if (null != _nsuSummary)
			{
				Module1.ClearSummary(_nsuSummary);
				if (null != _nsuSummary)
				{
					Module1.DestroySummary(_nsuSummary);
					Module1.delete(_nsuSummary);
				}
				_nsuSummary = null;
			}

		}
	
		/// <summary>
		/// Builds native nodes from the structure list and returns the result of saving the
		/// building structure. System rows form a chain: each one becomes the child of the previous
		/// node, starting under the selected node, or at top level when none is selected. All
		/// floors are then attached as siblings under the last system node.
		/// </summary>
		unsafe private int WriteNBS()
		{
			NbsNode *parentNode = _selectedNode;
			
			FileNumberManagerStructureListControl.FileNumberManagerStructureListViewItemCollection systemItems = new FileNumberManagerStructureListControl.FileNumberManagerStructureListViewItemCollection();
			FileNumberManagerStructureListControl.FileNumberManagerStructureListViewItemCollection floors = new FileNumberManagerStructureListControl.FileNumberManagerStructureListViewItemCollection();
			
			listViewPlanes.GetSystemItems(systemItems);
			listViewPlanes.GetFloorItems(floors);
			
			foreach (FileNumberManagerStructureListControl.FileNumberManagerStructureListViewItem  system in systemItems)
			{
				// System rows without file numbers are skipped entirely and do not become part of
				// the chain.
				if (system.WithFilesNumbers)
				{
					sbyte *name = Module1.convertStringToLPCTSTR(system.StructureNodeName);
					
					NbsNode *node = null;
					switch (system.Type)
					{
						case FileNumberManagerStructureListControl.FileNumberManagerStructureListViewItem.ItemType.ItemTypeSite:
						{
							// Raw memory is allocated first and the node is built in place; if
							// construction throws, the memory is freed and the exception rethrown.
							// A null allocation leaves the node null, and nothing is added.
							NbsSite *siteMemory = (NbsSite *)Module1.@new(0x38);
							NbsSite *site = null;
							try
							{
								site = siteMemory != null ? Module1.ConstructSiteNode(siteMemory, name) : null;
							}
							catch
							{
								Module1.delete(siteMemory);
								throw;
							}
							node = (NbsNode *)site;
							// The new site's GUID is recorded in the level model's rollback info.
							Guid newGuid = new Guid(new string(Module1.GetNodeGuid(node)));
							_currentLevelModel.ToBWSRollbackInfo.SiteNodeGuid = newGuid;
						}
							break;
						case FileNumberManagerStructureListControl.FileNumberManagerStructureListViewItem.ItemType.ItemTypeConstruction:
						{
							NbsConstruction *constructionMemory = (NbsConstruction *)Module1.@new(0x38);
							NbsConstruction *construction = null;
							try
							{
								construction = constructionMemory != null ? Module1.ConstructConstructionNode(constructionMemory, name) : null;
							}
							catch
							{
								Module1.delete(constructionMemory);
								throw;
							}
							node = (NbsNode *)construction;
							// Construction and building nodes both take their attributes from the
							// level model's Building.
							SetLevelModelAttributes(node, _currentLevelModel.Building);
						}
							break;
						case FileNumberManagerStructureListControl.FileNumberManagerStructureListViewItem.ItemType.ItemTypeBuilding:
						{
							NbsBuilding *buildingMemory = (NbsBuilding *)Module1.@new(0x38);
							NbsBuilding *building = null;
							try
							{
								building = buildingMemory != null ? Module1.ConstructBuildingNode(buildingMemory, name) : null;
							}
							catch
							{
								Module1.delete(buildingMemory);
								throw;
							}
							node = (NbsNode *)building;
							SetLevelModelAttributes(node, _currentLevelModel.Building);
						}
							break;
					}
					
					// Only a successfully built node gets the row's file range and becomes the
					// parent of the following rows; any other item type leaves the parent
					// unchanged.
					if (null != node)
					{
						WriteRangeToBWSFiles(Module1.GetNodeFiles(node), system.BeginFileNumber, system.EndFileNumber);
						if (null != parentNode)
						{
							Module1.AddNode(Module1.GetChildNodes(parentNode), node);
						}
						else
						{
							Module1.AddNode(Module1.GetStructureNodes(_nbsBuildingStructure), node);
						}
						parentNode = node;
					}
					// The converted native name is deleted once the node has been built.
					sbyte *pLstName = name;
					Module1.delete(pLstName);
				}
			}

			// Floor rows are not chained: parentNode is not updated here, so every floor hangs
			// under the same parent.
			foreach (FileNumberManagerStructureListControl.FileNumberManagerStructureListViewItem floor in floors)
			{
				if (floor.Type == FileNumberManagerStructureListControl.FileNumberManagerStructureListViewItem.ItemType.ItemTypeFloor)
				{
					sbyte *name2 = Module1.convertStringToLPCTSTR(floor.StructureNodeName);
					
					NbsStorey *storeyMemory = (NbsStorey *)Module1.@new(0x38);
					NbsStorey *storey = null;
					try
					{
						storey = storeyMemory != null ? Module1.ConstructStoreyNode(storeyMemory, name2) : null;
					}
					catch
					{
						Module1.delete(storeyMemory);
						throw;
					}
					NbsNode *pStorey = (NbsNode *)storey;
					WriteRangeToBWSFiles(Module1.GetNodeFiles(pStorey), floor.BeginFileNumber, floor.EndFileNumber);
					if (null != parentNode)
					{
						Module1.AddNode(Module1.GetChildNodes(parentNode), pStorey);
					}
					else
					{
						Module1.AddNode(Module1.GetStructureNodes(_nbsBuildingStructure), pStorey);
					}
					sbyte *lstName = name2;
					Module1.delete(lstName);

					// Only floors created from a plane pair carry level model attributes.
					if (null != floor.AssociatedPlanePair)
					{
						SetLevelModelAttributes((NbsNode *)storey, floor.AssociatedPlanePair);
					}
				}
			}
			
			return Module1.SaveBuildingStructure(_nbsBuildingStructure);
		}
		
		/// <summary>
		/// View rows sit at the front of the lower list, so new views are inserted at the current
		/// view count, ahead of the cuts. For example, with 2 views and a target of 4, the code
		/// inserts "&lt;prefix&gt; 3" at index 2 and "&lt;prefix&gt; 4" at index 3.
		/// </summary>
		protected  void SetNewViewsCount( int newViewsCount)
		{
			int nbViewsCount = listViewViewsCuts.ViewsItems.Count;
			if (nbViewsCount < newViewsCount)
			{
				// Вставка новых видов
				int name_nb = nbViewsCount;
				do
				{
					string viewName = _itemTextView + string.Format(" {0}", name_nb+1);
					FileNumberManagerViewCutsListControl.FileNumberManagerViewsCutsListViewItem newItem = new FileNumberManagerViewCutsListControl.FileNumberManagerViewsCutsListViewItem(FileNumberManagerViewCutsListControl.FileNumberManagerViewsCutsListViewItem.ItemTypeV.ItemTypeView, viewName, string.Empty, 1, 1);
					listViewViewsCuts.InsertItem(name_nb, newItem);
					++name_nb;
				}
				while (name_nb < newViewsCount);
			}
			
			// Views are removed from the last one backwards, down to the new count; renumbering
			// runs in every case, even when the count did not change.
			if (nbViewsCount > newViewsCount)
			{
				// Удаление видов
				int name_nb2 = nbViewsCount - 1;
				if (name_nb2 >= newViewsCount)
				{
					do
					{
						listViewViewsCuts.RemoveItemAt(name_nb2);
						--name_nb2;
					}
					while (name_nb2 >= newViewsCount);
				}
			}
			
			// Устанавливаем номера файлов видов и разрезов
			ResetViewsCutsFileNumberAssigment();
		}

		/// <summary>
		/// Cut rows follow the view rows, so list indices are offset by the view count.
		/// </summary>
		protected  void SetNewCutsCount( int newCutsCount)
		{
			int viewsCount = listViewViewsCuts.ViewsItems.Count;
			
			int nbCutItemsCount = listViewViewsCuts.CutsItems.Count;
			if (nbCutItemsCount < newCutsCount)
			{
				
				// Вставка новых разрезов после видов
				int begin_nb = nbCutItemsCount + viewsCount;
				// name_nb plus begin_nb equals the cut's 1-based ordinal. For example, with 3
				// views, 1 cut and a target of 3, begin_nb starts at 4 and name_nb at -2, which
				// inserts "<prefix> 2" at index 4 and "<prefix> 3" at index 5.
				int name_nb = 1 - viewsCount;
				// Unsigned down-counter of cuts to add; the branch is entered only when it is
				// positive.
				uint i = (uint)(newCutsCount - nbCutItemsCount);
				do
				{
					string cutName = _itemTextCut + string.Format(" {0}", name_nb+begin_nb);
					FileNumberManagerViewCutsListControl.FileNumberManagerViewsCutsListViewItem newItem = new FileNumberManagerViewCutsListControl.FileNumberManagerViewsCutsListViewItem(FileNumberManagerViewCutsListControl.FileNumberManagerViewsCutsListViewItem.ItemTypeV.ItemTypeCut, cutName, string.Empty, 1, 1);
					listViewViewsCuts.InsertItem(begin_nb, newItem);
					++begin_nb;
					--i;
				}
				while (i != 0);
			}

			if (nbCutItemsCount > newCutsCount)
			{
				// Удаление разрезов
				int name_nb2 = nbCutItemsCount - 1;
				if (name_nb2 >= newCutsCount)
				{
					do
					{
						// Cuts are removed from the last one backwards, shifted by the view count
						// to reach list positions.
						listViewViewsCuts.RemoveItemAt(name_nb2 + viewsCount);
						--name_nb2;
					}
					while (name_nb2 >= newCutsCount);
				}
			}
			
			// Устанавливаем номера файлов видов и разрезов
			ResetViewsCutsFileNumberAssigment();
		}

		/// <summary>
		/// Gives consecutive ranges of step size to views first and then to cuts, in list order.
		/// With no fromItem, everything restarts at the start number: start 1000 and step 10 give
		/// view 1000–1009, view 1010–1019 and then a cut at 1020–1029. Rows whose begin or end is
		/// zero are left as they are and do not take up numbers.
		/// </summary>
		protected  void ResetViewsCutsFileNumberAssigment( FileNumberManagerListControl.FileNumberManagerListViewItem fromItem)
		{
			int currBeginFileNumber;
			int tempBeginFileNumber2;
			bool currFound;
			int internalEndFileNumber;
			
			currBeginFileNumber = decimal.ToInt32(numericUpDownViewsCutStartingFileNumber.Value);
			int defCount = decimal.ToInt32(numericUpDownViewsCutsDefaaultFilesCount.Value);
			
			// Tracks the highest end number seen before fromItem, beginning just below the start
			// number.
			tempBeginFileNumber2 = currBeginFileNumber - 1;
			currFound = false;
			// With a fromItem, rows before it keep their ranges (they only feed the maximum), and
			// renumbering begins after fromItem's end.
			if (fromItem != null)
			{
				currBeginFileNumber = fromItem.EndFileNumber + 1;
				currFound = true;
			}
			
			foreach (FileNumberManagerViewCutsListControl.FileNumberManagerViewsCutsListViewItem item in listViewViewsCuts.ViewsItems)
			{
				if (object.ReferenceEquals(item, fromItem))
				{
					// From fromItem on, the following rows are renumbered. If fromItem's end is
					// zero, numbering continues after the highest earlier end instead, or at the
					// start number when there was none.
					currFound = false;
					if (fromItem.EndFileNumber == 0)
					{
						currBeginFileNumber = tempBeginFileNumber2 + 1;
					}
				}
				else if (currFound)
				{
					tempBeginFileNumber2 = System.Math.Max(tempBeginFileNumber2, item.EndFileNumber);
				}
				else
				{
					if ((item.BeginFileNumber != 0) && (item.EndFileNumber != 0))
					{
						item.BeginFileNumber = currBeginFileNumber;
						internalEndFileNumber = (defCount + currBeginFileNumber);
						item.EndFileNumber = internalEndFileNumber - 1;
						currBeginFileNumber = internalEndFileNumber;
						continue;
					}
				}
			}
			// Cuts carry on from where the views stopped; if fromItem was not among the views,
			// currFound is still set here.
			foreach (FileNumberManagerViewCutsListControl.FileNumberManagerViewsCutsListViewItem item2 in listViewViewsCuts.CutsItems)
			{
				if (object.ReferenceEquals(item2, fromItem))
				{
					currFound = false;
					if (fromItem.EndFileNumber == 0)
					{
						currBeginFileNumber = tempBeginFileNumber2 + 1;
					}
				}
				else if (currFound)
				{
					tempBeginFileNumber2 = System.Math.Max(tempBeginFileNumber2, item2.EndFileNumber);
				}
				else
				{
					if ((item2.BeginFileNumber != 0) && (item2.EndFileNumber != 0))
					{
						item2.BeginFileNumber = currBeginFileNumber;
						internalEndFileNumber = (defCount + currBeginFileNumber);
						item2.EndFileNumber = internalEndFileNumber - 1;
						currBeginFileNumber = internalEndFileNumber;
						continue;
					}
				}
			}
		}
		
		protected  void ResetViewsCutsFileNumberAssigment( )
		{
			ResetViewsCutsFileNumberAssigment(null);
		}

		/// <summary>
		/// Works like the views and cuts pass, using the planes start and step: system rows first,
		/// then floors. Rows without file numbers are skipped only while renumbering, but still
		/// count toward the highest end seen before fromItem.
		/// </summary>
		protected  void ResetFloorsFileNumberAssigment( FileNumberManagerListControl.FileNumberManagerListViewItem fromItem)
		{
			int currBeginFileNumber;
			int tempBeginFileNumber2;
			bool currFound;
			int internalEndFileNumber;
			
			currBeginFileNumber = decimal.ToInt32(numericUpDownPlanesStartingFileNumber.Value);
			int defCount = decimal.ToInt32(numericUpDownPlanesDefaaultFilesCount.Value);
			
			tempBeginFileNumber2 = currBeginFileNumber - 1;
			currFound = false;
			if (fromItem != null)
			{
				currBeginFileNumber = fromItem.EndFileNumber + 1;
				currFound = true;
			}
			
			FileNumberManagerStructureListControl.FileNumberManagerStructureListViewItemCollection systemItems = new FileNumberManagerStructureListControl.FileNumberManagerStructureListViewItemCollection();
			FileNumberManagerStructureListControl.FileNumberManagerStructureListViewItemCollection floors = new FileNumberManagerStructureListControl.FileNumberManagerStructureListViewItemCollection();
			
			listViewPlanes.GetSystemItems(systemItems);
			listViewPlanes.GetFloorItems(floors);
			
			foreach (FileNumberManagerStructureListControl.FileNumberManagerStructureListViewItem floor in systemItems)
			{
				if (object.ReferenceEquals(floor, fromItem))
				{
					currFound = false;
					if (fromItem.EndFileNumber == 0)
					{
						currBeginFileNumber = tempBeginFileNumber2 + 1;
					}
				}
				else if (currFound)
				{
					tempBeginFileNumber2 = System.Math.Max(tempBeginFileNumber2, floor.EndFileNumber);
				}
				else
				{
					if (!floor.WithFilesNumbers)
					{
						continue;
					}
					if ((floor.BeginFileNumber != 0) && (floor.EndFileNumber != 0))
					{
						floor.BeginFileNumber = currBeginFileNumber;
						internalEndFileNumber = (defCount + currBeginFileNumber);
						floor.EndFileNumber = internalEndFileNumber - 1;
						currBeginFileNumber = internalEndFileNumber;
						continue;
					}
				}
			}
			foreach (FileNumberManagerStructureListControl.FileNumberManagerStructureListViewItem floor2 in floors)
			{
				if (object.ReferenceEquals(floor2, fromItem))
				{
					currFound = false;
					if (fromItem.EndFileNumber == 0)
					{
						currBeginFileNumber = tempBeginFileNumber2 + 1;
					}
				}
				else if (currFound)
				{
					tempBeginFileNumber2 = System.Math.Max(tempBeginFileNumber2, floor2.EndFileNumber);
				}
				else
				{
					if (!floor2.WithFilesNumbers)
					{
						continue;
					}
					if ((floor2.BeginFileNumber != 0) && (floor2.EndFileNumber != 0))
					{
						floor2.BeginFileNumber = currBeginFileNumber;
						internalEndFileNumber = (defCount + currBeginFileNumber);
						floor2.EndFileNumber = internalEndFileNumber - 1;
						currBeginFileNumber = internalEndFileNumber;
						continue;
					}
				}
			}
		}
		
		protected  void ResetFloorsFileNumberAssigment( )
		{
			ResetFloorsFileNumberAssigment(null);
		}
		
		
		protected override void OnShown(EventArgs e)
		{
			// The flag is set before the first full pass, so later check changes also trigger
			// renumbering.
			_formShown = true;
			ResetFloorsFileNumberAssigment();
		}
		
		unsafe public void SetData(ArrayData *pres)
		{
			ptrArrayData = pres;
		}
		
		///<summary>
		///Creates a new floor item.
		///</summary>
		
		public FileNumberManagerStructureListControl.FileNumberManagerStructureListViewItem NewFloorItem(string PlaneName, string UserName, AlveMex.CN_PlanePair associatedPlanePair)
		{
			decimal defaultPlanesStartingFileNumberDec = numericUpDownPlanesStartingFileNumber.Value;

			// The new range starts after the list's highest file number, or at the start counter
			// if that is larger. For example, a highest number of 59, a start of 50 and a step of
			// 10 give begin 60 and end 70.
			int defaultPlanesStartingFileNumber = Math.Max(listViewPlanes.MaximalFileNumber+1 , decimal.ToInt32(defaultPlanesStartingFileNumberDec));
			int defaultEndFileNumber = decimal.ToInt32(numericUpDownPlanesDefaaultFilesCount.Value)+defaultPlanesStartingFileNumber;

			FileNumberManagerStructureListControl.FileNumberManagerStructureListViewItem item = new FileNumberManagerStructureListControl.FileNumberManagerStructureListViewItem(FileNumberManagerStructureListControl.FileNumberManagerStructureListViewItem.ItemType.ItemTypeFloor , PlaneName , UserName , defaultPlanesStartingFileNumber , defaultEndFileNumber, associatedPlanePair);
			// Floor rows are created with their checkbox disabled.
			item.DisabledCheckBox = true;
			return listViewPlanes.AddItem(item);
		}
		
		private  void buttonMoveTop_Click( object sender,  System.EventArgs e)
		{
			FileNumberManagerStructureListControl.FileNumberManagerStructureListViewItemCollection floors = new FileNumberManagerStructureListControl.FileNumberManagerStructureListViewItemCollection();
			listViewPlanes.GetFloorItems(floors);
			
			if (CanMoveFloorItem())
			{
				// MoveFloorItemTo inserts before the item at this index, so the selection moves
				// ahead of the first floor.
				int index = listViewPlanes.Items.IndexOf(floors[0]);
				MoveFloorItemTo(index);
			}
		}
		
		private  void buttonMoveBottom_Click( object sender,  System.EventArgs e)
		{
			FileNumberManagerStructureListControl.FileNumberManagerStructureListViewItemCollection floors = new FileNumberManagerStructureListControl.FileNumberManagerStructureListViewItemCollection();
			listViewPlanes.GetFloorItems(floors);
			
			if (CanMoveFloorItem())
			{
				// One past the last floor; at the end of the list this appends the selection.
				int index = listViewPlanes.Items.IndexOf(floors[floors.Count - 1]) + 1;
				MoveFloorItemTo(index);
			}
		}
		
		private  void buttonMoveUp_Click( object sender,  System.EventArgs e)
		{
			if (CanMoveFloorItem())
			{
				// Targets the row just above the first selected one; at index 0 the selection is
				// already at the top and nothing moves.
				int itemIndex = Math.Max(0, listViewPlanes.Items.IndexOf(listViewPlanes.SelectedItems[0]) - 1);
				MoveFloorItemTo(itemIndex);
			}
		}
		
		private  void buttonMoveDown_Click( object sender,  System.EventArgs e)
		{
			if (CanMoveFloorItem())
			{
				// Because the selection is inserted before the target, the target lies two rows
				// past it. For example, with floors A, B, C and A selected, the target is C, which
				// gives B, A, C.
				int itemIndex = listViewPlanes.Items.IndexOf(listViewPlanes.SelectedItems[listViewPlanes.SelectedItems.Count - 1]) + 2;
				MoveFloorItemTo(itemIndex);
			}
		}
		
		private  void buttonSortAsc_Click( object sender,  System.EventArgs e)
		{
			SortFloorItems(FileNumberManagerStructureListControl.SortType.SortTypeFloorBasedAsc);
		}

		private  void buttonSortDesc_Click( object sender,  System.EventArgs e)
		{
			SortFloorItems(FileNumberManagerStructureListControl.SortType.SortTypeFloorBasedDesc);
		}
		
		/// <summary>
		/// Only floor rows can be moved; a selection that holds no floor disables every move
		/// button's action.
		/// </summary>
		[return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
		private  bool CanMoveFloorItem( )
		{
			if (listViewPlanes.SelectedItems.Count == 0)
			{
				return false;
			}

			FileNumberManagerStructureListControl.FileNumberManagerStructureListViewItemCollection floors = new FileNumberManagerStructureListControl.FileNumberManagerStructureListViewItemCollection();
			
			listViewPlanes.GetFloorItems(floors);
			
			foreach (FileNumberManagerStructureListControl.FileNumberManagerStructureListViewItem floor in floors)
			{
				if (floor.Selected)
				{
					return true;
				}
			}
			return false;
		}
		
		/// <summary>
		/// Removes the selected rows and reinserts them before the first unselected row at or after
		/// index. A non-floor row at index is replaced by the first floor. An index past the end
		/// appends the rows, and when only selected rows remain from the target onward, nothing
		/// moves.
		/// </summary>
		private  void MoveFloorItemTo( int index)
		{
			FileNumberManagerStructureListControl.FileNumberManagerStructureListViewItem to = null;
			if (index < listViewPlanes.Items.Count)
			{
				FileNumberManagerStructureListControl.FileNumberManagerStructureListViewItemCollection floors = new FileNumberManagerStructureListControl.FileNumberManagerStructureListViewItemCollection();
				
				listViewPlanes.GetFloorItems(floors);
				to = listViewPlanes.Items[index] as FileNumberManagerStructureListControl.FileNumberManagerStructureListViewItem;
				if (to == null)
				{
					return;
				}
				if (to.Type != FileNumberManagerStructureListControl.FileNumberManagerStructureListViewItem.ItemType.ItemTypeFloor)
				{
					to = floors[0];
				}
				int i = listViewPlanes.Items.IndexOf(to);
				if (i < listViewPlanes.Items.Count)
				{
					do
					{
						to = (listViewPlanes.Items[i] as FileNumberManagerStructureListControl.FileNumberManagerStructureListViewItem);
						if (to == null)
						{
							return;
						}
						if (!to.Selected)
						{
							break;
						}
						++i;
					}
					while (i < listViewPlanes.Items.Count);
				}
				
				if (to.Selected)
				{
					return;
				}
			}
			
			FileNumberManagerStructureListControl.FileNumberManagerStructureListViewItemCollection newItems = new FileNumberManagerStructureListControl.FileNumberManagerStructureListViewItemCollection();

			// Prepending reverses the removed rows, and inserting each one at the same index
			// reverses them again, so their original order is kept.
			foreach (FileNumberManagerStructureListControl.FileNumberManagerStructureListViewItem selectedItem in listViewPlanes.SelectedItems)
			{
				listViewPlanes.RemoveItemAt(listViewPlanes.Items.IndexOf(selectedItem));
				newItems.Insert(0, selectedItem);
			}
			
			int newIndex;
			if (to != null)
			{
				newIndex = listViewPlanes.Items.IndexOf(to);
			}
			else
			{
				newIndex = listViewPlanes.Items.Count;
			}
			
			// Updates are suspended while the rows are reinserted and renumbered, so the list
			// repaints only once.
			listViewPlanes.BeginUpdate();
			
			foreach (FileNumberManagerStructureListControl.FileNumberManagerStructureListViewItem newItem in newItems)
			{
				listViewPlanes.InsertItem(newIndex, newItem);
				newItem.Selected = true;
			}
			
			ResetFloorsFileNumberAssigment();
			
			listViewPlanes.EndUpdate();
		}
		
		/// <summary>
		/// Ranges follow display order, so sorting always has to be followed by a full renumbering
		/// pass.
		/// </summary>
		private  void SortFloorItems( FileNumberManagerStructureListControl.SortType sortType)
		{
			listViewPlanes.BeginUpdate();
			
			listViewPlanes.SortItems(sortType);
			ResetFloorsFileNumberAssigment();

			listViewPlanes.EndUpdate();
		}
		
		/// <summary>
		/// The native structures are released on both the disposing and the finalizer path.
		/// The components are released only on the disposing path.
		/// </summary>
		protected override void Dispose([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)] bool disposing)
		{
			// Nested finally blocks make sure the native structures are freed even if disposing
			// the components throws, and that base.Dispose always runs last.
			if (disposing)
			{
				try
				{
					DisposeManagedResources();
				}
				finally
				{
					try
					{
						DisposeUnmanagedResources();
					}
					finally
					{
						base.Dispose(true);
					}
				}
			}
			else
			{
				try
				{
					DisposeUnmanagedResources();
				}
				finally
				{
					base.Dispose(false);
				}
			}
		}
	}
}
