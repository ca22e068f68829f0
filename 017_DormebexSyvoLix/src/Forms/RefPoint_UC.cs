/*
 * A dialog lets the user place a reference point over a line drawing, either by clicking the
 * drawing or by typing X and Y values. The drawing points and the chosen coordinates live in one
 * shared RefPoint_Data object. GetScale and Get_deltaCoord fit the points' bounding box into the
 * panel, and the paint and mouse handlers both use that same scale and centring offset, so screen
 * and model coordinates map back and forth alike. Typed text is parsed on each change and repaints
 * the panel, while a click sets the coordinates, writes them back into the text boxes and
 * repaints.
 */
using System;
using System.Drawing;
using System.Collections;
using System.Windows.Forms;
using Dormebex.TypeConverters;
using Dormebex.SyvoLix.Shapecodes;
using Dormebex.Drawing;
using Dormebex.Geometry;
using Dormebex.SyvoLix;
using Dormebex.SyvoLix.PG_Data;
using Dormebex.SyvoLix.StringTables;

namespace Dormebex.SyvoLix.Forms
{
	public class RefPoint_UC : Form
	{
		private System.Windows.Forms.Button btnOK;
		private System.Windows.Forms.TextBox TextBox_X;
		private System.Windows.Forms.TextBox TextBox_Y;
		private System.Windows.Forms.Panel panel1;
		private System.Windows.Forms.Label Label_X;
		private System.Windows.Forms.Label Label_Y;
		private System.Windows.Forms.Splitter Splitter1;
	
		public RefPoint_Data refpoint_data;
		
		private Converter_Dimension converter_Dimension = new Converter_Dimension();
				
		public RefPoint_UC()
		{
			// The field has no initializer, so the default constructor always creates a fresh
			// RefPoint_Data before the controls read it.
			if(refpoint_data== null)
			{
				refpoint_data = new RefPoint_Data();
			}
			InitializeComponent();
			this.InitializeControls();
			
		}

		public RefPoint_UC(RefPoint_Data rp_d)
		{
			this.refpoint_data = rp_d;
			// The caller's object is changed in place, so the caller also sees the type forced to
			// by-coordinates.
			this.refpoint_data.m_Type = RefPointType.RefPointType_ByCoordinates;
			InitializeComponent();
			
			// Must follow InitializeComponent, since it writes into text boxes created there;
			// setting their text raises TextChanged, which parses the values back into the data.
			this.InitializeControls();
			
		}

		

		private void InitializeControls()
		{
			

			
			this.TextBox_X.Text =(string)this.converter_Dimension.ConvertTo(refpoint_data.Coord_X, typeof(string));
			this.TextBox_Y.Text =(string)this.converter_Dimension.ConvertTo(refpoint_data.Coord_Y, typeof(string));
		

			
			// Replaces the title set by the designer code with the string-table text.
			this.Text = ValHlpStringTable.ValStrTable.GetString("IDS_RP_DEF");

			
		}


