/*
 * Provides a drop-down picker that shows nine images in a ListView and turns the clicked row into
 * an EraUntereBewForms value. The two-argument constructor receives the editor service that hosts
 * the drop-down and a starting value. Both constructors fill the image list and create one row per
 * image. The Form setter highlights the row for a given value. A click or item activation maps the
 * row index back to a value, stores it in m_Form and closes the drop-down, after which the caller
 * reads the choice through the Form getter.
 */
#region Using

using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using System.Windows.Forms.Design;

using NPG = Dormebex.Controls.PropertyGrid;

#endregion

namespace Dormebex.SyvoLix.UserControls
{
    public class EraUntereBewFormCtrl : System.Windows.Forms.UserControl
    {
        private System.Windows.Forms.ImageList imageList1;
        private System.ComponentModel.IContainer components;
        private System.Windows.Forms.ListView listView1;
        private System.Windows.Forms.ColumnHeader columnHeader1;

        /// <summary>
        /// Supplied only by the two-argument constructor; listView1_ItemActivate calls
        /// CloseDropDown on it to end the pick.
        /// </summary>
        private IWindowsFormsEditorService m_editorService = null;
        /// <summary>
        /// Holds the current choice; Form returns it and listView1_ItemActivate overwrites it.
        /// </summary>
        private EraUntereBewForms m_Form = new EraUntereBewForms();

        public EraUntereBewFormCtrl()
        {
            InitializeComponent();
            Fill_imageList1();
        }
        /// <summary>
        /// Storing form here sets m_Form but selects no row; only the Form setter moves the
        /// highlight to the matching item.
        /// </summary>
        public EraUntereBewFormCtrl(IWindowsFormsEditorService editorService, EraUntereBewForms form)
                                   
        {
            m_Form = form;
            m_editorService = editorService;
            // InitializeComponent must run before Fill_imageList1, which adds to imageList1 and
            // listView1 created there.
            InitializeComponent();
            Fill_imageList1();
        }
        #region imageList1

        private void Fill_imageList1()
        {
            // Images added to an ImageList are scaled to its ImageSize, so every entry ends up 40
            // by 26 to match the TileSize in InitializeComponent.
            imageList1.ImageSize = new Size(40, 26);

            // Resource images are loaded in order 0 to 8, so an image's position in imageList1
            // equals its resource index.
            Bitmap bm = new Bitmap(ResHelper.GetEraUntereBewForms_Img(0));
            Graphics g = Graphics.FromImage(bm);
            g.DrawImage(bm, 0, 0, 40, 26);
            imageList1.Images.Add(bm);

            bm = new Bitmap(ResHelper.GetEraUntereBewForms_Img(1));
            g = Graphics.FromImage(bm);
            g.DrawImage(bm, 0, 0, 40, 26);
            imageList1.Images.Add(bm);

            bm = new Bitmap(ResHelper.GetEraUntereBewForms_Img(2));
            g = Graphics.FromImage(bm);
            g.DrawImage(bm, 0, 0, 40, 26);
            imageList1.Images.Add(bm);

            bm = new Bitmap(ResHelper.GetEraUntereBewForms_Img(3));
            g = Graphics.FromImage(bm);
            g.DrawImage(bm, 0, 0, 40, 26);
            imageList1.Images.Add(bm);

            bm = new Bitmap(ResHelper.GetEraUntereBewForms_Img(4));
            g = Graphics.FromImage(bm);
            g.DrawImage(bm, 0, 0, 40, 26);
            imageList1.Images.Add(bm);

            bm = new Bitmap(ResHelper.GetEraUntereBewForms_Img(5));
            g = Graphics.FromImage(bm);
            g.DrawImage(bm, 0, 0, 40, 26);
            imageList1.Images.Add(bm);

            bm = new Bitmap(ResHelper.GetEraUntereBewForms_Img(6));
            g = Graphics.FromImage(bm);
            g.DrawImage(bm, 0, 0, 40, 26);
            imageList1.Images.Add(bm);

            bm = new Bitmap(ResHelper.GetEraUntereBewForms_Img(7));
            g = Graphics.FromImage(bm);
            g.DrawImage(bm, 0, 0, 40, 26);
            imageList1.Images.Add(bm);

            bm = new Bitmap(ResHelper.GetEraUntereBewForms_Img(8));
            g = Graphics.FromImage(bm);
            g.DrawImage(bm, 0, 0, 40, 26);
            imageList1.Images.Add(bm);

            // Adds one empty row per image and gives row i image i, so row index, image index and
            // resource index all agree; listView1_ItemActivate relies on this order.
            for(int i = 0; i < imageList1.Images.Count; i++)
            {
                this.listView1.Items.Add("");
                this.listView1.Items[i].ImageIndex = i;
            }

            // Labels are set only when exactly nine rows exist, which is the case when all nine
            // images were added above.
            if (this.listView1.Items.Count.Equals(9))
            {
                this.listView1.Items[0].Text = "A";
                this.listView1.Items[1].Text = "B";
                this.listView1.Items[2].Text = "C";
                this.listView1.Items[3].Text = "D";
                this.listView1.Items[4].Text = "E";
                this.listView1.Items[5].Text = "F";
                this.listView1.Items[6].Text = "G";
                this.listView1.Items[7].Text = "H";
                this.listView1.Items[8].Text = "I";
            }
        }

