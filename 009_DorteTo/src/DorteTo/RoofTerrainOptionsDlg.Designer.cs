namespace DorteTo {
	using System;
	using System.Drawing;
	using System.ComponentModel;
	using System.Windows.Forms;

	public partial class RoofTerrainOptionsDlg : System.Windows.Forms.Form {
		private System.Windows.Forms.Panel panel1;
		private System.Windows.Forms.TableLayoutPanel tableLayoutPanel1;
		public AlveMex.RoofTerrainState State;
		private System.Windows.Forms.Button buttonOK;
		private System.Windows.Forms.Button buttonCancel;
		private System.Windows.Forms.PictureBox pictureBox1;

		private System.ComponentModel.Container components = null;

		public RoofTerrainOptionsDlg() {
			//
			// Required for Windows Form Designer support
			//

			try {
				InitializeComponent();
				this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
			}
			catch {
				Dispose();
				throw;
			}
		}

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose(bool disposing) {
			if (disposing) {
				if (components != null) 
				{
					components.Dispose();
				}
			}
			base.Dispose(disposing);
		}

		#region Windows Form Designer generated code
		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent() {
			this.buttonOK = new System.Windows.Forms.Button();
			this.buttonCancel = new System.Windows.Forms.Button();
			this.pictureBox1 = new System.Windows.Forms.PictureBox();
			this.panel1 = new System.Windows.Forms.Panel();
			this.tableLayoutPanel1 = new System.Windows.Forms.TableLayoutPanel();
			((System.ComponentModel.ISupportInitialize)(this.pictureBox1)).BeginInit();
			this.tableLayoutPanel1.SuspendLayout();
			this.SuspendLayout();
			// 
			// buttonOK
			// 
			this.buttonOK.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
			this.buttonOK.DialogResult = System.Windows.Forms.DialogResult.OK;
			this.buttonOK.Location = new System.Drawing.Point(123, 95);
			this.buttonOK.Name = "buttonOK";
			this.buttonOK.Size = new System.Drawing.Size(75, 23);
			this.buttonOK.TabIndex = 2;
			this.buttonOK.Text = "OK";
			this.buttonOK.UseVisualStyleBackColor = true;
			this.buttonOK.Click += new System.EventHandler(this.buttonOK_Click);
			// 
			// buttonCancel
			// 
			this.buttonCancel.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
			this.buttonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
			this.buttonCancel.Location = new System.Drawing.Point(204, 95);
			this.buttonCancel.Margin = new System.Windows.Forms.Padding(3, 3, 13, 3);
			this.buttonCancel.Name = "buttonCancel";
			this.buttonCancel.Size = new System.Drawing.Size(75, 23);
			this.buttonCancel.TabIndex = 3;
			this.buttonCancel.Text = "Abbrechen";
			this.buttonCancel.UseVisualStyleBackColor = true;
			// 
			// pictureBox1
			// 
			this.pictureBox1.Location = new System.Drawing.Point(0, 25);
			this.pictureBox1.Margin = new System.Windows.Forms.Padding(0);
			this.pictureBox1.Name = "pictureBox1";
			this.pictureBox1.Size = new System.Drawing.Size(32, 32);
			this.pictureBox1.TabIndex = 5;
			this.pictureBox1.TabStop = false;
			// 
			// panel1
			// 
			this.panel1.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
						| System.Windows.Forms.AnchorStyles.Left) 
						| System.Windows.Forms.AnchorStyles.Right)));
			this.panel1.AutoSize = true;
			this.panel1.Location = new System.Drawing.Point(57, 6);
			this.panel1.Name = "panel1";
			this.panel1.Size = new System.Drawing.Size(222, 79);
			this.panel1.TabIndex = 4;
			this.panel1.TabStop = true;
			// 
			// tableLayoutPanel1
			// 
			this.tableLayoutPanel1.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
						| System.Windows.Forms.AnchorStyles.Left)));
			this.tableLayoutPanel1.ColumnCount = 1;
			this.tableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 32F));
			this.tableLayoutPanel1.Controls.Add(this.pictureBox1, 0, 1);
			this.tableLayoutPanel1.Location = new System.Drawing.Point(12, 6);
			this.tableLayoutPanel1.Name = "tableLayoutPanel1";
			this.tableLayoutPanel1.RowCount = 3;
			this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50F));
			this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 32F));
			this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50F));
			this.tableLayoutPanel1.Size = new System.Drawing.Size(32, 83);
			this.tableLayoutPanel1.TabIndex = 6;
			// 
			// RoofTerrainOptionsDlg
			// 
			this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.AutoSize = true;
			this.ClientSize = new System.Drawing.Size(292, 130);
			this.Controls.Add(this.tableLayoutPanel1);
			this.Controls.Add(this.panel1);
			this.Controls.Add(this.buttonOK);
			this.Controls.Add(this.buttonCancel);
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.Name = "RoofTerrainOptionsDlg";
			this.ShowIcon = false;
			this.ShowInTaskbar = false;
			this.Text = "RoofTerrainOptionsDlg";
			this.Load += new System.EventHandler(this.RoofTerrainOptionsDlg_Load);
			((System.ComponentModel.ISupportInitialize)(this.pictureBox1)).EndInit();
			this.tableLayoutPanel1.ResumeLayout(false);
			this.ResumeLayout(false);
			this.PerformLayout();

		}
		#endregion

		protected Bitmap bmpNoLift;
		protected Bitmap bmpLiftBottom;
		protected Bitmap bmpLiftAll;
		private int currentYPos;
		private int radioBoxesCount;
		protected System.Windows.Forms.RadioButton radioButtonNormal;
		protected System.Windows.Forms.RadioButton radioButtonMove;
		protected System.Windows.Forms.RadioButton radioButtonSetBottom;

		private void RoofTerrainOptionsDlg_Load(object sender, EventArgs e) {
			LoadDialogCommons();
			CreatePictures();
			LoadDialog();
			AllignPictureBoxes();
		}

		private void buttonOK_Click(object sender, EventArgs e) {
			if (radioButtonNormal != null && radioButtonNormal.Checked)
				State = AlveMex.RoofTerrainState.Normal;
			else if (radioButtonSetBottom != null && radioButtonSetBottom.Checked)
				State = AlveMex.RoofTerrainState.SetBottom;
			else if (radioButtonMove != null && radioButtonMove.Checked)
				State = AlveMex.RoofTerrainState.Move;
		}

		/// <summary>
		/// create bitmaps for the teaching pictures
		/// </summary>
		private void CreatePictures() {
			Graphics g = pictureBox1.CreateGraphics();
			try {
				this.bmpNoLift = new System.Drawing.Bitmap(28, 32, g);
				this.bmpLiftBottom = new System.Drawing.Bitmap(28, 32, g);
				this.bmpLiftAll = new System.Drawing.Bitmap(28, 32, g);
			} catch (Exception) {
			}
			if (bmpNoLift != null && bmpLiftBottom != null && bmpLiftAll != null) {
				Pen penBlack = new Pen(System.Drawing.SystemColors.WindowText, 1.5f);
				Pen penGray = new Pen(System.Drawing.SystemColors.GrayText, 1.5f);
				Pen penRed = new Pen(System.Drawing.Color.Red, 1.5f);
				Pen penHighlighted = new Pen(System.Drawing.SystemColors.Highlight, 1.5f);
				Graphics grp;
				// draw roof/terrain symbol without special css
				grp = Graphics.FromImage(this.bmpNoLift);
				grp.DrawRectangle(penBlack, 6, this.bmpNoLift.Height / 2, this.bmpNoLift.Width - 12, this.bmpNoLift.Height / 2 - 1);
				grp.DrawLine(penBlack, 6, this.bmpNoLift.Height / 2, this.bmpNoLift.Width / 2, this.bmpNoLift.Height / 4);
				grp.DrawLine(penBlack, this.bmpNoLift.Width / 2, this.bmpNoLift.Height / 4, this.bmpNoLift.Width - 6, this.bmpNoLift.Height / 2);
				grp.Dispose();

				// draw roof/terrain symbol with fixed bottom
				grp = Graphics.FromImage(this.bmpLiftBottom);
				grp.DrawRectangle(penBlack, 6, this.bmpLiftBottom.Height / 2, this.bmpLiftBottom.Width - 12, this.bmpLiftBottom.Height / 4);
				grp.DrawRectangle(penGray, 6, this.bmpLiftBottom.Height * 3 / 4, this.bmpLiftBottom.Width - 12, this.bmpLiftBottom.Height / 4 - 1);
				grp.DrawLine(penBlack, 6, this.bmpLiftBottom.Height / 2, this.bmpLiftBottom.Width / 2, this.bmpLiftBottom.Height / 4);
				grp.DrawLine(penBlack, this.bmpLiftBottom.Width / 2, this.bmpLiftBottom.Height / 4, this.bmpLiftBottom.Width - 6, this.bmpLiftBottom.Height / 2);
				grp.DrawLine(penHighlighted, 0, this.bmpLiftBottom.Height * 3 / 4, this.bmpLiftBottom.Width, this.bmpLiftBottom.Height * 3 / 4);
				grp.DrawLine(penRed, 3, this.bmpLiftBottom.Height * 3 / 4 + 1, 3, this.bmpLiftBottom.Height);
				grp.DrawLine(penRed, 1, this.bmpLiftBottom.Height * 3 / 4 + 3, 3, this.bmpLiftBottom.Height * 3 / 4 + 1);
				grp.DrawLine(penRed, 5, this.bmpLiftBottom.Height * 3 / 4 + 3, 3, this.bmpLiftBottom.Height * 3 / 4 + 1);
				grp.Dispose();

				// draw roof/terrain symbol with full lift
				grp = Graphics.FromImage(this.bmpLiftAll);
				grp.DrawRectangle(penBlack, 6, this.bmpLiftAll.Height / 4, this.bmpLiftAll.Width - 12, this.bmpLiftAll.Height / 2);
				grp.DrawLine(penBlack, 6, this.bmpLiftAll.Height / 4, this.bmpLiftAll.Width / 2, 0);
				grp.DrawLine(penBlack, this.bmpLiftAll.Width / 2, 0, this.bmpLiftAll.Width - 6, this.bmpLiftAll.Height / 4);
				grp.DrawLine(penHighlighted, 0, this.bmpLiftAll.Height * 3 / 4, this.bmpLiftAll.Width, this.bmpLiftAll.Height * 3 / 4);
				grp.DrawLine(penRed, 3, this.bmpLiftAll.Height * 3 / 4 + 1, 3, this.bmpLiftAll.Height);
				grp.DrawLine(penRed, 1, this.bmpLiftAll.Height * 3 / 4 + 3, 3, this.bmpLiftAll.Height * 3 / 4 + 1);
				grp.DrawLine(penRed, 5, this.bmpLiftAll.Height * 3 / 4 + 3, 3, this.bmpLiftAll.Height * 3 / 4 + 1);
				grp.Dispose();

				g.Dispose();
				penBlack.Dispose();
				penGray.Dispose();
				penRed.Dispose();
				penHighlighted.Dispose();
			}
		}

		/// <summary>
		/// create a radiobutton with picturebox controls right to it.
		/// radiobutton is a text and the picturebox show a symbol of the radiobutton's state
		/// </summary>
		private void PlaceOptionLineControls(RadioButton radioButton, PictureBox[] pictureBoxes) {
			radioButton.CheckAlign = System.Drawing.ContentAlignment.TopLeft;
			radioButton.Name = String.Format("radioButton{0}", radioBoxesCount + 1);
			radioButton.Size = new System.Drawing.Size(85, 17);
			radioButton.TabIndex = radioBoxesCount + panel1.TabIndex + 1;
			radioButton.TabStop = true;
			radioButton.TextAlign = System.Drawing.ContentAlignment.TopLeft;
			radioButton.UseVisualStyleBackColor = true;
			radioButton.Location = new System.Drawing.Point(0, currentYPos + 6);
			PictureBox picBox;
			for (int i = 0, xPos = 80; i < pictureBoxes.Length; i++, xPos += 28 + 13) {
				picBox = pictureBoxes[i];
				if (picBox != null) {
					picBox.Location = new System.Drawing.Point(xPos, currentYPos);
					picBox.Size = new System.Drawing.Size(28, 32);
					picBox.TabStop = false;
				}
			}
			currentYPos += Math.Max(32 + 8, radioButton.Height + 8);
			radioBoxesCount++;
		}

		/// <summary>
		/// shift all pictureboxes horizontally so that they start right of maxTextWidth
		/// </summary>
		private void AllignPictureBoxes() {
			this.SuspendLayout();
			int maxTextWidth = -1;
			int minPictureLeft = int.MaxValue;
			// find left border of all picture boxes and right border of all radio buttons
			foreach (System.Windows.Forms.Control ctrl in panel1.Controls) {
				if (ctrl != null && ctrl.GetType() == typeof(System.Windows.Forms.RadioButton)) {
					maxTextWidth = Math.Max(maxTextWidth, ctrl.Right);
				}
			}
			foreach (System.Windows.Forms.Control ctrl in panel1.Controls) {
				if (ctrl != null && ctrl.GetType() == typeof(System.Windows.Forms.PictureBox)) {
					minPictureLeft = Math.Min(ctrl.Left, minPictureLeft);
				}
			}
			int shift = maxTextWidth - minPictureLeft + 10;
			foreach (System.Windows.Forms.Control ctrl in panel1.Controls) {
				if (ctrl != null && ctrl.GetType() == typeof(System.Windows.Forms.PictureBox)) {
					ctrl.Left += shift;
				}
			}
			this.ResumeLayout(false);
		}
	}
}
