/*
 * PropertyValidationCommands is a typed wrapper over CollectionBase that holds IValidationCommand
 * entries. Its name lookup scans in insertion order and returns the first entry whose isNamed
 * accepts the name, or null.
 */
using System;
using System.Collections;
using System.Windows.Forms;
using System.ComponentModel.Design;
using System.ComponentModel.Design.Serialization;

namespace Dormebex.PropertyGrid.Commands
{
    public class PropertyValidationCommands : System.Collections.CollectionBase
    {

       /// <summary>
       /// Returns the new entry's index. Duplicates are kept, and the name lookup then returns the
       /// first one.
       /// </summary>
       public int Add(IValidationCommand pc) 
       {
              return this.InnerList.Add(pc);
       }

       public void AddRange(IValidationCommand[] pcs) 
       {
              this.InnerList.AddRange(pcs);
       }


       public void Remove(IValidationCommand pc) 
       {
              this.InnerList.Remove(pc);
       }

       public void RemoveAt(int index) 
       {
              this.InnerList.RemoveAt(index);
       }


       public bool Contains(IValidationCommand pc) 
       {
              return this.InnerList.Contains(pc);
       }


       public bool Contains(string Name) 
       {
              return (this[Name] != null);
       }
     
       /// <summary>
       /// Unlike PropertyCommands, which compares ToString, this leaves matching to each command's
       /// isNamed. Whether a name matches is therefore up to the command's own implementation.
       /// </summary>
       public IValidationCommand this[string Name] 
       {
              get
              {
                for (int i = 0; i < this.InnerList.Count; i++)
                {
                    if (((IValidationCommand)InnerList[i]).isNamed(Name))
                        return (IValidationCommand)(InnerList[i]);
                }
                return null;
              }
       }

       public IValidationCommand this[int index]
       {
              // Casts on read, so the entry is returned as IValidationCommand; an index outside
              // 0..Count-1 throws.
              get { return (IValidationCommand)this.InnerList[index]; }
              set { this.InnerList[index] = value; }
       }
   }
}
