using System;
using System.Drawing;
using System.Windows.Forms;

namespace DorteTo
{
	// The rest of FileNumberManagerListControl: its setup, the validation arguments and the drawing
	// of the cells (the control is owner-drawn).
	public partial class FileNumberManagerListControl
	{
		private void InitializeControl()
		{
			_lastInvalidatedItem = null;
			HideSelection = false;
		}

		public partial class FileNumberValidateEventArgs
		{
			public FileNumberValidateEventArgs(SubItemEndEditEventArgs e, int newBeginFileNumber, int newEndFileNumber)
				: base(e)
			{
				_newBeginFileNumber = newBeginFileNumber;
				_newEndFileNumber = newEndFileNumber;
				_Valid = false;
			}
		}

		/// <summary>
		/// Draws a cell unless a derived list asked for the default drawing: the check box in the
		/// first column of a list with check boxes, "---" in the number columns of a row without file
		/// numbers, nothing in the number columns while they are hidden.
		/// </summary>
		protected override void OnDrawSubItem(DrawListViewSubItemEventArgs e)
		{
			if (!e.DrawDefault)
			{
				bool numberColumn = IsFileNumberSubitemIndex(e.ColumnIndex);
				if (!(numberColumn && HideFileNumbers))
				{
					Rectangle bounds = e.Bounds;
					string text = e.SubItem.Text;
					FileNumberManagerStructureListControl.FileNumberManagerStructureListViewItem structureItem = e.Item as FileNumberManagerStructureListControl.FileNumberManagerStructureListViewItem;
					if (numberColumn && structureItem != null && !structureItem.WithFilesNumbers)
						text = FileNumberManagerStructureListControl.DisabledSystemItemFileNumberText;

					if (e.ColumnIndex == 0)
					{
						// The first sub-item reports the bounds of the whole row.
						bounds.Width = e.Header != null ? e.Header.Width : bounds.Width;
						if (CheckBoxes)
						{
							Point pt = new Point(bounds.Left + 3, bounds.Top + (bounds.Height - CheckBoxSize) / 2);
							bool disabled = structureItem != null && structureItem.DisabledCheckBox;
							System.Windows.Forms.VisualStyles.CheckBoxState state = e.Item.Checked
								? (disabled ? System.Windows.Forms.VisualStyles.CheckBoxState.CheckedDisabled : System.Windows.Forms.VisualStyles.CheckBoxState.CheckedNormal)
								: (disabled ? System.Windows.Forms.VisualStyles.CheckBoxState.UncheckedDisabled : System.Windows.Forms.VisualStyles.CheckBoxState.UncheckedNormal);
							CheckBoxRenderer.DrawCheckBox(e.Graphics, pt, state);
							bounds.X += CheckBoxSize + 6;
							bounds.Width -= CheckBoxSize + 6;
						}
					}

					Color color = e.Item.Selected && Enabled ? SystemColors.HighlightText : (Enabled ? ForeColor : SystemColors.GrayText);
					TextFormatFlags flags = TextFormatFlags.VerticalCenter | TextFormatFlags.EndEllipsis | TextFormatFlags.NoPrefix;
					if (numberColumn)
						flags |= TextFormatFlags.Right;
					TextRenderer.DrawText(e.Graphics, text, Font, bounds, color, flags);
				}
			}
			base.OnDrawSubItem(e);
		}
	}
}
