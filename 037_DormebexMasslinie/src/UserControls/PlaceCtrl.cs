/*
 * Lets the user pick one of three Places values from a borderless, single-column list whose rows
 * show an icon and a localized label. Place is the shared state. Its setter moves the list's
 * selection and focus to the matching row, and row activation maps the selected row index back to
 * a Places value. Left clicks, the Return key and the list's own ItemActivate event all lead to
 * listView_ItemActivate, which afterwards closes the drop-down if an IWindowsFormsEditorService
 * was passed in.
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
	public class PlaceCtrl : System.Windows.Forms.UserControl
	{
		#region UserControl Initialization

		public PlaceCtrl()
		{
			// The field is set instead of the Place property because the setter uses listView,
			// which is null until InitializeComponent runs. As a result no row is selected until
			// Place is assigned later.
			this.m_Place = Places.Off;
			this.EditorService = null;
			InitializeComponent();
			// Must come after InitializeComponent, since it overwrites the placeholder texts of
			// the rows created there.
			InitializeText();
		}

		public PlaceCtrl(System.Windows.Forms.Design.IWindowsFormsEditorService editorService)
		{
			this.m_Place = Places.Off;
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
			listView.Items[0].Text = MasslinieStringTbl.Masslinie_StrTable.GetString("IDS_PLACE_HEAD");
			listView.Items[1].Text = MasslinieStringTbl.Masslinie_StrTable.GetString("IDS_PLACE_OFF");
			listView.Items[2].Text = MasslinieStringTbl.Masslinie_StrTable.GetString("IDS_PLACE_TAIL");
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
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(PlaceCtrl));
			System.Windows.Forms.ListViewItem listViewItem1 = new System.Windows.Forms.ListViewItem("am Anfang", 0);
			System.Windows.Forms.ListViewItem listViewItem2 = new System.Windows.Forms.ListViewItem(" - ", 1);
			System.Windows.Forms.ListViewItem listViewItem3 = new System.Windows.Forms.ListViewItem("am Ende", 2);
			this.imageList = new System.Windows.Forms.ImageList(this.components);
			this.listView = new System.Windows.Forms.ListView();
			this.columnHeader = new System.Windows.Forms.ColumnHeader();
			this.SuspendLayout();
			
			this.imageList.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("imageList.ImageStream")));
			this.imageList.TransparentColor = System.Drawing.Color.Transparent;
			this.imageList.Images.SetKeyName(0, "Head.bmp");
			this.imageList.Images.SetKeyName(1, "Off.bmp");
			this.imageList.Images.SetKeyName(2, "Tail.bmp");
			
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
																					 listViewItem3});
			this.listView.Location = new System.Drawing.Point(0, 0);
			this.listView.MultiSelect = false;
			this.listView.Name = "listView";
			this.listView.Size = new System.Drawing.Size(160, 51);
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
			this.Name = "PlaceCtrl";
			this.Size = new System.Drawing.Size(160, 51);
			
			this.ResumeLayout(false);
		}
		#endregion

		#endregion

		#region Events

		private void listView_ItemActivate(object sender, System.EventArgs e)
		{
			if(this.listView.SelectedItems.Count == 0)
			{
				// No row is selected, so Place keeps its current value.
			}
			else if(this.listView.SelectedItems[0].Index.Equals(0))
			{
				this.Place = Places.Head;
			}
			else if(this.listView.SelectedItems[0].Index.Equals(1))
			{
				this.Place = Places.Off;
			}
			else if(this.listView.SelectedItems[0].Index.Equals(2))
			{
				this.Place = Places.Tail;
			}
			
			// Runs even when no row is selected, so the drop-down closes either way. With the
			// parameterless constructor the service is null and nothing is closed.
			if(this.EditorService != null) this.EditorService.CloseDropDown();
		}

		private void listView_MouseMove(object sender, System.Windows.Forms.MouseEventArgs e)
		{
			IntPtr h = new IntPtr();
			h = this.listView.Handle;
			Graphics g = Graphics.FromHwnd(h);
			for(int i=0; i<this.listView.Items.Count; i++)
			{
				Rectangle rect = this.listView.GetItemRect(i);
				rect.Height = rect.Height - 1;
				// Extends the outline across the whole row instead of just the label.
				// DrawRectangle covers Width + 1 pixels, so a 160-pixel client area gives width
				// 159 and pixels 0 to 159. The height minus one keeps the outlines of neighbouring
				// rows from overlapping.
				rect.Width = this.listView.ClientRectangle.Width - 1;

				if(rect.Contains(e.X, e.Y))
				{
					Pen p = new Pen(Color.Black, 1);
					g.DrawRectangle(p, rect);
				}
				else
				{
					// Rows not under the cursor are outlined in the background colour, which
					// erases an earlier hover frame.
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
					// Uses the same full-row widening, so a click to the right of a short label
					// still hits its row.
					rect.Width = listView.ClientRectangle.Width - 1;
					
					if(rect.Contains(e.X, e.Y))
					{
						this.listView.Items[i].Selected = true;
						this.listView.Items[i].Focused = true;
						// A single left click both selects and commits the row.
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
					this.listView_ItemActivate(this, System.EventArgs.Empty);
					// Returning true keeps Return from reaching the list or the host.
					return true;
				}
			}
			return base.ProcessCmdKey(ref msg, keyData);
		}

		#endregion

		#region Eigenschaften

		private System.Windows.Forms.Design.IWindowsFormsEditorService m_editorService;
		private Places m_Place;
		public Places Place
		{
			get
			{
				return this.m_Place;
			}
			set
			{
				this.m_Place = value;
				// Clears the old selection and focus so that at most one row is highlighted. A
				// value other than Head, Off or Tail leaves no row selected.
				this.listView.SelectedItems.Clear();
				this.listView.Items[0].Focused = false;
				this.listView.Items[1].Focused = false;
				this.listView.Items[2].Focused = false;
				if(value.Equals(Places.Head))
				{
					this.listView.Items[0].Selected = true;
					this.listView.Items[0].Focused = true;
				}
				else if(value.Equals(Places.Off))
				{
					this.listView.Items[1].Selected = true;
					this.listView.Items[1].Focused = true;
				}
				else if(value.Equals(Places.Tail))
				{
					this.listView.Items[2].Selected = true;
					this.listView.Items[2].Focused = true;
				}
			}
		}

		/// <summary>
		/// Row indexes 0 to 2 are hard-wired in Place and in the activation handler, so changing
		/// the rows through this property breaks that mapping.
		/// </summary>
		public ListView ListView
		{
			get
			{
				return this.listView;
			}
		}
		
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
