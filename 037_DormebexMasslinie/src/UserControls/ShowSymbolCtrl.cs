/*
 * Lets the user pick one of six ShowSymbols values from a borderless list with one row per value,
 * each row showing an icon and a localized label. The ShowSymbol property is the state both
 * directions share. Assigning it highlights the matching row, and activating a row assigns the
 * value for that row index. Activation comes from the list's ItemActivate event, from a left click
 * handled in MouseDown, or from Return caught in ProcessCmdKey, and it ends by closing the editor
 * drop-down if a service was supplied. Mouse movement draws a hover frame straight onto the list
 * window.
 */
#region Imports'-Anweisungen

using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;
using System.Windows.Forms.Design;
using Dormebex.Masslinie.StringTables;
using Dormebex.Masslinie.TypeConverters;

#endregion


namespace Dormebex.Masslinie.UserControls
{
	public class ShowSymbolCtrl : System.Windows.Forms.UserControl
	{
		#region UserControl Initialization

		public ShowSymbolCtrl()
		{
			// The field is assigned instead of the property because the property setter uses
			// listView, which InitializeComponent has not created yet. So no row is highlighted
			// until ShowSymbol is set afterwards.
			this.m_ShowSymbol = ShowSymbols.ShowSymbol_A;
			this.EditorService = null;
			InitializeComponent();
			// Relies on the six rows that InitializeComponent adds. Row i receives label A to F in
			// order, matching image index i.
			InitializeText();
		}

		public ShowSymbolCtrl(System.Windows.Forms.Design.IWindowsFormsEditorService editorService)
		{
			this.m_ShowSymbol = ShowSymbols.ShowSymbol_A;
			this.EditorService = editorService;
			InitializeComponent();
			InitializeText();
		}

		/// <summary> 
		/// Verwendete Ressourcen bereinigen.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				if(components != null)
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}

		private void InitializeText()
		{
			listView.Items[0].Text = MasslinieStringTbl.Masslinie_StrTable.GetString("IDS_SHOWSYMBOL_A");
			listView.Items[1].Text = MasslinieStringTbl.Masslinie_StrTable.GetString("IDS_SHOWSYMBOL_B");
			listView.Items[2].Text = MasslinieStringTbl.Masslinie_StrTable.GetString("IDS_SHOWSYMBOL_C");
			listView.Items[3].Text = MasslinieStringTbl.Masslinie_StrTable.GetString("IDS_SHOWSYMBOL_D");
			listView.Items[4].Text = MasslinieStringTbl.Masslinie_StrTable.GetString("IDS_SHOWSYMBOL_E");
			listView.Items[5].Text = MasslinieStringTbl.Masslinie_StrTable.GetString("IDS_SHOWSYMBOL_F");
		}

		#region Vom Windows Form-Designer generierter Code

		/// <summary>
		/// Erforderliche Designervariable.
		/// </summary>
		private System.ComponentModel.IContainer components;
		private System.Windows.Forms.ImageList imageList;
		private System.Windows.Forms.ListView listView;
		private System.Windows.Forms.ColumnHeader columnHeader;

