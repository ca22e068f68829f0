/*
 * Extends the WinForms PropertyGrid by reading and calling private members of the base grid and
 * its internal grid view through reflection. The constructor finds the grid view, its scroll bar,
 * its buttons and its edit box. Each change to the edit box's text is validated against the row's
 * DynamicPropertyDescriptor and the box is tinted when the text is invalid. ProcessCmdKey and
 * ProcessKeyPreview share a flag so Home, End, Tab and Enter move through the grid view's flat row
 * list without being handled twice. Before the selected objects change, and around Refresh, the
 * expanded state of rows is captured in a hashtable keyed by pipe-joined label paths and then
 * reapplied; on selection changes it is also written to and read from the current user's registry
 * under the root row's label. Rejected values are rolled back, and the static flags Go_next and
 * Grid_Selected make the next selection change return to the rejected row.
 */
using System;
using System.Collections;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;
using System.Drawing.Design;
using System.Reflection;
using System.Resources;
using System.Windows.Forms;
using System.Windows.Forms.Design;

using Dormebex.Delegates;
using Dormebex.PropertyGrid.Commands;
using Dormebex.PropertyGrid.Descriptor;
using Dormebex.TypeConverters;

using Dormebex.Interfaces;

using Microsoft.Win32;

namespace Dormebex.UserControl.NemPropertyPage
{
    /// <summary>
    /// Property grid that reaches into the private members of the WinForms PropertyGrid and its
    /// internal grid view by reflection. The calls go through InvokeInternal, which maps a member
    /// that the framework lacks (Mono) to its equivalent there.
    /// </summary>
    public partial class NemPG_PropertyGrid : System.Windows.Forms.PropertyGrid
    {
        private const int VK_TAB = 9;
        /// <summary>
        /// Win32 message identifiers compared with Message.Msg. For WM_KEYDOWN, WM_SYSKEYDOWN and
        /// WM_KEYUP the WParam is the virtual key, and for WM_CHAR it is the typed character.
        /// </summary>
        private const int WM_KEYDOWN = 0x0100;
        private const int WM_KEYUP = 0x0101;
        private const int WM_CHAR = 0x0102;
        private const int WM_SYSKEYDOWN = 0x0104;   
        /// <summary>
        /// REG_WINDOW is appended to the per-object registry path to hold window values.
        /// REG_LABEL_RATIO names both the grid view's public labelRatio field, read and written by
        /// reflection, and the registry value that stores it.
        /// </summary>
        private const string REG_WINDOW = @"\Window";
        private const string REG_LABEL_RATIO = "labelRatio";
        #region Member Variables

        #region Events

        /// <summary>
        /// NemPG_Refresh is raised at the end of Refresh, after the expanded state of the rows has
        /// been restored, so subscribers see the final layout.
        /// </summary>
        public delegate void NemPG_RefreshDelegate();

        public event NemPG_RefreshDelegate NemPG_Refresh;
        /// <summary>
        /// Raised on the key-up of Ctrl+Tab (NextRegisterPage) or Ctrl+Shift+Tab (PrevRegisterPage)
        /// with false and EventArgs.Empty. The handler's bool result becomes ProcessKeyPreview's
        /// return value.
        /// </summary>
        public event BooleanEventHandler NextRegisterPage;
        public event BooleanEventHandler PrevRegisterPage; 
        #endregion

        /// <summary>
        /// Passed to the grid view's private serviceProvider field when that field exists, and
        /// returned by GetServiceInternal for IUIService requests.
        /// </summary>
        protected NemPropertyGridServiceProxy m_ServiceProxy;
        /// <summary>
        /// Maps the label path of each expandable row to its Expanded bool. A top-level row
        /// "Layout" is stored as "Layout" and its child "Size" as "Layout|Size". FillHashtable or
        /// LoadHashtable fills it, ExpandPropGrid and SaveHashtable read it, and ClearHashtable
        /// empties it.
        /// </summary>
        private Hashtable m_hashTableExpand = new Hashtable();
        /// <summary>
        /// Path of the selected row, built like the hashtable keys but without the root's label,
        /// for example "Layout|Size|Width". ExpandPropGrid selects the row whose path matches it,
        /// and SaveHashtable writes it as the registry key's default value.
        /// </summary>
        private string    m_SelectedItemLabel;
        /// <summary>
        /// Label of the root row; it names the registry subkey in SaveHashtable. ClearHashtable
        /// does not reset it, so it keeps its last value while nothing is selected.
        /// </summary>
        private string    m_SelectedObjectLabel;

        /// <summary>
        /// One-shot flag set through SpliterUpdate. The next size change of the grid view, while a
        /// row with a parent is selected, restores the stored label ratio and clears the flag.
        /// </summary>
        private bool m_bSpliterUpdate;
        #endregion

        #region Member Variables

        /// <summary>
        /// The base grid's private gridView control; nearly every reflective call in this class
        /// targets it.
        /// </summary>
        private System.Windows.Forms.Control propertyGridView;

        private System.Windows.Forms.VScrollBar scrollBar;
        /// <summary>
        /// Filled lazily by the GridViewEdit getter; do not read this field directly.
        /// </summary>
        private System.Windows.Forms.Control gridViewEdit;
        /// <summary>
        /// Both buttons are restyled flat in the constructor; IsPGButtonVisible reports whether
        /// either one is showing.
        /// </summary>
        private System.Windows.Forms.Button dropDownButton;
        private System.Windows.Forms.Button dialogButton;
        /// <summary>
        /// Cleared on every ProcessCmdKey call and set when that method handled Home, End or Tab
        /// itself. ProcessKeyPreview then skips its own keydown branch, so one key press does not
        /// move the selection twice.
        /// </summary>
        private bool m_WM_KEYDOWN_and_VK_TAB_only_onetime;
        /// <summary>
        /// Row and edit box location of the last select-all done by SelectTextBoxInGridEntry. A
        /// mouse-triggered call skips the select-all when either value matches, so clicking again
        /// inside the same box does not reselect all of its text.
        /// </summary>
        private System.Windows.Forms.GridItem m_last_SelectAll_gridItem;
        private Point m_last_SelectAll_Location = new Point();
        #endregion


