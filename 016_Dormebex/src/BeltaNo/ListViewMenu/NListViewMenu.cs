/*
 * Manages named WinForms ListViews: ListViewMenuList keeps LViewMenu objects in insertion order
 * and finds them by LViewName, and each LViewMenu wraps one ListView together with its image
 * lists, two size values and a prefix string. Items are read, searched and relabeled by position
 * or by text, and the copy constructor builds a separate ListView that has the same images and
 * item labels.
 */
using System;
using System.Windows.Forms;
using System.Collections;
using System.Resources;

namespace Dormebex.BeltaNo.ListViewMenu
{
	//-------------------------------------------------------
	public class ListViewMenuList
	{
		private ArrayList lviewmenulist;		// list of ListView

		//-------------------------------------------------------
		public ListViewMenuList()
		{
			this.lviewmenulist = new ArrayList();
		}

		//-------------------------------------------------------
		// new ListView
		public void NeueListView(LViewMenu lvm)
		{
			this.lviewmenulist.Add(lvm);
		}

		//-------------------------------------------------------
		public int AnzahlListView()
		{
			return this.lviewmenulist.Count;
		}

		//-------------------------------------------------------
		public int SuchenListViewIndex(string name)
		{
			// The first exact match of LViewName wins; -1 means no view has that name.
			for (int i = 0; i < this.lviewmenulist.Count; i++)
			{
				LViewMenu ml = (LViewMenu)this.lviewmenulist[i];
				if (ml.LViewName == name)
					return i;
			}
			return -1;
		}
		//-------------------------------------------------------
		//-------------------------------------------------------
		public object this[int ind]
		{
			get
			{
				return this.lviewmenulist[ind];
			}
			set
			{
				this.lviewmenulist[ind] = value;
			}
		}
		//-------------------------------------------------------
		public object this[string lvname]
		{
			get
			{
				// An unknown name returns null here instead of throwing.
				int index = this.SuchenListViewIndex(lvname);
				if (index < 0)
					return null;
				else
					return this[index];
			}
			set
			{
				// In the setter an unknown name is not checked: -1 reaches ArrayList and throws
				// ArgumentOutOfRangeException, so a new name cannot be added through this setter.
				int index = this.SuchenListViewIndex(lvname);
				this[index] = value;
			}
		}
	} // ending class ListViewMenuList
	//-------------------------------------------------------

	//-------------------------------------------------------
	public class LViewMenu
	{
		private string lviewName;
		private ListView lViewFeld;
		// include large and small images
		private int lvbreite;
		private int lvhoehe;
		private string lvprefix;

		//-------------------------------------------------------
		// constructor 
		public LViewMenu()
		{
			// Only the ListView is created; the name and prefix stay null, both sizes are 0 and
			// there are no image lists.
			this.lViewFeld = new ListView();
		}

		//-------------------------------------------------------
		// constructor
		public LViewMenu(string name, System.Windows.Forms.ImageList ilarge, System.Windows.Forms.ImageList ismall, 
			int breite, int hoehe, string prefix)
		{
			// This constructor keeps breite, hoehe and prefix in fields without applying them to
			// the ListView, which receives only the two image lists.
			this.lviewName = name;
			this.lvbreite = breite;
			this.lvhoehe = hoehe;
			this.lvprefix = prefix;
			this.lViewFeld = new ListView();
			this.lViewFeld.LargeImageList = ilarge;
			this.lViewFeld.SmallImageList = ismall;
		}

		//-------------------------------------------------------
		// constructor
		public LViewMenu(LViewMenu lvm)
		{
			this.lviewName = lvm.LViewName;
			this.lvbreite = lvm.LVbreite;
			this.lvhoehe = lvm.LVhoehe;
			this.lvprefix = lvm.LVprefix;
			// The new ListView shares the source's ImageList objects, because only the references
			// are assigned. Items are rebuilt from Text and ImageIndex alone, so subitems, tags
			// and the selection of the source items are not carried over.
			this.lViewFeld = new ListView();
			this.lViewFeld.LargeImageList = lvm.ListViewFeld.LargeImageList;
			this.lViewFeld.SmallImageList = lvm.ListViewFeld.SmallImageList;
			for (int i=0; i < lvm.ListViewFeld.Items.Count; i++)
			{
				ListViewItem item = lvm.ListViewFeld.Items[i];
				ListViewItem neuitem = new ListViewItem(item.Text, item.ImageIndex);
				this.lViewFeld.Items.Add(neuitem);
			}
		}

		//-------------------------------------------------------
		// Name
		public string LViewName
		{
			get{ return this.lviewName; }
			set{ this.lviewName = value; }
		}
		//-------------------------------------------------------
		// Breite von List_View einstellen
		public int LVbreite
		{
			get{ return this.lvbreite; }
			set{ this.lvbreite = value; }
		}
		//-------------------------------------------------------
		// Höhe von List_View einstellen
		public int LVhoehe
		{
			get{ return this.lvhoehe; }
			set{ this.lvhoehe = value; }
		}
		//-------------------------------------------------------
		// Prefix von Stringinhalte  einstellen
		public string LVprefix
		{
			get{ return this.lvprefix; }
			set{ this.lvprefix = value; }
		}
		//-------------------------------------------------------
		// List_View
		public ListView ListViewFeld
		{
			get{ return this.lViewFeld; }
		}
		//-------------------------------------------------------
		// get_item von list_view
		public ListViewItem GetnLViewList(int i)   
		{
			// Out-of-range positions return null instead of throwing.
			if ((i >= (this.lViewFeld.Items.Count)) || (i < 0))
				return null;
			else
				return this.lViewFeld.Items[i];
		}
		//-------------------------------------------------------
		// get_str von list_view
		public int GetnLViewList(string str)   
		{
			// Exact, case-sensitive comparison on item Text; returns the first matching position,
			// or -1.
			for (int i = 0; i < this.lViewFeld.Items.Count; i++)
			{
				if (this.lViewFeld.Items[i].Text == str)
					return i;
			}
			return -1;
		}
		//-------------------------------------------------------
		public void SetTextnLViewList(int i, string str)
		{
			// Precondition: i must be a valid item position. A -1 from GetnLViewList(string) for a
			// missing text makes the items indexer throw ArgumentOutOfRangeException.
			this.lViewFeld.Items[i].Text = str;
		}
		//-------------------------------------------------------
		public string GetTextnLViewList(int i)
		{
			// Out-of-range positions return string.Empty, the text counterpart of the null
			// returned by the item getter.
			if ((i >= (this.lViewFeld.Items.Count)) || (i < 0))
				return string.Empty;
			else
				return this.lViewFeld.Items[i].Text;
		}
		//-------------------------------------------------------
		public int AnzahlLViewItem()
		{
			return this.lViewFeld.Items.Count;
		}
	} // ending class LViewMenu
} // ending namespace ListViewMenu
