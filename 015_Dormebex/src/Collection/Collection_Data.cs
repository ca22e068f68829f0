/*
 * Describes one list of property-grid items as an ArrayList, along with its element type, path and
 * file strings, title, string table and flag. The copy constructor clones each element through the
 * element type's own one-argument constructor. ToString reports only the count, and Equals
 * compares only the elements. Every field carries XmlIgnore, so XmlSerializer writes none of them.
 */
using System;
using System.Xml.Serialization;
using System.Windows.Forms;
using System.Drawing.Design;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.ComponentModel.Design.Serialization;
using System.ComponentModel.Design;
using Dormebex.Resource;
using Dormebex.DordaVik.PG_Data;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Descriptor;
using Dormebex.PropertyGrid.Utils;

namespace Dormebex.Collection
{
	/// <summary>
	/// Description of Collection_Data.
	/// </summary>
	public class Collection_Data
	{
		[XmlIgnore()] public System.Collections.ArrayList collection;
		[XmlIgnore()] public System.Type type;
		[XmlIgnore()] public string svgEndPartPath;
		[XmlIgnore()] public string svgFileName;
		[XmlIgnore()] public string regEndPartPath;
		[XmlIgnore()] public string titleName;
		[XmlIgnore()] public NemStringTable stringTable;
		[XmlIgnore()] public bool firstItem;
		
		/// <summary>
		/// Every constructor creates a new empty ArrayList, so collection is never null after
		/// construction.
		/// </summary>
		public Collection_Data(Type typ, string endPartPath, string fileName, string regPath, string title, NemStringTable strTable, bool first)
		{
			collection = new System.Collections.ArrayList();
			type = typ;
			svgEndPartPath = endPartPath;
			svgFileName = fileName;
			regEndPartPath = regPath;
			titleName = title;
			stringTable = strTable;
			firstItem = first;
		}
		
		/// <summary>
		/// Same as the full constructor, with firstItem set to false.
		/// </summary>
		public Collection_Data(Type typ, string endPartPath, string fileName, string regPath, string title, NemStringTable strTable): this(typ, endPartPath, fileName, regPath, title, strTable, false)
		{
		}
		
		public Collection_Data()
		{
			collection = new System.Collections.ArrayList();
			type = typeof(PG_BaseClass);
			svgEndPartPath = "";
			svgFileName = "";
			regEndPartPath = "";
			titleName = "";
			stringTable = null;
			firstItem = false;
		}
		
		public Collection_Data(Collection_Data orig_data) // Copy Konstruktor
		{
			collection = new System.Collections.ArrayList();
			type = orig_data.type;
			svgEndPartPath = orig_data.svgEndPartPath;
			svgFileName = orig_data.svgFileName;
			regEndPartPath = orig_data.regEndPartPath;
			titleName = orig_data.titleName;
			stringTable = orig_data.stringTable;
			firstItem = orig_data.firstItem;
			
			// Each element is rebuilt by finding a constructor of the element type that takes one
			// argument of that same type, then passing it the original element. If no such
			// constructor exists or it throws, the catch stops the loop, and the copy keeps only
			// the elements made before that point.
			Type[] typ = new Type[1];
			object[] parameter = new object[1];
			for(int i = 0; i < orig_data.collection.Count; i++)
			{
				
				typ[0] = type;
				parameter[0] = orig_data.collection[i];
				try
				{
					PG_BaseClass item = (PG_BaseClass)type.GetConstructor(typ).Invoke(parameter);
					collection.Add(item);
				}
				catch
				{
					break;
				}
			}
		}
		
		/// <summary>
		/// Returns the element count as text, e.g. "3" for three elements.
		/// </summary>
		public override string ToString()
		{
			
			return collection.Count.ToString();
		}
		
		/// <summary>
		/// Elements are compared pairwise with their own Equals and in order. Type, paths, title
		/// and flag are ignored, and null or any other type gives false.
		/// </summary>
		public override bool Equals(object obj)
		{
			if(obj is Collection_Data)
			{
				Collection_Data Co_da = obj as Collection_Data;
				if(this.collection.Count == Co_da.collection.Count)
				{
					for(int i = 0; i < collection.Count; i++)
					{
						if(!(this.collection[i].Equals(Co_da.collection[i])))
						{
							return false;
						}
					}
					return true;
				}
			}
			return false;
		}
		
		public override int GetHashCode()
		{
			return base.GetHashCode();
		}
	}
}
