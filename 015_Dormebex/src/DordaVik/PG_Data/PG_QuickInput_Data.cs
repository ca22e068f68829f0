/*
 * Keeps a quick-input list of strings that each name a property inside the data objects of an
 * AllDataBaseClass. GetProperties turns that list into a cached descriptor collection for a
 * property grid. AddString, RemoveString and Load change the list and set the change flag, and the
 * cache is rebuilt only on the next GetProperties call while that flag is set. For each descriptor
 * found, the object it came from is recorded for GetInstanceOfProperty. Save and Load keep the
 * list as XML in the file named by the AllDataBaseClass.
 */
using System;
using System.IO;
using System.Xml;
using System.Xml.Serialization;
using System.Windows.Forms;
using System.Drawing.Design;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.ComponentModel.Design.Serialization;
using System.ComponentModel.Design;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Descriptor;
using Dormebex.PropertyGrid.Utils;
using Dormebex.Collection;

namespace Dormebex.DordaVik.PG_Data
{
	/// <summary>
	/// Description of PG_QuickInput_Data.
	/// </summary>
	/// 
	[GlobalizedTypeAttribute(Properties_Sort = true)]
	public class PG_QuickInput_Data : PG_BaseClass
	{
		/// <summary>
		/// Cached result of the last rebuild, returned again as long as bChanged is false.
		/// </summary>
		private PropertyDescriptorCollection propertyCollection = new PropertyDescriptorCollection(new PropertyDescriptor[0]);
		/// <summary>
		/// Maps each cached descriptor to the object whose property it describes.
		/// </summary>
		private System.Collections.Hashtable propertyBaseClass = new System.Collections.Hashtable();
		private System.Collections.ArrayList stringArray;
		private AllDataBaseClass adc;
		/// <summary>
		/// FillPropertyCollection rebuilds only while this is true and then clears it.
		/// </summary>
		private bool bChanged;

		public PG_QuickInput_Data(AllDataBaseClass adc)
		{
			this.adc = adc;
			stringArray = new System.Collections.ArrayList();
			bChanged = false;
		}

		/// <summary>
		/// Leaves adc null; XmlSerializer in Load needs this parameterless constructor to create
		/// instances.
		/// </summary>
		public PG_QuickInput_Data()
		{
			adc = null;
			stringArray = new System.Collections.ArrayList();
			bChanged = false;
        }

        public bool NQI_ValueChanged
        {
            get { return bChanged; }
            set { bChanged = value; }
        }

		[XmlArray(ElementName="QuickInput"), 
         XmlArrayItem("QuickInputItem", typeof(string))]
        [Browsable(false)]
		public System.Collections.ArrayList StringArray
		{
			get {return stringArray;}
			set {stringArray = value;}
		}

