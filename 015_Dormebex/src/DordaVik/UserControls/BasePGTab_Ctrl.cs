/*
 * Hosts one or more BasePG_Ctrl property grids under a title bar. There are two layouts: a single
 * grid docked straight into panel1, or one grid per page of a TabControl, with TabPagesCreated
 * recording which one is active. AddPGTabs builds each grid, subscribes its events and places it;
 * most public methods then resolve the current grid through SelectedPGCtrl or Get_pgNummer_PGCtrl
 * and forward to it. Almost every child event is relayed unchanged to this control's own events,
 * while page-step requests and help toggling are handled here by switching tabs or updating all
 * grids. Tab captions are shortened to fit once Load has run, and ClearAllTabs releases data
 * objects before a new set of grids is added.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Data;
using Dormebex.DordaVik.PG_Data;
using System.Windows.Forms;
using Dormebex.UserControl.ElsatraPropertyPage;
using Dormebex.Delegates;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Descriptor;
using Dormebex.TypeConverters;

namespace Dormebex.DordaVik.UserControls
{
	public   class BasePGTab_Ctrl : System.Windows.Forms.UserControl
	{
		#region Delegates

		/// <summary>
		/// Wird aufgerufen, wenn über den letzten bzw. ersten Tab hinaus gewechselt werden soll.
		/// Bei Rückgabe von true wird der Tab gewechselt.
		/// </summary>
		public delegate bool LastTabSelectedDelegate();

		/// <summary>
		/// Fragt an, ob die Sichtbarkeit der aktiven Grafik geändert werden darf.
		/// </summary>
		public delegate bool PGActGraphicVisibilityChangeDelegate(bool statuschange);
	
		/// <summary>
		/// Dieses Delegate zeigt auf die Funktion um das Help zu Hidden/ to Visable
		/// </summary>
		public delegate void PGHelpVisibilityChangedDelegate(bool visible);

		/// <summary>
		/// Dieses Delegate zeigt auf die Funktion um den Tab zu wechseln
		/// </summary>
		public delegate void SelectedTabChangedDelegate(int tab_index); 
		
		/// <summary>
		/// Wird beim Klick auf die Pfeile im Titel aufgerufen (1 = rechts, 2 = links).
		/// </summary>
		public delegate void FavoritReadWriteDelegete(int read_or_write ); 
		
		/// <summary>
		/// Raised when switching beyond the first or last tab.
		/// </summary>
		public event  BasePGTab_Ctrl.LastTabSelectedDelegate LastTabSelected;
		
		/// <summary>
		/// Raised when the selected tab changes.
		/// </summary>
		public event  BasePGTab_Ctrl.SelectedTabChangedDelegate SelectedTabChanged;
		
		/// <summary>
		/// Raised when the help visibility changes.
		/// </summary>
		public event  BasePGTab_Ctrl.PGHelpVisibilityChangedDelegate PGHelpVisibilityChanged;

		/// <summary>
		/// Raised when the visibility of the active graphic is to be changed.
		/// </summary>
		public event BasePGTab_Ctrl.PGActGraphicVisibilityChangeDelegate PGActGraphicVisibilityChange;

		/// <summary>
		/// Raised when an arrow in the title is clicked.
		/// </summary>
		public event  BasePGTab_Ctrl.FavoritReadWriteDelegete FavoritReadWrite; 

		/// <summary>
		/// Delegates for a PG_Event Selectionchange. 
		/// </summary>
		public event  BasePG_Ctrl.PropertyGridSelectedItemChange PGSelectedtemChange;
		
		/// <summary>
		/// Updates a text in the active graphic.
		/// </summary>
		public event  BasePG_Ctrl.PropertyGridUpdateActiveText PGUpdateTextInActiveGraphic;
		
		/// <summary>
		/// Updates a check box in the active graphic.
		/// </summary>
		public event  BasePG_Ctrl.PropertyGridUpdateCheckBox  PGUpdateCheckBoxInActiveGraphic;
		
		/// <summary>
		/// Raised when a property value changes.
		/// </summary>
		public event BasePG_Ctrl.PropertyGridItemValueChange PGSelectedtemValueChange;

		/// <summary>
		/// Updates all objects of the active graphic.
		/// </summary>
		public event BasePG_Ctrl.AGUpdateAllObjectsDelegate BasePGTab_AGUpdateAllObjects;

		/// <summary>
		/// Queries the count of pictures of the active graphic.
		/// </summary>
		public event BasePG_Ctrl.AGCountOfPictureDelegate BasePGTab_AGCountOfPicture;

		/// <summary>
		/// Raised when the selected grid item changes.
		/// </summary>
		public event BasePG_Ctrl.SelectedGridItemChanged SelectedGIChanged;

		/// <summary>
		/// Backing store for ActualDesignMode; ReturnDesignMode calls it when at least one handler
		/// is attached.
		/// </summary>
		private Dormebex.Delegates.ServiceOfDesignMode pgActualDesignMode;
		/// <summary>
		/// Explicit accessors keep the handlers in pgActualDesignMode, which answers the title
		/// control's design-mode query through ReturnDesignMode.
		/// </summary>
		public event Dormebex.Delegates.ServiceOfDesignMode ActualDesignMode
		{
			add
			{
				pgActualDesignMode += value;
			}
			remove
			{
				pgActualDesignMode -= value;
			}
		}

		/// <summary>
		/// Quickinput Delegate
		/// </summary>
		public event BasePG_Ctrl.AddToQuickInput ToQuickInput;

		/// <summary>
		/// Quickinput Delegate
		/// </summary>
		public event BasePG_Ctrl.RemoveFromQuickInput FromQuickInput;

		/// <summary>
		/// Quickinput Delegate
		/// </summary>
		public event BasePG_Ctrl.QueryQuickInput IsQuickInput;

		/// <summary>
		/// Quickinput Delegate
		/// </summary>
		public event BasePG_Ctrl.SwitchToNormalInput NormalInput;

		/// <summary>
		/// Quickinput Delegate
		/// </summary>
		public event BasePG_Ctrl.SwitchToQuickInput QuickInput;

		/// <summary>
		/// Event when function-toolbar exist
		/// </summary>
		public event EventHandler ExistFunctionToolbar;

		/// <summary>
		/// Event when function-toolbar exist or create invisible
		/// </summary>
		public event EventHandler ChangeVisibilityFunctionToolbar;
		#endregion

		#region Member
		private Dormebex.UserControl.ElsatraPropertyPage.ElsatraPG_Title_UC lbl_pgName;
		private System.Windows.Forms.TabControl tab_PGControl;
		private System.Windows.Forms.Panel panel1;
		/// <summary>
		/// True after AddPGTabs runs in tab mode, false after single mode; it decides whether
		/// lookups go through the tab pages or through panel1's first control. ClearAllTabs does
		/// not reset it.
		/// </summary>
		public bool TabPagesCreated; //Tabs wurden angelegt.
		/// <summary>
		/// Set by ClearAllTabs and cleared by AddPGTabs; while true,
		/// tab_PGControl_SelectedIndexChanged raises no SelectedTabChanged, so removing pages is
		/// not reported as tab switches.
		/// </summary>
		private bool TabPagesCleared = true;  
		/// <summary>
		/// Widest measured tab caption plus 3 pixels; -1 means the captions must be measured again,
		/// which a call to tab_PGControl_SizeChanged with a null sender forces.
		/// </summary>
		private int m_maxItemWidth = -1;
		private System.ComponentModel.Container components = null;
		/// <summary>
		/// Caption width last written to ItemSize; captions are rebuilt only when the newly
		/// computed width differs from it by more than 1 pixel.
		/// </summary>
		private int m_ItemSizeWidth;
		/// <summary>
		/// Set in the Load handler; before that tab_PGControl_SizeChanged does nothing.
		/// </summary>
		private bool m_initafterLoad;
		#endregion

		#region Construction and Disposing

		/// <summary>
		/// Tab captions use the system icon-title font when one is available, otherwise the
		/// designer font stays.
		/// </summary>
		public BasePGTab_Ctrl() 
		{
			InitializeComponent();
			Font vista_font = Dormebex.Interfaces.user32.SystemFonts.IconTitleFont;
			if (vista_font != null)
		    {
				 tab_PGControl.Font = vista_font;
			}
			// The title control's design-mode query is answered by ReturnDesignMode.
			lbl_pgName.ActualDesignMode+= new Dormebex.Delegates.ServiceOfDesignMode(ReturnDesignMode);
		}

		/// <summary>
		/// An external answer from ActualDesignMode subscribers wins; without one this control's
		/// own DesignMode is used.
		/// </summary>
		private bool ReturnDesignMode()
		{
			if (pgActualDesignMode != null)
			{
				return pgActualDesignMode();
			}
			return DesignMode;
		}

		/// <summary>
		/// Pair with Update_End around bulk changes, in this order, so the three suspended layouts
		/// are resumed together.
		/// </summary>
		public void Update_Begin()
		{
			tab_PGControl.SuspendLayout();
			panel1.SuspendLayout();
			SuspendLayout();
		}

		public void Update_End()
		{
			// ResumeLayout(false) resumes without forcing an immediate layout pass.
			tab_PGControl.ResumeLayout(false);	
			panel1.ResumeLayout(false);
			ResumeLayout(false);
		}

		/// <summary>
		/// Raised by data objects through the OnPropertyGridViewRefresh subscription made in
		/// AddPGTabs; only the currently selected grid is refreshed, and nothing happens when there
		/// is none.
		/// </summary>
		public void pgData_OnPropertyGridViewRefresh()
		{
			BasePG_Ctrl pgCtrl = SelectedPGCtrl();
			if (pgCtrl != null)
			   pgCtrl.OnPropertyGridViewRefresh();
		
		}

		/// <summary>
		/// Raised by data objects through OnExpandGridItem; the category and property order values
		/// are passed on unchanged to the selected grid, if any.
		/// </summary>
		public void pgData_OnExpandGridItemDelegate(int category_order ,int property_order)
		{
			BasePG_Ctrl pgCtrl = SelectedPGCtrl();
			if (pgCtrl != null)
				pgCtrl.OnExpandGridItem(category_order,property_order);
		
		}

		/// <param name="pgNummer"></param>
		/// <param name="nameid"></param>
		/// <returns></returns>
		public virtual string GetStringValueToNameID(int pgNummer, string nameid, Object datobj)
		{
		     // Scans the top-level entries of grid pgNummer and, for each, searches its subtree
		     // for a descriptor whose GlobalizedPropertyAttribute DisplayNameId equals nameid; the
		     // first hit ends the scan. Empty result is returned when the grid has no entry
		     // collection, when nothing matches, or when the matched value is null.
		     string ret =string.Empty;
			 GridItemCollection gic = Get_pgNummer_PGCtrl(pgNummer).PropGrid.GetGridEntryCollection();
			 if (gic == null)
			 {
				return ret;
			 }
			 foreach(GridItem gi in gic )
			 {
				// Expanded categories are skipped at this level.
				if (gi.GridItemType == GridItemType.Category && gi.Expanded)
					continue;

				DynamicPropertyDescriptor pd = FindGridItemByIDName(gi, nameid);
				if (pd != null)
				{
					// The value is read from this control first and replaced by the value from
					// datobj whenever datobj is given.
					object val = pd.GetValue(this);
					if (datobj != null)
					{
						val = pd.GetValue(datobj);
					}
					if (val == null)
					{
						break;
					}
					// When the top-level entry uses Converter_Dimension and holds a double, the
					// text comes from that converter applied to the entry's own value, not from
					// the found descriptor's value.
					if (gi.PropertyDescriptor != null && gi.PropertyDescriptor.Converter is Converter_Dimension && gi.Value is double)
					{
						double wert = (double)gi.Value;
						val = gi.PropertyDescriptor.Converter.ConvertTo(null, null, wert, System.Type.GetType("System.String"));
					}
					ret = val.ToString();
					break;
				}
			 }
			 return ret;
		}
		
		/// <param name="rootgi"></param>
		/// <param name="nameid"></param>
		/// <returns></returns>
		private DynamicPropertyDescriptor FindGridItemByIDName(System.Windows.Forms.GridItem rootgi,string nameid)
		{
			// Depth-first search: the item's own descriptor is tested first, then each child is
			// searched in order, and the first match is returned. Descriptors are obtained through
			// the selected grid.
			DynamicPropertyDescriptor pd = SelectedPGCtrl().PropGrid.GetDynamicPropertyDescriptor(rootgi);
			if (pd != null)
			{
				string ids = string.Empty;
				foreach(System.Attribute atd in pd.Attributes)
				{
					System.Type atdType = atd.GetType();
					// Exact type comparison, so subclasses of GlobalizedPropertyAttribute are not
					// recognised; only the first such attribute is used.
					if (atdType.Equals(typeof(Dormebex.PropertyGrid.Attribut.GlobalizedPropertyAttribute)))
					{
						ids = ((Dormebex.PropertyGrid.Attribut.GlobalizedPropertyAttribute)(atd)).DisplayNameId;
						break;
					}
				}
				if (ids == nameid)
				{
					return pd;
				}
			}
			for (int i = 0; i < rootgi.GridItems.Count; i++)
			{
				GridItem rgi = rootgi.GridItems[i];
				DynamicPropertyDescriptor dpd = FindGridItemByIDName(rgi, nameid);
				if (dpd != null)
				{
					return dpd;
				}
			}
			return null;
		}

		/// <param name="pgDataObject"></param>
		/// <param name="tabname"></param>
		/// <param name="tabcontrol"></param>
		public void AddPGTabs(object pgDataObject, string tabname, bool tabcontrol)
		{
			// Cleared first so that tab selection changes are reported again after a ClearAllTabs.
			TabPagesCleared = false;
			
			// Every call creates a new grid; each handler attached below relays the grid's event
			// to this control's matching event or handles it here.
			BasePG_Ctrl pgNeu = new BasePG_Ctrl();
			
			pgNeu.NextRegisterPage += new  Dormebex.Delegates.BooleanEventHandler(basePG_Ctrl_NextRegisterPage);
			pgNeu.PrevRegisterPage += new  Dormebex.Delegates.BooleanEventHandler(basePG_Ctrl_PrevRegisterPage);
			
			pgNeu.PGSelectedtemChange       += new  BasePG_Ctrl.PropertyGridSelectedItemChange(basePG_Ctrl_PGSelectedtemChange);
			pgNeu.PGUpdateTextInActiveGraphic   += new BasePG_Ctrl.PropertyGridUpdateActiveText(basePG_Ctrl_PGUpdateTextInActiveGraphic);
			pgNeu.PGUpdateCheckBoxInActiveGraphic += new BasePG_Ctrl.PropertyGridUpdateCheckBox(basePG_Ctrl_PGUpdateCheckBoxInActiveGraphic);
			pgNeu.PGItemValueChange         += new  BasePG_Ctrl.PropertyGridItemValueChange(basePG_Ctrl_PGSelectedtemValueChange);
			pgNeu.AGUpdateAllObjects        += new  BasePG_Ctrl.AGUpdateAllObjectsDelegate(basePG_Ctrl_AGUpdateAllObjects);
			pgNeu.AGCountOfPicture          += new BasePG_Ctrl.AGCountOfPictureDelegate(basePG_Ctrl_AGCountOfPicture);
			pgNeu.SelectedGIChanged         += new BasePG_Ctrl.SelectedGridItemChanged(basePG_Ctrl_SelectedGridItemChanged);
			
			pgNeu.ToQuickInput += new BasePG_Ctrl.AddToQuickInput(basePG_Ctrl_ToQuickInput);
			pgNeu.FromQuickInput += new BasePG_Ctrl.RemoveFromQuickInput(basePG_Ctrl_FromQuickInput);
			pgNeu.IsQuickInput += new BasePG_Ctrl.QueryQuickInput(basePG_Ctrl_IsQuickInput);
			pgNeu.NormalInput += new BasePG_Ctrl.SwitchToNormalInput(basePG_Ctrl_NormalInput);
			pgNeu.QuickInput += new BasePG_Ctrl.SwitchToQuickInput(basePG_Ctrl_QuickInput);

			// Settings come from the data object's attributes or, for a non-empty array, from its
			// first element, which must be a PG_BaseClass; an empty array keeps the array's own
			// attributes.
			AttributeCollection	pgAttrCollection = TypeDescriptor.GetAttributes(pgDataObject);
			if (pgDataObject is Array && (pgDataObject as Array).Length>0)
			{
				PG_BaseClass baseObj = (PG_BaseClass)((Array)pgDataObject).GetValue(0);
				pgAttrCollection = TypeDescriptor.GetAttributes(baseObj);
			}
			
			// Defaults are sorted properties and no read-only changes. Types are compared exactly
			// and the loop does not stop, so if an attribute type occurs more than once the last
			// one wins.
			bool propertiesSort = true;
			bool changeReadOnly = false;
			foreach(System.Attribute atrib in pgAttrCollection)
			{
				System.Type aType = atrib.GetType();
				if (aType.Equals(typeof(GlobalizedTypeAttribute)))
				{
					propertiesSort = ((GlobalizedTypeAttribute)(atrib)).Properties_Sort;
				}
				else 
				{
					if (aType.Equals(typeof(PropertyGridSettingsAttribute)))
					{
						changeReadOnly = ((PropertyGridSettingsAttribute)(atrib)).AlowChangeReadOnly;
					}
				}
			}
			if (!propertiesSort)
			{
				pgNeu.PropGrid.PropertySort = System.Windows.Forms.PropertySort.NoSort;
			}
			pgNeu.AlowChangeReadOnly = changeReadOnly;
			pgNeu.Dock = System.Windows.Forms.DockStyle.Fill;
			
			// Every array element is cast to PG_BaseClass and the array to Object[], so both casts
			// must succeed. Each element's expand and refresh events are routed to the selected
			// grid.
			if (pgDataObject is Array)
			{
				for(int i = 0; i < ((Array)pgDataObject).Length; i++)
				{
					PG_BaseClass baseObj = (PG_BaseClass)((Array)pgDataObject).GetValue(i);
					baseObj.OnExpandGridItem				+= new PG_BaseClass.OnExpandGridItemDelegate(pgData_OnExpandGridItemDelegate);
					baseObj.OnPropertyGridViewRefresh		+= new PG_BaseClass.OnPropertyGridViewRefreshDelegate(pgData_OnPropertyGridViewRefresh);
				}
				pgNeu.PropGrid.NemPG_SelectedObjects = (Object[])pgDataObject;
			}
			else
			{
				((PG_BaseClass)pgDataObject).OnExpandGridItem				+= new PG_BaseClass.OnExpandGridItemDelegate(pgData_OnExpandGridItemDelegate);
				((PG_BaseClass)pgDataObject).OnPropertyGridViewRefresh		+= new PG_BaseClass.OnPropertyGridViewRefreshDelegate(pgData_OnPropertyGridViewRefresh);
				pgNeu.PropGrid.NemPG_SelectedObject = pgDataObject;
			}
			// Help toggling from any grid is applied to every grid and reported upward by
			// newPG_PGHelpVisibilityChanged.
			pgNeu.PGHelpVisibilityChanged           += new BasePG_Ctrl.PGHelpVisibilityChangedDelegate(newPG_PGHelpVisibilityChanged);
			pgNeu.PGActGraphicVisibilityChange            += new BasePG_Ctrl.PGActGraphicVisibilityChangeDelegate(newPG_PGActGraphicVisibilityChange);
			pgNeu.ExistFunctionToolbar              += new EventHandler(newPG_ExistFunctionToolbar);
			pgNeu.ChangeVisibilityFunctionToolbar   += new EventHandler(newPG_ChangeVisibilityFunctionToolbar);

			// In tab mode a single grid left from single mode is detached, disposed (on Mono a grid
			// keeps its message filter until disposed) and removed first, and the TabControl is put
			// back when the panel is empty.
			if (tabcontrol)//TabControl
			{
				if (panel1.Controls.Count ==1 && panel1.Controls[0].GetType() == typeof(BasePG_Ctrl))
				{
					((BasePG_Ctrl)panel1.Controls[0]).PropGrid.NemPG_SelectedObject = null;
					((BasePG_Ctrl)panel1.Controls[0]).TableLPanel.Controls.Clear();
					((BasePG_Ctrl)panel1.Controls[0]).Dispose();
					// Also removes the TabControl if it was there, so the check below puts it back
					// as panel1's only child.
					panel1.Controls.Clear();
				}
				
				if (panel1.Controls.Count==0)
				{
					panel1.Controls.Add(tab_PGControl);
				}
				// From here on SelectedPGCtrl, SelectedTab and the other lookups use the tab
				// pages.
				TabPagesCreated = true;
	
				// Text and ToolTipText both start as the full name; tab_PGControl_SizeChanged
				// later rebuilds Text from ToolTipText when captions must be shortened.
				System.Windows.Forms.TabPage pages = new System.Windows.Forms.TabPage(tabname);
				pages.ToolTipText = tabname;
				pages.Controls.Add(pgNeu);
				tab_PGControl.TabPages.Add(pages);
				pgNeu.PropGrid.SpliterUpdate = true;
				
			} //if (tabcontrol)//TabControl
			else
			{
				// In single mode the panel holds exactly one grid, so any earlier grid (disposed) or
				// the TabControl is removed without clearing its selected object.
				if (panel1.Controls.Count == 1 && panel1.Controls[0] is BasePG_Ctrl)
				{
					((BasePG_Ctrl)panel1.Controls[0]).TableLPanel.Controls.Clear();
					((BasePG_Ctrl)panel1.Controls[0]).Dispose();
				}
				// Removes either the earlier grid or the TabControl; existing tab pages stay in
				// the detached TabControl.
				panel1.Controls.Clear();
				// Lookups now use panel1's first control.
				TabPagesCreated = false;
				panel1.Controls.Add(pgNeu);
			}//else // TabControl
		}

		/// <param name="tbFunct"></param>
		/// <param name="act"></param>
		public void  AddToolbarInPGTab(System.Windows.Forms.ToolBar tbFunct, bool act)
		{
			// Resizes the target grid for the toolbar and puts the toolbar into row 0, column 0 of
			// its TableLPanel. The target is the grid on the selected tab, or the single grid in
			// panel1. A null toolbar only collapses the toolbar row; a toolbar without buttons is
			// still added, but its row stays hidden.
			if (panel1.Controls.Count >0)
			{
				// SelectedTab returns 0 in single mode, so the else branch is reached there only
				// when the TabControl holds no pages.
				int selectedtab = SelectedTab();
				if ((SelectedTab()>=0)&&(SelectedTab()<tab_PGControl.TabPages.Count))
				{
					if (tab_PGControl.TabPages[selectedtab].Controls[0].GetType() == typeof(BasePG_Ctrl))
					{
						if (tbFunct == null)
						{
							ActualizePGSize(false);
							return;

						}
						bool actenable = act;
						// A toolbar without buttons still gets added below, but
						// ActualizePGSize(false) keeps its row hidden.
						if (tbFunct == null || tbFunct.Buttons.Count==0)
						{
							actenable = false;
						}
						ActualizePGSize(actenable);
						System.Windows.Forms.ToolBar tbFunk = new System.Windows.Forms.ToolBar();

						tbFunk = tbFunct;
						BasePG_Ctrl pgCtrl = (BasePG_Ctrl)tab_PGControl.TabPages[selectedtab].Controls[0];
						// Adding the toolbar control to this panel moves it out of whatever parent
						// held it before.
						pgCtrl.TableLPanel.Controls.Add(tbFunk, 0, 0);
					}

				}
				else
				{
					if (!TabPagesCreated)
					{
						if (panel1.Controls[0].GetType() == typeof(BasePG_Ctrl))
						{
							if (tbFunct == null)
							{
								ActualizePGSize(false);
								return;

							}
							bool actenable = act;
							if (tbFunct.Buttons.Count == 0)
							{
								actenable = false;
							}
							ActualizePGSize(actenable);
							System.Windows.Forms.ToolBar tbFunk = new System.Windows.Forms.ToolBar();
							tbFunk = tbFunct;
							
							// Single-mode path: same sizing and placement rules as the tab branch,
							// applied to panel1's grid.
							BasePG_Ctrl pgCtrl = (BasePG_Ctrl)panel1.Controls[0];
							pgCtrl.TableLPanel.Controls.Add(tbFunk, 0, 0);
						}

					}

				}

			}

		}

		/// <summary>
		/// Gleicht die Größe der PropertyGrid so aus, dass auch eine Toolbarzeile Platz findet.
		/// </summary>
		/// <param name="act"></param>
		public void ActualizePGSize(bool act)
		{
			// With act the grid is made 31 pixels shorter than its control and TableLPanel is
			// shown; without act the grid takes the full height and the panel is hidden. For
			// example, a grid control 400 pixels high gets a 369-pixel grid. The target is
			// resolved as in AddToolbarInPGTab.
			if (panel1.Controls.Count > 0)
			{
				int selectedtab = SelectedTab();
				if ((SelectedTab() >=0) && (SelectedTab() < tab_PGControl.TabPages.Count))
				{   //Tabnummer noch im Tab Bereich.
					if (tab_PGControl.TabPages[selectedtab].Controls[0].GetType() == typeof(BasePG_Ctrl))
					{   //Das PropertyGrid wurde angefunden.
						BasePG_Ctrl pgCtrl = (BasePG_Ctrl)tab_PGControl.TabPages[selectedtab].Controls[0];
						if (act)
						{
							pgCtrl.SetPropertyGridHeight(pgCtrl.Size.Height - 31);
							pgCtrl.TableLPanel.Visible = true;
						}
						else
						{
							pgCtrl.SetPropertyGridHeight(pgCtrl.Size.Height);
							pgCtrl.TableLPanel.Visible = false;
						}
					}

				}
				else
				{  //Tabnummer ausserhalb des Tabbereiches, dann vieleicht auch kein eigener Tab
					if (!TabPagesCreated)
					{  //TabPages wurden nicht benutzt.
						if (panel1.Controls[0].GetType() == typeof(BasePG_Ctrl))
						{   //Das PropertyGrid wurde angefunden.
							BasePG_Ctrl pgCtrl = (BasePG_Ctrl)panel1.Controls[0];
							if (act)
							{
								pgCtrl.SetPropertyGridHeight(pgCtrl.Size.Height - 31);
								pgCtrl.TableLPanel.Visible = true;
							}
							else
							{
								pgCtrl.SetPropertyGridHeight(pgCtrl.Size.Height);
								pgCtrl.TableLPanel.Visible = false;
							}
						}

					}

				}

			}

		
		}
		/// <summary>
		/// Event from Child-PropGrid -> this must be routed to upper hierarchie
		/// </summary>
		private void newPG_ChangeVisibilityFunctionToolbar(object sender, System.EventArgs e)
		{
			// Raised by any child grid; sender is that grid.
			if (ChangeVisibilityFunctionToolbar != null)
			{
				ChangeVisibilityFunctionToolbar(sender,e);
			}
		}

		/// <summary>
		/// Event from Child-PropGrid -> this must be routed to upper hierarchie
		/// </summary>
		private void newPG_ExistFunctionToolbar(object sender,System.EventArgs e)
		{
			if (ExistFunctionToolbar != null)
			{
				ExistFunctionToolbar(sender, e);
			}
		}

		/// <summary>
		/// TabPagesCleared is set first so the page removal below raises no SelectedTabChanged.
		/// </summary>
		public void ClearAllTabs()
		{
			TabPagesCleared = true;

			if (TabPagesCreated)
			{    //Tabs wurden angelegt.

				// Selected objects are released, and the grids disposed, before any page is cleared,
				// so no grid keeps a data object (or on Mono its message filter) once its page is gone.
				// The function toolbar is the palette's: it is taken out first, for AddToolbarInPGTab
				// puts it into the new grid. The pages are disposed once they are out of the control.
				for (int i = 0; i <tab_PGControl.TabPages.Count; i++)
				{
					if (tab_PGControl.TabPages[i].Controls.Count >0)
					{
						if (tab_PGControl.TabPages[i].Controls[0].GetType() == typeof(BasePG_Ctrl))
						{
							((BasePG_Ctrl)(tab_PGControl.TabPages[i].Controls[0])).PropGrid.NemPG_SelectedObject = null;
							((BasePG_Ctrl)(tab_PGControl.TabPages[i].Controls[0])).TableLPanel.Controls.Clear();
							((BasePG_Ctrl)(tab_PGControl.TabPages[i].Controls[0])).Dispose();
						}
					}
				}

				// Second pass: the disposed grids are removed from each page before the pages
				// themselves go.
				for (int i = 0; i < tab_PGControl.TabPages.Count; i++)
				{
					if (tab_PGControl.TabPages[i].Controls.Count > 0)
					{
						tab_PGControl.TabPages[i].Controls.Clear();
					}
				}
				// The pages are copied out because Clear empties the collection, and they are
				// disposed only after leaving the control.
				System.Windows.Forms.TabPage[] pages = new System.Windows.Forms.TabPage[tab_PGControl.TabPages.Count];
				((System.Collections.ICollection)tab_PGControl.TabPages).CopyTo(pages, 0);
				tab_PGControl.TabPages.Clear();
				foreach (System.Windows.Forms.TabPage page in pages)
					page.Dispose();
			}
			else
			{
				// In single mode the grid stays in panel1, only detached from its data object;
				// AddPGTabs disposes it when a new grid replaces it.
				if (panel1.Controls.Count>0)
				{
					if (panel1.Controls[0].GetType() == typeof(BasePG_Ctrl))
					{
						((BasePG_Ctrl)(panel1.Controls[0])).PropGrid.NemPG_SelectedObject = null;
					}
				}
			}
		}	

		/// <param name="TreeItemName"></param>
		public void SetTheName(string TreeItemName)
		{
			// Sets the text shown in the title bar.
			lbl_pgName.TitleBoxName = TreeItemName;
		}
		#endregion

		#region Properties

		public Dormebex.UserControl.ElsatraPropertyPage.ElsatraPG_Title_UC TitleLabel
		{
			get { return lbl_pgName; }
		}
		#endregion

		#region Methods

		/// <returns></returns>
		public BasePG_Ctrl SelectedPGCtrl()
		{
			// Returns null when no grid is present or when the first child is not exactly a
			// BasePG_Ctrl, because GetType equality excludes subclasses.
			BasePG_Ctrl pgCtrl = null;
			if (TabPagesCreated)
			{
				if (tab_PGControl.SelectedTab != null && tab_PGControl.SelectedTab.Controls.Count > 0)
				{
					if (tab_PGControl.SelectedTab.Controls[0].GetType() == typeof(BasePG_Ctrl))
					{
						pgCtrl = (BasePG_Ctrl)(tab_PGControl.SelectedTab.Controls[0]);
					}
				}
			}
			else
			{
				if (panel1.Controls.Count >0)
				{
					if (panel1.Controls[0].GetType() == typeof(BasePG_Ctrl))
					{
						pgCtrl = (BasePG_Ctrl)(panel1.Controls[0]);
					}
				}
			}
			return pgCtrl;
		}

		/// <param name="pgNummer"></param>
		/// <returns></returns>
		public BasePG_Ctrl Get_pgNummer_PGCtrl(int pgNummer)
		{
			// In tab mode pgNummer indexes TabPages directly, so an index outside the page range
			// throws ArgumentOutOfRangeException; in single mode pgNummer is ignored and the
			// panel's grid is returned.
			BasePG_Ctrl pgCtrl = null;		
			if (TabPagesCreated)
			{
				if (tab_PGControl.TabPages[pgNummer].Controls.Count > 0)
				{
					if (tab_PGControl.TabPages[pgNummer].Controls[0].GetType() == typeof(BasePG_Ctrl))
					{
						pgCtrl = (BasePG_Ctrl)(tab_PGControl.TabPages[pgNummer].Controls[0]);
					}
				}
			}
			else
			{
				if (panel1.Controls.Count >0)
				{
					if (panel1.Controls[0].GetType() == typeof(BasePG_Ctrl))
					{
						pgCtrl = (BasePG_Ctrl)(panel1.Controls[0]);
					}
				}
			}

			return pgCtrl;
		}

		/// <param name="index"></param>
		public void SelectTab(int index)
		{  
			// Out-of-range indexes and single mode are silently ignored.
			if( TabPagesCreated && tab_PGControl != null )
				if( tab_PGControl.TabPages != null )
					if( tab_PGControl.TabPages.Count > 0 )
						if( index >= 0 && index < tab_PGControl.TabPages.Count )
							tab_PGControl.SelectedTab = tab_PGControl.TabPages[index];
		}

		/// <returns></returns>
		public System.Windows.Forms.TabControl Tab_Control()
		{    
			return tab_PGControl;
		}

		/// <returns></returns>
		public int SelectedTab()
		{
			// 0 in single mode; in tab mode the TabControl's SelectedIndex, which is -1 when no
			// page is selected.
			int  status = 0;
			if (TabPagesCreated && (tab_PGControl.TabPages !=null))
			{  //Tabs wurden angelegt.
				status = tab_PGControl.SelectedIndex;
			}
			return status;
		}

		/// <param name="Visible"></param>
		public void SetHelpVisibility(bool Visible)
		{
			// Applied to every grid so all pages show the same help state, not just the selected
			// one.
			if (TabPagesCreated)
			{
				//Tabs wurden angelegt.
				if (tab_PGControl != null)
				{
					for (int i = 0; i < tab_PGControl.TabPages.Count; i++)
					{
						if (tab_PGControl.TabPages[i].Controls.Count >0)
						{
							if (tab_PGControl.TabPages[i].Controls[0].GetType() == typeof(BasePG_Ctrl))
							{
								((System.Windows.Forms.PropertyGrid)(((BasePG_Ctrl)(tab_PGControl.TabPages[i].Controls[0])).PropGrid)).HelpVisible = Visible;
							}
						}
					}
				}
			}
			else
			{
				if (panel1.Controls.Count >0)
				{
					if (panel1.Controls[0].GetType() == typeof(BasePG_Ctrl))
					{
						((System.Windows.Forms.PropertyGrid)(((BasePG_Ctrl)(panel1.Controls[0])).PropGrid)).HelpVisible = Visible;
					}
				}
			}
		}

		/// <summary>
		/// Setzt den Fokus auf das aktive PropertyGrid.
		/// </summary>
		public void FocusActivPG()
		{
			// Requires an active grid, as the result of SelectedPGCtrl is used without a null
			// check.
			SelectedPGCtrl().Focus();
		}

		/// <summary>
		/// Wählt im aktiven PropertyGrid das Item zur SVG-ID aus und liefert dessen Infotext.
		/// </summary>
		public string SelectPgItem(string svgid)
		{
			string Infotext = string.Empty;
			// An empty id skips the grid call and returns an empty info text.
			if (svgid != string.Empty)
			{
				Infotext = SelectedPGCtrl().SelectPgItem(svgid);
			}
			return Infotext;
		}

		/// <param name="svgid"></param>
		/// <param name="nqi"></param>
		/// <returns></returns>
		public bool FindPgItem(string svgid,bool nqi)
		{
			// Decides in this order. First, true when the selected object's
			// GlobalizedTypeAttribute has AllGOfromSVGFileActiv set and nqi is false. Second, true
			// when svgid appears in its SelectableGOinSVG list. Otherwise the grid's own
			// FindPgItem decides. Empty svgid or no grid gives false.
			bool status = false;
			if (svgid != string.Empty)
			{
				BasePG_Ctrl pgCtrl = SelectedPGCtrl();
				if (pgCtrl== null)
				{
					return status;
				}
				string selSvgid = string.Empty;
				bool alladd = false;
			
				foreach(System.Attribute atb in TypeDescriptor.GetAttributes(pgCtrl.PropGrid.NemPG_SelectedObject))
				{
					System.Type atbType = atb.GetType();
					if (atbType.Equals(typeof(Dormebex.PropertyGrid.Attribut.GlobalizedTypeAttribute)))
					{
						selSvgid =  ((Dormebex.PropertyGrid.Attribut.GlobalizedTypeAttribute)atb).SelectableGOinSVG;
						break;
					}
				}

				foreach(System.Attribute atb in TypeDescriptor.GetAttributes(pgCtrl.PropGrid.NemPG_SelectedObject))
				{
				
					System.Type atbType = atb.GetType();
					if (atbType.Equals(typeof(Dormebex.PropertyGrid.Attribut.GlobalizedTypeAttribute)))
					{
						alladd = ((GlobalizedTypeAttribute)atb).AllGOfromSVGFileActiv;
						break;
					}
				}

				if (alladd && ! nqi)
				{
					status = true;
					return status;
				}
				if (selSvgid != string.Empty)
				{
					// Splitting on both comma and space means "a1, b2" yields "a1", an empty entry
					// and "b2", so an svgid of "b2" matches.
					foreach (string t in selSvgid.Split(new Char [] {',', ' '}))
					{
						if (t == svgid)
						{
							status = true;
							return status;
						}
					}
				}
				status = pgCtrl.FindPgItem(svgid);
			}
			return status; 
		}

		/// <param name="svg_id"></param>
		/// <param name="wert"></param>
		public void SetPGItemValue(string svg_id, string wert)
		{
			// Forwards to the selected grid; an active grid is required.
			SelectedPGCtrl().SetPGItemValue(svg_id, wert);
		}

		/// <param name="chboxID"></param>
		/// <param name="strvalue"></param>
		public void SetCheckBoxPGItemValue(string chboxID, string strvalue)
		{
			// Forwards the check box id and text value to the selected grid; an active grid is
			// required.
			SelectedPGCtrl().SetCheckBoxPGItemValue(chboxID, strvalue);
		}
		#endregion

		#region Destructor
		/// <param name="disposing"></param>
		protected override void Dispose( bool disposing )
		{
            // Only the designer container is disposed here; child controls still parented to this
            // control are disposed by the base class.
            if( disposing )
            {
                if (components != null) 
                {
                    components.Dispose();
                }
            }
            base.Dispose( disposing );
		}
		#endregion

		#region Component Designer generated code
		/// <summary>
		/// The title is hidden at start and the panel initially holds the TabControl. Fixed
		/// SizeMode is what lets tab_PGControl_SizeChanged set caption width through ItemSize.
		/// </summary>
		private void InitializeComponent()
		{
			this.lbl_pgName = new Dormebex.UserControl.ElsatraPropertyPage.ElsatraPG_Title_UC();
			this.tab_PGControl = new System.Windows.Forms.TabControl();
			this.panel1 = new System.Windows.Forms.Panel();
			this.tab_PGControl.SuspendLayout();
			this.panel1.SuspendLayout();
			this.SuspendLayout();
			// 
			// lbl_pgName
			// 
			this.lbl_pgName.BackColor = System.Drawing.SystemColors.Control;
			this.lbl_pgName.Dock = System.Windows.Forms.DockStyle.Top;
			this.lbl_pgName.DrawArrows = false;
			this.lbl_pgName.DrawFavoriten = false;
			this.lbl_pgName.DrawHelp = false;
			this.lbl_pgName.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.lbl_pgName.IsActiv = false;
			this.lbl_pgName.Location = new System.Drawing.Point(0, 0);
			this.lbl_pgName.Name = "lbl_pgName";
			this.lbl_pgName.Size = new System.Drawing.Size(408, 25);
			this.lbl_pgName.TabIndex = 0;
			this.lbl_pgName.TitleBoxName = "ElsatraPG_Title_UC";
			this.lbl_pgName.Visible = false;
			this.lbl_pgName.MouseDown += new System.Windows.Forms.MouseEventHandler(this.lbl_pgName_MouseDown);
			// 
			// tab_PGControl
			// 
			this.tab_PGControl.Alignment = System.Windows.Forms.TabAlignment.Top;
			this.tab_PGControl.Dock = System.Windows.Forms.DockStyle.Fill;
			this.tab_PGControl.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.tab_PGControl.ItemSize = new System.Drawing.Size(61, 20);
			this.tab_PGControl.Location = new System.Drawing.Point(0, 0);
			this.tab_PGControl.Name = "tab_PGControl";
			this.tab_PGControl.SelectedIndex = 0;
			this.tab_PGControl.ShowToolTips = true;
			this.tab_PGControl.Size = new System.Drawing.Size(404, 387);
			this.tab_PGControl.SizeMode = System.Windows.Forms.TabSizeMode.Fixed;
			this.tab_PGControl.TabIndex = 2;
			this.tab_PGControl.SelectedIndexChanged += new System.EventHandler(this.tab_PGControl_SelectedIndexChanged);
			this.tab_PGControl.SizeChanged += new System.EventHandler(this.tab_PGControl_SizeChanged);
			// 
			// panel1
			// 
			this.panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
			this.panel1.Controls.Add(this.tab_PGControl);
			this.panel1.Dock = System.Windows.Forms.DockStyle.Fill;
			this.panel1.Location = new System.Drawing.Point(0, 25);
			this.panel1.Name = "panel1";
			this.panel1.Size = new System.Drawing.Size(408, 391);
			this.panel1.TabIndex = 1;
			// 
			// BasePGTab_Ctrl
			// 
			this.Controls.Add(this.panel1);
			this.Controls.Add(this.lbl_pgName);
			this.Name = "BasePGTab_Ctrl";
			this.Size = new System.Drawing.Size(408, 416);
			this.Resize += new System.EventHandler(this.BasePGTab_Ctrl_Resize);
			this.Load += new System.EventHandler(this.BasePGTab_Ctrl_Load);
			this.tab_PGControl.ResumeLayout(false);
			this.panel1.ResumeLayout(false);
			this.ResumeLayout(false);

		}
		#endregion

		#region Events
		/// <summary>
		/// Enables caption sizing and passes a null sender so all captions are measured again once
		/// the control is shown.
		/// </summary>
		private void BasePGTab_Ctrl_Load(object sender, System.EventArgs e)
		{
			m_initafterLoad = true;
			tab_PGControl_SizeChanged(null, EventArgs.Empty);
		}

		/// <param name="sender"></param>
		/// <param name="e"></param>
		private void lbl_pgName_MouseDown(object sender, System.Windows.Forms.MouseEventArgs e)
		{
			// title_Click reports which title element was hit: 0 nothing, 1 help, 2 right arrow, 3
			// left arrow.
			int rc = lbl_pgName.title_Click(e);
			switch (rc)
			{
				case 0://No Pushbotton
					break;

				case 1://Fragezeichen : Help Ein- und Ausschalten
					// The new state is the inverse of the selected grid's help visibility, so a
					// grid must exist; it is then applied to all grids and reported.
					bool newhelpvis = !SelectedPGCtrl().PropGrid.HelpVisible;
					SetHelpVisibility(newhelpvis);
					if (PGHelpVisibilityChanged != null)
					{   
						PGHelpVisibilityChanged(newhelpvis);
					}
					break;

				case 2://Pfeil - Rechte Seite
					if (FavoritReadWrite != null)
					{
						FavoritReadWrite(1);
					}
					break;

				case 3://Pfeil - linke Seite
					if (FavoritReadWrite != null)
					{
						FavoritReadWrite(2);
					}
					break;
			}
		}

		/// <param name="sender"></param>
		/// <param name="e"></param>
		private bool basePG_Ctrl_NextRegisterPage(object sender, EventArgs e)
		{
			// Steps to the next tab. At the last tab, and always in single mode, LastTabSelected
			// is asked, and a true answer wraps to index 0. With 3 tabs at index 2 the handler is
			// asked; true selects index 0, and false or no subscriber leaves the selection and
			// returns false.
			bool status = false;
			if (TabPagesCreated)
			{    //Tabs wurden angelegt.
				if (tab_PGControl.SelectedIndex < (tab_PGControl.TabPages.Count - 1))
				{   //bleibt noch im TabPageBereich
					tab_PGControl.SelectedIndex = tab_PGControl.SelectedIndex + 1;
					status = true;
				}
				else
				{
					if (LastTabSelected != null)
					{
						status = LastTabSelected();
					}
					if (status)
					{
						tab_PGControl.SelectedIndex = 0;
					}
				}
			}
			else
			{    //Tabs wurden nicht angelegt.
				if (LastTabSelected != null)
				{
					status = LastTabSelected();
				}
				if (status)
				{
					tab_PGControl.SelectedIndex = 0;
				}
			}
			if (status)
			{
				// A boxed true as sender asks for the first grid entry to be selected and its text
				// box focused after the switch.
				if (sender is Boolean)
				{
					if ((bool)sender)
					{
						SelectedPGCtrl().PropGrid.FirstGridEntryCollectionItem();
						SelectedPGCtrl().PropGrid.SelectTextBoxInGridEntry(false);
					}
				}
			}
			return status;
		}


		/// <param name="sender"></param>
		/// <param name="e"></param>
		private bool basePG_Ctrl_PrevRegisterPage(object sender, EventArgs e)
		{
			// Mirror of the next-page handler: steps back one tab and, at index 0 or in single
			// mode, asks LastTabSelected whether to wrap to the last page.
			bool status = false;
			if (TabPagesCreated)
			{    //Tabs wurden angelegt.
				if (tab_PGControl.SelectedIndex > 0)
				{  //bleibt noch im TabPageBereich
					tab_PGControl.SelectedIndex = tab_PGControl.SelectedIndex - 1;
					status = true;
				}
				else
				{
					if (LastTabSelected != null)
					{
						status = LastTabSelected();
					}
					if (status)
					{
						tab_PGControl.SelectedIndex = tab_PGControl.TabPages.Count - 1;
					}
				}
			}
			else    //Tabs wurden nicht angelegt.
			{
				if (LastTabSelected != null)
				{
					status = LastTabSelected();
				}
				if (status)
				{
					tab_PGControl.SelectedIndex = tab_PGControl.TabPages.Count - 1;
				}

			}
			
			if (status)
			{
				// A boxed true sender selects the last grid entry of the newly shown grid and
				// focuses its text box.
				if (sender is Boolean)
				{
					if ((bool)sender)
					{
						SelectedPGCtrl().PropGrid.LastGridEntryCollectionItem();
						SelectedPGCtrl().PropGrid.SelectTextBoxInGridEntry(false);
					}
				}
			}
		
			return status;
		}
		
		/// <param name="sender"></param>
		/// <param name="e"></param>
		private void BasePGTab_Ctrl_Resize(object sender, System.EventArgs e)
		{
			// The title control is repainted on every resize.
			lbl_pgName.Refresh();
		}

		/// <param name="sender"></param>
		/// <param name="e"></param>
		private void tab_PGControl_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			// Raised only in tab mode, for a valid index, and not while ClearAllTabs is running.
			if (TabPagesCreated)
			{
				if (SelectedTabChanged != null)
				{
					if (tab_PGControl.TabPages.Count > 0)
					{
						if (tab_PGControl.SelectedIndex >=0 && (tab_PGControl.SelectedIndex < tab_PGControl.TabPages.Count) && (!TabPagesCleared))
						{
							SelectedTabChanged(tab_PGControl.SelectedIndex);
						}
					}
				}
			}
		}

		/// <summary>
		/// Public so callers can force caption fitting; a null sender discards the cached widest
		/// caption. Nothing happens before Load, without pages, in single mode, or when the
		/// TabControl is 20 pixels wide or less.
		/// </summary>
		public void tab_PGControl_SizeChanged(object sender, System.EventArgs e)
		{
			if(sender == null)
				m_maxItemWidth = -1;
			
			if (m_initafterLoad && (tab_PGControl.TabPages.Count>0) && TabPagesCreated && tab_PGControl.Width > 20)
			{
				Graphics gz = null;
				if (m_maxItemWidth == -1)
				{
					// Reset to 0 so the width comparison below applies the new width after every
					// remeasure.
					m_ItemSizeWidth = 0;
					
					gz = Graphics.FromHwnd(tab_PGControl.Handle);
					for (int i = 0; i < tab_PGControl.TabPages.Count; i++)
					{
						SizeF mfsize = gz.MeasureString(tab_PGControl.TabPages[i].ToolTipText, tab_PGControl.Font);
						// Each page's full name is measured from ToolTipText, since Text may
						// already be shortened.
						m_maxItemWidth = Math.Max(m_maxItemWidth, (int)mfsize.Width + 3);
					}
				}
				// Caption width is the widest caption or an equal share of the width minus 20,
				// whichever is smaller. For example, 404 pixels and 4 pages give 384 / 4 = 96;
				// with a widest caption of 120, every tab gets 96.
				int rectWidth = Math.Min(m_maxItemWidth, (tab_PGControl.Width - 20) / tab_PGControl.TabPages.Count);
				// A change of 1 pixel or less is ignored, so small resizes do not rebuild the
				// captions.
				if (Math.Abs(m_ItemSizeWidth - rectWidth) > 1)
				{
					if (gz == null)
						gz = Graphics.FromHwnd(tab_PGControl.Handle);
					
					for (int i = 0; i < tab_PGControl.TabPages.Count; i++)
					{
						tab_PGControl.TabPages[i].Text =  GetTextToPage(gz,rectWidth,tab_PGControl.TabPages[i].ToolTipText);
					}
					m_ItemSizeWidth = rectWidth;
					tab_PGControl.ItemSize = new Size(m_ItemSizeWidth, tab_PGControl.ItemSize.Height);
				}
				// The Graphics object is created only when needed and released here on every path.
				if (gz != null)
				{
					gz.Dispose();
				}
			}
		}

		/// <param name="graphics"></param>
		/// <param name="rectWidth"></param>
		/// <param name="str"></param>
		/// <returns></returns>
		private string GetTextToPage(Graphics graphics, int rectWidth, string str)
		{
			// Drops one character at a time from the end and appends "..." until the measured
			// width is strictly below rectWidth. For example, "Settings" becomes "Setting...",
			// then "Settin...", until one fits. If even one character plus "..." is too wide, only
			// "..." is returned.
			string retstr = str;
			while (true)
			{
				SizeF mfsize = graphics.MeasureString(retstr, tab_PGControl.Font);
				if ((int)mfsize.Width < rectWidth)
				{
					return retstr;
				}
				if (str.Length <=1)
				{
					break;
				}
				str = str.Substring(0, str.Length - 1);
				retstr = str + "...";
			}
			return "...";
		}

		private void basePG_Ctrl_PGSelectedtemChange(object sender, string svg_id, string activesvgfile)
		{	
			if (PGSelectedtemChange != null)
			{
				PGSelectedtemChange(sender, svg_id, activesvgfile);
			}
		}

		private void basePG_Ctrl_PGUpdateTextInActiveGraphic(object sender,string ta_svgID, string ta_TextID, string text, string svgID)
		{
			if (PGUpdateTextInActiveGraphic != null)
			{
				PGUpdateTextInActiveGraphic(sender, ta_svgID, ta_TextID, text, svgID);
			}
		}

		private void basePG_Ctrl_PGUpdateCheckBoxInActiveGraphic(string cbsvgID, string chbID, int value,int rovalue, string svgID)
		{
			if (PGUpdateCheckBoxInActiveGraphic != null)
			{
				PGUpdateCheckBoxInActiveGraphic(cbsvgID, chbID, value,rovalue, svgID);
			}
		}

		/// <param name="sender"></param>
		/// <param name="e"></param>
		private void basePG_Ctrl_PGSelectedtemValueChange(object sender, System.Windows.Forms.PropertyValueChangedEventArgs e)
		{
			if (PGSelectedtemValueChange != null)
			{
				PGSelectedtemValueChange(sender, e);
			}
		}

		private void basePG_Ctrl_AGUpdateAllObjects()
		{
			if (BasePGTab_AGUpdateAllObjects != null)
			{
				BasePGTab_AGUpdateAllObjects();
			}
		}

		/// <summary>
		/// Without a subscriber the picture count is reported as 0.
		/// </summary>
		private int basePG_Ctrl_AGCountOfPicture()
		{
			int ret = 0;
			if (BasePGTab_AGCountOfPicture != null)
			{
				ret = BasePGTab_AGCountOfPicture();
			}
			return ret;
		}

		private void basePG_Ctrl_SelectedGridItemChanged(object sender, System.Windows.Forms.SelectedGridItemChangedEventArgs e)
		{
			if (SelectedGIChanged != null)
			{
				SelectedGIChanged(sender, e);
			}

		}

		private void basePG_Ctrl_ToQuickInput(object sender, System.Windows.Forms.GridItem item)
		{
			if (ToQuickInput != null)
			{
				ToQuickInput(sender, item);
			}
		}

		private void basePG_Ctrl_FromQuickInput(object sender, int row)
		{
			if (FromQuickInput != null)
			{
				FromQuickInput(sender, row);
			}
		}

		/// <summary>
		/// Without a subscriber -1 is returned to the grid.
		/// </summary>
		private int basePG_Ctrl_IsQuickInput(object sender)
		{
			
			if (IsQuickInput != null)
			{
				return IsQuickInput(sender);
			}
			return -1;

		}

		private void basePG_Ctrl_NormalInput(object sender)
		{
			if (NormalInput != null)
			{
				NormalInput(sender);
			}
		}

		private void basePG_Ctrl_QuickInput(object sender)
		{
			if (QuickInput != null)
			{
				QuickInput(sender);
			}
		}

		/// <summary>
		/// A help toggle inside one grid is copied to all grids before being reported upward.
		/// </summary>
		private void newPG_PGHelpVisibilityChanged(bool helpvisible)
		{
			SetHelpVisibility(helpvisible);
			if (PGHelpVisibilityChanged != null)
			{
				PGHelpVisibilityChanged(helpvisible);
			}
		}

		private bool  newPG_PGActGraphicVisibilityChange(bool  statuschange)
		{
			// Without a subscriber the visibility change is allowed.
			bool ret = true;
			if (PGActGraphicVisibilityChange != null)
			{
				ret = PGActGraphicVisibilityChange(statuschange);
			}
			return ret;
		}
		#endregion		
	}
}
