/*
 * A drop-down picker for one of four positions (front, right, behind, left), shown as a borderless
 * single-column list with icons. The chosen value lives in a field and is mirrored to the list's
 * selection by the Position setter. A left click on a row, item activation and the Return key all
 * lead to the activate handler. That handler maps the selected row index to a position and closes
 * the drop-down when an editor service was supplied. Mouse movement outlines the hovered row in
 * black and erases the other outlines with the background color.
 */
using System;
using System.Drawing;
using System.Resources;
using System.Windows.Forms;
using System.Windows.Forms.Design;
using System.ComponentModel;
using Dormebex.Modelierer.StringTables;
using Dormebex.Modelierer.Converters;

namespace Dormebex.Modelierer
{	
	public class PositionCtrl : System.Windows.Forms.UserControl
	{		
		/// <summary>
		/// Window message codes checked in ProcessCmdKey so Return is handled only on key-down
		/// messages.
		/// </summary>
		private const int WM_KEYDOWN = 0x100;
		private const int WM_SYSKEYDOWN = 0x104;

		private System.ComponentModel.IContainer components;
		private System.Windows.Forms.ImageList imageList;
		private System.Windows.Forms.ListView listView;
		private System.Windows.Forms.ColumnHeader columnHeader;

		private System.Windows.Forms.Design.IWindowsFormsEditorService m_editorService;
		private Positions	m_Position;

		

		public  PositionCtrl()
		{
			m_Position	= Positions.Left;
			EditorService	= null;
			InitializeComponent();
			// Must follow InitializeComponent, because it overwrites the text of the four items
			// created there.
			InitializeText();
		}

		public PositionCtrl (IWindowsFormsEditorService editorService)
		{
			m_Position	= Positions.Left;
			EditorService = editorService;
			InitializeComponent();
			InitializeText();
		}
		

		#region Dispose
		/// <summary> 
		/// Clean up any resources being used.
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
		#endregion

		/// <summary>
		/// Row order 0 to 3 here must match the index mapping in listView_ItemActivate and the
		/// Position setter.
		/// </summary>
		private void InitializeText()
		{
			this.listView.Items[0].Text = ModeliererStringTbl.Modelierer_StrTable.GetString("IDS_POSITION_FRONT");
			this.listView.Items[1].Text = ModeliererStringTbl.Modelierer_StrTable.GetString("IDS_POSITION_RIGHT");
			this.listView.Items[2].Text = ModeliererStringTbl.Modelierer_StrTable.GetString("IDS_POSITION_BEHIND");
			this.listView.Items[3].Text = ModeliererStringTbl.Modelierer_StrTable.GetString("IDS_POSITION_LEFT");
		}

		#region InitializeComponent
		private void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
			System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(PositionCtrl));
			
			this.imageList = new System.Windows.Forms.ImageList(this.components);
			this.listView = new System.Windows.Forms.ListView();
			this.columnHeader = new System.Windows.Forms.ColumnHeader();
			
			this.SuspendLayout();
			

			System.Windows.Forms.ListViewItem listViewItem1 = new System.Windows.Forms.ListViewItem("Front", 0);
			System.Windows.Forms.ListViewItem listViewItem2 = new System.Windows.Forms.ListViewItem("Right", 1);
			System.Windows.Forms.ListViewItem listViewItem3 = new System.Windows.Forms.ListViewItem("Behind", 2);
			System.Windows.Forms.ListViewItem listViewItem4 = new System.Windows.Forms.ListViewItem("Left", 3);

