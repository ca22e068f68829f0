/*
 * Shows the shared Lastfalls list in an editable DataGrid dialog and writes the edits back when OK
 * is pressed. Form1_Load copies each stored entry into LastfallDataTable, which a DataView and a
 * DataGridTableStyle present. AddBt_Click and DeleteBt_Click change only that table, and
 * OkBt_Click then rebuilds Lastfalls from it. The constructor taking true builds a Berechnung
 * variant instead: it hides the add and delete buttons, lists only entries that carry loads or
 * Eigengew, shows a norm-dependent set of columns, and on OK copies six fields back by ID. In the
 * normal variant, grid and table handlers keep Lastfalls.Lastfall_Selected in step with the
 * current row, announce display changes through LoadcasesChangedEvent or Allg2000FC, and set
 * CommonData.CommonDataChanged on edits.
 */
using System;
using System.Data;
using System.Drawing;
using System.Collections;
using System.Windows.Forms;
using System.Reflection;
using System.ComponentModel;

using Dormebex.Resource;
using Dormebex.Interfaces;

namespace Dormebex.NemAll_FemPlatte
{
	/// <summary>
	/// One form serves two roles fixed at construction. berechnung, inorm and width_form are set by
	/// the constructors and then read by Form1_Load, so they must be final before the Load event
	/// runs.
	/// </summary>
	public class NemAll_FemPlatte_Last_Form : System.Windows.Forms.Form
	{
        private System.Windows.Forms.DataGrid LastfalldataGrid;
        private System.Windows.Forms.Button AddBt;
        private System.Windows.Forms.Button DeleteBt;
        private System.Windows.Forms.Button OkBt;
        private System.Windows.Forms.Button CancelBt;
        private System.ComponentModel.Container components = null;

        // Die DataTable enthält die Werte für die Lastfälle, die im Dialog eingegeben werden
        DataTable LastfallDataTable = new DataTable("LastfallDataTable");
        // Die DataTable enthält die Werte für die ComboBox "Einwirkungsgruppe"
        DataTable ComboDataTable = new DataTable("ComboDataTable");
        /// <summary>
        /// Wraps LastfallDataTable for the grid with AllowNew off, so rows come only from
        /// Form1_Load and AddBt_Click; it is created in Form1_Load and is null before the form
        /// loads.
        /// </summary>
        DataView LastfallDataView;
        // Dieser Wert enthält die zuletzt vergebene ID eines Lastfalls
        int lastID;
        // Diese Variable enthält die Zeile des zuletzt selektierten Lastfalls
        int SelectedLastfall = Lastfalls.Lastfall_Selected;
        // Diese Array List enthält die Indizes der geloeschten Lastfaelle
        ArrayList deletedlastfalls = new ArrayList();
        // Die Variable entfernt unerwuenschte columnchanged events der datatable
        bool datatable_initialized = false;
        // Diese Variablen steuern den Layout des Fensters beim Lastfall Abfrage
        private bool berechnung = false;
        /// <summary>
        /// 1 selects the EC3 column set and 2 the other-norm set in Form1_Load; it stays 0 in the
        /// normal dialog, which hides every column that depends on it.
        /// </summary>
        int inorm = 0;
        /// <summary>
        /// Either 0 or 16, added to width_form whenever ClientSize is set; UpdateWidth toggles it
        /// when the row count crosses 10.
        /// </summary>
        int width_shift = 0;
        /// <summary>
        /// Base client width: 964 from InitializeComponent, replaced by 504 or 582 in the
        /// Berechnung constructor.
        /// </summary>
        int width_form;

        #region Spalten Style vorgabe
        /// <summary>
        /// Column layout for the grid; Form1_Load sets its MappingName to the table name and fills
        /// it with one style per column.
        /// </summary>
        DataGridTableStyle tablestyle = new DataGridTableStyle();
        #endregion

        #region Sprach Handler
        /// <summary>
        /// Supplies every caption, title and message text by key; as a field initializer it exists
        /// before InitializeComponent reads button texts from it.
        /// </summary>
        NemStringTable strtable = new NemStringTable(System.Reflection.Assembly.GetExecutingAssembly(), "NemAll_FemPlatte_Lastfall_Dialog");
        #endregion

		#region Windows Form Designer generated code

        // kompletter Konstrucktor für den normalen Lastfälle Dialog
        public NemAll_FemPlatte_Last_Form()
		{
            // Must run before the handlers are attached, because LastfalldataGrid is only created
            // inside InitializeComponent. berechnung stays false, so this matches the normal
            // variant of the bool constructor.
            InitializeComponent();

            // ID Wert wird vom Programm vergeben, wer das kann ist in der Systemvariable gespeichert
            lastID = Lastfalls.Lastfall_Last_ID;

            // Diese EventHandlers sind für den normalen Lastfälle Dialog

            // Wird aufgerufen, wenn wir eine Zeile erstellt haben. Hier wird erkannt, ob
            // eine neue ID eingegeben wurde.
            LastfallDataTable.RowChanged += new DataRowChangeEventHandler(LastfallDataTable_RowChanged);
            // Wird aufgerufen, wenn wir eine neue Zeile (einen neuen Lastfall) aufgemacht haben
            LastfalldataGrid.CurrentCellChanged += new EventHandler(LastfalldataGrid_CurrentCellChanged);
            // Wird aufgerufen, wenn einzelne Felder verändert worden sind, die COMMONDATA muss entsprechend angepasst werden
            LastfallDataTable.ColumnChanged += new DataColumnChangeEventHandler(LastfallDataTable_ColumnChanged);
		}


