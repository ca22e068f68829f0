/*
 * A vertical strip of selectable tab buttons, stacked from the top, where one button at a time is
 * marked selected. AddItem creates each PaletteTabButton, numbers it, and adds its height to
 * running totals. Clicking a button raises its TabButtonSelected event, which leads to SelectItem,
 * and SelectItem raises SelectedItemChange. On resize, the buttons are shrunk within their own
 * minimum and maximum heights to fit the control. The area below the buttons is painted with a
 * filled background and a two-tone edge line, and a right-click anywhere is forwarded through
 * CallTheContextMenu.
 */
namespace Dormebex.DordaVik.UserControls
{
	#region Using

	using System;
	using System.Drawing;
	using System.ComponentModel;
	using System.Windows.Forms;

	#endregion

	#region PaletteSteuerung_Ctrl

	/// <summary>
	/// Palettsteuerung
	/// </summary>
	public class PaletteTabButtons_Ctrl : System.Windows.Forms.UserControl
	{
		#region Vars

		/// <summary>
		/// Which side the buttons face. AddItem passes it to new buttons, the setter passes it to
		/// existing ones, and OnPaint uses it to pick which edge gets the lines.
		/// </summary>
		private ButtonSide m_Button_side;
		private System.Drawing.Color m_BackroundColor;
		private System.Drawing.Color m_ButtonColor;
		private System.Drawing.Color m_PenColor;
		private int m_ButtonGapLeft;
		private int m_ButtonGapRight;
		private int m_ButtonTextGap;
		/// <summary>
		/// Number of buttons added so far, which is also the Index given to the next button, so
		/// indexes run 0 to Count-1 in the order they were added.
		/// </summary>
		private int Count;
		private int SelectedTabButtonIndex;
		/// <summary>
		/// Current total height of all buttons, lowered by Resize_TabButtons_Ctrl; OnPaint starts
		/// the background area at this Y.
		/// </summary>
		private int ButtonsHeight;
		/// <summary>
		/// Total of every button's MaximalHeight at the time it was added, used as the reference
		/// height for resizing.
		/// </summary>
		private int MaximalButtonsHeight;
		private int OldControlHeight;

		///// <summary>
		///// Erforderliche Designervariable.
		///// </summary>
		private System.ComponentModel.Container components;

		#endregion

		#region Handler

		/// <summary>
		/// Raised on a right mouse release, with sender set to this control and coordinates in this
		/// control's client space, even when the click landed on a button.
		/// </summary>
		public delegate void CallTheContextMenuDelegate(object sender, System.Windows.Forms.MouseEventArgs e);
		public event CallTheContextMenuDelegate CallTheContextMenu;

		public ButtonSide Button_side
		{
			get { return m_Button_side; }
			set
			{
				m_Button_side = value;
				// Buttons added later get the side from AddItem, so only existing ones need
				// updating here.
				if (Count > 0)
				{
					for(int i=0; i < this.Controls.Count; i++)
					{
						if (this.Controls[i] is PaletteTabButton)
						{
							((PaletteTabButton)this.Controls[i]).Button_side = m_Button_side;
						}
					}
				}
			}
		}

		public delegate void SelectedItemChangeDelegate(object sender, int item_index);
		public event SelectedItemChangeDelegate SelectedItemChange;

		#endregion

		#region Ctrl_MethodenHandler

		/// <summary>
		/// Bereinigt alle verwendeten Ressourcen.
		/// </summary>
		protected override void Dispose(bool disposing)
		{
			if (disposing && components != null)
			{
				components.Dispose();
			}
			base.Dispose(disposing);
		}

		#endregion

		#region InitializeComponent

		/// <summary>
		/// Erforderliche Methode für die Designerunterstützung.
		/// Der Inhalt der Methode darf nicht mit dem Code-Editor geändert werden.
		/// </summary>
		private void InitializeComponent()
		{
			this.BackColor = System.Drawing.SystemColors.Control;
			this.Name = "PaletteTabButtons_Ctrl";
			this.Size = new System.Drawing.Size(25, 424);
			this.Resize += new System.EventHandler(this.PaletteTabButtons_Ctrl_Resize);
			this.MouseUp += new System.Windows.Forms.MouseEventHandler(this.PaletteTabButtons_Ctrl_MouseUp);
		}
		#endregion

