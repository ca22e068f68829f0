using System;
using System.ComponentModel;
using System.Collections;
using Dormebex.PropertyGrid.Attribut;

namespace Dormebex.PropertyGrid.Descriptor
{
	/// <summary>
	/// Derived class from DynamicTypeDescriptor
	/// </summary>
	public class WinAPIDynamicTypeDescriptor : DynamicTypeDescriptor
	{
		#region Lifecycle-Methods
		/// <summary>
		/// constructor of WinAPI dynamic type descriptor
		/// </summary>
		public WinAPIDynamicTypeDescriptor()
		{
		}
		#endregion

		#region Property-Methods
		/// <summary>
		/// Get Value from PropertyGrid
		/// </summary>
		/// <returns>hashtable contains values</returns>
		[ Browsable( false )]
		public Hashtable WinAPIValues {
			get
			{
				// Maps each control ID to the property value as text; a property without the
				// control ID attribute is left out.
				Hashtable htValues = new Hashtable();
				int Key =  0;
				PropertyDescriptorCollection collection;
				collection = TypeDescriptor.GetProperties( this , true );
          
				foreach(PropertyDescriptor descriptor2 in collection)
				{
					foreach(Attribute attr in descriptor2.Attributes)
					{
						if (attr is PropertyWinAPICtrlIDAttribute)
						{
							Key = this.Key(	attr as PropertyWinAPICtrlIDAttribute);
							// When two properties carry the same control ID, the first one met
							// keeps the slot, so a duplicate ID never throws.
							if (htValues.ContainsKey(Key))
							{
								break;
							}
							// A property whose value is null is stored as an empty string.
							object obj = descriptor2.GetValue(this);
							htValues.Add(Key, obj == null ? string.Empty : obj.ToString( ) );
							break;
						}
					}
				}
				return htValues;
			}
			set 
			{
				// A null table leaves every property unchanged.
				if ( value == null )
					return;
				int Key = 0;
				PropertyDescriptorCollection collection;
				collection = TypeDescriptor.GetProperties( this , true );

				foreach(PropertyDescriptor descriptor2 in collection)
				{
					foreach(Attribute attr in descriptor2.Attributes)
					{
						if (attr is PropertyWinAPICtrlIDAttribute)
						{
							Key = this.Key(	attr as PropertyWinAPICtrlIDAttribute);
							// Only double properties are written back, and only when the table
							// holds their control ID; all others keep their current value.
							if (!value.ContainsKey(Key) || descriptor2.PropertyType != typeof(double))
							{
								break;
							}
							double dvVal = Convert.ToDouble( value[Key] );
							descriptor2.SetValue( this , dvVal);
							break;
						}
					}
				}
			}
		}
		#endregion

		#region Helper-Methods
		/// <summary>
		/// get WinAPI control ID from PropertyDescriptor
		/// </summary>
		/// <param name="attrib">PropertyDescriptor</param>
		/// <returns>WinAPI control ID</returns>
		private int Key( PropertyWinAPICtrlIDAttribute attrib )
		{
			return attrib.WinAPICtrlID;
		}

		#endregion
	}
}