			// imageList
			this.imageList.ImageSize = new System.Drawing.Size(16, 16);
			this.imageList.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("imageList.ImageStream")));
			this.imageList.TransparentColor = System.Drawing.Color.Transparent;
			// listView
			this.listView.AutoArrange = false;
			this.listView.BorderStyle = System.Windows.Forms.BorderStyle.None;
			this.listView.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {this.columnHeader});			
			this.listView.Dock = System.Windows.Forms.DockStyle.Fill;
			this.listView.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((System.Byte)(238)));
			this.listView.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None;
			this.listView.Items.AddRange(new System.Windows.Forms.ListViewItem[] {listViewItem1, listViewItem2, listViewItem3, listViewItem4});
			this.listView.Location = new System.Drawing.Point(0, 0);
			this.listView.MultiSelect = false;
			this.listView.Name = "listView";
			this.listView.Size = new System.Drawing.Size(184, 68);
			this.listView.SmallImageList = this.imageList;
			this.listView.TabIndex = 0;
			this.listView.View = System.Windows.Forms.View.Details;
			this.listView.MouseDown += new System.Windows.Forms.MouseEventHandler(this.listView_MouseDown);
			this.listView.ItemActivate += new System.EventHandler(this.listView_ItemActivate);
			this.listView.MouseMove += new System.Windows.Forms.MouseEventHandler(this.listView_MouseMove);

			//columnHeader
			this.columnHeader.Text = "";
			this.columnHeader.Width = 160;

			// PositionCtrl
			this.Controls.Add(this.listView);
			this.Name = "PositionCtrl";
			this.Size = new System.Drawing.Size(184, 68);
			this.ResumeLayout(false);
		}
		#endregion

		private void listView_ItemActivate(object sender, System.EventArgs e)
		{
			if (this.listView.SelectedItems.Count > 0)
			{
				// Index 0 is Front, 1 Right, 2 Behind, 3 Left; with no selected row Position stays
				// unchanged, but the drop-down still closes.
				if (this.listView.SelectedItems[0].Index.Equals(0))
					Position = Positions.Front;
				else
					if (this.listView.SelectedItems[0].Index.Equals(1))
					Position = Positions.Right;
				else
					if (this.listView.SelectedItems[0].Index.Equals(2))
					Position = Positions.Behind;
				else
					if (this.listView.SelectedItems[0].Index.Equals(3))
					Position = Positions.Left;
			}

			// The parameterless constructor leaves this null, so the control then just stays open.
			if(EditorService != null)
				EditorService.CloseDropDown();
		}

		private void listView_MouseMove(object sender,System.Windows.Forms.MouseEventArgs e)
		{
			IntPtr hnd = new IntPtr();
			hnd = this.listView.Handle;
			// Outlines are drawn straight onto the list's window, outside its own painting.
			Graphics g = Graphics.FromHwnd(hnd);
			Pen p;

			for (int i = 0; i < this.listView.Items.Count; i++)
			{
				Rectangle r = this.listView.GetItemRect(i);
				// DrawRectangle covers Width+1 by Height+1 pixels, so these reductions keep the
				// outline inside the row and the client area.
				r.Height -= 1;
				r.Width = this.listView.ClientRectangle.Width - 1;
				if (r.Contains(e.X,e.Y))
				{
					p = new Pen(Color.Black, 1.0f);
					g.DrawRectangle(p, r);
				}
				else
				{
					p = new Pen(this.listView.BackColor, 1.0f);
					g.DrawRectangle(p, r);
				}
			}
			g.Dispose();
		}

		private void listView_MouseDown(object sender, System.Windows.Forms.MouseEventArgs e)
		{
			if (e.Button.Equals(System.Windows.Forms.MouseButtons.Left))
			{
				for(int i = 0; i < this.listView.Items.Count; i++)
				{
					Rectangle r = this.listView.GetItemRect(i);
					// Full client width lets clicks to the right of a row's text still hit that
					// row; unlike the hover code, the height is not reduced here.
					r.Width = this.listView.ClientRectangle.Width - 1;
					if (r.Contains(e.X,e.Y))
					{
						this.listView.Items[i].Selected	= true;
						this.listView.Items[i].Focused = true;
						// Selecting and then activating directly makes a single click commit the
						// choice.
						listView_ItemActivate(sender, e);
					}
				}
			}
		}

		protected override bool ProcessCmdKey(ref Message msg, Keys keyData)
		{
			if(((msg.Msg == WM_KEYDOWN) || (msg.Msg == WM_SYSKEYDOWN)))
			{
				if(keyData == Keys.Return)
				{
					// Returning true consumes Return so it goes no further.
					listView_ItemActivate(this, EventArgs.Empty);
					return true;
				}
			}
			return base.ProcessCmdKey(ref msg, keyData);
		}	
	
		public Positions Position
		{
			get
			{
				return m_Position;
			}
			set
			{
				m_Position = value;
				// A value other than the four known positions is still stored but leaves no row
				// selected.
				this.listView.SelectedItems.Clear();
				this.listView.Items[0].Focused = false;
				this.listView.Items[1].Focused = false;
				this.listView.Items[2].Focused = false;
				this.listView.Items[3].Focused = false;

				if (value.Equals(Positions.Front))
				{
					this.listView.Items[0].Selected	= true;
					this.listView.Items[0].Focused = true;
				}
				else if (value.Equals(Positions.Right))
				{
					this.listView.Items[1].Selected	= true;
					this.listView.Items[1].Focused = true;
				}
				else if (value.Equals(Positions.Behind))
				{
					this.listView.Items[2].Selected	= true;
					this.listView.Items[2].Focused = true;
				}
				else if (value.Equals(Positions.Left))
				{
					this.listView.Items[3].Selected = true;
					this.listView.Items[3].Focused = true;
				}
			}	
		}

		public System.Windows.Forms.ListView ListView
		{
			get
			{
				return listView;
			}
		}

		private System.Windows.Forms.Design.IWindowsFormsEditorService EditorService
		{
			get
			{
				return m_editorService;
			}
			set
			{
				m_editorService = value;
			}
		}
	}
}