        public NemPG_PropertyGrid()
        {
            m_bSpliterUpdate = false;

            if (mallpl.IsDormerioStartDone())
            {
                NemAll_UtilityLanguage.SetLanguageForThread();
            }

            // Call designer generated code
            InitializeComponent();
            // .NET's grid has no menu of its own, so a right click in it opens its parent's (the frame's);
            // Mono's grid has its own (Reset, Description), which is taken off here.
            ContextMenu = null;

            // The proxy is built before any reflection so it can be stored into the grid view's
            // serviceProvider field just below.
            m_ServiceProxy      = new NemPropertyGridServiceProxy( this );

            Type pgType = typeof( System.Windows.Forms.PropertyGrid );

            // Whether the base grid has a private gridView field selects the platform path. If the
            // field is found, the grid view's serviceProvider field is replaced by the proxy, and
            // fi ends up holding that non-null field, which skips the Mono-only wiring further
            // down. If it is not found, fi stays null and a message filter is registered instead.
            FieldInfo fi = pgType.GetField("gridView", BindingFlags.Instance | BindingFlags.NonPublic);
            // Mono's grid view holds no service provider to replace: its rows ask the site of the
            // selected object. There the edit box's text is checked before it commits (PreFilterMessage).
            if (fi != null)
            {
                object gridView = fi.GetValue(this);

                fi = fi.FieldType.GetField("serviceProvider", BindingFlags.Instance | BindingFlags.NonPublic);
                fi.SetValue(gridView, m_ServiceProxy);
            }
            else
                Application.AddMessageFilter(this);

            // The grid view is fetched again through InvokeInternal, which serves both platforms.
            // Its SizeChanged event drives the one-time restore of the splitter from the registry.
            propertyGridView = (System.Windows.Forms.Control) InvokeInternal(typeof(System.Windows.Forms.PropertyGrid), "gridView", BindingFlags.Instance | BindingFlags.NonPublic | BindingFlags.GetField, null, this, null); 
            propertyGridView.SizeChanged += new System.EventHandler(this.propertyGridView_SizeChanged);

            scrollBar = (VScrollBar) InvokeInternal(propertyGridView.GetType(), "scrollBar", BindingFlags.Instance | BindingFlags.NonPublic | BindingFlags.GetField, null, propertyGridView, null); 

            // Each button is set up the same way: UseComboBoxTheme is turned off by reflection,
            // the button gets flat styling with a ControlDark border, and ControlLightLight is
            // used as the checked back color.
            dropDownButton = (Button) InvokeInternal(propertyGridView.GetType(), "DropDownButton", BindingFlags.Instance | BindingFlags.NonPublic | BindingFlags.GetProperty, null, propertyGridView, null); 
            InvokeInternal(dropDownButton.GetType(), "UseComboBoxTheme", BindingFlags.Instance | BindingFlags.Public | BindingFlags.SetProperty, null, dropDownButton, new object[]{false}); 
            dropDownButton.FlatAppearance.BorderColor = System.Drawing.SystemColors.ControlDark; 
            dropDownButton.FlatAppearance.CheckedBackColor = System.Drawing.SystemColors.ControlLightLight; 
            dropDownButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat; 
            // Mono (fi null): a pick from the list is committed before the button's click returns, or the edit box's
            // Alt+Down (its key handlers joined before this one open the list, or the editor, where the row has one),
            // and the rows its change handlers rebuild leave the edit box hidden; it is shown again on the selected
            // row, as after Enter (none is left selected where the pick gave the grid new objects, e.g. another form).
            // On a row without either, Alt+Down opens nothing and leaves the typed text.
            if (fi == null)
            {
                // reshow asks the grid view to update the selected row, through MonoMember's
                // UpdateItem, when a row is selected. It then always focuses the edit box and
                // selects its text through the keyboard path of SelectTextBoxInGridEntry.
                EventHandler reshow = delegate { if (SelectedGridItem != null) MonoMember(propertyGridView, "UpdateItem", SelectedGridItem); SelectTextBoxInGridEntry(false); };
                dropDownButton.Click += reshow;
                ((Control)MonoMember(MonoMember(propertyGridView, "grid_textbox"), "textbox")).KeyDown += delegate(object s, KeyEventArgs e) { if (e.Alt && e.KeyCode == Keys.Down && (MonoMember(SelectedGridItem, "AcceptedValues") != null || (bool)MonoMember(SelectedGridItem, "HasCustomEditor"))) reshow(s, e); };
            }

            dialogButton = (Button) InvokeInternal(propertyGridView.GetType(), "DialogButton", BindingFlags.Instance | BindingFlags.NonPublic | BindingFlags.GetProperty, null, propertyGridView, null); 
            InvokeInternal(dialogButton.GetType(), "UseComboBoxTheme", BindingFlags.Instance | BindingFlags.Public | BindingFlags.SetProperty, null, dialogButton, new object[]{false}); 
            dialogButton.FlatAppearance.BorderColor = System.Drawing.SystemColors.ControlDark; 
            dialogButton.FlatAppearance.CheckedBackColor = System.Drawing.SystemColors.ControlLightLight; 
            dialogButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat;

            // Image.FromHbitmap copies the GDI bitmap into a managed Image, so the handle returned
            // by getGDIBitmap is deleted right after. A zero handle leaves the button's default
            // look.
            IntPtr image_dialogButton = IntPtr.Zero;
            image_dialogButton = NemAll_GrResources.getGDIBitmap(GrResourcesType.VISIBLE_PROPERTY_PROPERTY_AREA1, SystemColors.Control);
            if (image_dialogButton != IntPtr.Zero)
            {
                dialogButton.Image = Image.FromHbitmap(image_dialogButton);
                gdi32.DeleteObject(image_dialogButton);
            }
        }

        #region Public Methods

        /// <summary>
        /// Setting this to true arms the one-time splitter restore in propertyGridView_SizeChanged;
        /// that handler sets it back to false once it has run.
        /// </summary>
        public bool SpliterUpdate
        {
            get
            {
                return m_bSpliterUpdate;
            }
            set
            {
                m_bSpliterUpdate = value;
            }
        }

        public System.Windows.Forms.Control PropertyGridView { get { return(propertyGridView); } }
        public System.Windows.Forms.VScrollBar PropertyGridScrollBar { get { return(scrollBar); } }

        /// <summary>
        /// Gets the grid view edit
        /// </summary>
        public System.Windows.Forms.Control GridViewEdit
        {
            // The edit control is looked up on first use from the grid view's private edit field.
            // Its Enter and TextChanged handlers are attached only by the lookup that finds it, so
            // they are not added twice. While the field is null, every access tries the lookup
            // again.
            get
            {
                if (gridViewEdit == null)
                {
                    gridViewEdit = (System.Windows.Forms.Control)InvokeInternal(propertyGridView.GetType(), "edit", BindingFlags.Instance | BindingFlags.NonPublic | BindingFlags.GetField, null, propertyGridView, null);
                    if (gridViewEdit != null)
                    {
                        gridViewEdit.Enter += new EventHandler(OnGridItemTextEnter);
                        gridViewEdit.TextChanged += new EventHandler(OnGridItemTextChanged);
                    }
                }
                return gridViewEdit;
            }
        }

        /// <summary>
        /// Validates a text value as described by the supplied PropertyDescriptor.
        /// </summary>
        /// <remarks>
        /// Throws when the text cannot be converted or the converted value is invalid.
        /// </remarks>
        private void ValidateSelectedGridItemText(string text)
        {
            // if the new text is empty, then there is only a valid new value when the PropertyDescriptor is Nullable
            // and the value property of the GridItem is null.
            if (SelectedGridItem.Value == null && text.Length == 0)
                return;

            // Validate the value first
            object newValue = InvokeInternal(SelectedGridItem.GetType(), "ConvertTextToValue", BindingFlags.Public | BindingFlags.InvokeMethod | BindingFlags.Instance, null, SelectedGridItem, new object[] { GridViewEdit.Text });
            // ConvertTextToValue throws when the text cannot be converted, before Validate is
            // reached. Validate then checks the converted value against the row's descriptor,
            // which is null for rows without a DynamicPropertyDescriptor. The conversion reads
            // GridViewEdit.Text, and every caller here passes that same text, so the argument
            // matters only in the empty-text check. Callers catch any exception to tint the box,
            // show a message or restore the text.
            DynamicPropertyDescriptor.Validate(newValue, GetDynamicPropertyDescriptor(SelectedGridItem));
        }

        /// <summary>
        /// Runs when focus enters the edit box. Invalid text tints the box with the invalid colors;
        /// valid text leaves the colors alone, unlike OnGridItemTextChanged. Text written by the
        /// grid itself is skipped.
        /// </summary>
        private void OnGridItemTextEnter(object sender, EventArgs e)
        {
            try
            {
                if (IsEditInSetText())
                {
                    return;
                }

                ValidateSelectedGridItemText(GridViewEdit.Text);
            }
            catch
            {
                //in this case do not close editing
                GridViewEdit.BackColor = NemAll_PropertyPalette.InvalidPropertyBackColor;
                GridViewEdit.ForeColor = NemAll_PropertyPalette.InvalidPropertyForeColor;
            }
        }

        /// <summary>
        /// Validates after every change of the edit text, so each keystroke sets the box back to
        /// Window/WindowText colors or to the invalid palette. When InSetText reports that the grid
        /// is loading a row's value, the colors are left as they are.
        /// </summary>
        private void OnGridItemTextChanged(object sender, EventArgs e)
        {
            try
            {
                if (IsEditInSetText())
                {
                    return;
                }

                ValidateSelectedGridItemText(GridViewEdit.Text);
                GridViewEdit.BackColor = System.Drawing.SystemColors.Window;
                GridViewEdit.ForeColor = System.Drawing.SystemColors.WindowText;
            }
            catch
            {
                GridViewEdit.BackColor = NemAll_PropertyPalette.InvalidPropertyBackColor;
                GridViewEdit.ForeColor = NemAll_PropertyPalette.InvalidPropertyForeColor;
            }
        }

        /// <summary>
        /// Returns false when there is no edit control; otherwise the edit control's public
        /// InSetText method is called by reflection.
        /// </summary>
        private bool IsEditInSetText()
        {
            if (GridViewEdit == null)
                return false;
            return (bool)InvokeInternal(GridViewEdit.GetType(), "InSetText", BindingFlags.InvokeMethod | BindingFlags.Public | BindingFlags.Instance, null, GridViewEdit, null);
        }


        /// <summary>
        /// Gets a bool that tells if the user is editing a GridItem.
        /// </summary>
        [
        DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),
        Browsable(false)
        ]
        public bool IsEditing
        {
            get
            {
                // Editing means the edit box has focus. Reading this property performs the lazy
                // GridViewEdit lookup when it has not run yet.
                return GridViewEdit.Focused;
            }
        }

