/*
 * Shows structure planes as an owner-drawn details list, where each row holds a user-given name
 * and a range of file numbers that can be edited in place. A click on a sub-item opens a TextBox
 * for the name or a NumericUpDown for either bound, through the base list view's EditSubItem. When
 * an edit is committed, a changed number is passed to FileNumberValidate subscribers, and the row
 * is updated only if they mark the range Valid. While HideFileNumbers is set, the number columns
 * cannot be edited. Mouse moves repaint the row under the pointer once for each change of row.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using System.Drawing;

namespace DorteTo {
	public partial class FileNumberManagerListControl : SubItemEditListView {
		protected static int CheckBoxSize = 14;
		protected ColumnHeader columnHeaderPlaneName;
		protected ColumnHeader columnHeaderUserName;
		protected ColumnHeader columnHeaderBeginFileNr;
		protected ColumnHeader columnHeaderEndFileNr;
		private System.ComponentModel.Container components = null;

		public FileNumberManagerListControl() {
			_lastInvalidatedItem = null;
			_hideFileNumbers = false;

			// This call is required by the Windows.Forms Designer.
			InitializeComponent();

			if (DesignMode == true)
				return;

			InitializeControl();
		}

		/// <summary> 
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose(bool disposing) {

			if (disposing) {
				try {
					if (components != null) {
						components.Dispose();
					}
				} finally {
					base.Dispose(disposing);
				}
			} else {
				base.Dispose(disposing);
			}
		}

		#region Component Designer generated code
		/// <summary> 
		/// Required method for Designer support - do not modify 
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent() {
			this.columnHeaderPlaneName = new System.Windows.Forms.ColumnHeader();
			this.columnHeaderUserName = new System.Windows.Forms.ColumnHeader();
			this.columnHeaderBeginFileNr = new System.Windows.Forms.ColumnHeader();
			this.columnHeaderEndFileNr = new System.Windows.Forms.ColumnHeader();
			this.SuspendLayout();
			// 
			// columnHeaderPlaneName
			// 
			this.columnHeaderPlaneName.Text = "Strukturebenen";
			this.columnHeaderPlaneName.Width = 140;
			// 
			// columnHeaderUserName
			// 
			this.columnHeaderUserName.Text = "Name";
			this.columnHeaderUserName.Width = 140;
			// 
			// columnHeaderBeginFileNr
			// 
			this.columnHeaderBeginFileNr.Text = "von TbNr.";
			this.columnHeaderBeginFileNr.Width = 60;
			// 
			// columnHeaderEndFileNr
			// 
			this.columnHeaderEndFileNr.Text = "bis TbNr.";
			this.columnHeaderEndFileNr.Width = 60;
			// 
			// viewsCutsListControl
			// 
			this.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
            this.columnHeaderPlaneName,
            this.columnHeaderUserName,
            this.columnHeaderBeginFileNr,
            this.columnHeaderEndFileNr});
			this.FullRowSelect = true;
			this.MultiSelect = false;
			this.View = System.Windows.Forms.View.Details;
			this.OwnerDraw = true;
			this.DoubleBuffered = true;
			this.ResumeLayout(false);

		}
		#endregion

		/// <summary>
		/// The row keeps each bound both as an int and as sub-item text, and the setters update
		/// both, so change the numbers through the properties to keep the value and the display in
		/// step.
		/// </summary>
		public class FileNumberManagerListViewItem : ListViewItem {
			private int _beginFileNumber;
			private int _endFileNumber;
			private ListViewItem.ListViewSubItem _subItemUserName;
			private ListViewItem.ListViewSubItem _subItemBeginFileNumber;
			private ListViewItem.ListViewSubItem _subItemEndFileNumber;

			public FileNumberManagerListViewItem(string PlaneName, string UserName,
				 int BeginFileNumber, int EndFileNumber) : base(PlaneName) {
				_beginFileNumber = BeginFileNumber;
				_endFileNumber = EndFileNumber;
				// Sub-items are added in column order (name, begin, end) after the plane name,
				// which is the item's own Text, so sub-item i sits under column i.
				_subItemUserName = SubItems.Add(UserName);
				_subItemBeginFileNumber = SubItems.Add(BeginFileNumber.ToString());
				_subItemEndFileNumber = SubItems.Add(EndFileNumber.ToString());
			}

			public string PlaneName {
				get {
					return Text;
				}
				set {
					Text = value;
				}
			}
			public string UserName {
				get {
					return _subItemUserName.Text;
				}
				set {
					_subItemUserName.Text = value;
				}
			}
			/// <summary>
			/// Uses the user name, or falls back to the plane name when the user name is null or
			/// empty.
			/// </summary>
			public string StructureNodeName {
				get {
					string res = "";

					if (String.IsNullOrEmpty(UserName)) {
						res = PlaneName;
					} else {
						res = UserName;
					}

					return res;
				}
			}

			public int BeginFileNumber {
				get {
					return _beginFileNumber;
				}
				set {
					_beginFileNumber = value;
					_subItemBeginFileNumber.Text = value.ToString();
				}
			}
			public int EndFileNumber {
				get {
					return _endFileNumber;
				}
				set {
					_endFileNumber = value;
					_subItemEndFileNumber.Text = value.ToString();
				}
			}
		}

		// ListView
		protected ListViewItem _lastInvalidatedItem = null;
		public partial class FileNumberValidateEventArgs : SubItemEndEditEventArgs {
			/// <summary>
			/// Carries the proposed range for an edit; the edit is applied only if Valid is true
			/// once the event handlers have run.
			/// </summary>
			private int _newBeginFileNumber;
			private int _newEndFileNumber;
			private bool _Valid;

			public int NewBeginFileNumber {
				get {
					return _newBeginFileNumber;
				}
			}
			public int NewEndFileNumber {
				get {
					return _newEndFileNumber;
				}
			}
			public FileNumberManagerListViewItem ListItem {
				get {
					return (FileNumberManagerListViewItem)base.ListItem;
				}
			}
			public bool Valid {
				get {
					return _Valid;
				}
				set {
					_Valid = value;
				}
			}
		}
		public delegate void FileNumberValidateEventHandler(object sender, FileNumberValidateEventArgs e);
		public event FileNumberValidateEventHandler FileNumberValidate;

		/// <summary>
		/// Repaints a row's bounds only when the pointer moves onto a different row;
		/// _lastInvalidatedItem stops repeated invalidation while the pointer stays within one row.
		/// </summary>
		protected override void OnMouseMove(MouseEventArgs e) {
			ListViewItem liv = GetItemAt(e.X, e.Y);

			if (liv != null) {
				if (!object.ReferenceEquals(liv, _lastInvalidatedItem)) {
					Rectangle rc = liv.Bounds;
					this.Invalidate(rc);
					_lastInvalidatedItem = liv;
				}
			} else {
				_lastInvalidatedItem = null;
			}
			base.OnMouseMove(e);
		}
		protected override void OnMouseEnter(EventArgs e) {
			// Cleared so that the first move after the pointer re-enters repaints the row, even if
			// it is the row last hovered.
			_lastInvalidatedItem = null;
			base.OnMouseEnter(e);
		}

		// Events
		protected void OnFileNumberValidate(FileNumberValidateEventArgs e) {
			if (FileNumberValidate != null) {
				FileNumberValidate(this, e);
			}
		}

		protected override void OnSubItemClick(SubItemEventArgs e) {
			// Limits for the number editors, which accept 0 to 6000.
			int beginFileNumber = 0, endFileNumber = 6000;
			_lastInvalidatedItem = null;
			int nSubitemIndex = e.ListItem.SubItems.IndexOf(e.ListSubItem);

			FileNumberManagerListViewItem liv = e.ListItem as FileNumberManagerListViewItem;

			if (liv != null) {
				try {
					// Comparing the sub-item index with a column index works because sub-items are
					// laid out in column order.
					if (nSubitemIndex == this.columnHeaderUserName.Index)	{
						TextBox ctrl = new TextBox();
						ctrl.AcceptsReturn = true;
						ctrl.BorderStyle = BorderStyle.FixedSingle;
						ctrl.Text = liv.UserName;
						EditSubItem(e.ListItem, e.ListSubItem, ctrl);
					} else if (nSubitemIndex == this.columnHeaderBeginFileNr.Index) {
                        if (!this.HideFileNumbers)
                        {
                            NumericUpDown ctrl = new NumericUpDown();
                            ctrl.BorderStyle = BorderStyle.FixedSingle;
                            ctrl.Minimum = beginFileNumber;
                            ctrl.Maximum = endFileNumber;
                            // Setting Value outside Minimum..Maximum throws
                            // ArgumentOutOfRangeException, which is caught below, so a row whose
                            // bound is, say, 7000 gets no editor and the click just passes on to
                            // the base.
                            ctrl.Value = liv.BeginFileNumber;
                            ctrl.Select(0, ctrl.Text.Length);
                            EditSubItem(e.ListItem, e.ListSubItem, ctrl);
                        }
					} else if (nSubitemIndex == this.columnHeaderEndFileNr.Index) {
                        if (!this.HideFileNumbers)
                        {
                            NumericUpDown ctrl = new NumericUpDown();
                            ctrl.BorderStyle = BorderStyle.FixedSingle;
                            ctrl.Minimum = beginFileNumber;
                            ctrl.Maximum = endFileNumber;
                            ctrl.Value = liv.EndFileNumber;
                            ctrl.Select(0, ctrl.Text.Length);
                            EditSubItem(e.ListItem, e.ListSubItem, ctrl);
                        }
					}
				} catch (ArgumentOutOfRangeException) {}
				// Reached for every typed row, whether or not an editor was opened.
				base.OnSubItemClick(e);
			}
		}
		protected override void OnSubItemEndEdit(SubItemEndEditEventArgs e) {
			_lastInvalidatedItem = null;

			// Cancelled edits leave the row untouched and skip the base call.
			if (e.CommitChange) {
				int nSubitemIndex = e.ListItem.SubItems.IndexOf(e.ListSubItem);

				FileNumberManagerListViewItem liv = e.ListItem as FileNumberManagerListViewItem;
				if (liv != null) {
					if (nSubitemIndex == columnHeaderUserName.Index) {
						liv.UserName = e.EditControl.Text;
					} else if (nSubitemIndex == columnHeaderBeginFileNr.Index) {
						NumericUpDown ctrl = e.EditControl as NumericUpDown;
						if (ctrl != null) {
							int val = Decimal.ToInt32(ctrl.Value);
							// An unchanged value skips validation entirely.
							if (val != liv.BeginFileNumber) {
								// The proposed range pairs the new begin with the row's current
								// end.
								FileNumberValidateEventArgs ea = new FileNumberValidateEventArgs(e, val, liv.EndFileNumber);
								OnFileNumberValidate(ea);
								if (ea.Valid) {
									liv.BeginFileNumber = val;

									// A begin of 0 clears the whole range: 200–209 with begin set
									// to 0 and accepted becomes 0–0, and the end is not sent for
									// validation again.
									if (val == 0)
										liv.EndFileNumber = 0;
								}
							}
						}
					} else if (nSubitemIndex == columnHeaderEndFileNr.Index) {
						NumericUpDown ctrl = e.EditControl as NumericUpDown;
						if (ctrl != null) {
							int val = Decimal.ToInt32(ctrl.Value);
							if (val != liv.EndFileNumber) {
								FileNumberValidateEventArgs ea = new FileNumberValidateEventArgs(e, liv.BeginFileNumber, val);
								OnFileNumberValidate(ea);
								if (ea.Valid) {
									liv.EndFileNumber = val;

									// Mirrors the begin case, so an accepted end of 0 also resets
									// the begin to 0.
									if (val == 0)
										liv.BeginFileNumber = 0;
								}
							}
						}
					}
					// The base is notified only for committed edits on typed rows.
					base.OnSubItemEndEdit(e);
				}
			}
		}

		/// <summary>
		/// Changing the flag clears hover tracking and repaints the whole control; while it is
		/// true, clicks on the number columns open no editor.
		/// </summary>
		public bool HideFileNumbers {
			get {
				return _hideFileNumbers;
			}
			set {
				_lastInvalidatedItem = null;
				_hideFileNumbers = value;
				Invalidate();
			}
		}
		private bool _hideFileNumbers;

		/// <summary>
		/// True when the index is the begin or end file-number column.
		/// </summary>
		public bool IsFileNumberSubitemIndex(int subItemIndex) {
			return subItemIndex == columnHeaderBeginFileNr.Index ||
				 subItemIndex == columnHeaderEndFileNr.Index;
		}
	}
}
