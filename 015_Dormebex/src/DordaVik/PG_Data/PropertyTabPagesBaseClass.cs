/*
 * Top-level grid object whose browsable properties each become one DataBaseClass record, holding
 * the property's value. Nested PG_BaseClass values and arrays of them get their own lists filled,
 * so each page keeps a tree of records rather than one flat list. Both lists are excluded from
 * XML, so UpdateAfterDeserialize rebuilds them after loading.
 */
using System;
using System.ComponentModel;
using System.Xml.Serialization;

using Dormebex.PropertyGrid.Stereotype;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Descriptor;
using Dormebex.PropertyGrid.Commands;
using Dormebex.PropertyGrid.SpecialControl;

namespace Dormebex.DordaVik.PG_Data
{
	[GlobalizedTypeAttribute( BaseName = "IxsaVexStringTable" )]
	public class PropertyTabPagesBaseClass : DynamicTypeDescriptor
	{
		[XmlIgnore()] public System.Collections.ArrayList dataobjects;
		[XmlIgnore()] public System.Collections.ArrayList alldataobjects;

		[XmlIgnore()] public string FavoritFileExtension = AllDataBaseClass.ALLDATABASECLASS_EXT;

		public PropertyTabPagesBaseClass()
		{
			dataobjects = new System.Collections.ArrayList();
			alldataobjects = new System.Collections.ArrayList();
		}

		//*************************************************
		public virtual void FillPrivateArray()
		{
			// Unlike PG_BaseClass, this level stores one record per property, including nested
			// objects, with the value in DataBaseClass_Datobject.
			dataobjects.Clear();

			PropertyDescriptorCollection propertyCol = TypeDescriptor.GetProperties( this );
			foreach( PropertyDescriptor propertyDes in propertyCol )
			{
				#region if browsable
				// Visibility is decided as in PG_BaseClass: a BrowsableAttribute set to true is
				// required, and a PropertyCommand on a DynamicPropertyDescriptor can override it.
				bool isBrowsable = false;
				Type attType;
				foreach( Attribute att in propertyDes.Attributes )
				{
					attType = att.GetType();
					if( attType.Equals( typeof( System.ComponentModel.BrowsableAttribute ) ) )
					{
						isBrowsable = ( att as System.ComponentModel.BrowsableAttribute ).Browsable;
						break;
					}
				}

				// check ob Vis im PropCommand
				if( isBrowsable == true && propertyDes.GetType() == typeof( DynamicPropertyDescriptor ) )
				{
					string PropertyName = propertyDes.Name;
					PropertyCommand Propcommand = ( propertyDes as DynamicPropertyDescriptor ).Instance.PropertyCommands[PropertyName];
					if( Propcommand != null )
					{
						isBrowsable = Propcommand.Visible;
					}
				}
				#endregion

				if( isBrowsable == true )
				{
					DataBaseClass iObject = new DataBaseClass();
					iObject.DataBaseClass_NameID = propertyDes.Name;
					foreach( Attribute att in propertyDes.Attributes )
					{
						attType = att.GetType();
						if( attType.Equals( typeof( GlobalizedPropertyAttribute ) ) )
						{
							iObject.DataBaseClass_NameID = ( att as GlobalizedPropertyAttribute ).DisplayNameId;
						}
						else if( attType.Equals( typeof( PropertySvgAttribute ) ) )
						{
							// Only the SVG file is copied here; the SVG id, text and check box
							// attributes that PG_BaseClass reads are not.
							iObject.DataBaseClass_SvgFile = ( att as PropertySvgAttribute ).ActiveSvgFile;
						}
					}

					iObject.DataBaseClass_Datobject = propertyDes.GetValue( this );
					if( iObject.DataBaseClass_Datobject is PG_BaseClass )
					{
						// A nested object is marked PG_Object and fills its own dataobjects, as it
						// is passed a null parent list.
						iObject.DataBaseClass_Type = DataType.PG_Object;
						PG_BaseClass bc = (PG_BaseClass)iObject.DataBaseClass_Datobject;
						bc.DialogUpdate = true;
						bc.FillPrivateArray( null );
					}
					else if( iObject.DataBaseClass_Datobject is System.Array )
					{
						// An array value is marked PG_ArrayObject, and each element returned by
						// Get_ArrayObject is filled into its own list.
						iObject.DataBaseClass_Type = DataType.PG_ArrayObject;
						for( int j = 0; j < iObject.Get_ArrayObjectCount(); j++ )
						{
							iObject.Get_ArrayObject( j ).FillPrivateArray( null );
							iObject.Get_ArrayObject( j).DialogUpdate = true;
						}
					}
					dataobjects.Add( iObject );
				}
			}
		}

		//*************************************************
		public virtual void FillAllPrivateArray()
		{
			// Same as FillPrivateArray but fills alldataobjects and skips the PropertyCommand
			// visibility check, recursing through FillAllPrivateArray.
			alldataobjects.Clear();

			PropertyDescriptorCollection propertyCol = TypeDescriptor.GetProperties( this );
			foreach (PropertyDescriptor propertyDes in propertyCol)
			{
				#region if browsable
				bool isBrowsable = false;
				Type attType;
				foreach( Attribute att in propertyDes.Attributes )
				{
					attType = att.GetType();
					if( attType.Equals( typeof( System.ComponentModel.BrowsableAttribute ) ) )
					{
						isBrowsable = (att as System.ComponentModel.BrowsableAttribute).Browsable;
						break;
					}
				}
				#endregion

				if( isBrowsable == true )
				{
					DataBaseClass iObject = new DataBaseClass();
					iObject.DataBaseClass_NameID = propertyDes.Name;
					foreach( Attribute att in propertyDes.Attributes )
					{
						attType = att.GetType();
						if( attType.Equals( typeof( GlobalizedPropertyAttribute ) ) )
						{
							iObject.DataBaseClass_NameID = (att as GlobalizedPropertyAttribute).DisplayNameId;
						}
						else if( attType.Equals( typeof( PropertySvgAttribute ) ) )
						{
							iObject.DataBaseClass_SvgFile = ( att as PropertySvgAttribute ).ActiveSvgFile;
						}
					}
					iObject.DataBaseClass_Datobject = propertyDes.GetValue( this );
					if( iObject.DataBaseClass_Datobject is PG_BaseClass )
					{
						iObject.DataBaseClass_Type = DataType.PG_Object;
						PG_BaseClass bc = (PG_BaseClass)iObject.DataBaseClass_Datobject;
						bc.DialogUpdate = true;
						bc.FillAllPrivateArray( null );
					}
					else if( iObject.DataBaseClass_Datobject is System.Array )
					{
						iObject.DataBaseClass_Type = DataType.PG_ArrayObject;
						for( int j = 0; j < iObject.Get_ArrayObjectCount(); j++ )
						{
							iObject.Get_ArrayObject( j ).FillAllPrivateArray( null );
							iObject.Get_ArrayObject( j ).DialogUpdate = true;
						}
					}
					alldataobjects.Add(iObject);
				}
			}
		}

		public virtual PropertyTabPagesBaseClass UpdateAfterDeserialize()
		{
			// The record lists are not serialized, so both are rebuilt from the loaded property
			// values before the object is used.
			FillPrivateArray();
			FillAllPrivateArray();
			return this;
		}

		public virtual PropertyTabPagesBaseClass GetSerializedClass()
		{
			return this;
		}

		public virtual PropertyTabPagesBaseClass SetSerializedClass( PropertyTabPagesBaseClass class_obj )
		{
			// Returns the argument unchanged; the cast only restates its declared type.
			return (PropertyTabPagesBaseClass)class_obj;
		}
	}
}
