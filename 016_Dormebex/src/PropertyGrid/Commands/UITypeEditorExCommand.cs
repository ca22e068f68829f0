using System;
using System.Collections;

using Dormebex.Delegates;

namespace Dormebex.PropertyGrid.Commands
{

	/// <summary>
	/// Describes one editor button: its image key, tooltip, check and enabled state, and a
	/// Property_Edit event that RunEvent raises.
	/// </summary>
	public class UIButtonEx
	{
	  /// <summary>
	  /// RemoveButton and EnableButton identify a button by this key and act only on the first
	  /// button that has it.
	  /// </summary>
	  public int ImageKey;
	  public event Property_Edit EditorEvent;
	  public string  ToolTipString;
	  public bool AutoCheck;
	  public bool Checked;
	  public bool Enabled;

	  /// <summary>
	  /// Subscribes editorEvent to the event. If editorEvent is null, the event stays empty and
	  /// RunEvent does nothing.
	  /// </summary>
	  public UIButtonEx(int imageKey, Property_Edit editorEvent)
	  {
		ImageKey = imageKey; 
		this.EditorEvent += editorEvent; 
		ToolTipString = string.Empty;
		AutoCheck = false;
		Checked = false;
		Enabled = true;
	  }

	  public UIButtonEx(int imageKey, Property_Edit editorEvent, string toolTipString) : this(imageKey, editorEvent)
	  {
		ToolTipString = toolTipString;
	  }

	  public UIButtonEx(int imageKey, Property_Edit editorEvent, string toolTipString, bool autoCheck, bool checkd) : this(imageKey, editorEvent, toolTipString)
	  {
		 AutoCheck = autoCheck;
		 Checked = checkd;
	  }

	  /// <summary>
	  /// The null check skips the call when no handler is subscribed.
	  /// </summary>
	  public void RunEvent(object sender, Property_Edit_EventArgs e)
	  {
		 if (EditorEvent != null)
		 { 
			EditorEvent(sender, e);
		 }
	  }
	}

	/// <summary>
	/// A named list of UIButtonEx entries kept in the public uiButtonEx field. The add, remove and
	/// enable methods find buttons by image key, and RunEvent forwards to the button at a list
	/// position.
	/// </summary>
	public class UITypeEditorExCommand
	{		
		#region Variablen
			private string _Name;
		#endregion

		public UITypeEditorExCommand(string name) 
		{
		  _Name = name;
		  // The list is created only here. Every method and indexer casts its entries to
		  // UIButtonEx.
		  uiButtonEx = new System.Collections.ArrayList();
		}

		public void AddButton(int imageKey, Property_Edit editorEvent)
		{
		   uiButtonEx.Add(new UIButtonEx(imageKey, editorEvent));
	    }

		public void AddButton(int imageKey, Property_Edit editorEvent, string toolTipString)
		{
		   uiButtonEx.Add(new UIButtonEx(imageKey, editorEvent, toolTipString));
		}

		public void AddButton(int imageKey, Property_Edit editorEvent, string toolTipString, bool autoCheck, bool checkd)
		{
		   uiButtonEx.Add(new UIButtonEx(imageKey, editorEvent, toolTipString, autoCheck, checkd));
		}

		/// <summary>
		/// Returns right after the first removal, so shifted indices never matter. An unknown key
		/// changes nothing.
		/// </summary>
		public void RemoveButton(int imageKey)
		{
		   for (int i = 0; i < uiButtonEx.Count; i++)
		   {
			  // Because of the as cast, any entry that is not a UIButtonEx yields null here and
			  // throws a NullReferenceException.
			  if (imageKey == (uiButtonEx[i] as UIButtonEx).ImageKey) 
			  {
				 uiButtonEx.RemoveAt(i);
				 return;
			  }
		   }
		}

		public void EnableButton(int imageKey, bool bEnable)
		{
		   for (int i = 0; i < uiButtonEx.Count; i++)
		   {
			  if (imageKey == (uiButtonEx[i] as UIButtonEx).ImageKey) 
			  {
			     (uiButtonEx[i] as UIButtonEx).Enabled = bEnable;
				 return;
			  }
		   }
		}

		public void RemoveAllButtons()
		{
		   uiButtonEx.Clear();
		}

	 /// <summary>
	 /// Public and writable, so callers can add entries or replace the whole list.
	 /// </summary>
	 public System.Collections.ArrayList uiButtonEx;


		#region Properties
		public string Name 
		{
			get 
			{
				return _Name;
			}
		}

		public override string ToString() 
		{
			return Name;
		}
		#endregion
	
	/// <summary>
	/// index is a position in uiButtonEx, not an image key. An index outside 0..Count-1 throws
	/// ArgumentOutOfRangeException.
	/// </summary>
	public void RunEvent(int index, object sender, Property_Edit_EventArgs e)
		{
		  (uiButtonEx[index] as UIButtonEx).RunEvent(sender, e);
		}
	}

	/// <summary>
	/// A typed wrapper over CollectionBase that holds UITypeEditorExCommand entries and finds them
	/// by Name through ToString.
	/// </summary>
	public class UITypeEditorExCommands : System.Collections.CollectionBase
	{
	   public int Add(UITypeEditorExCommand cmd)
	   {
		  return this.InnerList.Add(cmd);
	   }

	   public void AddRange(UITypeEditorExCommand[] cmds)
	   {
		  this.InnerList.AddRange(cmds);
	   }

	   public void Remove(UITypeEditorExCommand cmd)
	   {
		  this.InnerList.Remove(cmd);
	   }

	   public void RemoveAt(int index)
	   {
		  this.InnerList.RemoveAt(index);
	   }


	   public bool Contains(UITypeEditorExCommand cmd)
	   {
		  return this.InnerList.Contains(cmd);
	   }


	   public bool Contains(string Name)
	   {
		  return (this[Name] != null);
	   }
     
	   public UITypeEditorExCommand this[string Name] 
	   {
		  get
		  {
			 for (int i = 0; i < this.InnerList.Count; i++)
			 {
				// Compares with the culture-sensitive string.CompareTo, so a null Name throws. The
				// first command whose Name matches is returned, and null is returned if none
				// matches.
				if (Name.CompareTo(InnerList[i].ToString()) == 0)
				   return (UITypeEditorExCommand)this.InnerList[i];
			 }
			 return null;
		  }
	   }

	   public UITypeEditorExCommand this[int index]
	   {
		  get { return (UITypeEditorExCommand)this.InnerList[index]; }
		  set { this.InnerList[index] = value; }
	   }
	}
}
