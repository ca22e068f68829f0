/*
 * Supplies type converters for the property grid, in two kinds. The enum converters hand their
 * enum type to Converter_EnumString and register the key and text pairs from a matching list class
 * when they are built. The string converters mark their value lists as supported and exclusive,
 * and rebuild each list on every call. They read shared state such as CommonData and Lastfalls, or
 * the edited instance, so a drop-down reflects the data at the moment it opens.
 */
using System;
using System.Collections;
using System.ComponentModel;
using Dormebex.TypeConverters;

namespace Dormebex.NemAll_FemPlatte
{
	/// <summary>
	/// Every enum converter here follows this pattern: the enum type goes to the base, then each
	/// key and text in the list's Hashtable is registered through addPair.
	/// </summary>
	public class NA_FP_Stuetze_Form_Converter : Converter_EnumString {
        public NA_FP_Stuetze_Form_Converter() : base(typeof(NA_FP_Stuetze_Form_Enum)) 
        {
            Hashtable hashList = NA_FP_Stuetze_Form_List.GetList();
            IDictionaryEnumerator iEnum = hashList.GetEnumerator();

            // A Hashtable has no defined enumeration order, so the pairs are registered in no
            // fixed order. A value that is not a string makes the cast throw.
            while(iEnum.MoveNext())
            {
                this.addPair(iEnum.Key, (string)iEnum.Value);
            }
        }
    }

	public class NA_FP_Unterzug_Art_Converter : Converter_EnumString 
    {
        public NA_FP_Unterzug_Art_Converter() : base(typeof(NA_FP_Unterzug_Art_Enum))
        {
            Hashtable hashList = NA_FP_Unterzug_Art_List.GetList();
            IDictionaryEnumerator iEnum = hashList.GetEnumerator();

            while(iEnum.MoveNext())
            {
                this.addPair(iEnum.Key, (string)iEnum.Value);
            }
        }
    }

	public class NA_FP_Bruestung_Art_Converter : Converter_EnumString {
        public NA_FP_Bruestung_Art_Converter() : base(typeof(NA_FP_Bruestung_Art_Enum))
        {
            Hashtable hashList = NA_FP_Bruestung_Art_List.GetList();
            IDictionaryEnumerator iEnum = hashList.GetEnumerator();

            while(iEnum.MoveNext())
            {
                this.addPair(iEnum.Key, (string)iEnum.Value);
            }
        }
    }

	public class NA_FP_Bewehrung_Lage_Converter : Converter_EnumString {
        public NA_FP_Bewehrung_Lage_Converter() : base(typeof(NA_FP_Bewehrung_Lage_Enum))
        {
            Hashtable hashList = NA_FP_Bewehrung_Lage_List.GetList();
            IDictionaryEnumerator iEnum = hashList.GetEnumerator();

            while(iEnum.MoveNext())
            {
                this.addPair(iEnum.Key, (string)iEnum.Value);
            }
        }
    }

	public class NA_FP_Bewehrung_Art_Converter : Converter_EnumString {
        public NA_FP_Bewehrung_Art_Converter() : base(typeof(NA_FP_Bewehrung_Art_Enum))
        {
            Hashtable hashList = NA_FP_Bewehrung_Art_List.GetList();
            IDictionaryEnumerator iEnum = hashList.GetEnumerator();

            while(iEnum.MoveNext())
            {
                this.addPair(iEnum.Key, (string)iEnum.Value);
            }
        }
    }

	public class NA_FP_Netz_Erg_Converter : Converter_EnumString {
        public NA_FP_Netz_Erg_Converter() : base(typeof(NA_FP_Netz_Erg_Enum))
        {
            Hashtable hashList = NA_FP_Netz_Erg_List.GetList();
            IDictionaryEnumerator iEnum = hashList.GetEnumerator();

            while(iEnum.MoveNext())
            {
                this.addPair(iEnum.Key, (string)iEnum.Value);
            }
        }
    }

	/// <summary>
	/// The group list comes from Lastfall_Gruppe_List for the norm in CommonData.Actual_Norm. It is
	/// fetched again on each call, so a change of norm shows up the next time the list is
	/// requested.
	/// </summary>
	public class NA_FP_Lastfall_Gruppe_Converter : StringConverter 
    {
		public override bool GetStandardValuesSupported(ITypeDescriptorContext context)
		{
			return true;
		}
		
		/// <summary>
		/// Exclusive means the grid offers only the listed values and takes no free text.
		/// </summary>
		public override bool GetStandardValuesExclusive(ITypeDescriptorContext context)
		{ 
			return true;
		}
		
		public override StandardValuesCollection GetStandardValues(ITypeDescriptorContext context)
		{
            return new StandardValuesCollection( Lastfall_Gruppe_List.GetList(CommonData.Actual_Norm) );
		}
    }

	public class NA_FP_Lagerb_Count_Converter : Converter_EnumString 
    {
        public NA_FP_Lagerb_Count_Converter() : base(typeof(NA_FP_Lagerb_Count_Enum))
        {
            Hashtable hashList = NA_FP_Lagerb_Count_List.GetList();
            IDictionaryEnumerator iEnum = hashList.GetEnumerator();

            while(iEnum.MoveNext())
            {
                this.addPair(iEnum.Key, (string)iEnum.Value);
            }
        }
    }

	/// <summary>
	/// Built the same way as the converter above, but on the NoCompute enum and its own list.
	/// </summary>
	public class NA_FP_Lagerb_Count_Converter_NoCompute : Converter_EnumString 
    {
        public NA_FP_Lagerb_Count_Converter_NoCompute() : base(typeof(NA_FP_Lagerb_Count_Enum_NoCompute))
        {
            Hashtable hashList = NA_FP_Lagerb_Count_List_NoCompute.GetList();
            IDictionaryEnumerator iEnum = hashList.GetEnumerator();

            while(iEnum.MoveNext())
            {
                this.addPair(iEnum.Key, (string)iEnum.Value);
            }
        }
    }