        /// <summary>
        /// labelRatio is a public field of the grid view. SaveHashtable stores it in the registry
        /// and loadLabelSize turns it back into a splitter position.
        /// </summary>
        public double getLabelRatio()
        {
            return (double)InvokeInternal(propertyGridView.GetType(), REG_LABEL_RATIO, BindingFlags.Instance | BindingFlags.Public | BindingFlags.GetField, null, propertyGridView, null);
        }
        public int getLabelWidth()
        {
            return (int)InvokeInternal(propertyGridView.GetType(), "InternalLabelWidth", BindingFlags.Instance | BindingFlags.NonPublic | BindingFlags.GetProperty, null, propertyGridView, null);
        }

        public void setLabelRatio(double value)
        {
            InvokeInternal(propertyGridView.GetType(), REG_LABEL_RATIO, BindingFlags.Instance | BindingFlags.Public | BindingFlags.SetField, null, propertyGridView, new object[]{value});
        }

        /// <summary>
        /// Writes the grid view's private labelWidth field directly, without calling any grid view
        /// method.
        /// </summary>
        public void setLabelWidth(int value)
        {
            InvokeInternal(propertyGridView.GetType(), "labelWidth", BindingFlags.NonPublic | BindingFlags.Instance | BindingFlags.SetField, null, propertyGridView, new object[] { value });
        }

        /// <summary>
        /// The current splitter x position, taken from the grid view's GetLabelWidth;
        /// LabelRectContains uses it as the right edge of the label column.
        /// </summary>
        public int GetSplitterLocation()
        {
            return (int)InvokeInternal(propertyGridView.GetType(), "GetLabelWidth", BindingFlags.Instance | BindingFlags.Public | BindingFlags.InvokeMethod, null, propertyGridView, null);
        }

        public void MoveSplitterTo(int x)
        {
            InvokeInternal(propertyGridView.GetType(), "MoveSplitterTo", BindingFlags.NonPublic | BindingFlags.InvokeMethod | BindingFlags.Instance, null, propertyGridView, new object[]{x});
        }

        /// <summary>
        /// Passes true to the grid view's Refresh(bool); the comment inside calls this a full
        /// refresh.
        /// </summary>
        public void PropertyGridFullRefresh()
        {
            //set to true for full refresh
            InvokeInternal(propertyGridView.GetType(), "Refresh", BindingFlags.InvokeMethod | BindingFlags.Public | BindingFlags.Instance, null, propertyGridView, new object[] { true });
        }

        public int GetOutlineIconSize()
        {
            return (int)InvokeInternal(propertyGridView.GetType(), "GetOutlineIconSize", BindingFlags.InvokeMethod | BindingFlags.Public | BindingFlags.Instance, null, propertyGridView, null);
        }

        /// <summary>
        /// The flag argument is declared as a short, so the boxed value handed to GetFlag is a
        /// short rather than an int. What the flag means is decided by the grid view.
        /// </summary>
        public bool GetFlag4()
        {
            short flag = 4;
            return (bool)InvokeInternal(propertyGridView.GetType(), "GetFlag", BindingFlags.NonPublic | BindingFlags.InvokeMethod | BindingFlags.Instance, null, propertyGridView, new object[] { flag });
        }

        public Size GetOurSize()
        {
            return (Size)InvokeInternal(propertyGridView.GetType(), "GetOurSize", BindingFlags.InvokeMethod | BindingFlags.NonPublic | BindingFlags.Instance, null, propertyGridView, null);
        }

        public int RowHeight()
        {
            return (int)InvokeInternal(propertyGridView.GetType(), "RowHeight", BindingFlags.NonPublic | BindingFlags.Instance | BindingFlags.GetProperty, null, propertyGridView, null);
        }

        public Rectangle GetRectangle(int row, int flRow)
        {
            return (Rectangle)InvokeInternal(propertyGridView.GetType(), "GetRectangle", BindingFlags.Public | BindingFlags.InvokeMethod | BindingFlags.Instance, null, propertyGridView, new object[]{ row, flRow});
        }

        /// <summary>
        /// The grid view's private allGridEntries field.
        /// First/Last/Next/PrevGridEntryCollectionItem treat it as the ordered list of rows to move
        /// through.
        /// </summary>
        public GridItemCollection GetGridEntryCollection()
        {
            return (GridItemCollection)InvokeInternal(propertyGridView.GetType(), "allGridEntries", BindingFlags.NonPublic | BindingFlags.Instance | BindingFlags.GetField, null, propertyGridView, null);
        }

        /// <summary>
        /// Maps the client point to a row (FindPosition returns the row in Y) and then to its
        /// entry. Only expandable rows count. The result is true when x lies from 0 up to the
        /// splitter: with the splitter at 120, x = 50 gives true and x = 130 gives false.
        /// </summary>
        public bool LabelRectContains(int x, int y)
        {
            Point p = (Point)InvokeInternal(propertyGridView.GetType(), "FindPosition", BindingFlags.NonPublic | BindingFlags.InvokeMethod | BindingFlags.Instance, null, propertyGridView, new object[] { x, y });
            GridItem gridEntry = (GridItem)InvokeInternal(propertyGridView.GetType(), "GetGridEntryFromRow", BindingFlags.NonPublic | BindingFlags.InvokeMethod | BindingFlags.Instance, null, propertyGridView, new object[] { p.Y });
            if (gridEntry != null && gridEntry.Expandable)
            {
                Rectangle outlineRect = (Rectangle)InvokeInternal(gridEntry.GetType(), "OutlineRect", BindingFlags.Instance | BindingFlags.Public | BindingFlags.GetProperty, null, gridEntry, null);
                return(x >= 0 && x <= GetSplitterLocation());
            }
            return false;
        }

        /// <summary>
        /// Uses the same point-to-row lookup as LabelRectContains, but tests x against the
        /// horizontal span of the row's OutlineRect. With Left 2 and Right 11, x = 5 gives true. A
        /// non-expandable row or a position without a row gives false.
        /// </summary>
        public bool OutlineRectContains(int x, int y)
        {
            Point p = (Point) InvokeInternal(propertyGridView.GetType(), "FindPosition", BindingFlags.NonPublic | BindingFlags.InvokeMethod | BindingFlags.Instance, null, propertyGridView, new object[] {x, y}); 
            GridItem gridEntry = (GridItem) InvokeInternal(propertyGridView.GetType(), "GetGridEntryFromRow", BindingFlags.NonPublic | BindingFlags.InvokeMethod | BindingFlags.Instance, null, propertyGridView, new object[] {p.Y}); 
            if (gridEntry != null && gridEntry.Expandable)
            {
                Rectangle outlineRect = (Rectangle) InvokeInternal(gridEntry.GetType(), "OutlineRect", BindingFlags.Instance | BindingFlags.Public | BindingFlags.GetProperty, null, gridEntry, null); 
                return(x >= outlineRect.Left && x <= outlineRect.Right);
            }
            return false;
        }

        /// <summary>
        /// Clips rectTarget to the grid view's client area shrunk by one pixel on every side; when
        /// AlowChangeReadOnly is set, that area is first moved right by one row height. Example:
        /// client 0,0,200,300 with RowHeight 16 and the flag set gives 17,1,198,298, and a target
        /// of 10,20,100,16 becomes 17,20,93,16. An empty intersection, or an exception while
        /// placing the control, hides it.
        /// </summary>
        public void SetCtrlRectangle(System.Windows.Forms.Control ctl, Rectangle rectTarget, bool AlowChangeReadOnly)
        {
            Rectangle rr = ctl.Bounds;
            Rectangle bounds = propertyGridView.ClientRectangle;

            if (AlowChangeReadOnly)
            {
                bounds.X += this.RowHeight();
            }
            bounds.Inflate(-1, -1);

            //If we try to set rectangle coordinates to any
            //negative values, then the controls will not be
            //displayed on the PropertyGrid.
            try
            {
                rectTarget = Rectangle.Intersect(bounds, rectTarget);

                if (rectTarget.IsEmpty == false)
                {
                    // PERFORMANCE: this is a big one since the we change bounds of the child control frequently.
                    // Most times the bounds are the same so don't bother setting the bounds or invalidating.
                    if (rectTarget.Equals(rr) == false)
                    {
                        ctl.SetBounds(rectTarget.X, rectTarget.Y, rectTarget.Width, rectTarget.Height);
                    }

                    // The control is made visible on every call that has a non-empty target,
                    // including calls whose bounds did not change.
                    ctl.Visible = true;
                }
            }
            catch { rectTarget = Rectangle.Empty; }

            if (rectTarget.IsEmpty)
            {
                ctl.Visible = false;
            }
        }

