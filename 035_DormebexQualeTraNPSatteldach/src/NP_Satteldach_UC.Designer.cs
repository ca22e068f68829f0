namespace Dormebex.QualeTra.NP_Satteldach
{
	partial class NP_Satteldach_UC
	{
		private System.ComponentModel.IContainer components = null;

		protected override void Dispose(bool disposing)
		{
			if (disposing && (components != null))
			{
				components.Dispose();
			}
			base.Dispose(disposing);
		}

		#region Component Designer generated code

		private void InitializeComponent()
		{
			this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.Name = "NP_Satteldach_UC";
			this.Load += new System.EventHandler(this.NP_Satteldach_UC_Load);
			this.ResumeLayout(false);
		}

		#endregion
	}
}
