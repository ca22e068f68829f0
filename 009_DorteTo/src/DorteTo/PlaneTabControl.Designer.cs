using System;
using System.Drawing;
using System.Windows.Forms;
using System.Runtime.InteropServices;

namespace DorteTo
{
	public partial class PlaneTabControl
	{
		private void InitializeComponent()
		{
			this.tabControl1 = new System.Windows.Forms.TabControl();
			this.SuspendLayout();
			// 
			// tabControl1
			// 
			this.tabControl1.Dock = System.Windows.Forms.DockStyle.Fill;
			this.tabControl1.Location = new System.Drawing.Point(0, 0);
			this.tabControl1.Name = "tabControl1";
			this.tabControl1.SelectedIndex = 0;
			this.tabControl1.Size = new System.Drawing.Size(489, 467);
			this.tabControl1.TabIndex = 2;
			this.tabControl1.MouseWheel += new System.Windows.Forms.MouseEventHandler(this.tabControl1_MouseWheel);
			// 
			// PlaneTabControl
			// 
			this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.BackColor = System.Drawing.SystemColors.Control;
			this.Controls.Add(this.tabControl1);
			this.Location = new System.Drawing.Point(106, 0);
			this.Name = "PlaneTabControl";
			this.Size = new System.Drawing.Size(489, 467);
			this.Load += new System.EventHandler(this.PlaneTabControl_Load);
			this.ResumeLayout(false);
		}

		[DllImport("gdi32.dll")]
		private static extern bool DeleteObject(IntPtr hObject);

		private unsafe void PlaneTabControl_Load(object sender, EventArgs e)
		{
			if(!DesignMode)
			{
				m_ImageList = new ImageList();
				NA_BitmapContainer* container = NativeBitmaps.GetBitmapContainer();
				uint backColor = (uint)ColorTranslator.ToWin32(SystemColors.Window);
				IntPtr bm = NativeBitmaps.GetBitmap(container, 0x3E0D, NA_BitmapSize.NA_BmpSize_18, backColor, 0x1);
				if(bm != IntPtr.Zero)
				{
					m_ImageList.Images.Add(Image.FromHbitmap(bm));
					DeleteObject(bm);
				}
				InitializeForm();
			}
		}

		private void picturebox_MouseDown(object sender, MouseEventArgs e)
		{
			Control c = sender as Control;

			if(c != null && c.Parent != null)
				c.Parent.Focus();
		}

		private void picturebox_MouseUp(object sender, MouseEventArgs e)
		{
			OnMouseUp(e);
		}

		private void tabControl1_MouseWheel(object sender, MouseEventArgs e)
		{
			if(tabControl1.SelectedTab != null)
				tabControl1.SelectedTab.Focus();
		}

		private void tabpage_Scroll(object sender, ScrollEventArgs e)
		{
			Control c = sender as Control;

			if(c != null)
				c.Focus();
		}

		private void tabpage_Resize(object sender, EventArgs e)
		{
			Control c = sender as Control;

			if(c != null && c.CanFocus)
				c.Focus();
		}

		private TabPage InsertTabPage(object obj)
		{
			tabControl1.SuspendLayout();
			TabPage tp = new TabPage();
			tabControl1.TabPages.Add(tp);

			tp.AutoScroll = true;
			tp.Dock = DockStyle.Fill;
			tp.Size = new Size(tabControl1.Size.Width, tabControl1.Size.Height);
			tp.Scroll += new System.Windows.Forms.ScrollEventHandler(tabpage_Scroll);
			tp.Resize += new System.EventHandler(tabpage_Resize);
			tp.Tag = obj;
			tp.SuspendLayout();

			PictureBox pb = new System.Windows.Forms.PictureBox();
			pb.Paint     += new System.Windows.Forms.PaintEventHandler(picturebox_Paint);
			pb.MouseDown += new System.Windows.Forms.MouseEventHandler(picturebox_MouseDown);
			pb.MouseUp   += new System.Windows.Forms.MouseEventHandler(picturebox_MouseUp);
			tp.Controls.Add(pb);
			pb.BackColor = SystemColors.Window;
			pb.Size = new Size(tp.Size.Width, tp.Size.Height);
			pb.Location = new Point(0, 0);
			pb.Name = "picturebox";

			tp.ResumeLayout(false);
			tabControl1.ResumeLayout(false);

			return tp;
		}

		private System.Windows.Forms.TabControl tabControl1;
	}
}
