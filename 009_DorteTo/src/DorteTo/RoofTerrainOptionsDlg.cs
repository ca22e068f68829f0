using System;
using System.Drawing;
using System.Windows.Forms;

namespace DorteTo
{
	// The rest of RoofTerrainOptionsDlg: the option lines (a radio button and its teaching picture)
	// for the editing states of a roof or terrain element; State picks the checked one.
	public partial class RoofTerrainOptionsDlg
	{
		private void LoadDialogCommons()
		{
			Text = "Dach/Gelände";
			currentYPos = 0;
			radioBoxesCount = 0;
			panel1.Controls.Clear();
		}

		/// <summary>
		/// One line a state: unchanged, bottom set to the plane, lifted as a whole.
		/// </summary>
		protected virtual void LoadDialog()
		{
			radioButtonNormal = AddOptionLine("unverändert", bmpNoLift, State == AlveMex.RoofTerrainState.Normal);
			radioButtonSetBottom = AddOptionLine("Unterkante setzen", bmpLiftBottom, State == AlveMex.RoofTerrainState.SetBottom);
			radioButtonMove = AddOptionLine("komplett anheben", bmpLiftAll, State == AlveMex.RoofTerrainState.Move);
			if (!radioButtonNormal.Checked && !radioButtonSetBottom.Checked && !radioButtonMove.Checked)
				radioButtonNormal.Checked = true;
			// The panel takes all lines; the dialog and its buttons grow by what it needs more.
			int grow = currentYPos - panel1.Height;
			if (grow > 0)
			{
				ClientSize = new Size(ClientSize.Width, ClientSize.Height + grow);
				panel1.Height = currentYPos;
				buttonOK.Top = panel1.Bottom + 10;
				buttonCancel.Top = panel1.Bottom + 10;
			}
		}

		protected RadioButton AddOptionLine(string text, Bitmap picture, bool check)
		{
			RadioButton radioButton = new RadioButton();
			radioButton.Text = text;
			radioButton.AutoSize = true;
			PictureBox pictureBox = new PictureBox();
			pictureBox.Image = picture;
			PlaceOptionLineControls(radioButton, new PictureBox[] { pictureBox });
			panel1.Controls.Add(radioButton);
			panel1.Controls.Add(pictureBox);
			radioButton.Checked = check;
			return radioButton;
		}
	}
}
