/*
 * Hosts a NemPG_PropertyGrid and lays extra controls over it: a fixed pool of command buttons
 * drawn at the right end of the selected row and, when AlowChangeReadOnly is set, a column of lock
 * check boxes at the left that switch a property between editable and read-only. Grid, scroll bar,
 * click, focus and resize events all lead to UpdateButtons, CreateCheckBoxs or
 * UpdateCheckBoxsPosition, which hide everything first and then place only what the rows now in
 * view need. Values go out to a host through the public events, mostly to keep an active graphic
 * in step with the selected row. SelectPgItem, SetPGItemValue and SetCheckBoxPGItemValue let the
 * host push values back by searching the whole grid tree. Which of three context menus is shown
 * depends on the answer of the IsQuickInput subscriber.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using System.Reflection;
using System.Resources;
using Dormebex.UserControl.NemPropertyPage;
using Dormebex.Delegates;
using Dormebex.PropertyGrid;
using Dormebex.PropertyGrid.Descriptor;
using Dormebex.PropertyGrid.Commands;
using Dormebex.DordaVik.StringTables;
using Dormebex.TypeConverters;
using Dormebex.Interfaces;

namespace Dormebex.DordaVik.UserControls
{
	public partial class BasePG_Ctrl : System.Windows.Forms.UserControl
	{
        /// <summary>
        /// Raised after a new row is selected, with the SvgID and ActiveSvgFile of its dynamic
        /// descriptor; rows without such a descriptor raise nothing.
        /// </summary>
        public delegate void PropertyGridSelectedItemChange(object sender, string svg_id, string svg_file);
        public event PropertyGridSelectedItemChange PGSelectedtemChange;

        /// <summary>
        /// Raised for the row being left (or the new one when nothing was selected before) when its
        /// descriptor names a text target and TextActiv_ManualControl is off; text is the row value
        /// as a string, formatted by Converter_Dimension where that converter is used.
        /// </summary>
        public delegate void PropertyGridUpdateActiveText(object sender, string t_svg_id, string t_svg_file, string text, string svg_id);
        public event PropertyGridUpdateActiveText PGUpdateTextInActiveGraphic;

        /// <summary>
        /// value is 1 for true, 0 for false and -1 when the row has no value; rovalue is always
        /// passed as -1 by this control.
        /// </summary>
        public delegate void PropertyGridUpdateCheckBox(string c_svg_id, string chbox_id, int value, int rovalue, string svg_id);
        public event PropertyGridUpdateCheckBox PGUpdateCheckBoxInActiveGraphic;

        /// <summary>
        /// Raised before the grid refreshes and before AGUpdateAllObjects, so a handler sees the
        /// change first.
        /// </summary>
        public delegate void PropertyGridItemValueChange(object sender, PropertyValueChangedEventArgs e);
        public event PropertyGridItemValueChange PGItemValueChange;

        /// <summary>
        /// Raised after a grid edit and after a successful value set through
        /// SetCheckBoxPGItemValue.
        /// </summary>
        public delegate void AGUpdateAllObjectsDelegate();
        public event AGUpdateAllObjectsDelegate AGUpdateAllObjects;

        /// <summary>
        /// The returned count decides the active-graphic menu item in every popup: below 1 hides
        /// it, 1 or more shows it.
        /// </summary>
        public delegate int AGCountOfPictureDelegate();
        public event AGCountOfPictureDelegate AGCountOfPicture;

        /// <summary>
        /// Relayed with the grid's own sender and arguments, after the active-graphic events for
        /// the selection change have been raised.
        /// </summary>
        public delegate void SelectedGridItemChanged(object sender, SelectedGridItemChangedEventArgs e);
        public event SelectedGridItemChanged SelectedGIChanged;

        /// <summary>
        /// Both relay the grid's register page requests; with no subscriber the answer given back
        /// to the grid is false.
        /// </summary>
        public event BooleanEventHandler NextRegisterPage;
        public event BooleanEventHandler PrevRegisterPage;

        /// <summary>
        /// Raised when a lock box flips a property; the name is the descriptor Name kept in the box
        /// Tag, readOnly is the new state.
        /// </summary>
        public delegate void CheckBoxState(string nameOfPropertyComands, bool readOnly);
        public event CheckBoxState CheckBoxStateChanged;

        /// <summary>
        /// Receives a property row whose parent is not a property, or each direct property row of a
        /// selected category, one event per row.
        /// </summary>
        public delegate void AddToQuickInput(object sender, GridItem item);
        public event AddToQuickInput ToQuickInput;

        /// <summary>
        /// row is the index of the entry in the grid's entry collection, and the sender is that
        /// grid item itself.
        /// </summary>
        public delegate void RemoveFromQuickInput(object sender, int row);
        public event RemoveFromQuickInput FromQuickInput;

        /// <summary>
        /// The answer picks the menu in SetContextMenu: -1 (also used when there is no subscriber)
        /// gives ContextMenu3, 0 gives ContextMenu1, 1 gives ContextMenu2; any other value leaves
        /// the current menu in place.
        /// </summary>
        public delegate int  QueryQuickInput(object sender);
        public event QueryQuickInput IsQuickInput;

        public delegate void SwitchToNormalInput(object sender);
        public event SwitchToNormalInput NormalInput;

        public delegate void SwitchToQuickInput(object sender);
        public event SwitchToQuickInput QuickInput;

        /// <summary>
        /// Receives the wished help visibility, the negation of the grid's current HelpVisible.
        /// </summary>
        public delegate void PGHelpVisibilityChangedDelegate(bool visible);
        public event PGHelpVisibilityChangedDelegate PGHelpVisibilityChanged;

        /// <summary>
        /// Called with false when a menu pops up, its result setting the check mark, and with true
        /// when the menu item is clicked.
        /// </summary>
        public delegate bool PGActGraphicVisibilityChangeDelegate(bool statuschange);
        public event PGActGraphicVisibilityChangeDelegate PGActGraphicVisibilityChange;

        /// <summary>
        /// ExistFunctionToolbar gets the quick-step menu item as sender when a menu opens;
        /// ChangeVisibilityFunctionToolbar is raised with a null sender when that item is clicked.
        /// </summary>
        public event EventHandler ExistFunctionToolbar;
        public event EventHandler ChangeVisibilityFunctionToolbar;

        /// <summary>
        /// Gives the inner grid itself; changes made through it do not move buttons or lock boxes
        /// until one of the refresh paths here runs.
        /// </summary>
        public Dormebex.UserControl.NemPropertyPage.NemPG_PropertyGrid PropGrid
        {
            get
            {
                return propertyGrid1;
            }
        }

        /// <summary>
        /// Sets only the grid height; the docked panel and the overlays are not moved.
        /// </summary>
        public void SetPropertyGridHeight(int h)
        {
            propertyGrid1.Height = h;
        }

        /// <summary>
        /// The docked bottom panel; it starts hidden and is given a height of 29 whenever
        /// AlowChangeReadOnly is set.
        /// </summary>
        public System.Windows.Forms.TableLayoutPanel TableLPanel
        {
            get
            {
                return tableLayoutPanel1;
            }
        }

        /// <summary>
        /// Size of the command button pool; UpdateButtons uses slots from 0 upward, one per command
        /// entry of the selected row.
        /// </summary>
        static int countBtn = 10;
        /// <summary>
        /// Images for the command buttons; a command's ImageKey is used as an index into this list,
        /// so the add order in the constructor fixes which key shows which picture.
        /// </summary>
        private System.Windows.Forms.ImageList ilFunction11x11;
        /// <summary>
        /// Holds a single image, used instead of the 11x11 list when a command's ImageKey is 3.
        /// </summary>
        private System.Windows.Forms.ImageList ilFunction12x12;
        /// <summary>
        /// Button-styled check boxes reused for every row; each Tag holds its slot index, which is
        /// also the command index passed to RunEvent.
        /// </summary>
        private System.Windows.Forms.CheckBox[] btnFunktion;
        private System.Windows.Forms.ToolTip btnToolTip;
        private Dormebex.UserControl.NemPropertyPage.NemPG_PropertyGrid propertyGrid1;
        private System.Windows.Forms.TableLayoutPanel tableLayoutPanel1;
        /// <summary>
        /// One slot per entry of the grid entry collection, null where the property shows no lock
        /// box; rebuilt by CreateCheckBoxs.
        /// </summary>
        private System.Windows.Forms.CheckBox[] checkBox;
        /// <summary>
        /// Cleared while code sets Checked on the lock boxes so BasePG_Ctrl_CheckStateChanged does
        /// not write read-only flags back; set again afterwards.
        /// </summary>
        private bool bCheckStateChanged;
        /// <summary>
        /// Backing field for AlowChangeReadOnly; false until set, so no lock boxes are made by
        /// default.
        /// </summary>
        private bool bAlowChangeReadOnly;
        private ContextMenu ContextMenu1;
        private MenuItem menuItem_AddToQuickInput;
        private MenuItem menuItem_QuickInput;
        private ContextMenu ContextMenu2;
        private MenuItem menuItem_RemoveFromQuickInput;
        private MenuItem menuItem_NormalInput;
        private ContextMenu ContextMenu3;
        private MenuItem menuItem_Separator;
        private MenuItem menuItem_ActGraphic;
        private MenuItem menuItem_QuickStep;
        private MenuItem menuItem_Description;

        /// <summary>
        /// Builds the designer parts, empties the control collection and refills it in a set order:
        /// the hidden command buttons, then the grid, then the bottom panel.
        /// </summary>
        public BasePG_Ctrl()
		{

			// Erforderlich für die Windows Form-Designerunterstützung
			//
			InitializeComponent();

            this.SuspendLayout();

            propertyGrid1.DefaultInitialization();

            //buttons löschen
            this.Controls.Clear();

            // Row height of the grid, used as button height so each button is as tall as one grid
            // row.
            int h = propertyGrid1.RowHeight();

            ilFunction12x12 = new ImageList();
            ilFunction12x12.ImageSize = new System.Drawing.Size(12, 12);
            // A 3-dot bitmap is asked for from the graphic resources in the control colour; the
            // GDI handle is freed once the Image has been made from it, and the embedded bitmap is
            // used when no handle comes back.
            IntPtr hBitmap = IntPtr.Zero;
            hBitmap = NemAll_GrResources.getGDIBitmap(GrResourcesType.GRRES_VW_3DOTMENU, System.Drawing.SystemColors.Control);
            if (hBitmap != IntPtr.Zero)
            {
                ilFunction12x12.Images.Add(Image.FromHbitmap(hBitmap));
                gdi32.DeleteObject(hBitmap);
            }
            else
            {
                ilFunction12x12.Images.Add(Image.FromStream(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("res.PG_3Dot.bmp")));
            }

            ilFunction11x11 = new ImageList();
            ilFunction11x11.ImageSize = new System.Drawing.Size(11, 11);
            // White pixels are drawn transparent in every image of this list.
            ilFunction11x11.TransparentColor = System.Drawing.Color.White;

            // Order matters: ImageKey 0 is NumUpDown, 1 Plus, 2 Minus, 3 the 3-dot image, 4 and 5
            // the left and right arrows, and so on down the list, so new images belong at the end.
            ilFunction11x11.Images.Add(Image.FromStream(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("res.NumUpDown.bmp")));
            ilFunction11x11.Images.Add(Image.FromStream(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("res.PG_Plus.bmp")));
            ilFunction11x11.Images.Add(Image.FromStream(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("res.PG_Minus.bmp")));
            ilFunction11x11.Images.Add(Image.FromStream(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("res.PG_3Dot.bmp")));
            ilFunction11x11.Images.Add(Image.FromStream(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("res.PG_ArrowLeft.bmp")));
            ilFunction11x11.Images.Add(Image.FromStream(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("res.PG_ArrowRight.bmp")));
            ilFunction11x11.Images.Add(Image.FromStream(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("res.PG_Mirror.bmp")));
            ilFunction11x11.Images.Add(Image.FromStream(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("res.PG_AllOk.bmp")));
            ilFunction11x11.Images.Add(Image.FromStream(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("res.PG_Overtake.bmp")));
            ilFunction11x11.Images.Add(Image.FromStream(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("res.PG_Winkel.bmp")));
            ilFunction11x11.Images.Add(Image.FromStream(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("res.PG_Schwerpunkt.bmp")));
            ilFunction11x11.Images.Add(Image.FromStream(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("res.PG_3Points.bmp")));
            ilFunction11x11.Images.Add(Image.FromStream(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("res.PG_Revert.bmp")));
            ilFunction11x11.Images.Add(Image.FromStream(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("res.PG_2Points.bmp")));
            ilFunction11x11.Images.Add(Image.FromStream(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("res.PG_1Point.bmp")));

            ilFunction11x11.Images.Add(Image.FromStream(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("res.Oberkante1.bmp")));
            ilFunction11x11.Images.Add(Image.FromStream(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("res.Oberkante2.bmp")));
            ilFunction11x11.Images.Add(Image.FromStream(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("res.Oberkante3.bmp")));
            ilFunction11x11.Images.Add(Image.FromStream(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("res.Oberkante4.bmp")));
            ilFunction11x11.Images.Add(Image.FromStream(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("res.Oberkante5.bmp")));
            ilFunction11x11.Images.Add(Image.FromStream(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("res.Oberkante6.bmp")));
            ilFunction11x11.Images.Add(Image.FromStream(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("res.Unterkante1.bmp")));
            ilFunction11x11.Images.Add(Image.FromStream(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("res.Unterkante2.bmp")));
            ilFunction11x11.Images.Add(Image.FromStream(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("res.Unterkante3.bmp")));
            ilFunction11x11.Images.Add(Image.FromStream(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("res.Unterkante4.bmp")));
            ilFunction11x11.Images.Add(Image.FromStream(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("res.Unterkante5.bmp")));
            ilFunction11x11.Images.Add(Image.FromStream(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("res.Unterkante6.bmp")));

            ilFunction11x11.Images.Add(Image.FromStream(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("res.Anpassung1.bmp")));
            ilFunction11x11.Images.Add(Image.FromStream(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("res.Anpassung2.bmp")));
            ilFunction11x11.Images.Add(Image.FromStream(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("res.Anpassung3.bmp")));

            ilFunction11x11.Images.Add(Image.FromStream(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("res.Additional_input.bmp")));


            btnToolTip = new ToolTip();
            btnFunktion = new CheckBox[countBtn];
            for (int i = 0; i < countBtn; i++)
            {
                //button
                btnFunktion[i] = new CheckBox();
                btnFunktion[i].Appearance = System.Windows.Forms.Appearance.Button;
                btnFunktion[i].AutoCheck = false;
                btnFunktion[i].Checked = false;
                btnFunktion[i].BackColor = System.Drawing.SystemColors.Control;
                btnFunktion[i].FlatAppearance.BorderColor = System.Drawing.SystemColors.ControlDark;
                btnFunktion[i].FlatAppearance.CheckedBackColor = System.Drawing.SystemColors.ControlLightLight;
                btnFunktion[i].FlatStyle = System.Windows.Forms.FlatStyle.Flat;
                btnFunktion[i].ForeColor = System.Drawing.SystemColors.ControlText;
                // Width is the system vertical scroll bar arrow height, which
                // SetRectangleForButton also uses as the step between buttons.
                btnFunktion[i].Size = new System.Drawing.Size(System.Windows.Forms.SystemInformation.VerticalScrollBarArrowHeight, h);
                btnFunktion[i].Name = "btnFunktion";
                btnFunktion[i].Click += new System.EventHandler(btnFunktion_Click);
                btnFunktion[i].Tag = i;
                btnFunktion[i].Visible = false;
                btnFunktion[i].TabStop = false;
                btnFunktion[i].Enabled = true;
                btnToolTip.SetToolTip(btnFunktion[i], "");
                this.Controls.Add(btnFunktion[i]);
            }
            // Same add order as at the end of CreateCheckBoxs: the grid follows the buttons, the
            // panel follows the grid.
            this.Controls.Add(propertyGrid1);
            this.Controls.Add(tableLayoutPanel1);

            this.ResumeLayout();
		}

        /// <summary>
        /// Gets or sets the image list source used to paint the PropertyGrid command buttons.
        /// </summary>
        public ImageList ExButtonImageList
        {
            get
            {
                return this.ilFunction11x11;
            }

            // A new list takes effect the next time UpdateButtons assigns images; buttons already
            // shown keep the old list until then.
            set
            {
                this.ilFunction11x11 = value;
            }
        }

        /// <summary>
        /// Hidden from the designer property window. The placement code for buttons and lock boxes
        /// reads this to decide whether to allow for the lock-box column.
        /// </summary>
        [System.ComponentModel.Browsable(false)]
        public bool AlowChangeReadOnly
        {
            get
            {
                return bAlowChangeReadOnly;
            }
            set
            {
                bAlowChangeReadOnly = value;
                // Checkbox mode reserves a column one row height wide on the left for the lock
                // boxes. The grid is moved right by that width; the bottom panel is docked (29 high).
                if (bAlowChangeReadOnly)
                {
                    propertyGrid1.Location = new System.Drawing.Point(0, 0);
                    // Example: with row height 16 and a control 300 by 200, the grid becomes 284
                    // by 200 at x 16 and the panel 284 by 29.
                    int h = propertyGrid1.RowHeight();
                    propertyGrid1.Location = new System.Drawing.Point(h, 0);
                    propertyGrid1.Size = new System.Drawing.Size(this.Size.Width - h, this.Size.Height);
                    tableLayoutPanel1.Size = new System.Drawing.Size(this.Width - h, 29);
                }
                else
                {
                    propertyGrid1.Location = new System.Drawing.Point(0, 0);
                    propertyGrid1.Width = this.Width;
                    propertyGrid1.Height = this.Height;
                    tableLayoutPanel1.Size = new System.Drawing.Size(this.Width, 29);
                }
                // Every set also reselects the context menu from the IsQuickInput answer.
                SetContextMenu();
            }
        }

		/// <summary>
		/// Host handler first, then the grid redraw, then the request to update all objects of the
		/// graphic.
		/// </summary>
		private void propertyGrid1_PropertyValueChanged( object s , System.Windows.Forms.PropertyValueChangedEventArgs e)
		{
            if (PGItemValueChange != null)
                PGItemValueChange.Invoke(this, e);

            propertyGrid1.Refresh();

            if (AGUpdateAllObjects != null)
                AGUpdateAllObjects.Invoke();
        }

		/// <summary>
		/// First pushes the value of the row being left to the active graphic, then announces the
		/// newly selected row, relays the event and finally places the command buttons for the new
		/// row.
		/// </summary>
		private void propertyGrid1_SelectedGridItemChanged(object sender, System.Windows.Forms.SelectedGridItemChangedEventArgs e)
		{
            // The old selection is used so a value just edited in that row reaches the graphic;
            // when there was none, the new row's value is sent.
            GridItem changeignoreitem = e.OldSelection;
            if (changeignoreitem == null)
                changeignoreitem = e.NewSelection;
            if (changeignoreitem.PropertyDescriptor != null)
            {
                if (changeignoreitem.PropertyDescriptor is DynamicPropertyDescriptor)
                {
                    DynamicPropertyDescriptor pd = (DynamicPropertyDescriptor)changeignoreitem.PropertyDescriptor;
                    // Nothing is sent unless the descriptor names a text target and the event has
                    // a subscriber.
                    if (pd.TextActiv_svgID != string.Empty && PGUpdateTextInActiveGraphic != null)
                    {
                        string text = (changeignoreitem.Value == null) ? String.Empty : changeignoreitem.Value.ToString();
                        // Dimension values are formatted by their converter; a value that is not a
                        // double is formatted as 0.0.
                        if (changeignoreitem.PropertyDescriptor.Converter is Converter_Dimension)
                        {
                            double value = 0.0;
                            if (changeignoreitem.Value is double)
                                value = (double)changeignoreitem.Value;
                            object tmp = changeignoreitem.PropertyDescriptor.Converter.ConvertTo(null, null, value, System.Type.GetType("System.String"));
                            if (tmp is string)
                                text = (string)tmp;
                        }
                        // Rows under manual control still compute the text but do not send it.
                        if (!pd.TextActiv_ManualControl)
                            PGUpdateTextInActiveGraphic.Invoke(this, pd.TextActiv_svgID, pd.TextActiv_TextID, text, pd.SvgID);
                    }
                    // Check-box targets are handled independently of the text target, so one row
                    // can raise both events.
                    if (pd.CheckBox_svgID != string.Empty && PGUpdateCheckBoxInActiveGraphic != null)
                    {
                        int value = -1;
                        if (changeignoreitem.Value != null)
                        {
                            if ((bool)changeignoreitem.Value)
                                value = 1;
                            else
                                value = 0;
                        }
                        int rovalue = -1;
                        PGUpdateCheckBoxInActiveGraphic.Invoke(pd.CheckBox_svgID, pd.CheckBox_boxID, value, rovalue, pd.SvgID);
                    }
                }
            }

            #region Aktiv machen
            // The descriptor of the new row is fetched through GetDynamicPropertyDescriptor; rows
            // for which it gives null raise no PGSelectedtemChange.
            GridItem ngridItem = e.NewSelection;
            if (ngridItem.PropertyDescriptor != null)
            {
                DynamicPropertyDescriptor pd = propertyGrid1.GetDynamicPropertyDescriptor(ngridItem);
                if (pd != null)
                {
                    if (PGSelectedtemChange != null)
                        PGSelectedtemChange.Invoke(this, pd.SvgID, pd.ActiveSvgFile);
                }
            }

            #endregion


            if (SelectedGIChanged != null)
                SelectedGIChanged.Invoke(sender, e);

            // Buttons follow the new row, not the one being left.
            UpdateButtons(ngridItem);
        }

        /// <summary>
        /// Depth-first search from rootgi for the first item whose descriptor has the given SvgID.
        /// On a hit the item's ancestors are expanded, it is selected and its value is converted to
        /// a string into wert, with the item itself as converter context; true stops the search at
        /// every level above.
        /// </summary>
        private bool FindGridItemAndSelect(System.Windows.Forms.GridItem rootgi, string svgid, ref string wert)
        {
            DynamicPropertyDescriptor pd = propertyGrid1.GetDynamicPropertyDescriptor(rootgi);
            if (pd != null && pd.SvgID == svgid)
            {
                ExpandParent(rootgi);
                rootgi.Select();
                wert = (string)rootgi.PropertyDescriptor.Converter.ConvertTo((ITypeDescriptorContext)rootgi, null, rootgi.Value, typeof(String));
                if (pd.SvgID != svgid)
                    wert = null;
                return true;
            }
            else
            {
                foreach (GridItem gi in rootgi.GridItems)
                {
                    if (FindGridItemAndSelect(gi, svgid, ref wert))
                        return true;
                }
            }
            return false;
        }

        /// <summary>
        /// Walks up from rootgi until it reaches the root or an item contained in the grid's entry
        /// collection; on the way back each expandable parent that is collapsed is expanded, the
        /// outermost one first, because the recursive call runs before the parent is expanded.
        /// </summary>
        private void ExpandParent(System.Windows.Forms.GridItem rootgi)
        {
            if (rootgi.GridItemType != System.Windows.Forms.GridItemType.Root)
            {
                bool topmost = false;
                GridItemCollection entrys = propertyGrid1.GetGridEntryCollection();
                if (entrys != null)
                {
                    for (int i = 0; i < entrys.Count; i++)
                    {
                        if (entrys[i].Equals(rootgi))
                            topmost = true;
                    }

                }
                if (!topmost)
                {
                    ExpandParent(rootgi.Parent);
                    if (rootgi.Parent.Expandable)
                    {
                        if (!rootgi.Parent.Expanded)
                            rootgi.Parent.Expanded = true;
                    }
                }
            }
        }

        /// <summary>
        /// Same depth-first search as FindGridItemAndSelect but without selecting, expanding or
        /// reading a value.
        /// </summary>
        private bool FindGridItem(System.Windows.Forms.GridItem rootgi, string svgid)
        {
            DynamicPropertyDescriptor pd = propertyGrid1.GetDynamicPropertyDescriptor(rootgi);
            if (pd != null && pd.SvgID == svgid)
            {
                return true;
            }
            else
            {
                foreach (GridItem gi in rootgi.GridItems)
                {
                    if (FindGridItem(gi, svgid))
                        return true;
                }
            }
            return false;
        }

        /// <summary>
        /// Returns the value text of the item with the given SvgID after selecting it, or an empty
        /// string when nothing is selected or no item matches. The search starts from the root
        /// reached by climbing from the current selection, so a grid with no selection is never
        /// searched.
        /// </summary>
        public string SelectPgItem(string svgid)
        {
            string wert = string.Empty;

            GridItem gi = propertyGrid1.SelectedGridItem;
            if (gi == null)
                return wert;
            while (gi.Parent != null)//go to top to search all gridItems
                gi = gi.Parent;
            if (gi != null)
                FindGridItemAndSelect(gi, svgid, ref wert);
            return wert;
        }

        /// <summary>
        /// True only if some item under the root has the SvgID; with no selection it is false
        /// without any search.
        /// </summary>
        public  bool FindPgItem(string svgid)
        {
            bool bItemfunden = false;

            GridItem gi = propertyGrid1.SelectedGridItem;
            if (gi == null)
                return bItemfunden;
            while (gi.Parent != null)//go to top to search all gridItems
                gi = gi.Parent;
            if (gi != null)
                bItemfunden = FindGridItem(gi, svgid);
            return bItemfunden;
        }



        /// <summary>
        /// Converts wert with the matching item's converter and writes it; nothing happens when
        /// nothing is selected or no item matches.
        /// </summary>
        public void SetPGItemValue(string svg_id, string wert)
        {
            GridItem gi = propertyGrid1.SelectedGridItem;
            if (gi == null)
                return;
            while (gi.Parent != null)//go to top to search all gridItems
                gi = gi.Parent;
            if (gi != null)
                FindGridItemAndSetValue(gi, svg_id, wert);
        }

        /// <summary>
        /// On the first item whose SvgID matches, selects it, converts wert from a string and sets
        /// it on the grid's selected objects, then fully refreshes. A failed conversion or set
        /// shows a localized input-format error instead; either way true is returned, so the search
        /// ends at the first match.
        /// </summary>
        private bool FindGridItemAndSetValue(  System.Windows.Forms.GridItem rootgi, string svgid, string wert)
        {
            DynamicPropertyDescriptor pd = propertyGrid1.GetDynamicPropertyDescriptor(rootgi);
            PropertyDescriptor dynpd = rootgi.PropertyDescriptor;

            if (dynpd != null && pd != null && pd.SvgID == svgid)
            {
                rootgi.Select();
                try
                {
                    object val = rootgi.PropertyDescriptor.Converter.ConvertFrom((ITypeDescriptorContext)rootgi, null, wert);
                    dynpd.SetValue(propertyGrid1.SelectedObjects, val);
                    propertyGrid1.PropertyGridFullRefresh();
                }
                catch
                {
                    MessageBoxButtons messageBoxButton = MessageBoxButtons.OK;
                    string caption = HelpStringTbl.DordaVik_StrTable.GetString("IDS_ALLG_FEHLER");
                    string message = HelpStringTbl.DordaVik_StrTable.GetString("IDS_ALLG_FEHLER_EINGABEFORMAT");
                    MessageBoxIcon icon = MessageBoxIcon.Error;
                    MessageBox.Show(this, message, caption, messageBoxButton, icon);
                }
                return true;
            }
            else
            {
                foreach (GridItem gi in rootgi.GridItems)
                {
                    if (FindGridItemAndSetValue(gi, svgid, wert))
                        return true;
                }
            }

            return false;
        }



        /// <summary>
        /// Like SetPGItemValue, but the item is found by its CheckBox_boxID.
        /// </summary>
        public void SetCheckBoxPGItemValue(string chboxID, string wert)
        {
            GridItem gi = propertyGrid1.SelectedGridItem;
            if (gi == null)
                return;
            while (gi.Parent != null)//go to top to search all gridItems
                gi = gi.Parent;
            if (gi != null)
                FindCheckBoxGridItemAndSetValue(gi, chboxID, wert);
        }

        /// <summary>
        /// Same flow as FindGridItemAndSetValue, matched on CheckBox_boxID; a successful set also
        /// raises AGUpdateAllObjects.
        /// </summary>
        private bool FindCheckBoxGridItemAndSetValue(System.Windows.Forms.GridItem rootgi, string chboxID, string wert)
        {
            DynamicPropertyDescriptor pd = propertyGrid1.GetDynamicPropertyDescriptor(rootgi);
            PropertyDescriptor dynpd = rootgi.PropertyDescriptor;

            if (dynpd != null && pd != null && pd.CheckBox_boxID == chboxID)
            {
                rootgi.Select();
                try
                {
                    object val = rootgi.PropertyDescriptor.Converter.ConvertFrom((ITypeDescriptorContext)rootgi, null, wert);
                    dynpd.SetValue(propertyGrid1.SelectedObjects, val);
                    propertyGrid1.PropertyGridFullRefresh();
                    if (AGUpdateAllObjects != null)
                        AGUpdateAllObjects.Invoke();
                }
                catch
                {
                    MessageBoxButtons messageBoxButton = MessageBoxButtons.OK;
                    string caption = HelpStringTbl.DordaVik_StrTable.GetString("IDS_ALLG_FEHLER");
                    string message = HelpStringTbl.DordaVik_StrTable.GetString("IDS_ALLG_FEHLER_EINGABEFORMAT");
                    MessageBoxIcon icon = MessageBoxIcon.Error;
                    MessageBox.Show(this, message, caption, messageBoxButton, icon);
                }
                return true;
            }
            else
            {
                foreach (GridItem gi in rootgi.GridItems)
                {
                    if (FindCheckBoxGridItemAndSetValue(gi, chboxID, wert))
                        return true;
                }
            }

            return false;
        }

        private bool propertyGrid1_NextRegisterPage(object sender, EventArgs e)
        {
            return (NextRegisterPage != null) ? NextRegisterPage.Invoke(sender, e) : false;
        }

        private bool propertyGrid1_PrevRegisterPage(object sender, EventArgs e)
        {
            return (PrevRegisterPage != null) ? PrevRegisterPage.Invoke(sender, e) : false;
        }

        /// <summary>
        /// A new object set replaces the rows, so buttons are hidden and lock boxes rebuilt;
        /// buttons come back on the next selection change or refresh.
        /// </summary>
        private void propertyGrid1_SelectedObjectsChanged(object sender, EventArgs e)
        {
            //Buttons
            for (int i = 0; i < countBtn; i++)
            {
                btnFunktion[i].Visible = false;
            }
            CreateCheckBoxs();
        }

        /// <summary>
        /// For callers after they changed the grid: redraws the view, places buttons for the
        /// selected row and rebuilds the lock boxes.
        /// </summary>
        public virtual void OnPropertyGridViewRefresh()
        {
            propertyGrid1.PropertyGridView.Refresh();
            UpdateButtons(propertyGrid1.SelectedGridItem);
            CreateCheckBoxs();
        }

        /// <summary>
        /// Refreshes, lets the grid expand the item given by the two order numbers, then places
        /// buttons and lock boxes again for the changed rows.
        /// </summary>
        public virtual void OnExpandGridItem(int category_otder, int property_otder)
        {
            propertyGrid1.Refresh();
            propertyGrid1.OnExpandGridItem(category_otder, property_otder);
            UpdateButtons(propertyGrid1.SelectedGridItem);
            CreateCheckBoxs();
        }

        //PropertyGrid Refresh
        private void propertyGrid1_NemPG_Refresh()
        {
            // Raised by the grid after its own refresh; rows may have moved, so both overlays are
            // redone.
            UpdateButtons(propertyGrid1.SelectedGridItem);
            CreateCheckBoxs();
        }

        /// <summary>
        /// Hooks the inner view and scroll bar events that move the overlays; menu texts are loaded
        /// from the string table only outside the designer.
        /// </summary>
        private void BasePG_Ctrl_Load(object sender, EventArgs e)
        {
            propertyGrid1.PropertyGridView.MouseMove += new MouseEventHandler(PropertyGridView_MouseMove);
            propertyGrid1.PropertyGridView.Click += new EventHandler(PropertyGridView_Click);
            propertyGrid1.PropertyGridView.DoubleClick += new EventHandler(PropertyGridView_DoubleClick);
            propertyGrid1.PropertyGridScrollBar.Scroll += new ScrollEventHandler(PropertyGridScrollBar_Scroll);
            propertyGrid1.PropertyGridScrollBar.ValueChanged += new EventHandler(PropertyGridScrollBar_ValueChanged);
            propertyGrid1.PropertyGridScrollBar.VisibleChanged += new EventHandler(PropertyGridScrollBar_VisibleChanged);
            propertyGrid1.PropertyGridView.GotFocus += new EventHandler(PropertyGridView_GotFocus);

            //***_Menuitems_***
            if (!DesignMode)
                InitContextMenu();

        }

        /// <summary>
        /// Texts are set by position: slots 0 and 1 of ContextMenu1 and ContextMenu2 are the items
        /// the designer gave those indices.
        /// </summary>
        private void InitContextMenu()
        {
            #region ContextMenu1 & ContextMenu2
            if (ContextMenu1 != null)
            {
                ContextMenu1.MenuItems[0].Text = HelpStringTbl.DordaVik_StrTable.GetString("ContextMenu.AddToQuickInput");
                ContextMenu1.MenuItems[1].Text = HelpStringTbl.DordaVik_StrTable.GetString("ContextMenu.SwitchToQuickInput");
            }
            //----------------------------------------------------------------
            if (ContextMenu2 != null)
            {
                ContextMenu2.MenuItems[0].Text = HelpStringTbl.DordaVik_StrTable.GetString("ContextMenu.RemoveFromQuickInput");
                ContextMenu2.MenuItems[1].Text = HelpStringTbl.DordaVik_StrTable.GetString("ContextMenu.SwitchToNormalInput");
            }
            #endregion
            //---------------------------------------------------------------------------------------------------------------------

            menuItem_ActGraphic.Text = HelpStringTbl.DordaVik_StrTable.GetString("ContextMenu.ActiveGraphic");
            menuItem_Description.Text = HelpStringTbl.DordaVik_StrTable.GetString("ContextMenu.Description");
            menuItem_QuickStep.Text = HelpStringTbl.DordaVik_StrTable.GetString("ContextMenu.QuickStep");
        }

        /// <summary>
        /// For answers 0 and 1 the separator, active-graphic, description and quick-step items are
        /// added to the chosen menu after its own two items.
        /// </summary>
        private void SetContextMenu()
        {
            int result = -1;
            if (IsQuickInput != null)
                result = IsQuickInput.Invoke(this);
            switch (result)
            {
                case -1:
                    this.ContextMenu = ContextMenu3;
                    break;
                case 0:
                    this.ContextMenu = ContextMenu1;
                    this.ContextMenu.MenuItems.Add(menuItem_Separator);
                    this.ContextMenu.MenuItems.Add(menuItem_ActGraphic);
                    this.ContextMenu.MenuItems.Add(menuItem_Description);
                    this.ContextMenu.MenuItems.Add(menuItem_QuickStep);
                    break;
                case 1:
                    this.ContextMenu = ContextMenu2;
                    this.ContextMenu.MenuItems.Add(menuItem_Separator);
                    this.ContextMenu.MenuItems.Add(menuItem_ActGraphic);
                    this.ContextMenu.MenuItems.Add(menuItem_Description);
                    this.ContextMenu.MenuItems.Add(menuItem_QuickStep);
                    break;
            }
        }

        /// <summary>
        /// Passes GotFocus as true, which lets buttons show even when the grid's own button is not
        /// visible yet.
        /// </summary>
        private void PropertyGridView_GotFocus(object sender, EventArgs e)
        {
            UpdateButtons(propertyGrid1.SelectedGridItem, true);
        }

        /// <summary>
        /// Only a click the grid reports inside its outline area redoes the overlays; other clicks
        /// leave them as they are.
        /// </summary>
        private void PropertyGridView_Click(object sender, EventArgs e)
        {
            Point pos = propertyGrid1.PropertyGridView.PointToClient(System.Windows.Forms.Control.MousePosition);
            if (propertyGrid1.OutlineRectContains(pos.X, pos.Y))
            {
                UpdateButtons(propertyGrid1.SelectedGridItem);
                CreateCheckBoxs();
            }
        }

        /// <summary>
        /// Likewise, only a double click the grid reports inside a label redoes the overlays.
        /// </summary>
        private void PropertyGridView_DoubleClick(object sender, EventArgs e)
        {
            Point pos = propertyGrid1.PropertyGridView.PointToClient(System.Windows.Forms.Control.MousePosition);
            if (propertyGrid1.LabelRectContains(pos.X, pos.Y))
            {
                UpdateButtons(propertyGrid1.SelectedGridItem);
                CreateCheckBoxs();
            }
        }

        /// <summary>
        /// Scrolling moves rows, so buttons and lock boxes are placed again; the Scroll handler
        /// below does the same work.
        /// </summary>
        private void PropertyGridScrollBar_ValueChanged(object sender, EventArgs e)
        {
            UpdateButtons(propertyGrid1.SelectedGridItem);
            UpdateCheckBoxsPosition();
        }

        /// <summary>
        /// Lock boxes sit at x 0 and keep their place here, so only the buttons are redone.
        /// </summary>
        private void PropertyGridScrollBar_VisibleChanged(object sender, EventArgs e)
        {
            UpdateButtons(propertyGrid1.SelectedGridItem);
        }

        private void PropertyGridScrollBar_Scroll(object sender, ScrollEventArgs e)
        {
            UpdateButtons(propertyGrid1.SelectedGridItem);
            UpdateCheckBoxsPosition();
        }

        /// <summary>
        /// Buttons are redone on mouse move only while the grid's GetFlag4 gives true.
        /// </summary>
        private void PropertyGridView_MouseMove(object sender, MouseEventArgs e)
        {
            if (propertyGrid1.GetFlag4())
                UpdateButtons(propertyGrid1.SelectedGridItem);
        }

        /// <summary>
        /// A size change moves the row rectangles, so both overlays are placed again.
        /// </summary>
        private void BasePG_Ctrl_Resize(object sender, EventArgs e)
        {
            UpdateButtons(propertyGrid1.SelectedGridItem);
            UpdateCheckBoxsPosition();
        }

        /// <summary>
        /// Runs the command of the clicked button for the selected row. All buttons are hidden
        /// first, the command runs, a value-changed event is raised with the value from before the
        /// command, focus returns to the grid and UpdateButtons shows the buttons again.
        /// </summary>
        private void btnFunktion_Click(object sender, EventArgs e)
        {
            GridItem gridItem = propertyGrid1.SelectedGridItem;
            if (gridItem == null)
                return;
            //Info: pd.Instanz geht nur bei der SPC - PG
            DynamicPropertyDescriptor pd = propertyGrid1.GetDynamicPropertyDescriptor(gridItem);
            if (pd == null || pd.Instance == null)
                return;

            if (sender is CheckBox)
            {
                int i;
                for (i = 0; i < countBtn; i++)
                {
                    btnFunktion[i].Visible = false;
                }
                int pos = 0;
                // pos tells which half was hit: 1 for the upper half, 2 for the lower. Example:
                // with a 16-pixel high button, a click at y 5 gives 1 and one at y 8 gives 2,
                // because 8 is not below 8.0.
                if (((CheckBox)sender).PointToClient(System.Windows.Forms.Control.MousePosition).Y < ((CheckBox)sender).ClientSize.Height / 2.0)
                    pos = 1;
                else
                    pos = 2;

                Property_Edit_EventArgs eventArgs = null;
                // Several selected objects are passed as the array, a single one as the object.
                if (propertyGrid1.SelectedObjects.Length > 1)
                    eventArgs = new Property_Edit_EventArgs(gridItem, propertyGrid1.SelectedObjects, pos);
                else
                    eventArgs = new Property_Edit_EventArgs(gridItem, propertyGrid1.SelectedObject, pos);
                // Value before the command, kept as the old value for the
                // PropertyValueChangedEventArgs raised after it.
                object value = gridItem.Value;

                // The button Tag is the index of the command in the row's command set.
                pd.Instance.UITypeEditorExCommands[pd.Name].RunEvent((int)((CheckBox)sender).Tag, sender, eventArgs);

                propertyGrid1.__OnPropertyValueChanged(new PropertyValueChangedEventArgs(gridItem, value));

                propertyGrid1.Focus();
            
                UpdateButtons(propertyGrid1.SelectedGridItem);
            }
        }

        private void UpdateButtons(GridItem pgitem)
        {
            UpdateButtons(pgitem, false);
        }

        /// <summary>
        /// Hides all buttons, then shows one per command entry of the row, right to left from the
        /// value column's right edge. Any early return leaves every button hidden: no item, a row
        /// that is not a property, no dynamic descriptor, a read-only row, no commands, a row out
        /// of view, or a row needing the grid's own button while that button is hidden and the call
        /// did not come from focus.
        /// </summary>
        private void UpdateButtons(GridItem pgitem, bool GotFocus)
        {
            if (btnFunktion == null) return;

            int i;
            for (i = 0; i < countBtn; i++)
            {
                btnFunktion[i].Visible = false;
            }

            if (pgitem == null)
                return;

            if (pgitem.GridItemType == GridItemType.Property)
            {
                Control PropertyGridView = propertyGrid1.PropertyGridView;
                Control GridViewEdit = propertyGrid1.GridViewEdit;

                if (pgitem.PropertyDescriptor == null)
                    return;

                DynamicPropertyDescriptor pd = propertyGrid1.GetDynamicPropertyDescriptor(pgitem);
                if (pd == null) return;
                if (pd.IsReadOnly)
                    return;

                if (PropertyGridView != null && GridViewEdit != null && pd.Instance.UITypeEditorExCommands[pd.Name] != null)
                {
                    bool needsPGButton = propertyGrid1.NeedsPGButton(pgitem);

                    if (needsPGButton)
                    {
                        if ((!GotFocus) && (!propertyGrid1.IsPGButtonVisible()))
                            return;
                    }

                    UITypeEditorExCommand cmds = pd.Instance.UITypeEditorExCommands[pd.Name];

                    int splitterX = propertyGrid1.GetSplitterLocation();

                    int row = propertyGrid1.GetRowFromGridEntry(pgitem);
                    // -1 means the row is not in view.
                    if (row <= -1) return;

                    // Image, check state, enabled state and tooltip come from the command entry;
                    // ImageKey 3 takes the 12x12 list instead of slot 3 of the 11x11 list.
                    for (i = 0; i < cmds.uiButtonEx.Count; i++)
                    {
                        int key = (int)((UIButtonEx)cmds.uiButtonEx[i]).ImageKey;
                        if (key == 3)
                        {
                            btnFunktion[i].ImageList = ilFunction12x12;
                            btnFunktion[i].ImageIndex = 0;
                        }
                        else
                        {
                            btnFunktion[i].ImageList = ilFunction11x11;
                            btnFunktion[i].ImageIndex = key;
                        }
                        btnFunktion[i].AutoCheck = ((UIButtonEx)cmds.uiButtonEx[i]).AutoCheck;
                        btnFunktion[i].Checked = ((UIButtonEx)cmds.uiButtonEx[i]).Checked;
                        btnFunktion[i].Enabled = ((UIButtonEx)cmds.uiButtonEx[i]).Enabled;
                        btnToolTip.SetToolTip(btnFunktion[i], ((UIButtonEx)cmds.uiButtonEx[i]).ToolTipString);

                        SetRectangleForButton(row, i, needsPGButton);
                    }
                }
            }
        }

        /// <summary>
        /// Places the button at the right of the rectangle from GetRectangle(row, 2), one arrow
        /// width further left per index and one more width when the grid's own button is needed.
        /// Example: grid at x 0, rectangle x 100 width 200, arrow width 17, grid button needed:
        /// index 0 gets x 100 + 200 - 17 - 17 = 266, index 1 gets 249.
        /// </summary>
        private void SetRectangleForButton(int row, int index, bool needsPGButton)
        {
            int w = System.Windows.Forms.SystemInformation.VerticalScrollBarArrowHeight;
            Rectangle rec = propertyGrid1.GetRectangle(row, 2);
            int PGButt = (needsPGButton) ? w : 0;
            // In lock-box mode the row height is added to both rec.X and PGButt, which cancel in
            // the sum; the shift comes from the grid's Location.X, which the AlowChangeReadOnly
            // setter moved right by one row height.
            if (AlowChangeReadOnly)
            {
                PGButt += propertyGrid1.RowHeight();
                rec.X += propertyGrid1.RowHeight();
            }
            Rectangle rect = new Rectangle(propertyGrid1.Location.X + rec.X + rec.Width - (w * (index + 1)) - PGButt, rec.Y, w, rec.Height);
            propertyGrid1.SetCtrlRectangle(btnFunktion[index], rect, AlowChangeReadOnly);
        }

        /// <summary>
        /// Moves existing lock boxes to the rows now in view without making new ones; does nothing
        /// outside lock-box mode or when the grid's SelectedObject is null, and creates the boxes
        /// instead when none exist yet.
        /// </summary>
        private void UpdateCheckBoxsPosition()
        {
            if (!AlowChangeReadOnly)
                return;

            if (propertyGrid1.SelectedObject == null)
                return;

            if (checkBox == null)
            {
                CreateCheckBoxs();
                return;
            }

            propertyGrid1.SuspendLayout();

            // All boxes are hidden first, so boxes for rows scrolled out of view stay hidden.
            DisableCheckBoxs();

            bCheckStateChanged = false;

            int rowheight = propertyGrid1.RowHeight();
            int nVisibleRows = propertyGrid1.VisibleRows();

            // Each view row is matched to a box by descriptor Name and DisplayName; the box is
            // checked when the property is editable. Example: with row height 16, view row 2 puts
            // its box at y (16 + 1) * 2 + 3 = 37.
            for (int i = 0; i < nVisibleRows; i++)
            {
                GridItem gi = propertyGrid1.GetGridEntryFromRow(i);
                if (gi != null && gi.PropertyDescriptor != null)
                {

                    DynamicPropertyDescriptor pdyn = propertyGrid1.GetDynamicPropertyDescriptor(gi);
                    if (pdyn != null)
                    {
                        int indexCheckBox = GetCheckBox(pdyn.Name, pdyn.DisplayName);
                        if (indexCheckBox > -1)
                        {
                            checkBox[indexCheckBox].Checked = pdyn.IsReadOnly ? false : true;
                            checkBox[indexCheckBox].Visible = true;
                            checkBox[indexCheckBox].Location = new Point(0, (rowheight + 1) * i + 3);
                        }
                    }
                }
            }

            bCheckStateChanged = true;

            propertyGrid1.ResumeLayout();
        }

        /// <summary>
        /// Linear search for the box whose Name equals DisplayName and whose Tag equals Name; both
        /// must match. Null slots are skipped and -1 means no box.
        /// </summary>
        private int GetCheckBox(string Name, string DisplayName)
        {
            for (int i = 0; i < checkBox.Length; i++)
            {
                if (checkBox[i] != null)
                {
                    if (checkBox[i].Name.CompareTo(DisplayName) == 0 && ((string)checkBox[i].Tag).CompareTo(Name) == 0)
                    {
                        return i;
                    }
                }
            }
            return -1;
        }

        private void DisableCheckBoxs()
        {
            for (int i = 0; i < checkBox.Length; i++)
            {
                if (checkBox[i] != null)
                    checkBox[i].Visible = false;
            }
        }

        /// <summary>
        /// Rebuilds the lock boxes from the grid entry collection in lock-box mode; in the other
        /// mode it returns at once.
        /// </summary>
        private void CreateCheckBoxs()
        {
            if (!AlowChangeReadOnly)
                return;

            this.SuspendLayout();
            propertyGrid1.SuspendLayout();

            // Only the old checkboxes are dropped from the control. The grid stays in it: taken out
            // of a disabled form (a message box is up) and put back, it would change its Enabled,
            // whose refresh on Mono sets its objects again and comes back here. The command
            // buttons, the grid and the toolbar panel, added again at the end, keep that order,
            // so the buttons sit above the grid in z-order.
            if (checkBox != null)
                foreach (CheckBox cb in checkBox)
                    this.Controls.Remove(cb);

            bCheckStateChanged = false;

            GridItemCollection items = propertyGrid1.GetGridEntryCollection();
            if (items != null && items.Count > 0)
            {

                int h = propertyGrid1.RowHeight();

                // Indexed like the entry collection; entries whose PropertyCommands do not ask for
                // ShowCheckBox keep a null slot.
                checkBox = new CheckBox[items.Count];
                for (int i = 0; i < items.Count; i++)
                {
                    GridItem gi = items[i];
                    if (gi.PropertyDescriptor != null)
                    {
                        DynamicPropertyDescriptor pdyn = propertyGrid1.GetDynamicPropertyDescriptor(gi);
                        if (pdyn != null)
                        {
                            if (pdyn.Instance.PropertyCommands[pdyn.PropertyName] != null && pdyn.Instance.PropertyCommands[pdyn.PropertyName].ShowCheckBox)
                            {
                                checkBox[i] = new CheckBox();

                                checkBox[i].Name = pdyn.DisplayName;
                                checkBox[i].Size = new Size(h, h);
                                checkBox[i].Tag = pdyn.Name;
                                checkBox[i].TabStop = false;

                                // Boxes for entries out of view are made but hidden; y is row * (h
                                // + 1) + 3, the same formula as in UpdateCheckBoxsPosition.
                                int row = propertyGrid1.GetRowFromGridEntry(gi);

                                if (row > -1)
                                {
                                    checkBox[i].Checked = pdyn.IsReadOnly ? false : true;
                                    checkBox[i].Visible = true;
                                    checkBox[i].Location = new Point(0, row * (h + 1) + 3);
                                }
                                else
                                    checkBox[i].Visible = false;

                                // The handler is attached after Checked is set, and the flag is
                                // cleared as well, so building the boxes writes no read-only
                                // flags.
                                checkBox[i].CheckStateChanged += new EventHandler(BasePG_Ctrl_CheckStateChanged);

                                this.Controls.Add(checkBox[i]);
                            }
                        }
                    }
                }
            }
            //Buttons
            bCheckStateChanged = true;

            for (int i = 0; i < countBtn; i++)
            {
                this.Controls.Add(btnFunktion[i]);
            }
            this.Controls.Add(propertyGrid1);
            this.Controls.Add(tableLayoutPanel1);

            propertyGrid1.ResumeLayout();
            this.ResumeLayout();
        }

        /// <summary>
        /// On a user toggle, finds the entry with the box's Name and DisplayName, sets its
        /// command's ReadOnly to the opposite of Checked, tells the host and fully refreshes. Only
        /// the first match is changed.
        /// </summary>
        private void BasePG_Ctrl_CheckStateChanged(object sender, EventArgs e)
        {
            if (bCheckStateChanged)
            {
                CheckBox cb = (CheckBox)sender;
                string lName = (string)cb.Tag;
                string lDisplay = cb.Name;

                GridItemCollection items = propertyGrid1.GetGridEntryCollection();
                if (items != null && items.Count > 0)
                {
                    for (int i = 0; i < items.Count; i++)
                    {
                        GridItem gi = items[i];
                        DynamicPropertyDescriptor pdyn = propertyGrid1.GetDynamicPropertyDescriptor(gi);
                        if (pdyn != null)
                        {
                            if (pdyn.Name.CompareTo(lName) == 0 && pdyn.DisplayName.CompareTo(lDisplay) == 0)
                            {
                                pdyn.Instance.PropertyCommands[pdyn.PropertyName].ReadOnly = cb.Checked ? false : true;
                                if (CheckBoxStateChanged != null)
                                    CheckBoxStateChanged.Invoke(lName, pdyn.Instance.PropertyCommands[pdyn.PropertyName].ReadOnly);

                                propertyGrid1.PropertyGridFullRefresh();

                                return;
                            }
                        }
                    }
                }

            }
        }


        /// <summary>
        /// Prepares ContextMenu1 each time it opens; the other two popups repeat these steps with
        /// small differences.
        /// </summary>
        private void ContextMenu1_Popup(object sender, EventArgs e)
        {
            GridItemCollection items = propertyGrid1.GetGridEntryCollection();
            if (items != null && items.Count > 0)
            {
                // Adding needs entries, so the item is hidden on an empty grid.
                menuItem_AddToQuickInput.Visible = true;
            }
            else
            {
                menuItem_AddToQuickInput.Visible = false;
            }

            // The check mark mirrors the grid's help pane.
            menuItem_Description.Checked = propertyGrid1.HelpVisible;

            // With no AGCountOfPicture subscriber the active-graphic item keeps its last
            // visibility and check state.
            if (AGCountOfPicture != null)
            {
                int cnt = AGCountOfPicture();
                if (cnt < 1)
                    menuItem_ActGraphic.Visible = false;
                else
                {
                    menuItem_ActGraphic.Visible = true;
                    if (PGActGraphicVisibilityChange != null)
                        menuItem_ActGraphic.Checked = PGActGraphicVisibilityChange(false);
                }
            }

            // The host gets the quick-step item as sender so it can set it up; without a
            // subscriber the item is hidden.
            if (ExistFunctionToolbar != null)
                ExistFunctionToolbar(this.menuItem_QuickStep, System.EventArgs.Empty);
            else
                menuItem_QuickStep.Visible = false;
        }

        /// <summary>
        /// Unlike ContextMenu1, the remove item is disabled rather than hidden on an empty grid.
        /// </summary>
        private void ContextMenu2_Popup(object sender, EventArgs e)
        {
            GridItemCollection items = propertyGrid1.GetGridEntryCollection();
            if (items != null && items.Count > 0)
            {
                menuItem_RemoveFromQuickInput.Enabled = true;
            }
            else
            {
                menuItem_RemoveFromQuickInput.Enabled = false;
            }

            menuItem_Description.Checked = propertyGrid1.HelpVisible;

            if (AGCountOfPicture != null)
            {
                int cnt = AGCountOfPicture();
                if (cnt < 1)
                    menuItem_ActGraphic.Visible = false;
                else
                {
                    menuItem_ActGraphic.Visible = true;
                    if (PGActGraphicVisibilityChange != null)
                        menuItem_ActGraphic.Checked = PGActGraphicVisibilityChange(false);
                }
            }

            if (ExistFunctionToolbar != null)
                ExistFunctionToolbar(this.menuItem_QuickStep, System.EventArgs.Empty);
            else
                menuItem_QuickStep.Visible = false;
        }

        /// <summary>
        /// No quick-input items here; without an ExistFunctionToolbar subscriber the quick-step
        /// item is left as it was.
        /// </summary>
        private void ContextMenu3_Popup(object sender, EventArgs e)
        {
            menuItem_Description.Checked = propertyGrid1.HelpVisible;

            if (AGCountOfPicture != null)
            {
                int cnt = AGCountOfPicture();
                if (cnt < 1)
                    menuItem_ActGraphic.Visible = false;
                else
                {
                    menuItem_ActGraphic.Visible = true;
                    if (PGActGraphicVisibilityChange != null)
                        menuItem_ActGraphic.Checked = PGActGraphicVisibilityChange(false);
                }
            }

            if (ExistFunctionToolbar != null)
                ExistFunctionToolbar(this.menuItem_QuickStep, System.EventArgs.Empty);
        }

        /// <summary>
        /// A property row is replaced by its outermost property ancestor, so a sub-property adds
        /// the property it belongs to. A category adds each direct child that is a property, one
        /// event per child; other row types add nothing.
        /// </summary>
        private void menuItem_AddToQuickInput_Click(object sender, EventArgs e)
        {
            if (ToQuickInput != null)
            {
                GridItem item = propertyGrid1.SelectedGridItem;
                if (item != null)
                {
                    if (item.GridItemType == GridItemType.Property)
                    {
                        while (item.Parent != null && item.Parent.GridItemType == GridItemType.Property)
                            item = item.Parent;
                        ToQuickInput.Invoke(sender, item);
                    }
                    else if (item.GridItemType == GridItemType.Category)
                    {
                        foreach (GridItem subItem in item.GridItems)
                            if (subItem.GridItemType == GridItemType.Property)
                                ToQuickInput.Invoke(sender, subItem);
                    }
                }
            }
        }

        /// <summary>
        /// Searches the entry collection for the selected row. A property matches by DisplayName
        /// against the selected label and raises one event with its index; a category matches by
        /// label and raises one event for each property up to the next category. Example: entries
        /// Cat A, p1, p2, Cat B with Cat A selected raise events for indices 1 and 2.
        /// </summary>
        private void menuItem_RemoveFromQuickInput_Click(object sender, EventArgs e)
        {
            if (FromQuickInput != null)
            {
                GridItemCollection items = propertyGrid1.GetGridEntryCollection();
                if (items != null && items.Count > 0)
                {
                    for (int i = 0; i < items.Count; i++)
                    {
                        GridItem gi = items[i];
                        if (gi.GridItemType == GridItemType.Property)
                        {
                            DynamicPropertyDescriptor pdyn = propertyGrid1.GetDynamicPropertyDescriptor(gi);
                            if (pdyn != null)
                                if (pdyn.DisplayName == propertyGrid1.SelectedGridItem.Label)
                                {
                                    FromQuickInput.Invoke(gi, i);
                                    break;
                                }
                        }
                        else if (gi.GridItemType == GridItemType.Category)
                        {
                            if (gi.Label == propertyGrid1.SelectedGridItem.Label)
                            {
                                for (i += 1; i < items.Count; i++)
                                {
                                    GridItem subgi = items[i];
                                    if (subgi.GridItemType == GridItemType.Property)
                                        FromQuickInput.Invoke(subgi, i);
                                    else if (subgi.GridItemType == GridItemType.Category)
                                        break;
                                }
                                break;
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Both switch requests pass only this control; the menu item that was clicked is not
        /// passed on.
        /// </summary>
        private void menuItem_NormalInput_Click(object sender, EventArgs e)
        {
            if (NormalInput != null)
                NormalInput.Invoke(this);
        }

        private void menuItem_QuickInput_Click(object sender, EventArgs e)
        {
            if (QuickInput != null)
                QuickInput.Invoke(this);
        }

        /// <summary>
        /// Asks the host for the opposite of the current help visibility; the grid itself is not
        /// changed here.
        /// </summary>
        private void menuItem_Description_Click(object sender, EventArgs e)
        {
            if (PGHelpVisibilityChanged != null)
                PGHelpVisibilityChanged.Invoke(!propertyGrid1.HelpVisible);
        }

        /// <summary>
        /// Passes true, whereas the popups pass false to read the state for the check mark.
        /// </summary>
        private void menuItem_ActGraphic_Click(object sender, EventArgs e)
        {
            if (PGActGraphicVisibilityChange != null)
                PGActGraphicVisibilityChange.Invoke(true);
        }

        /// <summary>
        /// Raised with a null sender, unlike ExistFunctionToolbar, which gets the menu item.
        /// </summary>
        private void menuItem_QuickStep_Click(object sender, EventArgs e)
        {
            if (ChangeVisibilityFunctionToolbar != null)
                ChangeVisibilityFunctionToolbar.Invoke(null, System.EventArgs.Empty);
        }
	}


}