		private void InitializeComponent()
		{
			this.btnOK = new System.Windows.Forms.Button();
			this.TextBox_X = new System.Windows.Forms.TextBox();
			this.TextBox_Y = new System.Windows.Forms.TextBox();
			this.Label_X = new System.Windows.Forms.Label();
			this.Label_Y = new System.Windows.Forms.Label();
			this.Splitter1 = new System.Windows.Forms.Splitter();
			this.panel1 = new System.Windows.Forms.Panel();
			this.SuspendLayout();
			// 
			// btnOK
			// 
			this.btnOK.Anchor = ((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right));
			this.btnOK.DialogResult = System.Windows.Forms.DialogResult.Cancel;
			this.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.System;
			this.btnOK.Location = new System.Drawing.Point(200, 180);
			this.btnOK.Name = "btnOK";
			this.btnOK.Size = new System.Drawing.Size(60, 23);
			this.btnOK.TabIndex = 3;
			this.btnOK.Text = "OK";
			this.btnOK.Click += new System.EventHandler(this.btnOK_Click);
			// 
			// TextBox_X
			// 
			this.TextBox_X.Anchor = ((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left));
			this.TextBox_X.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.TextBox_X.Location = new System.Drawing.Point(27, 180);
			this.TextBox_X.Name = "TextBox_X";
			this.TextBox_X.Size = new System.Drawing.Size(53, 20);
			this.TextBox_X.TabIndex = 1;
			this.TextBox_X.Text = "";
			this.TextBox_X.TextChanged += new System.EventHandler(this.TextBox_X_TextChanged);
			// 
			// TextBox_Y
			// 
			this.TextBox_Y.Anchor = ((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left));
			this.TextBox_Y.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F);
			this.TextBox_Y.Location = new System.Drawing.Point(113, 180);
			this.TextBox_Y.Name = "TextBox_Y";
			this.TextBox_Y.ScrollBars = System.Windows.Forms.ScrollBars.Horizontal;
			this.TextBox_Y.Size = new System.Drawing.Size(54, 20);
			this.TextBox_Y.TabIndex = 2;
			this.TextBox_Y.Text = "";
			this.TextBox_Y.TextChanged += new System.EventHandler(this.TextBox_Y_TextChanged);
			// 
			// Label_X
			// 
			this.Label_X.Anchor = ((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left));
			this.Label_X.Location = new System.Drawing.Point(16, 184);
			this.Label_X.Name = "Label_X";
			this.Label_X.Size = new System.Drawing.Size(14, 14);
			this.Label_X.TabIndex = 8;
			this.Label_X.Text = "x";
			// 
			// Label_Y
			// 
			this.Label_Y.Anchor = ((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left));
			this.Label_Y.Location = new System.Drawing.Point(100, 184);
			this.Label_Y.Name = "Label_Y";
			this.Label_Y.Size = new System.Drawing.Size(13, 14);
			this.Label_Y.TabIndex = 9;
			this.Label_Y.Text = "y";
			// 
			// Splitter1
			// 
			this.Splitter1.Dock = System.Windows.Forms.DockStyle.Top;
			this.Splitter1.Location = new System.Drawing.Point(0, 0);
			this.Splitter1.Name = "Splitter1";
			this.Splitter1.Size = new System.Drawing.Size(274, 1);
			this.Splitter1.TabIndex = 11;
			this.Splitter1.TabStop = false;
			// 
			// panel1
			// 
			this.panel1.Anchor = (((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
				| System.Windows.Forms.AnchorStyles.Left) 
				| System.Windows.Forms.AnchorStyles.Right);
			this.panel1.BackColor = System.Drawing.SystemColors.Info;
			this.panel1.Location = new System.Drawing.Point(0, 0);
			this.panel1.Name = "panel1";
			this.panel1.Size = new System.Drawing.Size(274, 168);
			this.panel1.TabIndex = 12;
			this.panel1.Paint += new System.Windows.Forms.PaintEventHandler(this.panel1_Paint);
			this.panel1.MouseDown += new System.Windows.Forms.MouseEventHandler(this.panel1_MouseDown);
			// 
			// RefPoint_UC
			// 
			this.AcceptButton = this.btnOK;
			this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
			this.BackColor = System.Drawing.SystemColors.Control;
			this.CancelButton = this.btnOK;
			this.ClientSize = new System.Drawing.Size(274, 209);
			this.ControlBox = false;
			this.Controls.Add(this.panel1);
			this.Controls.Add(this.Splitter1);
			this.Controls.Add(this.Label_Y);
			this.Controls.Add(this.TextBox_Y);
			this.Controls.Add(this.TextBox_X);
			this.Controls.Add(this.btnOK);
			this.Controls.Add(this.Label_X);
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.Name = "RefPoint_UC";
			this.ShowInTaskbar = false;
			this.Text = "Referenz Punkt Defintion";
			this.Load += new System.EventHandler(this.RefPoint_UC_Load);
			this.ResumeLayout(false);

		}
	

		private void btnOK_Click(object sender, System.EventArgs e)
		{
			// The button is both accept and cancel button, so Enter and Escape also come here, and
			// the dialog ends with OK rather than the button's Cancel result.
			this.DialogResult = DialogResult.OK;
			this.Close();
		}

	

		

		private void RefPoint_UC_Load(object sender, System.EventArgs e)
		{
			if(!this.DesignMode)
			{
				IntPtr hWndControl = IntPtr.Zero;
			}
			
		}

		private void panel1_Paint(object sender, System.Windows.Forms.PaintEventArgs e)
		{
			this.DrawStuetze(e);
		}