		/// <summary>
		/// The parsing reads each entry as follows: "Main|Grp||Foo|Bar" gives firstStr "Main", a
		/// data object NameID, and cls_str "Grp", a group NameID or a single space for none. It
		/// also gives lastStr "Foo|Bar", a component type name and a property name. An empty list
		/// only clears the cache if it changed.
		/// </summary>
		private void FillPropertyCollection(Attribute [] attributes)
		{
			if(stringArray.Count == 0)
			{
				if(bChanged)
				{
					bChanged = false;
					propertyCollection = null;
	       			propertyCollection = new PropertyDescriptorCollection(new PropertyDescriptor[0]);
					propertyBaseClass = null;
		            propertyBaseClass = new System.Collections.Hashtable();
				}
				return;
			}

			if(bChanged)
			{
				bChanged = false;
				propertyCollection = null;
				propertyCollection = new PropertyDescriptorCollection(new PropertyDescriptor[0]);
				propertyBaseClass = null;
	            propertyBaseClass = new System.Collections.Hashtable();

				foreach(string str in stringArray)
				{
					string firstStr = str.Substring(0,str.IndexOf("||"));
					string cls_str = firstStr.Substring(firstStr.IndexOf("|") + 1, firstStr.Length - (firstStr.IndexOf("|")+1)); //für gruppierung -> klassenName
					firstStr = firstStr.Substring(0,firstStr.IndexOf("|"));
					string lastStr = str.Substring(str.IndexOf("||")+2, str.Length - (str.IndexOf("||")+2));
					// The search for an entry ends at the first matching data object that yields
					// the property, so each entry adds at most one descriptor.
					for(int n = 0; n < adc.dataobjects.Count; n++)
					{
						DataBaseClass dbc = (DataBaseClass)adc.dataobjects[n];
						
						if(dbc.DataBaseClass_NameID == firstStr)
						{
							// With a group name, the property is looked up in the tab page's inner
							// data object with that NameID. If that gives nothing, the search goes
							// on with the next outer data object.
							if(dbc.DataBaseClass_Type == DataType.PropertyTabPagesDatatype && cls_str != " ")
							{
								PropertyTabPagesBaseClass ptpbc = (PropertyTabPagesBaseClass)dbc.DataBaseClass_Datobject;
								bool bPGPropExist = false;
							
								for(int i = 0; i < ptpbc.dataobjects.Count; i++)
								{
									DataBaseClass inside_datobject = (DataBaseClass)ptpbc.dataobjects[i];
									
									if((inside_datobject.DataBaseClass_NameID == cls_str) && (FillPGPropertyCollection(inside_datobject, lastStr, attributes)))
									{
										bPGPropExist = true;
										break;
									}
								}

								if(bPGPropExist)
									break;
								continue;  // da die Zugehörge Gruppe nichts enthält
							}
							if(cls_str == " ")
							{
								if(FillPGPropertyCollection(dbc, lastStr, attributes))
								{
									break;
								}
							}

						}
					}
				}
			}
		}

		/// <summary>
		/// Returns true after adding the first descriptor whose "ComponentTypeName|PropertyName"
		/// equals string3. Array objects are searched only through their element at index 0, and
		/// that element is recorded as the owner.
		/// </summary>
		private bool FillPGPropertyCollection(DataBaseClass _dataclass, string string3, Attribute [] attributes)
		{
			PropertyDescriptorCollection pdc = null;

			if(_dataclass.DataBaseClass_Type == DataType.PG_Object)
			{
				pdc = ((DynamicTypeDescriptor)_dataclass.DataBaseClass_Datobject).GetProperties(attributes);
			}
			else if(_dataclass.DataBaseClass_Type == DataType.PG_ArrayObject)
			{
				pdc = _dataclass.Get_ArrayObject(0).GetProperties(attributes);
			}
			foreach(PropertyDescriptor pd_ in pdc)
			{
				if(pd_.ComponentType.Name + "|" + pd_.Name == string3)
				{
					// A dynamic descriptor without an SVG file takes the data object's SVG file;
					// one that is already set is kept.
					if(pd_ is DynamicPropertyDescriptor)
					{
						if(((DynamicPropertyDescriptor)pd_).ActiveSvgFile == null || ((DynamicPropertyDescriptor)pd_).ActiveSvgFile == string.Empty)
						{
							((DynamicPropertyDescriptor)pd_).ActiveSvgFile = _dataclass.DataBaseClass_SvgFile;
						}
					}
					// Hashtable.Add throws ArgumentException if this descriptor is already a key.
					propertyCollection.Add(pd_);

					if(_dataclass.DataBaseClass_Type == DataType.PG_Object)
					{
						propertyBaseClass.Add(pd_, _dataclass.DataBaseClass_Datobject);
					}
					else if(_dataclass.DataBaseClass_Type == DataType.PG_ArrayObject)
					{
						propertyBaseClass.Add(pd_, _dataclass.Get_ArrayObject(0));
					}
					return true;
				}
			}
			return false;
		}

       
		public override PropertyDescriptorCollection GetProperties(Attribute [] attributes)
		{
			FillPropertyCollection(attributes);
			return base.Sort(propertyCollection);
		}


