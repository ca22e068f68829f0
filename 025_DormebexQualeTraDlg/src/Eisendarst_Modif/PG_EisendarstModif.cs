/*
 * Keeps an array of property-grid items for a rounded-or-angular setting and passes changes of
 * that setting on as an SVG file name for data objects. Setting RundEckig raises
 * ChangeSvgFileEvent with "Rund" or "Eckig". After AddEventHandlers has run, the container handles
 * that event in ChangeSvgFile and writes the name onto the matching DataBaseClass entries.
 */
using System;
using System.Drawing.Design;
using System.ComponentModel;

using Dormebex.TypeConverters;
using Dormebex.UITypeEditors;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.DordaVik.PG_Data;

using Dormebex.SyvoLix.Descriptor;

namespace Dormebex.QualeTraDlg.Eisendarst_Modif
{
	[GlobalizedType(BaseName="NP_EisendarstModif_StringTable")]
	public class PG_EisendarstModif : AllPG_Data
	{

		#region Eigenschaften
		[GlobalizedProperty(DisplayNameId="EisenDarstModif_Text")]
		[PropertyOrder(0)]
		[System.ComponentModel.Browsable(true)]
		public PG_Eisendarst_Modif[] Eisen
		{
			get {return m_eisen;	}
			set {m_eisen = value;}
		}
		#endregion


		private PG_Eisendarst_Modif[] m_eisen;

		public PG_EisendarstModif()
		{
			FavoritFileExtension = "(*.dat)|*.dat";
			// Starts with one item so that AddEventHandlers has an element 0 to subscribe to.
			Realloc_EisendarstModif_Data(1);
		}

		public void AddEventHandlers()
		{
			// Only the first element is wired; changes on any other element raise the event with
			// no listener.
			if(m_eisen.Length > 0)
			{
				m_eisen[0].ChangeSvgFileEvent   += new Dormebex.QualeTraDlg.Eisendarst_Modif.PG_Eisendarst_Modif.ChangeSvgFileDelegate(this.ChangeSvgFile);
			}
		}

		public void ChangeSvgFile(object sender, string svg_file)
		{
			if(sender is Dormebex.QualeTraDlg.Eisendarst_Modif.PG_Eisendarst_Modif)
			{
				for(int i=0; i<this.dataobjects.Count; i++)
				{
					if(((DataBaseClass)this.dataobjects[i]).DataBaseClass_Datobject is Array)
					{
						// Entries match by the type of element 0, not by sender, so every matching
						// entry gets the same file name.
						if(((Array)((DataBaseClass)this.dataobjects[i]).DataBaseClass_Datobject).GetValue(0) is Dormebex.QualeTraDlg.Eisendarst_Modif.PG_Eisendarst_Modif)
						{
							((DataBaseClass)this.dataobjects[i]).DataBaseClass_SvgFile = svg_file;
						}
					}
				}
			}
		}


		public bool Realloc_EisendarstModif_Data(int length)
		{
			// Replaces every item, and handlers added earlier stay on the old items, so call
			// AddEventHandlers again afterwards; length 0 leaves nothing to wire.
			m_eisen = new Dormebex.QualeTraDlg.Eisendarst_Modif.PG_Eisendarst_Modif[length];
			for(int i=0; i<length; i++)
			{
				m_eisen[i] = new Dormebex.QualeTraDlg.Eisendarst_Modif.PG_Eisendarst_Modif();
			}
			return true;
			
		}

	}

	[GlobalizedType(BaseName="NP_EisendarstModif_StringTable")]
	public class PG_Eisendarst_Modif : PG_BaseClass
	{
		public delegate void ChangeSvgFileDelegate(object sender, string svg_file);
		public event PG_Eisendarst_Modif.ChangeSvgFileDelegate ChangeSvgFileEvent;

		private bool m_rundeckig;

		public PG_Eisendarst_Modif()
		{
			// Assigns the field directly, so construction raises no event.
			m_rundeckig = true;
		}


		
		#region Properties
		[GlobalizedProperty(DisplayNameId="Rundeck_Text",DescriptionId="Rundeck_Text_Desc",CategoryId="EisenDarstModif_Text",CategoryOrder=1)]
		[TypeConverter(typeof(Converter_CheckBox))]
		[Editor(typeof(Editor_CheckBox),typeof(UITypeEditor))]
		[PropertyOrder(0)]
		public bool RundEckig
		{
			get	{	return m_rundeckig; }
			set 
			{
				m_rundeckig = value; 
				// The event fires on every set, even if the value is unchanged.
				if(value)
				{
					if(this.ChangeSvgFileEvent != null)
					{
						this.ChangeSvgFileEvent(this, "Rund");
					}
				}
				else
				{
					if(this.ChangeSvgFileEvent != null)
					{
						this.ChangeSvgFileEvent(this, "Eckig");
					}
				}
			}
		}

		#endregion
	}
}
