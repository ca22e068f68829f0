namespace Dormebex.DordaVik.UserControls
{
    partial class BasePG_Ctrl
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.Container components = null;

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
            if( disposing && (components != null) )
            {
                components.Dispose();
            }
            base.Dispose( disposing );
        }

        #region Component Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(BasePG_Ctrl));
            this.propertyGrid1 = new Dormebex.UserControl.NemPropertyPage.NemPG_PropertyGrid();
            this.tableLayoutPanel1 = new System.Windows.Forms.TableLayoutPanel();
            this.ContextMenu1 = new System.Windows.Forms.ContextMenu();
            this.menuItem_AddToQuickInput = new System.Windows.Forms.MenuItem();
            this.menuItem_QuickInput = new System.Windows.Forms.MenuItem();
            this.menuItem_Separator = new System.Windows.Forms.MenuItem();
            this.menuItem_Description = new System.Windows.Forms.MenuItem();
            this.ContextMenu2 = new System.Windows.Forms.ContextMenu();
            this.menuItem_RemoveFromQuickInput = new System.Windows.Forms.MenuItem();
            this.menuItem_NormalInput = new System.Windows.Forms.MenuItem();
            this.ContextMenu3 = new System.Windows.Forms.ContextMenu();
            this.menuItem_ActGraphic = new System.Windows.Forms.MenuItem();
            this.menuItem_QuickStep = new System.Windows.Forms.MenuItem();
            this.SuspendLayout();
            // 
            // propertyGrid1
            // 
            resources.ApplyResources(this.propertyGrid1, "propertyGrid1");
            this.propertyGrid1.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
                        | System.Windows.Forms.AnchorStyles.Left)
                        | System.Windows.Forms.AnchorStyles.Right));
            this.propertyGrid1.Location = new System.Drawing.Point(0, 0);
            this.propertyGrid1.Margin = new System.Windows.Forms.Padding(0);
            this.propertyGrid1.LineColor = System.Drawing.SystemColors.ScrollBar;
            this.propertyGrid1.Location = new System.Drawing.Point(0, 0);
            this.propertyGrid1.Size = new System.Drawing.Size(this.Width, this.Height - 31);
            this.propertyGrid1.Name = "propertyGrid1";
            this.propertyGrid1.NemPG_SelectedObject = null;
            this.propertyGrid1.PropertySort = System.Windows.Forms.PropertySort.Categorized;
            this.propertyGrid1.ToolbarVisible = false;
            this.propertyGrid1.PropertyValueChanged += new System.Windows.Forms.PropertyValueChangedEventHandler(this.propertyGrid1_PropertyValueChanged);
            this.propertyGrid1.NextRegisterPage += new Dormebex.Delegates.BooleanEventHandler(this.propertyGrid1_NextRegisterPage);
            this.propertyGrid1.NemPG_Refresh += new Dormebex.UserControl.NemPropertyPage.NemPG_PropertyGrid.NemPG_RefreshDelegate(this.propertyGrid1_NemPG_Refresh);
            this.propertyGrid1.PrevRegisterPage += new Dormebex.Delegates.BooleanEventHandler(this.propertyGrid1_PrevRegisterPage);
            this.propertyGrid1.SelectedGridItemChanged += new System.Windows.Forms.SelectedGridItemChangedEventHandler(this.propertyGrid1_SelectedGridItemChanged);
            this.propertyGrid1.SelectedObjectsChanged += new System.EventHandler(this.propertyGrid1_SelectedObjectsChanged);
            // 
            // tableLayoutPanel1
            // 
            this.tableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.tableLayoutPanel1.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.Inset;
            this.tableLayoutPanel1.ColumnCount = 1;
            this.tableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50F));
            this.tableLayoutPanel1.Margin = new System.Windows.Forms.Padding(1);
            this.tableLayoutPanel1.Name = "tableLayoutPanel1";
            this.tableLayoutPanel1.RowCount = 1;
            this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50F));
            this.tableLayoutPanel1.TabIndex = 1;
            this.tableLayoutPanel1.Visible = false;
            // 
            // ContextMenu1
            // 
            this.ContextMenu1.MenuItems.AddRange(new System.Windows.Forms.MenuItem[] {
            this.menuItem_AddToQuickInput,
            this.menuItem_QuickInput});
            this.ContextMenu1.Popup += new System.EventHandler(this.ContextMenu1_Popup);
            // 
            // menuItem_AddToQuickInput
            // 
            this.menuItem_AddToQuickInput.Index = 0;
            resources.ApplyResources(this.menuItem_AddToQuickInput, "menuItem_AddToQuickInput");
            this.menuItem_AddToQuickInput.Click += new System.EventHandler(this.menuItem_AddToQuickInput_Click);
            // 
            // menuItem_QuickInput
            // 
            this.menuItem_QuickInput.Index = 1;
            resources.ApplyResources(this.menuItem_QuickInput, "menuItem_QuickInput");
            this.menuItem_QuickInput.Click += new System.EventHandler(this.menuItem_QuickInput_Click);
            // 
            // menuItem_Separator
            // 
            this.menuItem_Separator.Index = -1;
            resources.ApplyResources(this.menuItem_Separator, "menuItem_Separator");
            // 
            // menuItem_Description
            // 
            this.menuItem_Description.Index = 0;
            resources.ApplyResources(this.menuItem_Description, "menuItem_Description");
            this.menuItem_Description.Click += new System.EventHandler(this.menuItem_Description_Click);
            // 
            // ContextMenu2
            // 
            this.ContextMenu2.MenuItems.AddRange(new System.Windows.Forms.MenuItem[] {
            this.menuItem_RemoveFromQuickInput,
            this.menuItem_NormalInput});
            this.ContextMenu2.Popup += new System.EventHandler(this.ContextMenu2_Popup);
            // 
            // menuItem_RemoveFromQuickInput
            // 
            this.menuItem_RemoveFromQuickInput.Index = 0;
            resources.ApplyResources(this.menuItem_RemoveFromQuickInput, "menuItem_RemoveFromQuickInput");
            this.menuItem_RemoveFromQuickInput.Click += new System.EventHandler(this.menuItem_RemoveFromQuickInput_Click);
            // 
            // menuItem_NormalInput
            // 
            this.menuItem_NormalInput.Index = 1;
            resources.ApplyResources(this.menuItem_NormalInput, "menuItem_NormalInput");
            this.menuItem_NormalInput.Click += new System.EventHandler(this.menuItem_NormalInput_Click);
            // 
            // ContextMenu3
            // 
            this.ContextMenu3.MenuItems.AddRange(new System.Windows.Forms.MenuItem[] {
            this.menuItem_Description,
            this.menuItem_ActGraphic,
            this.menuItem_QuickStep});
            this.ContextMenu3.Popup += new System.EventHandler(this.ContextMenu3_Popup);
            // 
            // menuItem_ActGraphic
            // 
            this.menuItem_ActGraphic.Index = 1;
            resources.ApplyResources(this.menuItem_ActGraphic, "menuItem_ActGraphic");
            this.menuItem_ActGraphic.Click += new System.EventHandler(this.menuItem_ActGraphic_Click);
            // 
            // menuItem_QuickStep
            // 
            this.menuItem_QuickStep.Index = 2;
            resources.ApplyResources(this.menuItem_QuickStep, "menuItem_QuickStep");
            this.menuItem_QuickStep.Click += new System.EventHandler(this.menuItem_QuickStep_Click);
            // 
            // BasePG_Ctrl
            // 
            this.Name = "BasePG_Ctrl";
            resources.ApplyResources(this, "$this");
            this.Load += new System.EventHandler(this.BasePG_Ctrl_Load);
            this.Resize += new System.EventHandler(this.BasePG_Ctrl_Resize);
            this.ResumeLayout(false);

        }

        #endregion
    }
}