        /// <summary>
        /// Rows at or past the visible-row count become -1. With 10 visible rows, row 12 gives -1
        /// and row 3 gives 3. The grid view's own result is passed through unchanged for smaller
        /// values.
        /// </summary>
        public int GetRowFromGridEntry(object gridEntry)
        {
            int row = (int)InvokeInternal(propertyGridView.GetType(), "GetRowFromGridEntry", BindingFlags.NonPublic | BindingFlags.InvokeMethod | BindingFlags.Instance, null, propertyGridView, new object[] { gridEntry });
            // only return the visible "row" or if not visible -1
            if (row >= VisibleRows())
                row = -1; //Not a visible.
            return row;
        }

        public GridItem GetGridEntryFromRow(int row)
        {
            return (GridItem)InvokeInternal(propertyGridView.GetType(), "GetGridEntryFromRow", BindingFlags.NonPublic | BindingFlags.InvokeMethod | BindingFlags.Instance, null, propertyGridView, new object[] { row });
        }

        public int VisibleRows()
        {
            return (int)InvokeInternal(propertyGridView.GetType(), "visibleRows", BindingFlags.Instance | BindingFlags.NonPublic | BindingFlags.GetField, null, propertyGridView, null);
        }

        /// <summary>
        /// A row needs a button when the grid view reports a drop-down button or a custom editor
        /// button, or when the row is Enumerable. Enumerable is non-public, and reflection does not
        /// return non-public members declared on a base class, so the lookup is repeated on the
        /// base type. A row without that property counts as not enumerable.
        /// </summary>
        public bool NeedsPGButton(GridItem entry)
        {
            BindingFlags flags = BindingFlags.Instance | BindingFlags.Public | BindingFlags.GetProperty;
            bool b1 = (bool)InvokeInternal(entry.GetType(), "NeedsDropDownButton", flags, null, entry, null);
            bool b2 = (bool)InvokeInternal(entry.GetType(), "NeedsCustomEditorButton", flags, null, entry, null);
            flags = BindingFlags.NonPublic | BindingFlags.Instance | BindingFlags.GetProperty;
            bool b3 = false;
            PropertyInfo pi = entry.GetType().GetProperty("Enumerable", flags);
            if (pi == null)
            {
                pi = entry.GetType().BaseType.GetProperty("Enumerable", flags);
            }
            if (pi != null)
            {
                b3 = (bool)pi.GetValue(entry, null);
            }
            bool b4 = b1 || b3;
            bool b5 = b2;

            return(b4 || b5);
        }

        public bool IsPGButtonVisible()
        {
            return(dropDownButton.Visible || dialogButton.Visible); 
        }


        

        // We cannot just returen GetType( )
        // if the propertydescriptor is not of type DynamicPropertyDescriptor.
        // We have to use the Reflection because of compatability.
        // Example: run the program without any recompilation.
        // Otherwise an Exception will be thrown, because of a wrong cast
        /// <summary>
        /// Returns the DynamicPropertyDescriptor of a grid item, or null if there is none.
        /// </summary>
        /// <param name="pgitem"></param>
        /// <returns></returns>
        public DynamicPropertyDescriptor GetDynamicPropertyDescriptor( GridItem pgitem )
        {
            if( pgitem == null )
            {
                return null;
            }
            PropertyDescriptor pd = pgitem.PropertyDescriptor;
            if( pd == null )
            {
                return null;
            }
            if(pd is DynamicPropertyDescriptor)
            {
                return(pd as DynamicPropertyDescriptor);
            }

            // A descriptor that wraps others in a private descriptors array (as when several
            // objects are selected) gives the first wrapped descriptor. A descriptor type without
            // that field makes InvokeMember throw, and this method's callers in this class catch
            // the exception.
            PropertyDescriptor[] pdArray;
            pdArray = (PropertyDescriptor[])pd.GetType().InvokeMember("descriptors", (BindingFlags.NonPublic | BindingFlags.Instance | BindingFlags.GetField), null, pd, null);
            if( pdArray.Length > 0 && pdArray[0]is DynamicPropertyDescriptor )
            {
                return( pdArray[0]as DynamicPropertyDescriptor );
            }

            // at the end of the day, the PropertyDescriptor is not a DynamicPropertyDescriptor.
            return(null);
        }
        /// <summary>
        /// The grid view's own private ShowInvalidMessage displays the error. Focus then goes back
        /// to the edit box so the text can be corrected at once. Without a grid view nothing is
        /// shown.
        /// </summary>
        protected void ShowInvalidMessage(string propName, object value, System.Exception ex)
        {
            if (PropertyGridView != null)
            {
                InvokeInternal(PropertyGridView.GetType(), "ShowInvalidMessage", BindingFlags.NonPublic | BindingFlags.InvokeMethod | BindingFlags.Instance, null, PropertyGridView, new object[] { propName, value, ex });
                GridViewEdit.Focus();
            }
        }


        /// <summary>
        /// The mouse handler and the message filter are removed before the base control is
        /// disposed. RemoveMessageFilter is called even on the path where no filter was added.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            RemoveMouseDownHandlers();
            Application.RemoveMessageFilter(this);

