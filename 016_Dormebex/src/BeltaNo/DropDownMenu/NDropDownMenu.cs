/*
 * Keeps named drop-down menus in a list: DropDownMenuListBG stores DropDownMenuBG objects in
 * insertion order and finds them by DDName, while each DropDownMenuBG owns a fixed-length string
 * array of entries read and written by position. Both name searches stop at the first match, so a
 * duplicate name hides every later menu or entry with that name.
 */
using System.Collections;

namespace Dormebex.BeltaNo.DropDownMenu 
{
	//----------------------------------------------------------------
	public class DropDownMenuListBG
	{
		/// <summary>
		/// Items are kept as plain objects; SuchenDDIndex casts each one to DropDownMenuBG, so any
		/// other type stored through the indexer makes the search throw InvalidCastException.
		/// </summary>
		private ArrayList ddmenulist;   // list fon DropDownMenu 
		
		//----------------------------------------------------------------
		public DropDownMenuListBG()
		{
			this.ddmenulist = new ArrayList();
		}
		
		//----------------------------------------------------------------
		public void NeueMenu(DropDownMenuBG ddm)
		{
			this.ddmenulist.Add(ddm);
		}
		
		//----------------------------------------------------------------
		public int AnzahlDDM()
		{
			return this.ddmenulist.Count;
		}

		//--------------------------------------------------------
		public int SuchenDDIndex(string name)
		{
			// Linear scan with exact, case-sensitive string equality; returns -1 when no menu has
			// the name.
			for (int i = 0; i < this.ddmenulist.Count; i++)
			{
				DropDownMenuBG ddml = (DropDownMenuBG)this.ddmenulist[i];
				if (ddml.DDName == name)
					return i;
			}
			return -1;
		}
		
		//--------------------------------------------------------			
		//--------------------------------------------------------
		public object this[int ind]
		{
			get
			{
				return this.ddmenulist[ind];
			}
			set
			{
				this.ddmenulist[ind] = value;
			}
		}
		//-------------------------------------------------------
		public object this[string ddname]
		{
			get
			{
				// An unknown name yields -1, which goes straight to the int indexer, so both get
				// and set throw ArgumentOutOfRangeException from ArrayList instead of returning
				// null.
				int index = this.SuchenDDIndex(ddname);
				return this[index];
			}
			set
			{
				int index = this.SuchenDDIndex(ddname);
				this[index] = value;
			}
		}
		
	} // ending class DropDownMenuListBG
	//-------------------------------------------------------
	
	//-------------------------------------------------------
	public class DropDownMenuBG
	{
		private string ddName;			// name fon drop_down_menu
		private string[] ddList;		// drop_down_menu inhalt

		//-------------------------------------------------------
		public DropDownMenuBG(string name, int anz)
		{
			this.ddName = name;
			// The entry count is fixed here: all anz slots start as null and stay that many unless
			// DDList is replaced with another array.
			this.ddList = new string[anz];
		}

		//-------------------------------------------------------
		public string DDName
		{
			get{ return this.ddName; }
			set{ this.ddName = value; }
		}
		//-------------------------------------------------------
		public string[] DDList
		{
			get{ return this.ddList; }
			set{ this.ddList = value; }
		}
		//-------------------------------------------------------
		public string GetDDList(int i)
		{
			return this.ddList[i];
		}
		
		//-------------------------------------------------------
		public int GetDDList(string str)   
		{
			// Returns the first position whose entry equals str, or -1; null slots never match a
			// non-null str.
			for (int i=0; i < this.ddList.Length; i++)
			{
				if(this.ddList[i] == str)
					return i;
			}
			return -1;
		}
		
		//-------------------------------------------------------
		public void SetDDList(int i, string str)
		{
			this.ddList[i] = str;
		}
		
		//-------------------------------------------------------
		public int AnzahlDDM()
		{
			return this.ddList.Length;
		}
	} // ending class DropDownMenuBG
} // end namespace Dormebex.BeltaNo.DropDownMenu