		#region Ctr'l

		public PaletteTabButtons_Ctrl()
		{
			Count = 0;
			SelectedTabButtonIndex = -1;
			ButtonsHeight = 0;
			MaximalButtonsHeight = 0;
			m_BackroundColor = Color.DarkGray;
			m_ButtonColor = System.Drawing.SystemColors.Control;
			m_PenColor = Color.DimGray;
			m_ButtonGapLeft = 2;
			m_ButtonGapRight = 3;
			m_ButtonTextGap = 10;
			OldControlHeight = Height;
			InitializeComponent();
		}
		#endregion

		#region Methoden

		public void SelectItem(int index)
		{
			// Reselecting the current index does nothing and raises no event.
			if (SelectedTabButtonIndex != index)
			{
				if (Count > 0)
				{
					for(int i=0; i < this.Controls.Count; i++)
					{
						if (this.Controls[i] is PaletteTabButton)
						{
							if (((PaletteTabButton)this.Controls[i]).Index == index)
							{
								((PaletteTabButton)this.Controls[i]).Button_Selected = true;
							}
							else
							{
								((PaletteTabButton)this.Controls[i]).Button_Selected = false;
							}
						}
					}
				}
				// The index is stored and announced even if no button carries it, for example -1
				// or an index past the end.
				SelectedTabButtonIndex = index;
				if (SelectedItemChange != null)
				{
					SelectedItemChange(this, SelectedTabButtonIndex);
				}
			}
		}

		public bool SelectNextItem()
		{
			bool flag = false;
			// With nothing selected (-1), the first call selects item 0.
			int index = SelectedTabButtonIndex;
			if (Count > 1)
			{
				// Returns false at the last item instead of wrapping, and always returns false
				// with fewer than two items.
				if (index < Count - 1)
				{
					index = SelectedTabButtonIndex + 1;
					SelectItem(index);
					flag = true;
				}
				else
				{
					flag = false;
				}
			}
			return flag;
		}

		public void ClearAllTabButtons()
		{
			for(int i=0; i < this.Controls.Count; i++)
			{
				if (this.Controls[i] is PaletteTabButton)
				{
					this.Controls.RemoveAt(i);
					// RemoveAt shifts the next control down into slot i, so i is stepped back to
					// check that slot again.
					--i;
				}
			}
			Count = 0;
			SelectedTabButtonIndex = -1;
			ButtonsHeight = 0;
			MaximalButtonsHeight = 0;
			OldControlHeight = 0;
		}

		public int CountOfItems()
		{
			return Count;
		}

		public int SelectedItem()
		{
			return SelectedTabButtonIndex;
		}

		public void AddItem(string itemstr)
		{
			PaletteTabButton button = new PaletteTabButton();
			button.Dock = DockStyle.Top;
			button.ButtonText = itemstr;
			button.Index = Count;
			button.GapLeft = m_ButtonGapLeft;
			button.GapRight = m_ButtonGapRight;
			button.ButtonTextGap = m_ButtonTextGap;
			button.Button_side = m_Button_side;

			//handler
			button.TabButtonSelected += new PaletteTabButton.TabButtonSelectedDelegate(TabButton_AfterSelect);

			//contextmenu
			button.MouseUp += new System.Windows.Forms.MouseEventHandler(this.PaletteTabButtons_Ctrl_MouseUp);

			button.Height = button.MaximalHeight;
			Controls.Add(button);
			// Docked controls at the front of the z-order are laid out last, so each new
			// top-docked button settles below the ones added before it.
			button.BringToFront();
			Count++;
			ButtonsHeight = ButtonsHeight + button.Height;
			MaximalButtonsHeight = MaximalButtonsHeight + button.Height;
		}