        /// <summary>
        /// berech true builds the Berechnung variant; false gives the same setup as the
        /// parameterless constructor.
        /// </summary>
        public NemAll_FemPlatte_Last_Form(bool berech)
        {
            berechnung = berech;
            InitializeComponent();

            // Lastfall Dialog wird für normalen Lastfall Dialog initialisiert
            if(berechnung == false)
            {
                // ID Wert wird vom Programm vergeben, wer das kann ist in der Systemvariable gespeichert
                lastID = Lastfalls.Lastfall_Last_ID;

                // Diese EventHandlers sind für den normalen Lastfälle Dialog

                // Wird aufgerufen, wenn wir eine Zeile erstellt haben. Hier wird erkannt, ob
                // eine neue ID eingegeben wurde.
                LastfallDataTable.RowChanged += new DataRowChangeEventHandler(LastfallDataTable_RowChanged);
                // Wird aufgerufen, wenn wir eine neue Zeile (einen neuen Lastfall) aufgemacht haben
                LastfalldataGrid.CurrentCellChanged += new EventHandler(LastfalldataGrid_CurrentCellChanged);
                // Wird aufgerufen, wenn einzelne Felder verändert worden sind, die COMMONDATA muss entsprechend angepasst werden
                LastfallDataTable.ColumnChanged += new DataColumnChangeEventHandler(LastfallDataTable_ColumnChanged);
            }
            
            // Lastfall Dialog wird für Berechnung um ein paar Änderungen angepasst
            if(berechnung == true)
            {
                // Actual_Norm cast to int 0 picks the narrower EC3 layout with inorm 1; any other
                // norm gets the 582-wide layout with inorm 2. No RowChanged, ColumnChanged or
                // CurrentCellChanged handler is attached in this variant, so IDs are not
                // renumbered, edits do not set CommonDataChanged and lastID stays 0.
                if((int)CommonData.Actual_Norm == 0 /*NA_FP_Norm_Enum.EC3*/)
                {
                    width_form = 504;
                    inorm = 1;
                }
                else
                {
                    width_form = 582;
                    inorm = 2;
                }

                // Overrides the 964 width set in InitializeComponent; width_shift is still 0 here,
                // and UpdateWidth widens the form after loading if more than 10 rows are kept.
                ClientSize = new System.Drawing.Size(width_form + width_shift, 240);

                this.Text = strtable.GetString("Title_Berechnung");
                // Adding and deleting are not offered here, so the row set stays exactly as
                // Form1_Load filtered it.
                AddBt.Visible = false;
                DeleteBt.Visible = false;
            }            
        }

        #region Events für die Lastfaelle Abfrage
        /// <summary>
        /// Backing delegate for LoadcasesChangedEvent; the handlers below test it for null and call
        /// Allg2000FC.SendFunctionMessage instead when nothing is subscribed.
        /// </summary>
        private LoadcasesChangedDelegate t;
        public event LoadcasesChangedDelegate LoadcasesChangedEvent
        {
            add { t += value; }
            remove { t -= value; }
        }
        #endregion

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			// Releases the designer container only on explicit disposal; base.Dispose also
			// disposes the child controls.
			if( disposing )
			{
				if(components != null)
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}