		public override PropertyDescriptorCollection GetProperties()
        {
            FillPropertyCollection(null);
            return base.Sort(propertyCollection);
        }

		/// <summary>
		/// n reaches Count only when no equal string exists, so a duplicate is ignored and leaves
		/// bChanged unchanged.
		/// </summary>
		public void AddString(string stringItem)
		{
			int n;
			for(n = 0; n < stringArray.Count; n++)
			{
				if(stringArray[n].ToString() == stringItem)
					break;
			}
			if(n == stringArray.Count)
			{
				stringArray.Add(stringItem);
				bChanged = true;
			}
		}

		/// <summary>
		/// With a non-empty delString, row is ignored and the first entry whose text after "||"
		/// matches is removed; e.g. "A|Grp||Foo|Bar" removes "B| ||Foo|Bar". With an empty
		/// delString, the entry at row is removed, and ArrayList.RemoveAt throws for a row outside
		/// the list.
		/// </summary>
		public void RemoveString(int row, string delString)
		{
			if(delString != string.Empty)
			{
				for(int n = 0; n < stringArray.Count; n++)
				{
					string str = stringArray[n].ToString();
					string lastStr = str.Substring(str.IndexOf("||")+2, str.Length - (str.IndexOf("||")+2));
					string delLastStr = delString.Substring(delString.IndexOf("||")+2, delString.Length - (delString.IndexOf("||")+2));
					if(lastStr == delLastStr)
					{
						stringArray.RemoveAt(n);
						bChanged = true;
						return;
					}
				}
				return;
			}
			stringArray.RemoveAt(row);
			bChanged = true;
		   
		}

		/// <summary>
		/// Does nothing when the QuickInput_Data command is hidden. If deserializing fails, the
		/// message is shown and the empty list of the new instance is taken instead.
		/// </summary>
		public void Load()
		{
			if((adc != null) && !adc.PropertyCommands["QuickInput_Data"].Visible)
				return;
			string dir;
			dir = adc.InitNQIFileName();
			if(System.IO.File.Exists(dir))
			{
				PG_QuickInput_Data pgqi = new PG_QuickInput_Data();
				
				FileStream fs = new FileStream(dir, FileMode.Open, FileAccess.Read);
				try
				{
					System.Xml.Serialization.XmlSerializer xmlSer = new System.Xml.Serialization.XmlSerializer(typeof(PG_QuickInput_Data));
					pgqi = (PG_QuickInput_Data) xmlSer.Deserialize(fs);
				}
				catch(Exception e)
				{
					MessageBox.Show(e.Message);
				}
				finally
				{
					if(fs != null)
						fs.Close();
				}
				// Takes the loaded list reference and sets bChanged, so the next GetProperties
				// rebuilds the cache.
				this.StringArray = pgqi.StringArray;
				bChanged = true;
			}
			else
			{
				this.StringArray.Clear();
			}
		}

		/// <summary>
		/// Uses the same visibility check as Load. StreamWriter replaces any existing file, and
		/// StringArray is written as a QuickInput element with one QuickInputItem per entry.
		/// </summary>
		public void Save()
		{
			if((adc != null) && !adc.PropertyCommands["QuickInput_Data"].Visible)
				return;
			string dir;
			dir = adc.InitNQIFileName();
			
			TextWriter writer = new StreamWriter(dir);
			try
			{
				System.Xml.Serialization.XmlSerializer xmlSer = new System.Xml.Serialization.XmlSerializer(typeof(PG_QuickInput_Data));
				xmlSer.Serialize(writer, this);
			}
			catch(Exception e)
			{
				MessageBox.Show(e.Message);
			}
			finally
			{
				writer.Close();
			}

		}

		/// <summary>
		/// Returns the object on which a descriptor from the last rebuild was found, or null for
		/// any other descriptor.
		/// </summary>
		public object GetInstanceOfProperty(PropertyDescriptor property)
		{
			if(propertyBaseClass.ContainsKey(property))
				return propertyBaseClass[property];
			return null;
		}
	}
}