		/// <summary>
		/// Erforderliche Methode für die Designerunterstützung.
		/// Der Inhalt der Methode darf nicht mit dem Code-Editor geändert werden.
		/// </summary>
		private void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(ShowSymbolCtrl));
			System.Windows.Forms.ListViewItem listViewItem1 = new System.Windows.Forms.ListViewItem("Zeigerendsymbol A", 0);
			System.Windows.Forms.ListViewItem listViewItem2 = new System.Windows.Forms.ListViewItem("Zeigerendsymbol B", 1);
			System.Windows.Forms.ListViewItem listViewItem3 = new System.Windows.Forms.ListViewItem("Zeigerendsymbol C", 2);
			System.Windows.Forms.ListViewItem listViewItem4 = new System.Windows.Forms.ListViewItem("Zeigerendsymbol D", 3);
			System.Windows.Forms.ListViewItem listViewItem5 = new System.Windows.Forms.ListViewItem("Zeigerendsymbol E", 4);
			System.Windows.Forms.ListViewItem listViewItem6 = new System.Windows.Forms.ListViewItem("Zeigerendsymbol F", 5);
			this.imageList = new System.Windows.Forms.ImageList(this.components);
			this.listView = new System.Windows.Forms.ListView();
			this.columnHeader = new System.Windows.Forms.ColumnHeader();
			this.SuspendLayout();

			this.imageList.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("imageList.ImageStream")));
			this.imageList.TransparentColor = System.Drawing.Color.Transparent;
			this.imageList.Images.SetKeyName(0, "ShowSymbol_A.bmp");
			this.imageList.Images.SetKeyName(1, "ShowSymbol_B.bmp");
			this.imageList.Images.SetKeyName(2, "ShowSymbol_C.bmp");
			this.imageList.Images.SetKeyName(3, "ShowSymbol_D.bmp");
			this.imageList.Images.SetKeyName(4, "ShowSymbol_E.bmp");
			this.imageList.Images.SetKeyName(5, "ShowSymbol_F.bmp");
			
			this.listView.AutoArrange = false;
			this.listView.BorderStyle = System.Windows.Forms.BorderStyle.None;
			this.listView.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
																					   this.columnHeader});
			this.listView.Dock = System.Windows.Forms.DockStyle.Fill;
			this.listView.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((System.Byte)(238)));
			this.listView.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None;
			this.listView.Items.AddRange(new System.Windows.Forms.ListViewItem[] {
																					 listViewItem1,
																					 listViewItem2,
																					 listViewItem3,
																					 listViewItem4,
																					 listViewItem5,
																					 listViewItem6});
			this.listView.Location = new System.Drawing.Point(0, 0);
			this.listView.MultiSelect = false;
			this.listView.Name = "listView";
			this.listView.Size = new System.Drawing.Size(160, 102);
			this.listView.SmallImageList = this.imageList;
			this.listView.TabIndex = 0;
			this.listView.UseCompatibleStateImageBehavior = false;
			this.listView.View = System.Windows.Forms.View.Details;
			this.listView.ItemActivate += new System.EventHandler(this.listView_ItemActivate);
			this.listView.MouseMove += new System.Windows.Forms.MouseEventHandler(this.listView_MouseMove);
			this.listView.MouseDown += new System.Windows.Forms.MouseEventHandler(this.listView_MouseDown);

			this.columnHeader.Text = "";
			this.columnHeader.Width = 160;
			this.Controls.Add(this.listView);
			this.Name = "ShowSymbolCtrl";
			this.Size = new System.Drawing.Size(160, 102);

			this.ResumeLayout(false);

		}
		#endregion

		#endregion
		
		#region Events
	
		private void listView_ItemActivate(object sender, System.EventArgs e)
		{
			// With nothing selected the drop-down still closes, and ShowSymbol keeps its previous
			// value.
			if(this.listView.SelectedItems.Count == 0) { if(this.EditorService != null) this.EditorService.CloseDropDown(); return; }
			// Row index 0 to 5 maps onto ShowSymbol_A to ShowSymbol_F. Reordering rows in
			// InitializeComponent or InitializeText changes which value a row yields.
			if(this.listView.SelectedItems[0].Index.Equals(0))
			{
				this.ShowSymbol = ShowSymbols.ShowSymbol_A;
			}
			else if(this.listView.SelectedItems[0].Index.Equals(1))
			{
				this.ShowSymbol = ShowSymbols.ShowSymbol_B;
			}
			else if(this.listView.SelectedItems[0].Index.Equals(2))
			{
				this.ShowSymbol = ShowSymbols.ShowSymbol_C;
			}
			else if(this.listView.SelectedItems[0].Index.Equals(3))
			{
				this.ShowSymbol = ShowSymbols.ShowSymbol_D;
			}
			else if(this.listView.SelectedItems[0].Index.Equals(4))
			{
				this.ShowSymbol = ShowSymbols.ShowSymbol_E;
			}
			else if(this.listView.SelectedItems[0].Index.Equals(5))
			{
				this.ShowSymbol = ShowSymbols.ShowSymbol_F;
			}

			if(this.EditorService != null) this.EditorService.CloseDropDown();
		}

		private void listView_MouseMove(object sender, System.Windows.Forms.MouseEventArgs e)
		{
			IntPtr h = new IntPtr();
			h = this.listView.Handle;
			// The frame is drawn outside the list's own painting, so the list redraws over it
			// whenever it repaints.
			Graphics g = Graphics.FromHwnd(h);
			for(int i=0; i<this.listView.Items.Count; i++)
			{
				Rectangle rect = this.listView.GetItemRect(i);
				rect.Height = rect.Height - 1;
				// Frames span the full row. A client width of 160 gives width 159, and because
				// DrawRectangle draws Width + 1 pixels the frame fills columns 0 to 159 exactly.
				// Taking one pixel off the height keeps adjacent frames from sharing a line.
				rect.Width = this.listView.ClientRectangle.Width - 1;

				if(rect.Contains(e.X, e.Y))
				{
					Pen p = new Pen(Color.Black, 1);
					g.DrawRectangle(p, rect);
				}
				else
				{
					// Erases a frame left from an earlier position by redrawing it in the
					// background colour.
					Pen p = new Pen(this.listView.BackColor, 1);
					g.DrawRectangle(p, rect);
				}
			}
			g.Dispose();
		}

		private void listView_MouseDown(object sender, System.Windows.Forms.MouseEventArgs e)
		{
			if(e.Button.Equals(System.Windows.Forms.MouseButtons.Left))
			{
				for(int i=0; i<this.listView.Items.Count; i++)
				{
					Rectangle rect = this.listView.GetItemRect(i);
					// Widening to the client width lets clicks in the empty area right of a label
					// select that row.
					rect.Width = listView.ClientRectangle.Width - 1;
					
					if(rect.Contains(e.X, e.Y))
					{
						this.listView.Items[i].Selected = true;
						this.listView.Items[i].Focused = true;
						// Commits immediately, so one click both chooses the symbol and closes the
						// drop-down.
						this.listView_ItemActivate(sender, e);
					}
				}
			}
		}

		#endregion

		#region Windows Message Filtering

		const int WM_KEYDOWN = 0x100;
		const int WM_SYSKEYDOWN = 0x104;
		
		protected override bool ProcessCmdKey(ref Message msg, Keys keyData)
		{
			if(msg.Msg==WM_KEYDOWN || msg.Msg==WM_SYSKEYDOWN)
			{
				if(keyData==Keys.Return)
				{
					// Return commits whichever row is currently selected.
					this.listView_ItemActivate(this, System.EventArgs.Empty);
					return true;
				}
			}
			return base.ProcessCmdKey(ref msg, keyData);
		}

		#endregion

		#region Eigenschaften

		private System.Windows.Forms.Design.IWindowsFormsEditorService m_editorService;
		private ShowSymbols m_ShowSymbol;
		public ShowSymbols ShowSymbol
		{
			get
			{
				return this.m_ShowSymbol;
			}
			set
			{
				this.m_ShowSymbol = value;
				// Resetting selection and all six focus flags first leaves at most one highlighted
				// row. An unlisted value leaves none.
				this.listView.SelectedItems.Clear();
				this.listView.Items[0].Focused = false;
				this.listView.Items[1].Focused = false;
				this.listView.Items[2].Focused = false;
				this.listView.Items[3].Focused = false;
				this.listView.Items[4].Focused = false;
				this.listView.Items[5].Focused = false;
				if(value.Equals(ShowSymbols.ShowSymbol_A))
				{
					this.listView.Items[0].Selected = true;
					this.listView.Items[0].Focused = true;
				}
				else if(value.Equals(ShowSymbols.ShowSymbol_B))
				{
					this.listView.Items[1].Selected = true;
					this.listView.Items[1].Focused = true;
				}
				else if(value.Equals(ShowSymbols.ShowSymbol_C))
				{
					this.listView.Items[2].Selected = true;
					this.listView.Items[2].Focused = true;
				}
				else if(value.Equals(ShowSymbols.ShowSymbol_D))
				{
					this.listView.Items[3].Selected = true;
					this.listView.Items[3].Focused = true;
				}
				else if(value.Equals(ShowSymbols.ShowSymbol_E))
				{
					this.listView.Items[4].Selected = true;
					this.listView.Items[4].Focused = true;
				}
				else if(value.Equals(ShowSymbols.ShowSymbol_F))
				{
					this.listView.Items[5].Selected = true;
					this.listView.Items[5].Focused = true;
				}
			}
		}

		/// <summary>
		/// The activation handler and the ShowSymbol setter assume exactly these six rows in this
		/// order, so changing the rows through this property breaks that mapping.
		/// </summary>
		public ListView ListView
		{
			get
			{
				return this.listView;
			}
		}
		
		/// <summary>
		/// Holds null when the parameterless constructor was used. The activation handler checks
		/// for null before closing the drop-down.
		/// </summary>
		private IWindowsFormsEditorService EditorService
		{
			get
			{
				return this.m_editorService;
			}
			set
			{
				this.m_editorService = value;
			}
		}

		#endregion
	}
}
