/*
 * Extends PG_BaseClass so that the properties of the objects held in array appear as its own in a
 * property grid, and lets subscribers react to value changes. Every GetProperties call rebuilds
 * the collection from the base properties plus each element's browsable dynamic properties, then
 * sorts it. SendValueToDormerio packs a change into ChangeValueInPGEventArgs and returns the code
 * that the handlers leave in it.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;
using System.Reflection;
using System.CodeDom;
using System.Drawing.Design;
using System.Xml.Serialization;
using Dormebex.PropertyGrid;
using Dormebex.PropertyGrid.Utils;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Commands;
using Dormebex.PropertyGrid.Descriptor;
using Dormebex.DordaVik.PG_Data;
using Dormebex.Delegates;
using Dormebex.Interfaces;

namespace Dormebex.DordaVik.PG_Data
{
  public class PG_DynamicBaseClass : PG_BaseClass
  {
    #region ChangeValueInPG
    public event ChangeValueInPGDelegate ChangeValueInPG;
    #endregion ChangeValueInPG
    #region ChangeValueInPG - senden eines Wertes an DORMERIO

    /// <summary>
    /// Returns 0 when there are no subscribers. MouseMoveProcess is true only when
    /// m_bAllValuesToDormeRioActive is false and DialogUpdate is true; with several handlers, the
    /// last one to set ReturnValue decides the result.
    /// </summary>
    protected virtual int SendValueToDormerio(string PropertyName, object Value)
    {
      int returnValue = 0;
	    if (ChangeValueInPG != null) 
      {
		    bool mouseMoveProcess = false;
		    if (!this.m_bAllValuesToDormeRioActive && this.DialogUpdate)
          mouseMoveProcess = true;
        ChangeValueInPGEventArgs e = new ChangeValueInPGEventArgs(PropertyName, Value);
        e.MouseMoveProcess = mouseMoveProcess;
        ChangeValueInPG(this, e);
        returnValue = e.ReturnValue;
      }

      return returnValue;
    }
    #endregion ChangeValueInPG - senden eines Wertes an DORMERIO

	  public PG_DynamicBaseClass()
		{
		}

		protected object[] array;

		protected bool m_bAllValuesToDormeRioActive;

    #region DynamicBaseClass
		private PropertyDescriptorCollection propertyCollection;
    #endregion

    /// <summary>
    /// Each element must be a DynamicTypeDescriptor or the cast throws. Example: if three elements
    /// each have an Attribut property with order 5, the wrapped copies get orders 5, 6 and 7 and
    /// are flagged DynamicName; an order of -1 is left unchanged.
    /// </summary>
    private void FillPropertyCollection(Attribute[] attributes)
    {
      this.propertyCollection = base.GetProperties(attributes);
		
      if (this.array != null)
      {
		    for (int i = 0; i < this.array.Length; i++)
		    {
			    foreach (PropertyDescriptor pd in ((DynamicTypeDescriptor) this.array[i]).GetProperties(attributes))
			    {
				    if ((pd.GetType() == typeof(DynamicPropertyDescriptor)) && pd.IsBrowsable)
				    {
					    DynamicTypeDescriptor instance = (DynamicTypeDescriptor) this.array[i];
					    DynamicPropertyDescriptor dpd = new DynamicPropertyDescriptor(instance, pd, "", "", "", null);
					    if (dpd.Prorder != -1)
					    {
						    dpd.Prorder += i;
						    dpd.DynamicName = true;
					    }
					    this.propertyCollection.Add(dpd);
				    }
			    }
		    }
		    // Sort is called only when array is set; otherwise the base collection is returned
		    // without this method sorting it.
		    Sort(this.propertyCollection);
	    }
    }
		public override PropertyDescriptorCollection GetProperties(Attribute[] attributes)
		{
			this.FillPropertyCollection(attributes);
			return this.propertyCollection;
		}

		public override PropertyDescriptorCollection GetProperties()
		{
			this.FillPropertyCollection(null);
			return this.propertyCollection;
		}
  }
}