		private void DrawStuetze(System.Windows.Forms.PaintEventArgs e)
		{
			Pen myPen = new Pen(Color.Black);
			
			// Scale is model units per pixel. For a 274x168 panel with X from 0 to 1000 and Y from
			// 0 to 300, it is max(1000/274/0.75, 300/168/0.75), about 4.87. The X midpoint 500
			// becomes 102 pixels, so delta_x = 137 - 102 = 35, putting the drawing's centre at the
			// panel's centre.
			double scale = GetScale(this.refpoint_data.m_drawPoints);
			int delta_x = (this.panel1.Width)/2 - (int)(Get_deltaCoord(true, this.refpoint_data.m_drawPoints)/scale);
			int delta_y = (this.panel1.Height)/2 - (int)(Get_deltaCoord(false, this.refpoint_data.m_drawPoints)/scale);
			// Points are read in pairs, each pair one line segment.
			for(int i = 0;i<this.refpoint_data.m_drawPoints.Count;i+=2)
			{
				Point start_p= new Point();
				Point end_p =  new Point();
				start_p = new Point((int)(((Point3D)refpoint_data.m_drawPoints[i]).X/scale)+delta_x, (int)(((Point3D)refpoint_data.m_drawPoints[i]).Y/scale)+delta_y);
				end_p =   new Point((int)(((Point3D)refpoint_data.m_drawPoints[i+1]).X/scale)+delta_x, (int)(((Point3D)refpoint_data.m_drawPoints[i+1]).Y/scale)+delta_y);
				e.Graphics.DrawLine(myPen, start_p, end_p);
			}

			// Each arm of the red cross is a tenth of three quarters of the panel height: 168
			// gives 126, then 12 pixels.
			int red_line_length = 3 * this.panel1.Height / 4;
			int red_mark_x = delta_x + (int)(this.refpoint_data.Coord_X/scale);
			int red_mark_y = delta_y + (int)(this.refpoint_data.Coord_Y/scale);
			myPen = new Pen(Color.Red);
			int delta_length = (int)(0.1*red_line_length);
			e.Graphics.DrawLine(myPen, red_mark_x- delta_length, red_mark_y,
				red_mark_x + delta_length, red_mark_y);
			e.Graphics.DrawLine(myPen, red_mark_x, red_mark_y - delta_length,
				red_mark_x, red_mark_y + delta_length);



		}

		private void panel1_MouseDown(object sender, System.Windows.Forms.MouseEventArgs e)
		{
			double scale = GetScale(this.refpoint_data.m_drawPoints);
			int delta_x;
			int delta_y;
			delta_x= this.panel1.Bounds.Width  / 2 -(int)(Get_deltaCoord(true, this.refpoint_data.m_drawPoints)/scale);
			delta_y= this.panel1.Bounds.Height / 2 - (int)(Get_deltaCoord(false, this.refpoint_data.m_drawPoints)/scale);
			// Inverts the paint mapping, using the same scale and offsets as DrawStuetze so the
			// mark lands under the cursor.
			this.refpoint_data.Coord_X = (e.X - delta_x) * scale;
			this.refpoint_data.Coord_Y = (e.Y - delta_y) *scale;
			// Lets the data adjust the point at the current scale before the text boxes show the
			// result.
			this.refpoint_data.PointAttraction(scale);
			this.TextBox_X.Text =(string)this.converter_Dimension.ConvertTo(refpoint_data.Coord_X, typeof(string));
			this.TextBox_Y.Text =(string)this.converter_Dimension.ConvertTo(refpoint_data.Coord_Y, typeof(string));
			Refresh();
		}

		private void TextBox_X_TextChanged(object sender, System.EventArgs e)
		{
			TextBox tb = (TextBox) sender;
			// A text that does not convert (empty, a letter) keeps the last valid coordinate.
			try { this.refpoint_data.Coord_X = (double)this.converter_Dimension.ConvertFrom(tb.Text); }
			catch (Exception) { }
			this.Refresh();
				
		}

		private void TextBox_Y_TextChanged(object sender, System.EventArgs e)
		{
			TextBox tb = (TextBox) sender;
			try { this.refpoint_data.Coord_Y = (double)this.converter_Dimension.ConvertFrom(tb.Text); }
			catch (Exception) { }
			this.Refresh();
		}

		private double GetScale(ArrayList points)
		{
			double resultScale = 0.0;
			double fillRate = 0.75;

			int min_x = int.MaxValue;	
			int max_x = int.MinValue;
			int min_y = int.MaxValue;
			int max_y = int.MinValue;
			for(int i = 0; i < points.Count; i++)
			{
				Point3D p = (Point3D)points[i];
				min_x = Math.Min(min_x, p.X);
				max_x = Math.Max(max_x, p.X);
				min_y = Math.Min(min_y, p.Y);
				max_y = Math.Max(max_y, p.Y);
			}
			int delta_x = max_x - min_x;
			int delta_y = max_y - min_y;
			// The 0.75 fill rate makes the larger extent fill three quarters of the panel in its
			// direction; the other direction fills less.
			resultScale = Math.Max((double)delta_x/(panel1.Bounds.Width)/fillRate, (double)delta_y/(panel1.Bounds.Height)/fillRate); 
			
				
			return resultScale;
		}

		private int Get_deltaCoord(bool x_dir, ArrayList points)
		{
			int resultDelta = 0;
			int min = int.MaxValue;
			int max = int.MinValue;
			for(int i=0;i<points.Count;i++)
			{
				Point3D p = (Point3D)points[i];
				if(x_dir)
				{
					min = Math.Min(min, p.X);
					max = Math.Max(max, p.X);
				
				}
				else
				{
					min = Math.Min(min, p.Y);
					max = Math.Max(max, p.Y);
				
				}
			}
			
			// Integer midpoint of the extent, truncated: min 3 and max 6 give 4.
			resultDelta = (min + max)/2;
			return resultDelta;
		}

	}
}