	public class NA_FP_Matte_Converter : StringConverter 
    {
		public override bool GetStandardValuesSupported(ITypeDescriptorContext context)
		{
			return true;
		}
		
		public override bool GetStandardValuesExclusive(ITypeDescriptorContext context)
		{ 
			return true;
		}
		
		public override StandardValuesCollection GetStandardValues(ITypeDescriptorContext context)
		{
            // Only a single Bewehrung_Allgemein gets values, taken from its Akt_Matte_List. An
            // array from a multi-selection, or any other object, gets null.
            if(!(context.Instance is Bewehrung_Allgemein))
                return null;

            Bewehrung_Allgemein bew = (Bewehrung_Allgemein)context.Instance;
            return new StandardValuesCollection(bew.Akt_Matte_List);
		}  
    }

    /// <summary>
    /// the TypeConverter, so that it is possible to acces to the values in the list.
    /// The Cast goes over the mat list.
    /// </summary>
    /// <return>return a Standartvalues of a Stringcollections => it generates a Stringbox.</return>
	public class NA_FP_Material_List_Name_Converter : StringConverter 
    {
		public override bool GetStandardValuesSupported(ITypeDescriptorContext context)
		{
			return true;
		}
		
		public override bool GetStandardValuesExclusive(ITypeDescriptorContext context)
		{ 
			return true;
		}
		
		public override StandardValuesCollection GetStandardValues(ITypeDescriptorContext context)
		{
			// Single objects and arrays of slabs, walls, columns, beams and parapets are accepted;
			// any other instance gets null.
			if(!(context.Instance is Platte_Allgemein[] || context.Instance is Platte_Allgemein || 
			     context.Instance is Wand_Allgemein [] || context.Instance is Wand_Allgemein ||
				 context.Instance is Stuetze_Abmessungen[] || context.Instance is Stuetze_Abmessungen ||
				 context.Instance is Unterzug_Abmessungen[] || context.Instance is Unterzug_Abmessungen ||
				 context.Instance is Bruestung_Abmessungen[] || context.Instance is Bruestung_Abmessungen))
			{
                return null;
			}

			ArrayList tempList= new ArrayList();
			bool isEntered;
			
			// Walks the shared material collection in order. isEntered marks a material to leave
			// out for the kind of element being edited.
			for(int i = 0; i < CommonData.Material_Collection.collection.Count; i++)
			{
				isEntered = false;
				Console materialData = (Console)(CommonData.Material_Collection).collection[i];
				// For slabs every material that is not Stahlbeton is marked. Example: with one
				// Stahlbeton, one Mauerwerk and one other material, a slab lists one name, a wall
				// or parapet two, and a column or beam all three.
				if(context.Instance is Platte_Allgemein[] || context.Instance is Platte_Allgemein)
				{
					if(materialData.MaterialType != NA_FP_Material_Type_Enum.Stahlbeton)
					{
						isEntered = true;
					}
				}

				// Walls and parapets keep both Stahlbeton and Mauerwerk materials. Columns and
				// beams match neither test, so they keep every material.
				if(context.Instance is Wand_Allgemein [] || context.Instance is Bruestung_Abmessungen [] || context.Instance is Wand_Allgemein || context.Instance is Bruestung_Abmessungen)
				{
					if((materialData.MaterialType != NA_FP_Material_Type_Enum.Stahlbeton) &&
					   (materialData.MaterialType != NA_FP_Material_Type_Enum.Mauerwerk))
					{
						isEntered = true;
					}
				}

				if(!isEntered)
				{
					tempList.Add( materialData.Name);
				}
			}

			// An empty result still gives an empty string array rather than null.
			string[] tempStringArray = (string[])tempList.ToArray(typeof(string));

			return new StandardValuesCollection(tempStringArray);
		}  
    }

    /// <summary>
    /// the TypeConverter, so that it is possible to acces to the values in the list.
    /// The Cast goes over the list of the loadcases.
    /// </summary>
    /// <return>return a Standartvalues of a Stringcollections => it generates a Stringbox.</return>
	public class NA_FP_Lastfall_List_Name_Converter:StringConverter
    {
		public override bool GetStandardValuesSupported(ITypeDescriptorContext context)
		{
			return true;
		}
		
		public override bool GetStandardValuesExclusive(ITypeDescriptorContext context)
		{ 
			return true;
		}

		public override StandardValuesCollection GetStandardValues(ITypeDescriptorContext context)
		{
			// Accepts point, line, area and temperature loads, each as a single object or as an
			// array.
			if(!(context.Instance is Punktlast_Allgemein [] || context.Instance is Punktlast_Allgemein ||
				 context.Instance is Linienlast_Allgemien[] || context.Instance is Linienlast_Allgemien ||
				 context.Instance is Flaechenlast_Allgemien[] || context.Instance is Flaechenlast_Allgemien ||
				 context.Instance is Templast_Allgemein[] || context.Instance is Templast_Allgemein ))
			{
                return null;
			}

			ArrayList tempList= new ArrayList();
			
			// Lists the name of every load case in index order, with no filter.
			for(int i=0; i < Lastfalls.Count(); i++)
			{
				Lastfall lastfaelle = Lastfalls.GetAt(i);
				tempList.Add(lastfaelle.Name);
			}
			
			string[] tempLastfallList = (string[])tempList.ToArray(typeof(string));

			return new StandardValuesCollection(tempLastfallList);
		}
    }
}