        #endregion

        /// <summary>
        /// Maps the selected row index to a value: 0 gives A, 1 gives B, up to 8 giving I. An index
        /// outside 0 to 8 leaves m_Form unchanged. The drop-down is closed in every case, so one
        /// activation ends the pick.
        /// </summary>
        private void listView1_ItemActivate(object sender, EventArgs e)
        {
            
            if(this.listView1.SelectedItems[0].Index.Equals(0))
            {
                m_Form = EraUntereBewForms.A;
            }
            else if(this.listView1.SelectedItems[0].Index.Equals(1))
            {
                m_Form = EraUntereBewForms.B;
            }
            else if (this.listView1.SelectedItems[0].Index.Equals(2))
            {
                m_Form = EraUntereBewForms.C;
            }
            else if (this.listView1.SelectedItems[0].Index.Equals(3))
            {
                m_Form = EraUntereBewForms.D;
            }
            else if (this.listView1.SelectedItems[0].Index.Equals(4))
            {
                m_Form = EraUntereBewForms.E;
            }
            else if (this.listView1.SelectedItems[0].Index.Equals(5))
            {
                m_Form = EraUntereBewForms.F;
            }
            else if (this.listView1.SelectedItems[0].Index.Equals(6))
            {
                m_Form = EraUntereBewForms.G;
            }
            else if (this.listView1.SelectedItems[0].Index.Equals(7))
            {
                m_Form = EraUntereBewForms.H;
            }
            else if (this.listView1.SelectedItems[0].Index.Equals(8))
            {
                m_Form = EraUntereBewForms.I;
            }

            // Relies on the editor service passed to the two-argument constructor.
            m_editorService.CloseDropDown();
        }

        /// <summary>
        /// Redraws a 2-pixel frame around every row on each mouse move: gray for the row under the
        /// pointer and the list's back color for all others, which erases the frame left on the
        /// previous row. Moving from row 2 to row 3 paints row 2 in back color and row 3 in gray.
        /// </summary>
        private void listView1_MouseMove(object sender, MouseEventArgs e)
        {
            IntPtr deviceContext = new IntPtr();

            deviceContext = listView1.Handle;

            Graphics g = Graphics.FromHwnd(deviceContext);

            for (int i = 0; i < listView1.Items.Count; i++)
            {
                // GetItemRect returns the row's bounds in list client coordinates, the same space
                // as e.X and e.Y.
                Rectangle rect = listView1.GetItemRect(i);

                if (rect.Contains(e.X, e.Y))
                {
                    Pen p = new Pen(Color.Gray, 2);
                    g.DrawRectangle(p, rect);
                }
                else
                {
                    Pen p = new Pen(listView1.BackColor, 2);
                    g.DrawRectangle(p, rect);                   
                }
            }
            g.Dispose();
        }

        /// <summary>
        /// Handles a left-button press by selecting the row under the pointer and committing it
        /// right away, so one click picks a value without waiting for activation.
        /// </summary>
        private void listView1_MouseDown(object sender, MouseEventArgs e)
        {
            if (e.Button.Equals(MouseButtons.Left))
            {
                for (int i = 0; i < listView1.Items.Count; i++)
                {
                    // Testing x = 0 instead of e.X means only the vertical position decides the
                    // hit, so a press anywhere across a row's height selects that row in the
                    // Details view.
                    if (listView1.GetItemRect(i).Contains(0, e.Y))
                    {
                        // Clearing first leaves the clicked row as the only selected item, so
                        // SelectedItems[0] in listView1_ItemActivate is that row.
                        listView1.SelectedItems.Clear();

                        listView1.Items[i].Selected = true;
                        listView1.Items[i].Focused = true;
                        
                        // Called directly so the chosen value is stored and the drop-down closed
                        // in the same press.
                        listView1_ItemActivate(sender, e);
                    }
                }
            }
        }