            base.Dispose(disposing);
        }
        #endregion

        #region Private Methods


        /// <summary>
        /// Setup the host calls once after construction: no toolbar, categorized sort, the
        /// icon-title system font when one is available, the colors, and the edit box mouse
        /// handler. Each call subscribes GridViewEdit_MouseDown once more.
        /// </summary>
        public void DefaultInitialization()
        {
            ToolbarVisible = false;
            PropertySort = System.Windows.Forms.PropertySort.Categorized;

            Font font = user32.SystemFonts.IconTitleFont;

            if (font != null)
            {
                Font = font;
            }

            ColorInitialization();
            AddMouseDownHandlers();
        }

        /// <summary>
        /// Sets only the category header text color; the value read from NemPG_Config is not
        /// applied here.
        /// </summary>
        public void ColorInitialization()
        {
            System.Drawing.Color lineColor = NemPG_Config.Config.LineColor;

            CategoryForeColor = System.Drawing.SystemColors.ControlDarkDark;
        }

        private void InitializeComponent()
        {
        }
        #endregion

        #region Overrides

        /// <summary>
        /// Allows the subscriber to get internal services from the property grid.
        /// </summary>
        /// <remarks>
        /// You should only use this until you find a better way to catch keys such as escape and enter.
        /// </remarks>
        public object GetServiceInternal(Type service)
        {
            // if the service request is for any type, we may be able to intercept it to return
            // an internal type.
            if (service == typeof(System.Windows.Forms.Design.IUIService))
                return m_ServiceProxy;
            // IUIService requests are answered by the proxy; every other service comes from the
            // base grid. Because the GetService override routes through this method, the grid's
            // own lookups also receive the proxy.
            return base.GetService(service);
        }

        /// <summary>
        /// Allows the subscriber to get internal services from the property grid.
        /// </summary>
        /// <remarks>
        /// You should only use this until you find a better way to catch keys such as escape and enter.
        /// </remarks>
        public object GetServiceExternal(Type service)
        {
            // Goes straight to the base lookup, so callers get the grid's own IUIService rather
            // than the proxy.
            return base.GetService(service);
        }

        /// <summary>
        /// Overidden. Retrieves the service objects for services in the GridView.
        /// </summary>
        protected override object GetService(Type service)
        {
            // Every service request made through the grid goes through the IUIService interception
            // in GetServiceInternal.
            return GetServiceInternal(service);
        }

        #endregion

        public object NemPG_SelectedObject
        {
            get{ return SelectedObject; }
            // The order matters. The old object's expanded rows and selected path are captured and
            // written to the registry before the assignment rebuilds the rows. Then the new
            // object's saved state is read and applied. Switching from an object with root label
            // "A" to one labeled "B" saves under ...\NemPG_PropertyGrid\A and loads from
            // ...\NemPG_PropertyGrid\B.
            set
            {
                if (SelectedObject != null)
                {
                    FillHashtable();
                    SaveHashtable();
                    ClearHashtable();
                }

                SelectedObject = value;

                if (SelectedObject != null)
                {
                    LoadHashtable();
                    ExpandPropGrid();
                    ClearHashtable();
                }
            }
        }

        public object[] NemPG_SelectedObjects
        {
            get{ return SelectedObjects; }
            // Same save-assign-load sequence as NemPG_SelectedObject, for a multiple selection;
            // the registry key is named after the root row's label.
            set 
            {
                if (SelectedObjects != null)
                {
                    FillHashtable();
                    SaveHashtable();
                    ClearHashtable();
                }

                SelectedObjects = value;

                if (SelectedObjects != null)
                {
                    LoadHashtable();
                    ExpandPropGrid();
                    ClearHashtable();
                }
            }
        }
        /// <summary>
        /// Touching SelectedGridItem.Parent first detects a disposed row. When that throws, the
        /// whole refresh is abandoned: base.Refresh does not run and NemPG_Refresh is not raised.
        /// Otherwise the expanded state is captured in memory only, without the registry, and
        /// reapplied after base.Refresh inside a suspended layout.
        /// </summary>
        public override void Refresh()
        {
            try
            {
                GridItem gridItem = SelectedGridItem;
                if (gridItem != null)
                {
                    GridItem gridItemParent = gridItem.Parent;
                }
            }
            catch(System.ObjectDisposedException)
            {
                // Obviously PropertyGrid problem, because SelectedGridItem.Parent
                // can be ObjectDisposedException although 'SelectedGridItem' is 'GridItemType.ArrayValue'.
                // In this view this exception make no sense.

                return;
            }

            // to prevent the expanded grid from being collapsed by the base.Refresh()
            // call but maintaining all properties with the expanded state
            FillHashtable();

            this.SuspendLayout();

            base.Refresh();

            ExpandPropGrid();

            this.ResumeLayout();

            ClearHashtable();

            if (NemPG_Refresh != null)
            {
                NemPG_Refresh();
            }
        }

        /// <summary>
        /// Walks from the selected row up to the root, putting each parent's label in front of the
        /// path, so Width under Size under category Layout gives "Layout|Size|Width". The root's
        /// label goes to m_SelectedObjectLabel. With no selection, or a selection without a parent,
        /// nothing is recorded and the object label keeps its previous value.
        /// </summary>
        private void FillHashtable()
        {
            ClearHashtable();

            GridItem gridItem = SelectedGridItem;

            if (gridItem == null || SelectedGridItem.Parent == null)
                return;
            m_SelectedItemLabel = gridItem.Label;

            GridItem root = SelectedGridItem.Parent;
            while (root.GridItemType != GridItemType.Root)
            {
                m_SelectedItemLabel = root.Label + "|" + m_SelectedItemLabel;
                root = root.Parent;
            }
            m_SelectedObjectLabel = root.Label;
            FillHashtable(root, string.Empty);
        }

        /// <summary>
        /// Depth-first walk over every row below parent. Only expandable rows are recorded. When
        /// two rows share the same label path, the first one visited keeps its entry.
        /// </summary>
        private void FillHashtable(GridItem parent, string label)
        {
            string currLabel;
            foreach (GridItem item in parent.GridItems)
            {
                if (label == string.Empty)
                    currLabel = item.Label;
                else
                    currLabel = label + "|" + item.Label;

                if (item.Expandable && !(m_hashTableExpand.ContainsKey(currLabel)))
                {
                    m_hashTableExpand.Add(currLabel, item.Expanded);
                }

                FillHashtable(item, currLabel);
            }
        }

        /// <summary>
        /// Climbs from the selected row to the root and applies the stored state from there.
        /// Without a selected row with a parent, nothing is applied.
        /// </summary>
        private void ExpandPropGrid()
        {
            if (SelectedGridItem == null)
                return;

            if (SelectedGridItem.Parent == null)
                return;

            GridItem root = SelectedGridItem.Parent;
            while (root.GridItemType != GridItemType.Root)
            {
                root = root.Parent;
            }
            
            ExpandPropGrid(root, string.Empty);
        }

        /// <summary>
        /// A row's Expanded value is set before its children are visited, and every child is walked
        /// whether or not its parent is expanded. The row whose path equals m_SelectedItemLabel is
        /// selected during the same pass.
        /// </summary>
        private void ExpandPropGrid(GridItem parent, string label)
        {
            string currLabel;
            foreach (GridItem item in parent.GridItems)
            {
                if (label == string.Empty)
                    currLabel = item.Label;
                else
                    currLabel = label + "|" + item.Label;

                if (m_hashTableExpand.ContainsKey(currLabel))
                {
                    item.Expanded = (bool)m_hashTableExpand[currLabel];
                }

                if (m_SelectedItemLabel != null)
                {
                    if (m_SelectedItemLabel.CompareTo(currLabel) == 0)
                    {
                        item.Select ();
                    }
                }

                ExpandPropGrid(item, currLabel);
            }
        }

        /// <summary>
        /// Registry layout under HKCU\&lt;base&gt;\NemPG_PropertyGrid\&lt;root label&gt;: the
        /// unnamed default value holds the selected path, and each expandable path gets a value of
        /// 1 when expanded or 0 when collapsed. The Window subkey holds labelRatio. A null root
        /// label writes nothing, and without a selected path only the ratio is written.
        /// </summary>
        private void SaveHashtable()
        {
            string szResRegPath = NemAll_Reg.NSYST_GetResRegBaseStr();
            szResRegPath = szResRegPath + @"\NemPG_PropertyGrid\" + m_SelectedObjectLabel;
            if (m_SelectedObjectLabel == null)
                return;
            RegistryKey regKey = Registry.CurrentUser.CreateSubKey(szResRegPath);
            if (regKey != null)
            {
                if (m_SelectedItemLabel != null)
                {
                    regKey.SetValue(null, m_SelectedItemLabel);
                    Array keyArray =  Array.CreateInstance(typeof(string), m_hashTableExpand.Keys.Count);
                    m_hashTableExpand.Keys.CopyTo(keyArray , 0);
                    for (int i = 0; i < keyArray.Length; i++)
                    {
                        string key = (string)keyArray.GetValue(i);
                        regKey.SetValue(key, (bool)m_hashTableExpand[key] == true ? 1 : 0);
                    }
                    
                }
                regKey.Close();

                // save window info
                string szWndResRegPath = szResRegPath + REG_WINDOW;
                regKey = Registry.CurrentUser.CreateSubKey(szWndResRegPath);
                if (regKey != null)
                {
                    // SetValue has no numeric registry type for a double, so the ratio is stored
                    // as its string form. loadLabelSize therefore expects a string and parses it.
                    regKey.SetValue(REG_LABEL_RATIO, getLabelRatio());
                    regKey.Close();
                }
            }
        }

        /// <summary>
        /// Reads the key of the current root label. The unnamed value becomes m_SelectedItemLabel;
        /// every other value is read as an int, and 1 means expanded. A missing key leaves the
        /// table empty, so ExpandPropGrid changes no rows.
        /// </summary>
        private void LoadHashtable()
        {
            ClearHashtable();
            string objName = null;
            if (SelectedGridItem == null)
                return;
            if (SelectedGridItem.Parent == null)
                return;

            GridItem root = SelectedGridItem.Parent;
            while (root.GridItemType != GridItemType.Root)
            {
                root = root.Parent;
            }

            objName = root.Label;
            string szResRegPath = NemAll_Reg.NSYST_GetResRegBaseStr();
            szResRegPath = szResRegPath + @"\NemPG_PropertyGrid\" + objName;
            RegistryKey regKey = Registry.CurrentUser.OpenSubKey(szResRegPath);
            if (regKey != null)
            {
                foreach(string s in regKey.GetValueNames())
                {
                    if (s == "")
                    {
                        m_SelectedItemLabel = (string)regKey.GetValue(null, m_SelectedItemLabel);
                    }
                    else
                    {
                        bool o = (int)regKey.GetValue(s) == 1 ? true : false;
                        m_hashTableExpand.Add(s, o);
                    }
                }
                regKey.Close();
            }
            
        }
        /// <summary>
        /// Resets the path table and the selected path, but not m_SelectedObjectLabel.
        /// </summary>
        private void ClearHashtable()
        {
            m_hashTableExpand.Clear();
            m_SelectedItemLabel = null;
        }

        /// <summary>
        /// Gets a value indicating whether or not a GridItem is read-only or not.
        /// </summary>
        private bool IsGridItemEditable(GridItem gridItem)
        {
            if (gridItem == null)
                return false;

            if( gridItem.GridItemType == GridItemType.Category )
                return false;
            
            // Category rows, read-only properties and properties whose converter cannot produce a
            // string are not editable. A property row without a descriptor counts as editable.
            if (gridItem.PropertyDescriptor != null)
            {
                if (gridItem.PropertyDescriptor.IsReadOnly)
                    return false;

                TypeConverter tc = gridItem.PropertyDescriptor.Converter;
                if (tc != null && !tc.CanConvertTo(typeof(string)))
                {
                    return false;
                }
            }

            return true;
        }

        protected override bool ProcessKeyPreview(ref Message m)
        {

            // WParam carries the virtual key for key messages and the character code for WM_CHAR,
            // so Space (32) matches both a space keydown and a typed space.
            Keys key_data = (Keys) (int) m.WParam;

            PropertyDescriptor pd = null;
            if (SelectedGridItem != null)
            {
                pd = SelectedGridItem.PropertyDescriptor;
            }
            // A typed space on a writable checkbox row toggles the value and consumes the message.
            if (pd != null && pd.Converter is Converter_CheckBox && m.Msg == WM_CHAR && key_data == Keys.Space)
            {
                if (!pd.IsReadOnly)
                {
                    Change_CheckBox();
                    return true;
                }
            }

            // On rows with Converter_StringEmpty or Converter_CheckBox, every key other than Tab,
            // Return, Space, End, Home and the four arrows is consumed here and goes no further;
            // this includes Prior, Next and typed characters whose codes match none of the listed
            // keys.
            if (pd != null && (pd.Converter is Converter_StringEmpty  || pd.Converter is Converter_CheckBox) )
            {
                switch (key_data)
                {
                    case Keys.Prior:
                    case Keys.Next:
                    default:
                        return (true);
                    case Keys.Tab:
                    case Keys.Return:
                    case Keys.Space:
                    case Keys.End:
                    case Keys.Home:
                    case Keys.Left:
                    case Keys.Up:
                    case Keys.Right:
                    case Keys.Down:
                        break;
                }
            }

            // This keydown handling runs only when ProcessCmdKey has not already handled the key.
            // Home and End jump to the first or last row when the edit box is not focused. Tab
            // moves to the previous or next row (with Shift) when the edit box is focused or the
            // row is not editable; otherwise it focuses the row's text. A move that fails at
            // either end falls through to the base handling.
            if (m_WM_KEYDOWN_and_VK_TAB_only_onetime == false)
            {
                m_WM_KEYDOWN_and_VK_TAB_only_onetime = false;
                if (m.Msg == WM_KEYDOWN || m.Msg == WM_SYSKEYDOWN )
                {
                    if ((key_data & Keys.KeyCode) == Keys.Home && GridViewEdit.Focused == false)
                    {
                        if (FirstGridEntryCollectionItem())
                        {
                            return (true);
                        }
                    }
                    else if ((key_data & Keys.KeyCode) == Keys.End && GridViewEdit.Focused == false)
                    {
                        if (LastGridEntryCollectionItem())
                        {
                            return (true);
                        }
                    }
                    else if ((key_data & Keys.KeyCode) == Keys.Tab)
                    {
                        if( GridViewEdit.Focused == true || IsGridItemEditable(SelectedGridItem) == false )
                        {
                            if ((Control.ModifierKeys & Keys.Shift) == Keys.Shift)
                            {
                                if (PrevGridEntryCollectionItem())
                                {
                                    return (true);
                                }
                            }
                            else
                            {
                                if (NextGridEntryCollectionItem())
                                {
                                    return (true);
                                }
                            }
                        }
                        else
                        {
                            SelectTextBoxInGridEntry(false);
                            return (true);
                        }
                    }
                }
            }

            // Enter is acted on at key-up. Invalid text shows the error, keeps the text selected
            // for correction, and consumes the key before any navigation runs. A category row has
            // no text to check.
            if (m.Msg == WM_KEYUP)
            {
                if ((key_data & Keys.KeyCode) == Keys.Return)
                {
                    try
                    {
                        if (SelectedGridItem.GridItemType != GridItemType.Category)
                            ValidateSelectedGridItemText(GridViewEdit.Text);
                    }
                    catch (Exception ex)
                    {
                        ShowInvalidMessage("", null, ex);
                        SelectTextBoxInGridEntry(false);
                        return (true);
                    }

                    // Property reselects the current row. PropertyAndData moves like Tab does.
                    // PropertyAndTextBox, and any other value, reselects the row and selects its
                    // text. Whether or not a move happened, Enter is consumed at the end.
                    switch (NemAll_PropertyPalette.GridNavigationOnEnter)
                    {
                        case NemAll_PropertyPalette.PropertyPaletteGridNavigation_e.Property:
                            SelectedGridItem.Select();
                            break;
                        case NemAll_PropertyPalette.PropertyPaletteGridNavigation_e.PropertyAndData:
                            if (GridViewEdit.Focused == true || IsGridItemEditable(SelectedGridItem) == false)
                            {
                                if ((Control.ModifierKeys & Keys.Shift) == Keys.Shift)
                                {
                                    if (PrevGridEntryCollectionItem())
                                    {
                                        return (true);
                                    }
                                }
                                else
                                {
                                    if (NextGridEntryCollectionItem())
                                    {
                                        return (true);
                                    }
                                }
                            }
                            else
                            {
                                SelectTextBoxInGridEntry(false);
                                return (true);
                            }
                            break;
                        case NemAll_PropertyPalette.PropertyPaletteGridNavigation_e.PropertyAndTextBox:
                        default:
                            SelectedGridItem.Select();
                            SelectTextBoxInGridEntry(false);
                            break;
                    }
                    return (true);
                }
                else if ((key_data & Keys.KeyCode) == Keys.Tab && (Control.ModifierKeys & Keys.Control) == Keys.Control)
                {
                    bool return_mehod = false;
                    if ((Control.ModifierKeys & Keys.Shift) == Keys.Shift)
                    {
                        if (PrevRegisterPage != null) return_mehod = PrevRegisterPage(false, EventArgs.Empty);
                    }
                    else
                    {
                        if (NextRegisterPage != null) return_mehod = NextRegisterPage(false, EventArgs.Empty);
                    }
                    return return_mehod;
                }
            }
            return base.ProcessKeyPreview(ref m);
        }

        //
        //m_WM_KEYDOWN_and_VK_TAB_only_onetime
        //For the Home|End|Tab case do not 
        //process

        //WM_KEYDOWN
        //WM_SYSKEYDOWN

        //before the

        //WM_KEYUP
        //case.
        //This is need for VK_TAB.

        protected override bool ProcessCmdKey(ref Message msg, Keys keyData)
        {
            // Runs for keydown before ProcessKeyPreview sees the same key. Each successful Home,
            // End or Tab action sets the flag so ProcessKeyPreview's keydown branch does not
            // repeat it; the key rules match that branch.
            m_WM_KEYDOWN_and_VK_TAB_only_onetime = false;

            // Use this to remap Home/End to always work like the button is pushed in...
            if (msg.Msg == WM_KEYDOWN || msg.Msg == WM_SYSKEYDOWN)
            {
                if ((keyData & Keys.KeyCode) == Keys.Home && GridViewEdit.Focused == false)
                {
                    if (FirstGridEntryCollectionItem())
                    {
                        m_WM_KEYDOWN_and_VK_TAB_only_onetime = true;
                        return (true);
                    }
                }
                else if ((keyData & Keys.KeyCode) == Keys.End && GridViewEdit.Focused == false)
                {
                    if (LastGridEntryCollectionItem())
                    {
                        m_WM_KEYDOWN_and_VK_TAB_only_onetime = true;
                        return (true);
                    }
                }
                else if ((keyData & Keys.KeyCode) == Keys.Tab)
                {
                    GridItem selectedGridItem = SelectedGridItem;
                    if (GridViewEdit.Focused == true || IsGridItemEditable(SelectedGridItem) == false)
                    {
                        if ((Control.ModifierKeys & Keys.Shift) == Keys.Shift)
                        {
                            if (PrevGridEntryCollectionItem())
                            {
                                m_WM_KEYDOWN_and_VK_TAB_only_onetime = true;
                                return (true);
                            }
                        }
                        else
                        {
                            if (NextGridEntryCollectionItem())
                            {
                                m_WM_KEYDOWN_and_VK_TAB_only_onetime = true;
                                return (true);
                            }
                        }
                    }
                    else
                    {
                        SelectTextBoxInGridEntry(false);
                        m_WM_KEYDOWN_and_VK_TAB_only_onetime = true;
                        return (true);
                    }
                }
            }
            return base.ProcessCmdKey(ref msg, keyData);
        }

        /// <summary>
        /// A null value counts as false, and the new value is its negation: a row holding true is
        /// validated and written as false. When validation fails, a message is shown and nothing is
        /// written.
        /// </summary>
        private void Change_CheckBox()
        {
            GridItem gridItem = SelectedGridItem;
            PropertyDescriptor prop = gridItem.PropertyDescriptor;

            bool check_value = false;
            if (gridItem.Value != null)
            {
                check_value = (bool)gridItem.Value;
            }

            try
            {
                DynamicPropertyDescriptor.Validate(check_value == true ? false : true, GetDynamicPropertyDescriptor(SelectedGridItem));
            }
            catch (Exception ex)
            {
                ShowInvalidMessage("", null, ex);
                return;
            }

            // For a nested property, the value is written to the parent row's value rather than to
            // the selected object. With several selected objects, each is set through its own
            // descriptor, as the grid's edit box does (Mono's grid hands the first object's, which
            // writes to that object only).
            Object parent = SelectedObject;
            if (SelectedGridItem.Parent.GridItemType == GridItemType.Property)
            {
                parent = SelectedGridItem.Parent.Value;
            }

            // With several objects selected, each object's own descriptor is found by name.
            // Otherwise the selected row's descriptor writes to the parent value or to the
            // selected object.
            if (SelectedObjects.Length > 1)
            {
                foreach (object selected in SelectedObjects)
                    TypeDescriptor.GetProperties(selected)[prop.Name].SetValue(selected, check_value == true ? false : true);
            }
            else if (parent != null)
            {
                prop.SetValue(parent, check_value == true ? false : true);
            }

            // The event carries the previous bool as the old value, so the validation commands in
            // OnPropertyValueChanged see this toggle as well.
            OnPropertyValueChanged(new PropertyValueChangedEventArgs(gridItem, check_value));
        }

        public void SelectTextBoxInGridEntry(bool mouseEvent)
        {
            GridItem gridItem = SelectedGridItem;
            if (gridItem == null)
                return;

            // Only do this only for grid entry items that are text boxes, are editable type, and are not read-only
            if (gridItem.GridItemType == GridItemType.Category)
                return;
            if (!gridItem.PropertyDescriptor.Converter.CanConvertTo(typeof(string)))
                return;
            if (gridItem.PropertyDescriptor.IsReadOnly)
                return;

            if (GridViewEdit is TextBox)
            {
                TextBox tb = GridViewEdit as TextBox;
                // Keyboard calls always focus the box and select all of its text. Mouse calls do
                // so only when both the box location and the row differ from the last select-all:
                // the first click on a row selects everything, and a second click in that box does
                // not.
                if (!mouseEvent || m_last_SelectAll_Location != tb.Location && m_last_SelectAll_gridItem!= gridItem)
                {
                    if (!tb.Focused) tb.Focus();
                    tb.SelectAll();
                    m_last_SelectAll_Location = tb.Location;
                    m_last_SelectAll_gridItem = gridItem;
                }
            }
        }

        /// <summary>
        /// Selects the first row of the flat list; an empty list returns false so the caller falls
        /// back to the default key handling. Unlike Next and Prev, the row's text is not selected.
        /// </summary>
        public bool FirstGridEntryCollectionItem()
        {
            GridItemCollection gridEntryCollection = GetGridEntryCollection();
            if (gridEntryCollection.Count > 0)
            {
                gridEntryCollection[0].Select();
                return (true);
            }
            return (false);
        }

        /// <summary>
        /// Selects the last row of the flat list; an empty list returns false.
        /// </summary>
        public bool LastGridEntryCollectionItem()
        {
            GridItemCollection gridEntryCollection = GetGridEntryCollection();
            if (gridEntryCollection.Count > 0)
            {
                gridEntryCollection[gridEntryCollection.Count - 1].Select();
                return (true);
            }
            return (false);
        }

        /// <summary>
        /// Finds the selected row by reference in the flat list, then selects the following row and
        /// its text. With 5 rows and the selection at index 2, index 3 is selected. The last row,
        /// or a row missing from the list, returns false so the key goes to the base handling.
        /// </summary>
        public bool NextGridEntryCollectionItem()
        {
            if (SelectedGridItem == null)
                return (false);

            GridItemCollection gridEntryCollection = GetGridEntryCollection();

            for (int i = 0; i < gridEntryCollection.Count; i++)
            {
                if (gridEntryCollection[i] == SelectedGridItem)
                {
                    if (i == gridEntryCollection.Count - 1)
                    {
                        return(false);
                    }

                    gridEntryCollection[i+1].Select();
                    SelectTextBoxInGridEntry(false);
                    return (true);
                }
            }
            return (false);
        }

        /// <summary>
        /// Mirror of NextGridEntryCollectionItem: index 2 moves to index 1, and index 0 returns
        /// false.
        /// </summary>
        public bool PrevGridEntryCollectionItem()
        {
            if (SelectedGridItem == null)
                return (false);

            GridItemCollection gridEntryCollection = GetGridEntryCollection();

            for (int i = 0; i < gridEntryCollection.Count; i++)
            {
                if (gridEntryCollection[i] == SelectedGridItem)
                {
                    if (i == 0)
                    {
                        return(false);
                    }

                    gridEntryCollection[i - 1].Select();
                    SelectTextBoxInGridEntry(false);
                    return (true);
                }
            }
            return(false);
        }

        /// <summary>
        /// Takes the first child of the selected row's parent and keeps descending into first
        /// children while they are expanded. Example: with Size (expanded: Width, Height) before
        /// Location, selecting Location leads to Width, which is selected. When that row is already
        /// selected, the method returns false.
        /// </summary>
        public bool FirstItemOnlyInActualGroup()
        {
            // Grid_Selected should not be influenced at this method
            GridItem selectedGridItem = SelectedGridItem;
            if (selectedGridItem == null)
            {
                return (false);
            }
            GridItem temp_gridItem = selectedGridItem.Parent;
            if (temp_gridItem == null)
            {
                return (false);
            }

            GridItem first_item_at_closed_group = temp_gridItem.GridItems[0];

            while (first_item_at_closed_group.Expandable && first_item_at_closed_group.Expanded && first_item_at_closed_group.GridItems[0] != null)
            {
                first_item_at_closed_group = first_item_at_closed_group.GridItems[0];
            }
            if (first_item_at_closed_group == null)
            {
                return(false);
            }
            if (first_item_at_closed_group != selectedGridItem)
            {
                first_item_at_closed_group.Select();
                return (true);
            }
            return (false);
        }

        /// <summary>
        /// Public entry to the validation and rollback logic in the OnPropertyValueChanged
        /// override.
        /// </summary>
        public void __OnPropertyValueChanged( PropertyValueChangedEventArgs e )
        {
            OnPropertyValueChanged(e);
        }
        /// <summary>
        /// The property's validation command is looked up by name on the descriptor's Instance.
        /// Rows without a DynamicPropertyDescriptor or without a command go straight to the base
        /// handler. Any exception is shown with its message as the property name, and the base
        /// handler still runs.
        /// </summary>
        protected override void OnPropertyValueChanged(PropertyValueChangedEventArgs e)
        {
            try
            {
                DynamicPropertyDescriptor dpd;
                dpd = GetDynamicPropertyDescriptor(e.ChangedItem);

                if (dpd != null)
                {
                    string propName = dpd.Name;
                    IValidationCommand vc = dpd.Instance.PropertyValidationCommands[propName];
                    if (vc != null)
                    {
                        // save off the last known value as the default value
                        // (Mono's grid reads OldValue after the change: then the value the change replaced)
                        vc.DefaultValue = Equals(e.OldValue, e.ChangedItem.Value) ? dpd.ReplacedValue : e.OldValue;

                        FailureArgs args = new FailureArgs();

                        // A rejected value is shown, then written back to the Instance as
                        // DefaultValue. The base handler is skipped, so the PropertyValueChanged
                        // event is not raised. Go_next set to false makes the next selection
                        // change return to this row.
                        if (vc.isValid(e.ChangedItem.Value, args) == false)
                        {
                            ShowInvalidMessage(propName, e.ChangedItem.Value, args.FromFailureException());

                            e.ChangedItem.PropertyDescriptor.SetValue(dpd.Instance, vc.DefaultValue);

                            // Do not select next gridItem, because
                            // only the value is invalid.
                            Go_next = false;
                            return;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                ShowInvalidMessage(ex.Message, e.ChangedItem.Value, ex);
            }

            base.OnPropertyValueChanged(e);
        }

        /// <summary>
        /// Steps a string-converted property with standard values through that list, wrapping at
        /// both ends. With values A, B, C: C moves down to A, and A moves up to C. A current value
        /// that is not in the list changes nothing. The result is written to SelectedObject,
        /// converted with Enum.ToObject when the property is an enum, and the row is selected
        /// again.
        /// </summary>
        public void ChangeComboValue(bool IsDown)
        {
            GridItem entry = SelectedGridItem;
            PropertyDescriptor prop = entry.PropertyDescriptor;

            if (prop != null)
            {
                if (prop.Converter is StringConverter)
                {
                    if (prop.Converter.GetStandardValuesSupported())
                    {
                        TypeConverter.StandardValuesCollection values;
                        values = (TypeConverter.StandardValuesCollection) prop.Converter.GetStandardValues();

                        object valGridItem = entry.Value;

                        for (int i = 0; i < values.Count; i++)
                        {
                            if (values[i].Equals(valGridItem))
                            {
                                int n_value;
                                if (IsDown == true)
                                {
                                    if ( i == values.Count - 1 )
                                    {
                                        n_value = 0;
                                    }
                                    else
                                    {
                                        n_value = i + 1;
                                    }
                                }
                                else
                                {
                                    if (i == 0)
                                    {
                                        n_value = values.Count - 1;
                                    }
                                    else
                                    {
                                        n_value = i - 1;
                                    }     
                                }

                                if (prop.PropertyType.IsEnum)
                                {
                                    object converted_value = Enum.ToObject(prop.PropertyType, values[n_value]);
                                    prop.SetValue(SelectedObject, converted_value);
                                }
                                else
                                {
                                    prop.SetValue(SelectedObject, values[n_value]);
                                }

                                SelectedGridItem = entry;
                                break;
                            }
                        }

                    }
                }
            }
        }

        protected override void OnSelectedGridItemChanged( SelectedGridItemChangedEventArgs e)
        {


            try
            {
                // Bounce-back handshake. When Go_next is false after a rejected value and the row
                // being left has a validation command, the first call sets Grid_Selected, selects
                // the old row again and returns without the base handler. The reselection can
                // raise this method again; if the row then being left also has a command, that
                // call clears Grid_Selected, sets Go_next and returns. Every call that gets past
                // this block ends by setting Go_next to true.
                if (e.NewSelection != null && e.OldSelection != null)
                {
                    GridItem newItem = e.NewSelection;
                    GridItem oldItem = e.OldSelection;

                    if (oldItem.GridItemType == GridItemType.Property )
                    {
                        DynamicPropertyDescriptor dpd;
                        dpd = GetDynamicPropertyDescriptor(oldItem);
                        if (dpd != null)
                        {
                            string propName = oldItem.PropertyDescriptor.Name;

                            IValidationCommand vc = dpd.Instance.PropertyValidationCommands[propName];

                            if (vc != null && Go_next == false)
                            {
                                if (Grid_Selected == false)
                                {

                                    Grid_Selected = true;
                                    SelectedGridItem = oldItem;
                                    return;
                                }
                                else
                                {
                                    Grid_Selected = false;
                                    // Next time go on,
                                    // because the value is valid
                                    Go_next = true;
                                    return;
                                }
                            }
                        }
                    }

                    // Accordion behavior inside nested properties: when the new row is expanded,
                    // every other expanded sibling under the same property parent is collapsed.
                    // Siblings directly under the root or a category are left as they are.
                    if (newItem.Expandable == true && newItem.Expanded == true)
                    {
                        
                        GridItem parent = newItem.Parent;

                        if (parent != null)
                        {
                            if (parent.GridItemType != GridItemType.Root && parent.GridItemType != GridItemType.Category)
                            {
                                foreach (GridItem child in parent.GridItems)
                                {
                                    if (child != newItem && child.Expandable == true && child.Expanded == true)
                                    {
                                        child.Expanded = false;
                                    }
                                } 
                            }
                        }
                    }
                }
            }
            catch(Exception ex)
            {
                // Exceptions are shown in a warning box, and the selection change still continues
                // to the base handler.
                MessageBox.Show(ex.Message, "Exception", MessageBoxButtons.OK, MessageBoxIcon.Warning);
            }
                     
            Go_next = true;

            base.OnSelectedGridItemChanged(e);
        }

        public void AddMouseDownHandlers()
        {
            GridViewEdit.MouseDown += new MouseEventHandler(GridViewEdit_MouseDown);
        }

        public void RemoveMouseDownHandlers()
        {
            // Removal matches the earlier subscription because delegates for the same method and
            // target compare equal.
            GridViewEdit.MouseDown -= new MouseEventHandler(GridViewEdit_MouseDown);
        }

        /// <summary>
        /// A click in the edit box on a writable checkbox row toggles the value; on any other row
        /// it goes to the mouse path of the select-all logic.
        /// </summary>
        protected void GridViewEdit_MouseDown(object sender, MouseEventArgs me)
        {
            PropertyDescriptor pd = null;
            if (SelectedGridItem != null)
            {
                pd = SelectedGridItem.PropertyDescriptor;
            }
            if (pd != null && pd.Converter is Converter_CheckBox)
            {
                if (!pd.IsReadOnly)
                {
                    Change_CheckBox();
                }
            }
            else
            {
                SelectTextBoxInGridEntry(true);
            }
        }

        /// <summary>
        /// Searches from the root for the row whose DynamicPropertyDescriptor has CategoryOrder
        /// equal to category_otder and Prorder equal to property_otder, and expands it. (2, 3)
        /// expands the expandable row with CategoryOrder 2 and Prorder 3. Without a selected row
        /// with a parent, nothing happens.
        /// </summary>
        public virtual void OnExpandGridItem(int category_otder, int property_otder)
        {
            if (SelectedGridItem == null)
                return;

            if (SelectedGridItem.Parent == null)
                return;

            GridItem root = SelectedGridItem.Parent;
            while (root.GridItemType != GridItemType.Root)
            {
                root = root.Parent;
            }

            ExpandGridItem(root, category_otder, property_otder);
        }

        /// <summary>
        /// Children are searched before the row itself, and the first match found expands and stops
        /// the whole search through the true result. Categories and non-expandable rows never
        /// match.
        /// </summary>
        private bool ExpandGridItem(GridItem parent, int category_otder, int property_otder)
        {
            foreach(GridItem item in parent.GridItems)
            {
                if (ExpandGridItem(item, category_otder, property_otder))
                {
                    return true;
                }
                if (item.GridItemType != GridItemType.Category)
                {
                    if (item.Expandable)
                    {
                        DynamicPropertyDescriptor dpd = GetDynamicPropertyDescriptor(item);
                        if (dpd != null)
                        {
                            if (dpd.CategoryOrder == category_otder && dpd.Prorder == property_otder)
                            {
                                item.Expanded = true;
                                return true;
                            }
                        }
                    }
                }
            }
            return false;
        }
        /// <summary>
        /// The stored ratio string is parsed, and the splitter is moved to (this control's width -
        /// 1) / ratio, truncated to an int. A width of 301 with ratio 2.5 gives 120. A missing key,
        /// or a value that is not a string, leaves the splitter where it is.
        /// </summary>
        private void loadLabelSize(string regPath)
        {
            string szWindowsResRegPath = regPath + REG_WINDOW;
            RegistryKey regKey = Registry.CurrentUser.OpenSubKey(szWindowsResRegPath);
            if (regKey != null)
            {
                Object o = regKey.GetValue(REG_LABEL_RATIO);
                if (o != null && o is string)
                {
                    double ratio = double.Parse((string)o);
                    int x = (int)((Size.Width - 1) / ratio);
                    MoveSplitterTo(x);
                }
            }
        }

        private void propertyGridView_SizeChanged(object sender, System.EventArgs e)
        {
            // The restore runs once, after SpliterUpdate is armed, on a size change with a
            // positive width and a selected row that has a parent. The registry path is built from
            // the root row's label, the same way as in SaveHashtable.
            if (Size.Width > 0 && m_bSpliterUpdate == true && SelectedGridItem != null )
            {
                if (SelectedGridItem.Parent != null)
                {
                    GridItem root = SelectedGridItem.Parent;
                    while (root.GridItemType != GridItemType.Root)
                    {
                        root = root.Parent;
                    }

                    string szResRegPath = NemAll_Reg.NSYST_GetResRegBaseStr();
                    szResRegPath = szResRegPath + @"\NemPG_PropertyGrid\" + root.Label;
                    loadLabelSize(szResRegPath);
                    m_bSpliterUpdate = false;
                }
            }
        }

        /// <summary>
        /// While the edit box is shown and its text does not validate, the text is replaced by the
        /// row's current value text from GetPropertyTextValue. Valid text is left unchanged.
        /// </summary>
        public void resetFailedValue()
        {
            if (GridViewEdit == null || GridViewEdit.Visible == false)
                return;
            try
            {
                ValidateSelectedGridItemText(GridViewEdit.Text);
            }
            catch (Exception)
            {
                string value = (string)InvokeInternal(SelectedGridItem.GetType(), "GetPropertyTextValue", BindingFlags.Public | BindingFlags.InvokeMethod | BindingFlags.Instance, null, SelectedGridItem, null);
                GridViewEdit.Text = value;
            }

        }
        /// <summary>
        /// Static, so every grid of this class in the process shares these flags. Go_next is false
        /// after a rejected value until a selection change clears it. Grid_Selected is true while
        /// the bounce-back reselection in OnSelectedGridItemChanged is in progress.
        /// </summary>
        public static bool Go_next = true;
        public static bool Grid_Selected = false;



    }
}
