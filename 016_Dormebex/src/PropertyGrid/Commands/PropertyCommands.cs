/*
 * PropertyCommands is a typed wrapper over CollectionBase that holds PropertyCommand objects. It
 * allows duplicates and finds commands by a linear scan that compares each entry's ToString (its
 * NameID) and returns the first match. PropertyCommandConverter lets a designer serialize a
 * PropertyCommand as a call to its (string, bool, bool) constructor.
 */
using System;
using System.Collections;
using System.Windows.Forms;
using System.ComponentModel.Design;
using System.ComponentModel.Design.Serialization;

namespace Dormebex.PropertyGrid.Commands
{
	/// <summary>
	/// Summary description for PropertyCommands.
	/// </summary>

    public class PropertyCommands : System.Collections.CollectionBase
    {
        /// <summary>
        /// Returns the new entry's index. Adding a second command with the same NameID is not
        /// rejected, and the name lookups then only see the first one.
        /// </summary>
        public int Add(PropertyCommand pc)
        {
            return this.InnerList.Add(pc);
        }

        public void AddRange(PropertyCommand[] pcs)
        {
            this.InnerList.AddRange(pcs);
        }

        /// <summary>
        /// Removes the first entry that Equals pc. PropertyCommand does not override Equals, so
        /// this means the same instance; if pc is absent, nothing changes.
        /// </summary>
        public void Remove(PropertyCommand pc)
        {
            this.InnerList.Remove(pc);
        }

        public void RemoveAt(int index)
        {
            this.InnerList.RemoveAt(index);
        }


        public bool Contains(PropertyCommand pc)
        {
            return this.InnerList.Contains(pc);
        }


        public bool Contains(string Name)
        {
            return (this[Name] != null);
        }
     
        /// <summary>
        /// Uses the culture-sensitive string.CompareTo against each entry's NameID, so a null Name
        /// throws. For example, with NameIDs "A" and "B", this["B"] returns the second entry, and
        /// this["C"] returns null.
        /// </summary>
        public PropertyCommand this[string Name] 
        {
            get
            {
                for (int i = 0; i < this.InnerList.Count; i++)
                {
                    if (Name.CompareTo(InnerList[i].ToString()) == 0)
                        return (PropertyCommand)this.InnerList[i];
                }
                return null;
            }
        }

        /// <summary>
        /// Compares TypeDescrName with == and returns the NameID of the first match, or
        /// String.Empty if none matches. A match whose NameID is empty gives the same result as no
        /// match.
        /// </summary>
        public string NameFuerTypeDescription(string typedescrname)
        {
           for (int i = 0; i < this.InnerList.Count; i++)
           {
              string _typedescrname = ((PropertyCommand)InnerList[i]).TypeDescrName;
              if (typedescrname == _typedescrname)
                 return InnerList[i].ToString();
           }
           return string.Empty;
        }

        public PropertyCommand this[int index]
        {
            // An index outside 0..Count-1 throws ArgumentOutOfRangeException from the inner list.
            get { return (PropertyCommand)this.InnerList[index]; }
            set { this.InnerList[index] = value; }
        }
    }


	/// <summary>
	/// Summary description for PropertyCommandConverter.
	/// </summary>
	/// 

	internal class PropertyCommandConverter : System.ComponentModel.ExpandableObjectConverter
	{
		/// <summary>
		/// Claims support for InstanceDescriptor so that ConvertTo is asked to produce one; all
		/// other targets go to the base converter.
		/// </summary>
		public override bool CanConvertTo(System.ComponentModel.ITypeDescriptorContext context, System.Type destType)
		{
			if(destType == typeof(System.ComponentModel.Design.Serialization.InstanceDescriptor))
				return true;

            
			return base.CanConvertTo (context, destType);
		}


		public override object ConvertTo(System.ComponentModel.ITypeDescriptorContext context, System.Globalization.CultureInfo info, object value, System.Type destType)
		{

			if(destType == typeof(System.ComponentModel.Design.Serialization.InstanceDescriptor))
			{
				// Picks the (Name, Visible, ReadOnly) constructor. Passing true marks the
				// descriptor complete, so no further properties are written out beside it.
				System.Reflection.ConstructorInfo constructorInfo = typeof(PropertyCommand).GetConstructor(new Type[] {typeof(string), typeof(bool), typeof(bool)});

				return new InstanceDescriptor(constructorInfo, 
					new object[] {((PropertyCommand)value).NameText,
                            ((PropertyCommand)value).Visible,
                            ((PropertyCommand)value).ReadOnly
                    }, true);
            }
			return base.ConvertTo (context, info, value, destType);
		}
	}
}