		public void Resize_TabButtons_Ctrl()
		{
			if ((Count == 0) || (Height == 0))
			{
				return;
			}

			int totalbuttonsheighttmp = 0;
			totalbuttonsheighttmp = ButtonsHeight + 20;

			// Runs when the control is shorter than the full button heights plus a 20 pixel
			// margin, or when the buttons have already been shrunk below their full height.
			if ((Height < MaximalButtonsHeight + 20) || (totalbuttonsheighttmp < MaximalButtonsHeight + 20))
			{
				int freespacetobuttons = totalbuttonsheighttmp - 20 - Height;
				// Integer division drops the remainder before the +1. Example: ButtonsHeight 300,
				// Height 240, Count 3 gives 60, then 20, so each button loses 21 pixels.
				double heightstresstobutton = freespacetobuttons/Count;
				// When the control is taller than the buttons this value is negative, so buttons
				// grow instead of shrinking.
				int heightshort = (int) (heightstresstobutton + 1);
				for(int i=0; i < this.Controls.Count; i++)
				{
					if (this.Controls[i] is PaletteTabButton)
					{
						// A button whose new height would reach its MinimalHeight or MaximalHeight
						// is left unchanged, and ButtonsHeight is lowered only for buttons that
						// were actually resized.
						if (((PaletteTabButton)this.Controls[i]).Height - heightshort > ((PaletteTabButton)this.Controls[i]).MinimalHeight)
						{
							if (((PaletteTabButton)this.Controls[i]).Height - heightshort < ((PaletteTabButton)this.Controls[i]).MaximalHeight)
							{
								((PaletteTabButton)this.Controls[i]).Height = ((PaletteTabButton)this.Controls[i]).Height - heightshort;
								ButtonsHeight = ButtonsHeight - heightshort;
							}
						}
					}
				}
				Refresh();
			}
		}
		#endregion

		#region MethodenHandler

		private void TabButton_AfterSelect(object sender, int item_index)
		{
			SelectItem(item_index);
		}

		private void PaletteTabButtons_Ctrl_Resize(object sender, System.EventArgs e)
		{
			Resize_TabButtons_Ctrl();
		}

		private void PaletteTabButtons_Ctrl_MouseUp(object sender, System.Windows.Forms.MouseEventArgs e)
		{
			if(e.Button == MouseButtons.Right)
			{
				MouseEventArgs ee = new MouseEventArgs(e.Button, e.Clicks, e.X, e.Y, e.Delta);
				if (sender is PaletteTabButton)
					ee = new MouseEventArgs(e.Button, e.Clicks, e.X + ((Control)sender).Location.X, e.Y + ((Control)sender).Location.Y, e.Delta);

				if(this.CallTheContextMenu != null)
				{
					this.CallTheContextMenu(this, ee);
				}
			}
		}
		#endregion

		#region OverrideMethoden

		protected override void OnPaint(System.Windows.Forms.PaintEventArgs e)
		{
			//flaeche
			SolidBrush FillBrush = new SolidBrush(m_BackroundColor);
			
			//lines
			Pen LeftPen = new Pen(m_PenColor);
			Pen RightPen = new Pen(Color.White);
			Rectangle rect = new Rectangle();
			Point leftpoint = new Point();
			Point rightpoint = new Point();
						
			//hintergrundflaeche
			if (m_Button_side == ButtonSide.Left)
			{
				// The buttons sit on the left, so the background stops m_ButtonGapRight short of
				// the right edge, and the edge lines are drawn along its right side.
				rect.X = 0;
				rect.Y = ButtonsHeight;
				rect.Width = this.Width - m_ButtonGapRight;
				rect.Height = this.Height - ButtonsHeight;
				leftpoint.X = rect.Right;
				leftpoint.Y = rect.Top;
				rightpoint.X = rect.Right;
				rightpoint.Y = rect.Bottom;
			}
			else
			{
				rect.X = m_ButtonGapRight;
				rect.Y = ButtonsHeight;
				rect.Width = this.Width - m_ButtonGapRight;
				rect.Height = this.Height - ButtonsHeight;
				leftpoint.X = rect.Left;
				leftpoint.Y = rect.Top;
				rightpoint.X = rect.Left;
				rightpoint.Y =rect.Bottom;
			}

			e.Graphics.FillRectangle(FillBrush, rect);
			e.Graphics.DrawLine(LeftPen, leftpoint, rightpoint);

			// The white line goes one pixel left of the dim line on the Left side; on the Right
			// side the -1 and +2 together put it one pixel right.
			leftpoint.X -= 1;
			rightpoint.X -= 1;
			
			if (m_Button_side == ButtonSide.Right)
			{
				leftpoint.X += 2;
				rightpoint.X += 2;
			}
			e.Graphics.DrawLine(RightPen, leftpoint, rightpoint);

			base.OnPaint(e);
		}
		#endregion
	}
	#endregion
}