        /// <summary>
        /// Builds the grid and four buttons; the buttons are anchored bottom-right and the grid to
        /// all sides, so they follow the form when ClientSize changes later. width_form is set to
        /// 964 here as the normal-dialog width.
        /// </summary>
        private void InitializeComponent()
        {
            this.LastfalldataGrid = new System.Windows.Forms.DataGrid();
            this.AddBt = new System.Windows.Forms.Button();
            this.DeleteBt = new System.Windows.Forms.Button();
            this.OkBt = new System.Windows.Forms.Button();
            this.CancelBt = new System.Windows.Forms.Button();
            ((System.ComponentModel.ISupportInitialize)(this.LastfalldataGrid)).BeginInit();
            this.SuspendLayout();
            // 
            // LastfalldataGrid
            // 
            this.LastfalldataGrid.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
                | System.Windows.Forms.AnchorStyles.Left) 
                | System.Windows.Forms.AnchorStyles.Right)));
            this.LastfalldataGrid.CaptionVisible = false;
            this.LastfalldataGrid.DataMember = "";
            this.LastfalldataGrid.HeaderForeColor = System.Drawing.SystemColors.ControlText;
            this.LastfalldataGrid.Location = new System.Drawing.Point(0, 0);
            this.LastfalldataGrid.Name = "LastfalldataGrid";
            this.LastfalldataGrid.Size = new System.Drawing.Size(965, 193);
            this.LastfalldataGrid.TabIndex = 0;
            // 
            // AddBt
            // 
            this.AddBt.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.AddBt.Location = new System.Drawing.Point(612, 205);
            this.AddBt.Name = "AddBt";
            this.AddBt.Size = new System.Drawing.Size(91, 23);
            this.AddBt.TabIndex = 1;
            this.AddBt.Text = strtable.GetString("Add_Button");
            this.AddBt.Click += new System.EventHandler(this.AddBt_Click);
            // 
            // DeleteBt
            // 
            this.DeleteBt.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.DeleteBt.Location = new System.Drawing.Point(708, 205);
            this.DeleteBt.Name = "DeleteBt";
            this.DeleteBt.Size = new System.Drawing.Size(75, 23);
            this.DeleteBt.TabIndex = 2;
            this.DeleteBt.Text = strtable.GetString("Delete_Button");
            this.DeleteBt.Click += new System.EventHandler(this.DeleteBt_Click);
            // 
            // OkBt
            // 
            this.OkBt.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.OkBt.Location = new System.Drawing.Point(796, 205);
            this.OkBt.Name = "OkBt";
            this.OkBt.Size = new System.Drawing.Size(75, 23);
            this.OkBt.TabIndex = 3;
            this.OkBt.Text = strtable.GetString("OK_Button");
            this.OkBt.Click += new System.EventHandler(this.OkBt_Click);
            // 
            // CancelBt
            // 
            this.CancelBt.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.CancelBt.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            this.CancelBt.Location = new System.Drawing.Point(876, 205);
            this.CancelBt.Name = "CancelBt";
            this.CancelBt.Size = new System.Drawing.Size(75, 23);
            this.CancelBt.TabIndex = 4;
            this.CancelBt.Text = strtable.GetString("Cancel_Button");
            this.CancelBt.Click += new System.EventHandler(this.CancelBt_Click);
            // 
            // NemAll_FemPlatte_Last_Form
            // 
            this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
            this.CancelButton = this.CancelBt;
            width_form = 964;
            this.ClientSize = new System.Drawing.Size(width_form + width_shift, 240);
            this.Controls.Add(this.CancelBt);
            this.Controls.Add(this.OkBt);
            this.Controls.Add(this.DeleteBt);
            this.Controls.Add(this.AddBt);
            this.Controls.Add(this.LastfalldataGrid);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "NemAll_FemPlatte_Last_Form";
            this.Text = strtable.GetString("Title_Lasfaelle");
            this.Load += new System.EventHandler(this.Form1_Load);
            ((System.ComponentModel.ISupportInitialize)(this.LastfalldataGrid)).EndInit();
            this.ResumeLayout(false);
        }

		#endregion

		#region Events vom Fenster

		/// <summary>
		/// Runs once on load: it builds the combo lookup, the table schema and column styles, binds
		/// the grid, then fills rows from Lastfalls. Handlers attached in the constructor already
		/// fire while these rows are added, which is why datatable_initialized is set only at the
		/// end.
		/// </summary>
		private void Form1_Load(object sender, System.EventArgs e)
		{
            #region Combo Daten Variiable vorbereitung
            // Lookup for the combo column: ID is the position in einw_gruppen, so a stored
            // Gruppe_ID of 2 pairs with the third string of the list for Actual_Norm.
            ComboDataTable.Columns.Add("ID", typeof(int));
            ComboDataTable.Columns.Add("Text", typeof(string));

            DataRow newcomborow;
            // Holen die Einwirkungsgruppen Bezeichnung
            string[] einw_gruppen = Lastfall_Gruppe_List.GetList(CommonData.Actual_Norm);
            // Einwirkungsgruppen Bezeichnung wird in Datensatz eingetragen
            for(int i = 0; i < einw_gruppen.Length; i++)
            {
                newcomborow = ComboDataTable.NewRow();

                newcomborow["ID"] = i;
                // Das ist wichtig, sonst sind die Texte auf allen Zeilen vorhanden
                newcomborow["Text"] = einw_gruppen[i];

                ComboDataTable.Rows.Add(newcomborow);
            }
            #endregion

            #region Tabellen Spaltenvorgabe für die Grid
            // The styles loop below walks Columns by index, so this order is also the grid's
            // column order.
            LastfallDataTable.Columns.Add("ID", typeof(int));
            LastfallDataTable.Columns.Add("Name", typeof(string));
            LastfallDataTable.Columns.Add("Sichtbar", typeof(bool));
            LastfallDataTable.Columns.Add("Berechnung", typeof(bool));
            LastfallDataTable.Columns.Add("mitEigengewicht", typeof(bool));
            LastfallDataTable.Columns.Add("Punktlasten", typeof(int));
            LastfallDataTable.Columns.Add("Streckenlasten", typeof(int));
            LastfallDataTable.Columns.Add("Flaechenlasten", typeof(int));
            LastfallDataTable.Columns.Add("Temperaturlasten", typeof(int));
            LastfallDataTable.Columns.Add("Staendig", typeof(bool));
            LastfallDataTable.Columns.Add("Factor", typeof(double));
            LastfallDataTable.Columns.Add("Teilsicherh", typeof(double));
            LastfallDataTable.Columns.Add("Einwirkungsgruppe", typeof(int));
            LastfallDataTable.Columns.Add("Ueberlagern", typeof(bool));
            LastfallDataTable.Columns.Add("Alternativgruppe", typeof(int));
            LastfallDataTable.Columns.Add("Leiteinwirk", typeof(bool));

            // Must equal the name given to LastfallDataTable in its field initializer, otherwise
            // the DataGrid ignores this style and shows default columns.
            tablestyle.MappingName = "LastfallDataTable";
            tablestyle.AllowSorting = false;

            DataGridTextBoxColumn textbox_column = null;
            DataGridBoolColumn bool_column = null;
            MyComboColumn combo_column = null;

            // Each branch sets the column's DefaultValue and adds one style; a width of 0 hides a
            // column, which is how each variant keeps all fields in the table while showing only
            // some. A column without a branch here would get no style.
            for(int i = 0; i < LastfallDataTable.Columns.Count; i++)
            {
                string coulmn_name = LastfallDataTable.Columns[i].ColumnName;
                if(coulmn_name.Equals("ID"))
                {
                    LastfallDataTable.Columns[i].DefaultValue = 0;
                    textbox_column = new DataGridTextBoxColumn();
                    textbox_column.HeaderText = strtable.GetString(coulmn_name);
                    textbox_column.MappingName = coulmn_name;
                    // ID stays hidden in both variants; it is the key that links table rows back
                    // to Lastfalls entries.
                    textbox_column.Width = 0;
                    tablestyle.GridColumnStyles.Add(textbox_column);
                }
                else if(coulmn_name.Equals("Name"))
                {
                    LastfallDataTable.Columns[i].DefaultValue = "";
                    textbox_column = new DataGridTextBoxColumn();
                    textbox_column.HeaderText = strtable.GetString(coulmn_name);
                    textbox_column.MappingName = coulmn_name;
                    textbox_column.Width = 70;
                    if(berechnung == true) textbox_column.ReadOnly = true;
                    tablestyle.GridColumnStyles.Add(textbox_column);
                }
                else if(coulmn_name.Equals("Berechnung"))
                {
                    // Hidden in the normal dialog; the Berechnung variant shows it as an 85-wide
                    // checkbox for choosing which entries to use.
                    LastfallDataTable.Columns[i].DefaultValue = false;
                    bool_column = new DataGridBoolColumn();
                    bool_column.HeaderText = strtable.GetString(coulmn_name);
                    bool_column.MappingName = coulmn_name;
                    bool_column.AllowNull = false;
                    bool_column.Width = 0;
                    if(berechnung == true)
                    {
                        bool_column.Alignment = HorizontalAlignment.Center;
                        bool_column.Width = 85;
                    }
                    tablestyle.GridColumnStyles.Add(bool_column);
                }
                else if(coulmn_name.Equals("Sichtbar"))
                {
                    // Sichtbar, mitEigengewicht and the four load counts are shown only in the
                    // normal dialog and collapse to width 0 in the Berechnung variant.
                    LastfallDataTable.Columns[i].DefaultValue = false;
                    bool_column = new DataGridBoolColumn();
                    bool_column.HeaderText = strtable.GetString(coulmn_name);
                    bool_column.MappingName = coulmn_name;
                    bool_column.AllowNull = false;
                    bool_column.Alignment = HorizontalAlignment.Center;
                    bool_column.Width = 66;
                    if(berechnung == true)
                    {
                        bool_column.Alignment = HorizontalAlignment.Left;
                        bool_column.Width = 0;
                    }
                    tablestyle.GridColumnStyles.Add(bool_column);
                }
                else if(coulmn_name.Equals("mitEigengewicht"))
                {
                    LastfallDataTable.Columns[i].DefaultValue = false;
                    bool_column = new DataGridBoolColumn();
                    bool_column.HeaderText = strtable.GetString(coulmn_name);
                    bool_column.MappingName = coulmn_name;
                    bool_column.AllowNull = false;
                    bool_column.Alignment = HorizontalAlignment.Center;
                    bool_column.Width = 110;
                    if(berechnung == true)
                    {
						bool_column.Alignment = HorizontalAlignment.Left;
						bool_column.Width = 0;
                    }
                    tablestyle.GridColumnStyles.Add(bool_column);
                }
                else if(coulmn_name.Equals("Punktlasten"))
                {
                    LastfallDataTable.Columns[i].DefaultValue = 0;
                    textbox_column = new DataGridTextBoxColumn();
                    textbox_column.HeaderText = strtable.GetString(coulmn_name);
                    textbox_column.MappingName = coulmn_name;
                    textbox_column.Alignment = HorizontalAlignment.Center;
                    // The load counts are read-only in both variants because they mirror counts
                    // held in Lastfalls; OkBt_Click writes them back unchanged.
                    textbox_column.ReadOnly = true;
                    textbox_column.Width = 83;

                    if(berechnung == true)
                    {
                        textbox_column.Width = 0;
                        textbox_column.Alignment = HorizontalAlignment.Left;
                    }
                    tablestyle.GridColumnStyles.Add(textbox_column);
                }
                else if(coulmn_name.Equals("Streckenlasten"))
                {
                    LastfallDataTable.Columns[i].DefaultValue = 0;
                    textbox_column = new DataGridTextBoxColumn();
                    textbox_column.HeaderText = strtable.GetString(coulmn_name);
                    textbox_column.MappingName = coulmn_name;
                    textbox_column.ReadOnly = true;
                    textbox_column.Alignment = HorizontalAlignment.Center;
                    textbox_column.Width = 100;
                    if(berechnung == true)
                    {
						textbox_column.Width = 0;
						textbox_column.Alignment = HorizontalAlignment.Left;
                    }
                    tablestyle.GridColumnStyles.Add(textbox_column);
                }
                else if(coulmn_name.Equals("Flaechenlasten"))
                {
                    LastfallDataTable.Columns[i].DefaultValue = 0;
                    textbox_column = new DataGridTextBoxColumn();
                    textbox_column.HeaderText = strtable.GetString(coulmn_name);
                    textbox_column.MappingName = coulmn_name;
                    textbox_column.ReadOnly = true;
                    textbox_column.Alignment = HorizontalAlignment.Center;
                    textbox_column.Width = 95;
                    if(berechnung == true)
                    {
						textbox_column.Width = 0;
						textbox_column.Alignment = HorizontalAlignment.Left;
                    }
                    tablestyle.GridColumnStyles.Add(textbox_column);
                }
                else if(coulmn_name.Equals("Temperaturlasten"))
                {
                    LastfallDataTable.Columns[i].DefaultValue = 0;
                    textbox_column = new DataGridTextBoxColumn();
                    textbox_column.HeaderText = strtable.GetString(coulmn_name);
                    textbox_column.MappingName = coulmn_name;
                    textbox_column.ReadOnly = true;
                    textbox_column.Alignment = HorizontalAlignment.Center;
                    textbox_column.Width = 113;
                    if(berechnung == true)
                    {
						textbox_column.Width = 0;
						textbox_column.Alignment = HorizontalAlignment.Left;
                    }
                    tablestyle.GridColumnStyles.Add(textbox_column);
                }
                else if(coulmn_name.Equals("Einwirkungsgruppe"))
                {
                    LastfallDataTable.Columns[i].DefaultValue = 0;
                    // Built from ComboDataTable with "Text" and "ID" as arguments and mapped onto
                    // the integer Einwirkungsgruppe column; hidden in the Berechnung variant.
                    combo_column = new MyComboColumn(ComboDataTable, "Text", "ID", true);
                    combo_column.Width = 182;
                    combo_column.MappingName = coulmn_name;
                    combo_column.HeaderText = strtable.GetString(coulmn_name);
                    if(berechnung == true) combo_column.Width = 0;
                    tablestyle.GridColumnStyles.Add(combo_column);
                }
                else if(coulmn_name.Equals("Alternativgruppe"))
                {
                    LastfallDataTable.Columns[i].DefaultValue = 0;
                    textbox_column = new DataGridTextBoxColumn();
                    textbox_column.HeaderText = strtable.GetString(coulmn_name);
                    textbox_column.MappingName = coulmn_name;
                    textbox_column.Alignment = HorizontalAlignment.Center;
                    textbox_column.Width = 106;
                    // Alternativgruppe is editable in the normal dialog and read-only in the
                    // Berechnung variant, where it stays visible.
                    if(berechnung == true) textbox_column.ReadOnly = true;
                    tablestyle.GridColumnStyles.Add(textbox_column);
                }
                else if(coulmn_name.Equals("Staendig"))
                {
                    LastfallDataTable.Columns[i].DefaultValue = false;
                    bool_column = new DataGridBoolColumn();
                    bool_column.HeaderText = strtable.GetString(coulmn_name);
                    bool_column.MappingName = coulmn_name;
                    bool_column.AllowNull = false;
                    bool_column.Width = 0;
                    // Staendig and Factor appear only in the Berechnung variant with inorm 1;
                    // Teilsicherh and Leiteinwirk appear only with inorm 2.
                    if(berechnung == true && inorm == 1 /*EC3*/)
                    {
                        bool_column.Alignment = HorizontalAlignment.Center;
                        bool_column.Width = 65;
                    }
                    tablestyle.GridColumnStyles.Add(bool_column);
                }
                else if(coulmn_name.Equals("Factor"))
                {
                    LastfallDataTable.Columns[i].DefaultValue = 0;
                    textbox_column = new DataGridTextBoxColumn();
                    textbox_column.HeaderText = strtable.GetString(coulmn_name);
                    textbox_column.MappingName = coulmn_name;
                    textbox_column.Width = 0;
                    if(berechnung == true && inorm == 1 /*EC3*/)
                    {
                        textbox_column.Width = 60;
                        textbox_column.Alignment = HorizontalAlignment.Center;
                    }
                    tablestyle.GridColumnStyles.Add(textbox_column);
                }
                else if(coulmn_name.Equals("Teilsicherh"))
                {
                    LastfallDataTable.Columns[i].DefaultValue = 0;
                    textbox_column = new DataGridTextBoxColumn();
                    textbox_column.HeaderText = strtable.GetString(coulmn_name);
                    textbox_column.MappingName = coulmn_name;
                    textbox_column.Width = 0;
                    // Never typed in: Form1_Load and the CurrentCellChanged handler derive this
                    // value from Einwirkungsgruppe.
                    textbox_column.ReadOnly = true;
                    if(berechnung == true && inorm == 2 /*B4700*/)
                    {
						textbox_column.Width = 100;
						textbox_column.Alignment = HorizontalAlignment.Center;
                    }
                    tablestyle.GridColumnStyles.Add(textbox_column);
                }
                else if(coulmn_name.Equals("Ueberlagern"))
                {
                    LastfallDataTable.Columns[i].DefaultValue = false;
                    bool_column = new DataGridBoolColumn();
                    bool_column.HeaderText = strtable.GetString(coulmn_name);
                    bool_column.MappingName = coulmn_name;
                    bool_column.AllowNull = false;
                    bool_column.Width = 0;
                    // Ueberlagern is shown as an 80-wide checkbox in the Berechnung variant for
                    // both norms.
                    if(berechnung == true)
                    {
                        bool_column.Alignment = HorizontalAlignment.Center;
                        bool_column.Width = 80;
                    }
                    tablestyle.GridColumnStyles.Add(bool_column);
                }
                else if(coulmn_name.Equals("Leiteinwirk"))
                {
                    LastfallDataTable.Columns[i].DefaultValue = false;
                    bool_column = new DataGridBoolColumn();
                    bool_column.HeaderText = strtable.GetString(coulmn_name);
                    bool_column.MappingName = coulmn_name;
                    bool_column.AllowNull = false;
                    bool_column.Width = 0;
                    if(berechnung == true && inorm == 2 /*B4700*/)
                    {
                        bool_column.Alignment = HorizontalAlignment.Center;
                        bool_column.Width = 102;
                    }
                    tablestyle.GridColumnStyles.Add(bool_column);
                }
            }

            LastfallDataView = new DataView(LastfallDataTable);
            // damit keine neuen Lastfaelle hinzugefuegt werden. Man muss die per AddBt erstellen.
            LastfallDataView.AllowNew = false;

            // Spaltenvorgabe wird dem Grid bekannt gemacht
            LastfalldataGrid.TableStyles.Add(tablestyle);
            // Bound before any row is added, so rows show up in the grid as the loop below inserts
            // them.
            LastfalldataGrid.DataSource = LastfallDataView;

            #endregion

            #region Zeilensaetze angelegen
            // Ein Loop erstellt ein neue Zeile und fuellt es mit den Lastfall-Daten
            for(int i = 0; i < Lastfalls.Count(); i++)
            {
                // The row is filled while detached and added only at the end, so the Berechnung
                // filter can drop it without touching the table.
                newcomborow = LastfallDataTable.NewRow();

                #region Daten in Array schreiben
                newcomborow["ID"] = Lastfalls.GetAt(i).ID;
                newcomborow["Name"] = Lastfalls.GetAt(i).Name;
                // Berechnung and Ueberlagern start false; the Berechnung variant sets both true
                // for each row it keeps.
                newcomborow["Berechnung"] = false;
                newcomborow["Sichtbar"] = Lastfalls.GetAt(i).Sichtbar;
                newcomborow["mitEigengewicht"] = Lastfalls.GetAt(i).Eigengew;
                newcomborow["Punktlasten"] = Lastfalls.GetAt(i).Punktlasten;
                newcomborow["Streckenlasten"] = Lastfalls.GetAt(i).Linienlasten;
                newcomborow["Flaechenlasten"] = Lastfalls.GetAt(i).Flaechenlasten;
                newcomborow["Temperaturlasten"] = Lastfalls.GetAt(i).Templasten;
                newcomborow["Einwirkungsgruppe"] = Lastfalls.GetAt(i).Gruppe_ID;
                newcomborow["Alternativgruppe"] = Lastfalls.GetAt(i).Altgruppe;
                newcomborow["Staendig"] = Lastfalls.GetAt(i).Staendig;
                newcomborow["Factor"] = Lastfalls.GetAt(i).Factor;

                // Teilsicherh rule: group 0 or the last index of einw_gruppen gives 1.35, group 15
                // under DIN_1045_1 or group 10 under B_4700 gives 1, anything else 1.5. Example
                // with a list of 12 groups: group 11 gives 1.35, group 10 gives 1 under B_4700 and
                // 1.5 under other norms.
                if((int)newcomborow["Einwirkungsgruppe"] == 0 || (int)newcomborow["Einwirkungsgruppe"] == einw_gruppen.Length - 1)
                    newcomborow["Teilsicherh"] = 1.35;
                else if((int)newcomborow["Einwirkungsgruppe"] == 15 && CommonData.Actual_Norm == NA_FP_Norm_Enum.DIN_1045_1)
                    newcomborow["Teilsicherh"] = 1;
                else if((int)newcomborow["Einwirkungsgruppe"] == 10 && CommonData.Actual_Norm == NA_FP_Norm_Enum.B_4700)
                    newcomborow["Teilsicherh"] = 1;
                else
                    newcomborow["Teilsicherh"] = 1.5;
                
                newcomborow["Ueberlagern"] = false;
                newcomborow["Leiteinwirk"] = Lastfalls.GetAt(i).Leiteinwirk;
                #endregion

                // Summe der Lastfall wird ermittelt
                int loadsum = Lastfalls.GetAt(i).Punktlasten + Lastfalls.GetAt(i).Linienlasten + Lastfalls.GetAt(i).Flaechenlasten + 
                Lastfalls.GetAt(i).Templasten;

                // Example: Punktlasten 2 and the other counts 0 gives loadsum 2, so the row is
                // kept and preselected; all counts 0 and Eigengew false drops it.
                if(berechnung == true)
                {
                    // Lastfall wird nur hinzugefuegt, wenn er Lasten enthaelt
                    if(loadsum > 0 || Lastfalls.GetAt(i).Eigengew == true)
                    {
                        newcomborow["Berechnung"] = true;
                        newcomborow["Ueberlagern"] = true;

                        LastfallDataTable.Rows.Add(newcomborow);
                    }
                }
                else
                {
                    LastfallDataTable.Rows.Add(newcomborow);
                }
            }
            #endregion

            // From here on ColumnChanged sets CommonDataChanged; values written while loading do
            // not. UpdateWidth then widens the form if more than 10 rows were added.
            datatable_initialized = true;
            UpdateWidth();
        }

        // Lastfall hinzufügen Button
        private void AddBt_Click(object sender, System.EventArgs e)
        {
            // The new ID is taken from lastID, so it is nonzero and LastfallDataTable_RowChanged
            // leaves it as it is.
            lastID ++;

            DataRow newcomborow;

            // Finds the smallest suffix not already used by a row name. Example: with rows named
            // by the Lastfall_name text plus 1 and plus 2, the loop tries 1, then 2, both match,
            // then 3 is free and becomes the new name.
            int i = 0;
            string compareString;
            bool match;
            do
            {
                i ++;
                compareString = strtable.GetString("Lastfall_name") + i.ToString();
                match = false;
                for(int j = 0; j < LastfallDataTable.Rows.Count; j++)
                {
                    if(compareString == LastfallDataTable.Rows[j]["Name"].ToString())
                    {
                        match = true;
                    }
                }
            }
            while(match == true);

            newcomborow = LastfallDataTable.NewRow();

            newcomborow["ID"] = lastID;
            newcomborow["Name"] = strtable.GetString("Lastfall_name")+i.ToString();
            newcomborow["Sichtbar"] = false;
            newcomborow["mitEigengewicht"] = false;
            newcomborow["Punktlasten"] = 0;
            newcomborow["Streckenlasten"] = 0;
            newcomborow["Flaechenlasten"] = 0;
            newcomborow["Temperaturlasten"] = 0;
            // New rows start in group 1 with Teilsicherh 1.5, all counts 0 and Factor 1.0.
            newcomborow["Einwirkungsgruppe"] = 1;
            newcomborow["Alternativgruppe"] = 0;
            newcomborow["Berechnung"] = false;
            newcomborow["Staendig"] = false;
            newcomborow["Factor"] = 1.0;
            newcomborow["Teilsicherh"] = 1.5;
            newcomborow["Ueberlagern"] = false;
            newcomborow["Leiteinwirk"] = false;

            // The row exists only in the table until OkBt_Click rebuilds Lastfalls; Cancel
            // discards it.
            LastfallDataTable.Rows.Add(newcomborow);
            CommonData.CommonDataChanged = true;

            UpdateWidth();
        }

        // Lastfall löschen Button
        private void DeleteBt_Click(object sender, System.EventArgs e)
        {
            // die Array List speichert die ausgewaehlte Zeile
            ArrayList selectedrows = new ArrayList();
            selectedrows.Clear();

            // in diese Loop werden die Zeilen gespeichert
            int i;
            // Grid row i is treated as table row i, which holds because the view has no sort, no
            // filter and no new-row line. Indices are collected in ascending order.
            for(i = 0; i < LastfallDataTable.Rows.Count; i++)
            {
                if (LastfalldataGrid.IsSelected(i) == true)
                {
                    selectedrows.Add(i);
                }
            }
            
            // Rows are removed from the highest selected index down, and the confirmation appears
            // once, before the first removal; with no selection nothing is asked or deleted.
            bool setted = false;

            // in dieser Loop werden die ausgewaehlten Lastfaelle geloescht
            for(int j = selectedrows.Count - 1; j >= 0; j--)
            {
                // in diesen Array werden die geloschte Lastfaelle gespeichert
                for(i = 0; i < Lastfalls.List_Of_Lastfalls.Count; i++)
                {
                    // in dieser Call werden nur die vorhandene Lastfaelle gesucht
                    if (Lastfalls.GetAt(i).ID == (int)LastfallDataTable.Rows[(int)selectedrows[j]]["ID"])
                    {
                        // Records the Lastfalls index of the stored entry whose ID matches the
                        // row; rows added by AddBt since opening have no stored entry and record
                        // nothing.
                        deletedlastfalls.Add(i);
                    }
                }

                // Vor dem ersten Loeschen wird die Asktext msg angezeigt(ok, cancel options)
                if(setted == false)
                {
                    setted = true;

                    string msgtxt = strtable.GetString("msg_delete_loads_line1") + "\n" + strtable.GetString("msg_delete_loads_line2");
                    DialogResult result = MessageBox.Show(msgtxt, strtable.GetString("msg_title"), MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation);
                    if (result == DialogResult.Cancel)
                        return;
                }
                // Keeps SelectedLastfall pointing at the same row after the removal. Example:
                // selected 3 and row 1 deleted gives 2; deleting row 3 itself gives -1, and a
                // later lower deletion leaves -1 because -1 is below every index.
                if((int)selectedrows[j] < SelectedLastfall) SelectedLastfall--;
                else if((int)selectedrows[j] == SelectedLastfall) SelectedLastfall = -1;
                // These rows were added with Rows.Add and never accepted, so Delete removes them
                // from Rows at once and later indices shift; working from the top down keeps the
                // lower collected indices valid.
                LastfallDataTable.Rows[(int)selectedrows[j]].Delete();
                CommonData.CommonDataChanged = true;
            }
            // Shrinks the form again if the count drops to 10 or fewer.
            UpdateWidth();
        }

        // Diese Funktion schliesst das Fenster ohne die Änderungen zu übernehmen
        private void CancelBt_Click(object sender, System.EventArgs e)
        {
            // CancelBt is also the form's CancelButton, so Esc takes this path too; nothing is
            // copied to Lastfalls, though edits may already have set CommonDataChanged.
            this.DialogResult = DialogResult.Cancel;
            Close();
        }

        // Speichert die Änderungen in den Lastfaellen bzw. uebernimmt die Werte fuer die Berechnung
        private void OkBt_Click(object sender, System.EventArgs e)
        {
            // Berechnung: neue Werte werden in die Lastfaelle gespeichert
            if(berechnung == true)
            {
                // At least one row must have Berechnung checked; otherwise a message is shown and
                // the dialog stays open.
                bool found = false;
                for(int i = 0; i < LastfallDataTable.Rows.Count; i++)
                {
                    if((bool)LastfallDataTable.Rows[i]["Berechnung"] == true)
                        found = true;
                }

                if(found == false)
                {
                    string msg = strtable.GetString("msg_no_loadcase_selected_line1") + "\n" + strtable.GetString("msg_no_loadcase_selected_line2");
                    MessageBox.Show(msg, strtable.GetString("msg_title"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                    return;
                }

                // Matches rows to Lastfalls by ID rather than position, because this variant may
                // have dropped entries; only six fields are written, so names and load counts stay
                // as stored.
                for(int i = 0; i < LastfallDataTable.Rows.Count; i++)
                {
                    for(int j = 0; j < Lastfalls.Count(); j++)
                    {
                        if(Lastfalls.GetAt(j).ID == (int)LastfallDataTable.Rows[i]["ID"])
                        {
                            Lastfalls.GetAt(j).Berechnung = (bool)LastfallDataTable.Rows[i]["Berechnung"];
                            Lastfalls.GetAt(j).Staendig = (bool)LastfallDataTable.Rows[i]["Staendig"];
                            Lastfalls.GetAt(j).Factor = (double)LastfallDataTable.Rows[i]["Factor"];
                            Lastfalls.GetAt(j).Teilsicherh = (double)LastfallDataTable.Rows[i]["Teilsicherh"];
                            Lastfalls.GetAt(j).Ueberlagern = (bool)LastfallDataTable.Rows[i]["Ueberlagern"];
                            Lastfalls.GetAt(j).Leiteinwirk = (bool)LastfallDataTable.Rows[i]["Leiteinwirk"];
                        }
                    }
                }
            }
            // Normalfunktion vom Lastfall Dialog
            else
            {
                // alle geloschte gespeicherte Lastfaelle werden ausgeblendet
                for(int i = 0; i < deletedlastfalls.Count; i++)
                {
                    // Each recorded index becomes Lastfall_Selected in turn and is announced with
                    // the flags true, false, false to subscribers of LoadcasesChangedEvent, or
                    // through Allg2000FC when none are attached. This runs before the rebuild, so
                    // the indices still refer to the old list.
                    Lastfalls.Lastfall_Selected = (int)deletedlastfalls[i];

                    if(t != null) t(this, new LoadcaseUdateEventArgs(Lastfalls.Lastfall_Selected, true, false, false));
                    else
                    {// this calls the old fc interface
                        int fc = 42;
                        int subFc = 1926;
                        Allg2000FC.SendFunctionMessage(fc, subFc);
                    }
                }

                // With several rows selected the highest index wins; with none selected the value
                // left by deletions and cell changes is kept.
                for(int i = 0; i < LastfallDataTable.Rows.Count; i++)
                {
                    if(LastfalldataGrid.IsSelected(i))
                    {
                        SelectedLastfall = i;
                    }
                }
                // -1 from a deleted selection, or an index past the end, falls back to the first
                // row; for an empty table this gives 0, which is the single default entry added
                // below.
                if(SelectedLastfall < 0 || SelectedLastfall >= LastfallDataTable.Rows.Count)
                {
                    SelectedLastfall = 0;
                }

                // Loeschen alle Lastfaelle, da sie neu aus der DataTable eingetragen werden
                Lastfalls.DeleteAllLastfalls();

                // in dieser Loop werden die aktuellen Daten in den Lastfall class eingetragen 
                for(int i = 0; i < LastfallDataTable.Rows.Count; i++)
                {
                    // Entries are rebuilt in table order, so Lastfalls index i equals table row i
                    // and SelectedLastfall is valid as a Lastfalls index.
                    Lastfalls.List_Of_Lastfalls.Add( new Lastfall() );

                    Lastfalls.GetAt(i).ID = (int)LastfallDataTable.Rows[i]["ID"];
                    Lastfalls.GetAt(i).Name = LastfallDataTable.Rows[i]["Name"].ToString();
                    Lastfalls.GetAt(i).Berechnung = (bool)LastfallDataTable.Rows[i]["Berechnung"];
                    Lastfalls.GetAt(i).Sichtbar = (bool)LastfallDataTable.Rows[i]["Sichtbar"];
                    Lastfalls.GetAt(i).Eigengew = (bool)LastfallDataTable.Rows[i]["mitEigengewicht"];
                    Lastfalls.GetAt(i).Punktlasten = (int)LastfallDataTable.Rows[i]["Punktlasten"];
                    Lastfalls.GetAt(i).Linienlasten = (int)LastfallDataTable.Rows[i]["Streckenlasten"];
                    Lastfalls.GetAt(i).Flaechenlasten = (int)LastfallDataTable.Rows[i]["Flaechenlasten"];
                    Lastfalls.GetAt(i).Templasten = (int)LastfallDataTable.Rows[i]["Temperaturlasten"];
                    Lastfalls.GetAt(i).Gruppe_ID = (int)LastfallDataTable.Rows[i]["Einwirkungsgruppe"];
                    Lastfalls.GetAt(i).Altgruppe = (int)LastfallDataTable.Rows[i]["Alternativgruppe"];
                    Lastfalls.GetAt(i).Staendig = (bool)LastfallDataTable.Rows[i]["Staendig"];
                    Lastfalls.GetAt(i).Factor = (double)LastfallDataTable.Rows[i]["Factor"];
                    Lastfalls.GetAt(i).Teilsicherh = (double)LastfallDataTable.Rows[i]["Teilsicherh"];
                    Lastfalls.GetAt(i).Ueberlagern = (bool)LastfallDataTable.Rows[i]["Ueberlagern"];
                    Lastfalls.GetAt(i).Leiteinwirk = (bool)LastfallDataTable.Rows[i]["Leiteinwirk"];
                }

                // Ein Lastfall muss immer vorhanden sein
                if(LastfallDataTable.Rows.Count == 0)
                    Lastfalls.List_Of_Lastfalls.Add( new Lastfall(strtable.GetString("Lastfall1_name")) );

                Lastfalls.Lastfall_Selected = SelectedLastfall;
            }

            // Setting DialogResult to OK before Close lets the caller tell saved edits from a
            // cancel.
            this.DialogResult = DialogResult.OK;
            Close();            
        }
		#endregion

		#region Events der Datatable
        // Diese Methode wird aufgerufen, wenn eine Zeile geaendert wurde. Eine Zeile ohne
        // ID bekommt hier eine neue ID
        private void LastfallDataTable_RowChanged(object sender, System.Data.DataRowChangeEventArgs e)
        {
            // Fires for each added or changed row in the normal variant, including rows loaded in
            // Form1_Load, so an entry stored with ID 0 gets lastID plus 1. Because the ID is then
            // nonzero, a further RowChanged for the same row leaves it alone.
            if (e.Row["ID"].Equals(0))
            {
                lastID ++;

                e.Row["ID"] = lastID;
            }
        }

        // Diese Funktion wird aufgerufen wenn man einen anderen Lastfall im Dialog auswaehlt
        private void LastfalldataGrid_CurrentCellChanged(object sender, System.EventArgs e)
        {
            // Wenn ein neuer Lastfall im Grid ausgewaehlt wird und die Lastanzeige aktiv ist
            // muss die alte Last ausgeblendet werden
            if(SelectedLastfall != LastfalldataGrid.CurrentCell.RowNumber)
            {
                // Runs only when the current row differs from SelectedLastfall. For each stored
                // entry it first handles the row being left, then the row being entered; rows with
                // no matching ID in Lastfalls trigger no announcement.
                for(int i = 0; i < Lastfalls.List_Of_Lastfalls.Count; i++)
                {
                    // Beim Verlassen des Lastfall muss geprueft werden, ob er sichtbar ist
                    // wenn er nicht sichtbar ist, wird seine Anzeige ausgeblendet
                    if(SelectedLastfall >= 0 && SelectedLastfall < LastfallDataTable.Rows.Count && LastfallDataTable.Rows[SelectedLastfall].RowState != DataRowState.Detached)
                    {
                        // The row being left is skipped when it is -1, out of range or detached.
                        // If its Sichtbar is false, its entry is announced with the flags false,
                        // true, false.
                        if(Lastfalls.GetAt(i).ID == (int)LastfallDataTable.Rows[SelectedLastfall]["ID"])
                        {
                            Lastfalls.Lastfall_Selected = i;

                            if((bool)LastfallDataTable.Rows[SelectedLastfall]["Sichtbar"] == false)
                            {
                                if(t != null) t(this, new LoadcaseUdateEventArgs(Lastfalls.Lastfall_Selected, false, true, false));

                                else
                                {
                                    int fc = 42;
                                    int subFc = 1924;
                                    Allg2000FC.SendFunctionMessage(fc, subFc);
                                }
                            }
                        }
                    }

                    // Wenn ein Lastfall selektiert wird muss er angezeigt werden
                    if(LastfalldataGrid.CurrentCell.RowNumber < LastfallDataTable.Rows.Count && Lastfalls.GetAt(i).ID == (int)LastfallDataTable.Rows[LastfalldataGrid.CurrentCell.RowNumber]["ID"])
                    {
                        // The entered row's entry becomes Lastfall_Selected and is announced with
                        // the flags false, true, true; the index check guards a current row number
                        // past the end of the table.
                        Lastfalls.Lastfall_Selected = i;

                        if(t != null) t(this, new LoadcaseUdateEventArgs(Lastfalls.Lastfall_Selected, false, true, true));

                        else
                        {
                            int fc = 42;
                            int subFc = 1925;
                            Allg2000FC.SendFunctionMessage(fc, subFc);
                        }
                    }
                }
                // Updated after the loop so the row-leaving check above used the previous row.
                SelectedLastfall = LastfalldataGrid.CurrentCell.RowNumber;
            }

            // hier wird je nach der Norm die Spalte "Teilsicherh" verändert
            string[] einw_gruppen = Lastfall_Gruppe_List.GetList(CommonData.Actual_Norm);
            // Recomputed for every row on each cell change with the same rule as Form1_Load, so a
            // new Einwirkungsgruppe gets its factor the next time the current cell moves. Each
            // write raises ColumnChanged, which sets CommonDataChanged once loading is done.
            for(int i = 0; i < LastfallDataTable.Rows.Count; i++)
            {
                if((int)LastfallDataTable.Rows[i]["Einwirkungsgruppe"] == 0 || (int)LastfallDataTable.Rows[i]["Einwirkungsgruppe"] == einw_gruppen.Length - 1)
                    LastfallDataTable.Rows[i]["Teilsicherh"] = 1.35;
                else if((int)LastfallDataTable.Rows[i]["Einwirkungsgruppe"] == 15 && CommonData.Actual_Norm == NA_FP_Norm_Enum.DIN_1045_1)
                    LastfallDataTable.Rows[i]["Teilsicherh"] = 1;
                else if((int)LastfallDataTable.Rows[i]["Einwirkungsgruppe"] == 10 && CommonData.Actual_Norm == NA_FP_Norm_Enum.B_4700)
                    LastfallDataTable.Rows[i]["Teilsicherh"] = 1;
                else
                    LastfallDataTable.Rows[i]["Teilsicherh"] = 1.5;
            }
        }

        // Diese Funktion wird aufgerufen, wenn die Daten in der DataTable sich veraendert haben.
        // Die Hauptvariable CommDataChanged wird auf true gesetzt
        private void LastfallDataTable_ColumnChanged(object sender, System.Data.DataColumnChangeEventArgs e)
        {
            // Suppresses the flag while Form1_Load fills the table, so opening and closing without
            // edits does not mark CommonData as changed by the loading itself.
            if(datatable_initialized)
            {
                CommonData.CommonDataChanged = true;
            }
        }
        #endregion

        /// <summary>
        /// Only acts when the row count crosses 10 in either direction. Example: an 11th row with
        /// width_shift 0 makes the width width_form plus 16; dropping back to 10 rows restores
        /// width_form. The height stays 240.
        /// </summary>
        private void UpdateWidth()
        {
            if(LastfallDataTable.Rows.Count > 10 &&  width_shift == 0)
            {
                width_shift = 16;
                ClientSize = new System.Drawing.Size(width_form + width_shift, 240);
            }
            else if(LastfallDataTable.Rows.Count <= 10 && width_shift == 16)
            {
                width_shift = 0;
                ClientSize = new System.Drawing.Size(width_form + width_shift, 240);
            }
        }
    }
}