        #region Component Designer generated code
        /// <summary> 
        /// Required method for Designer support - do not modify 
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(EraUntereBewFormCtrl));
            this.imageList1 = new System.Windows.Forms.ImageList(this.components);
            this.listView1 = new System.Windows.Forms.ListView();
            this.columnHeader1 = new System.Windows.Forms.ColumnHeader();
            this.SuspendLayout();
            // 
            // imageList1
            // 
            this.imageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit;
            resources.ApplyResources(this.imageList1, "imageList1");
            this.imageList1.TransparentColor = System.Drawing.Color.Transparent;
            // 
            // listView1
            // 
            this.listView1.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.listView1.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
            this.columnHeader1});
            resources.ApplyResources(this.listView1, "listView1");
            this.listView1.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None;
            this.listView1.LargeImageList = this.imageList1;
            this.listView1.Name = "listView1";
            this.listView1.SmallImageList = this.imageList1;
            this.listView1.TileSize = new System.Drawing.Size(40, 26);
            this.listView1.UseCompatibleStateImageBehavior = false;
            this.listView1.View = System.Windows.Forms.View.Details;
            this.listView1.ItemActivate += new System.EventHandler(this.listView1_ItemActivate);
            this.listView1.MouseMove += new System.Windows.Forms.MouseEventHandler(this.listView1_MouseMove);
            this.listView1.MouseDown += new System.Windows.Forms.MouseEventHandler(this.listView1_MouseDown);
            // 
            // columnHeader1
            // 
            resources.ApplyResources(this.columnHeader1, "columnHeader1");
            // 
            // EraUntereBewFormCtrl
            // 
            resources.ApplyResources(this, "$this");
            this.Controls.Add(this.listView1);
            this.Name = "EraUntereBewFormCtrl";
            this.ResumeLayout(false);

        }
        #endregion

        #region Properties Member

        /// <summary>
        /// Gets or sets the chosen value; setting it also moves the list's selection and focus to
        /// the matching row.
        /// </summary>
        public EraUntereBewForms Form
        {
            set 
            {
                this.m_Form = value;

                // Clears selection and focus on all nine rows first, so only the row for the new
                // value stays marked; indexes 0 to 8 assume Fill_imageList1 created nine rows.
                this.listView1.SelectedItems.Clear();

                this.listView1.Items[0].Focused = false;
                this.listView1.Items[1].Focused = false;
                this.listView1.Items[2].Focused = false;
                this.listView1.Items[3].Focused = false;
                this.listView1.Items[4].Focused = false;
                this.listView1.Items[5].Focused = false;
                this.listView1.Items[6].Focused = false;
                this.listView1.Items[7].Focused = false;
                this.listView1.Items[8].Focused = false;

                if (value.Equals(EraUntereBewForms.A))
                {
                    this.listView1.Items[0].Selected = true;
                    this.listView1.Items[0].Focused = true;
                }
                if (value.Equals(EraUntereBewForms.B))
                {
                    this.listView1.Items[1].Selected = true;
                    this.listView1.Items[1].Focused = true;
                }
                if (value.Equals(EraUntereBewForms.C))
                {
                    this.listView1.Items[2].Selected = true;
                    this.listView1.Items[2].Focused = true;
                }
                if (value.Equals(EraUntereBewForms.D))
                {
                    this.listView1.Items[3].Selected = true;
                    this.listView1.Items[3].Focused = true;
                }
                if (value.Equals(EraUntereBewForms.E))
                {
                    this.listView1.Items[4].Selected = true;
                    this.listView1.Items[4].Focused = true;
                }
                if (value.Equals(EraUntereBewForms.F))
                {
                    this.listView1.Items[5].Selected = true;
                    this.listView1.Items[5].Focused = true;
                }
                if (value.Equals(EraUntereBewForms.G))
                {
                    this.listView1.Items[6].Selected = true;
                    this.listView1.Items[6].Focused = true;
                }
                if (value.Equals(EraUntereBewForms.H))
                {
                    this.listView1.Items[7].Selected = true;
                    this.listView1.Items[7].Focused = true;
                }
                if (value.Equals(EraUntereBewForms.I))
                {
                    this.listView1.Items[8].Selected = true;
                    this.listView1.Items[8].Focused = true;
                }
            }
            get{return this.m_Form;}
        }

        #endregion
    }
}
