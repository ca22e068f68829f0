/*
 * Converts attribute data in both directions between the managed Dormebex.BIMTypes objects and the
 * native Nbs attribute structures. On the read side, readAttributes walks an NBS_Attributes node.
 * For each attribute it picks a native constructor from the runtime type of the attribute's Item,
 * attaches the property names and adds the result to the matching native collection. On the write
 * side, each method sizes a managed array from the native count. It then fills each entry by
 * copying native strings into managed strings through a short-lived unmanaged buffer, and takes
 * the value from getAllplValue.
 */
using System;
using System.Runtime.InteropServices;
using ObvoNia_BIM_BuildingStructure;

partial class NbsWrapperAttributes
{
	string m_sysStr;

	/// <summary>
	/// Turns a native string into a managed one. It allocates (length + 1) * 2 bytes of unmanaged
	/// memory, which is two bytes per UTF-16 char plus room for a terminating zero char, and lets
	/// the native side fill that buffer. The managed string is then read up to the first zero char.
	/// For a length of 5 the buffer is 12 bytes.
	/// </summary>
	private unsafe string writeBimString(NbsString* source)
	{
		char *pChar = (char*)Marshal.AllocHGlobal((NbsString_length(source) + 1) * 2).ToPointer();
		NbsString_copyToBuffer(source, pChar);
		string result = new string(pChar);
		// The buffer can be freed here because new string(char*) has already copied the chars into
		// the managed string.
		Marshal.FreeHGlobal(new IntPtr(pChar));
		return result;
	}

	/// <summary>
	/// Carries only the Name of each managed property across, in array order. Each name goes into a
	/// fresh native string filled by readBimString, and that string is handed to the native
	/// properties list.
	/// </summary>
	private unsafe void readAttributeProperties(NbsProperties* nbsProperties, Dormebex.BIMTypes.NBS_Property[] bimProp)
	{
		foreach (Dormebex.BIMTypes.NBS_Property property in bimProp)
		{
			NbsString *propName = new_NbsString();
			readBimString(propName, property.Name);
			NbsExport_AttributeProperties_addAttributeProperty(nbsProperties, propName);
		}
	}

	/// <summary>
	/// Builds at most one native Dormerio attribute from aAttrib and adds it to dormerioAttributes.
	/// The runtime type of aAttrib.Item is compared against seven sample objects, one per supported
	/// value kind, and the matching new_NbsDormerioAttribute overload is called. An Item of any
	/// other type leaves pAttrib null, so nothing is added. A null Item throws at the first GetType
	/// call. The method returns 0 whatever happens.
	/// </summary>
	private unsafe int readDormerioAttribute(NbsDormerioAttributes* dormerioAttributes, Dormebex.BIMTypes.NBS_DormerioAttribute aAttrib)
	{
		// These instances serve only as type samples for the GetType comparisons; only the one in
		// the matching branch is overwritten by the cast Item.
		Dormebex.BIMTypes.NBS_Integer integer				= new Dormebex.BIMTypes.NBS_Integer();
		Dormebex.BIMTypes.NBS_Decimal decimalval			= new Dormebex.BIMTypes.NBS_Decimal();
		Dormebex.BIMTypes.NBS_IntegerArray duplStepValue	= new Dormebex.BIMTypes.NBS_IntegerArray();
		Dormebex.BIMTypes.NBS_DecimalArray arrayDecimal	= new Dormebex.BIMTypes.NBS_DecimalArray();
		Dormebex.BIMTypes.NBS_Date dateval				= new Dormebex.BIMTypes.NBS_Date();
		Dormebex.BIMTypes.NBS_Logical logical				= new Dormebex.BIMTypes.NBS_Logical();
		Dormebex.BIMTypes.NBS_String stringVal			= new Dormebex.BIMTypes.NBS_String();

		NbsDormerioAttribute* pAttrib = null;

		// The comparison is exact type equality, so an object of a type derived from NBS_Integer
		// would not match this branch or any other.
		if (integer.GetType() == aAttrib.Item.GetType())
		{
			integer = (Dormebex.BIMTypes.NBS_Integer)aAttrib.Item;
			pAttrib = new_NbsDormerioAttribute(aAttrib.ID, integer.Value);
		}
		else if (decimalval.GetType() == aAttrib.Item.GetType())
		{
			decimalval = (Dormebex.BIMTypes.NBS_Decimal)aAttrib.Item;
			pAttrib = new_NbsDormerioAttribute(aAttrib.ID, decimalval.Value);
		}
		else if (duplStepValue.GetType() == aAttrib.Item.GetType())
		{
			// Array kinds first create an attribute holding only the ID, then append each element
			// in array order. An empty array yields an attribute with no values.
			pAttrib = new_NbsDormerioAttribute(aAttrib.ID);
			duplStepValue = (Dormebex.BIMTypes.NBS_IntegerArray)aAttrib.Item;
			if (duplStepValue.Value.Length > 0) foreach (System.Int32 duplValue in duplStepValue.Value) NbsDormerioAttribute_addDuplVal((NbsAttribute*)pAttrib, duplValue);
		}
		else if (arrayDecimal.GetType() == aAttrib.Item.GetType())
		{
			pAttrib = new_NbsDormerioAttribute(aAttrib.ID);
			arrayDecimal = (Dormebex.BIMTypes.NBS_DecimalArray)aAttrib.Item;
			if (arrayDecimal.Value.Length > 0) foreach (System.Double duplValue in arrayDecimal.Value) NbsDormerioAttribute_addDecimalArrayVal((NbsAttribute*)pAttrib, duplValue);
		}
		else if (dateval.GetType() == aAttrib.Item.GetType())
		{
			dateval = (Dormebex.BIMTypes.NBS_Date)aAttrib.Item;
			// The date is passed as day, month, year in that argument order.
			pAttrib = new_NbsDormerioAttribute(aAttrib.ID, dateval.Day, dateval.Month, dateval.Year);
		}
		else if (logical.GetType() == aAttrib.Item.GetType())
		{
			logical = (Dormebex.BIMTypes.NBS_Logical)aAttrib.Item;
			// A temporary native logical carries the three-state value into the constructor and is
			// deleted right after the call. Any value other than true or false is stored as
			// undefined. If the allocation returns null, pAttrib stays null and the attribute is
			// skipped.
			NbsLogical *logical2 = new_NbsLogical();
			if (logical2 != null)
			{
				if (logical.Value == Dormebex.BIMTypes.NBS_LogicalValue.NBS_LogicalTrue)
					NbsLogical_setLogicalTrue(logical2);
				else if (logical.Value == Dormebex.BIMTypes.NBS_LogicalValue.NBS_LogicalFalse)
					NbsLogical_setLogicalFalse(logical2);
				else
					NbsLogical_setLogicalUndefined(logical2);
				pAttrib = new_NbsDormerioAttribute(aAttrib.ID, logical2);
				@delete(logical2);
			}
		}
		else if (stringVal.GetType() == aAttrib.Item.GetType())
		{
			// The string value travels through a temporary native string that is destroyed right
			// after the constructor call. A null allocation skips the attribute, as in the logical
			// branch.
			NbsString *nsChar = new_NbsString();
			if (nsChar != null)
			{
				stringVal = (Dormebex.BIMTypes.NBS_String)aAttrib.Item;
				readBimString(nsChar, stringVal.Value);
				pAttrib = new_NbsDormerioAttribute(aAttrib.ID, nsChar);
				NbsString_destroy(nsChar, 1);
			}
		}

		// Properties are attached before the attribute joins the collection. A null Property array
		// means the attribute is added with no properties.
		if (pAttrib != null)
		{
			if (aAttrib.Property != null) 
				readAttributeProperties(NbsNemAttribute_getProperties((NbsAttribute*)pAttrib), aAttrib.Property);
			NbsDormerioAttributes_addDormerioAttribute(dormerioAttributes, pAttrib);
		}
		return (0);
	}

	/// <summary>
	/// Builds one native user-defined attribute the same way as readDormerioAttribute, and also
	/// carries a unit. The three temporary strings are freed at the end on every path, including
	/// when no type matches.
	/// </summary>
	private unsafe int readUserDefinedAttribute(NbsUserDefinedAttributes* userDefinedAttributes, Dormebex.BIMTypes.NBS_UserDefinedAttribute uAttrib)
	{
		NbsUserDefinedAttribute *pAttrib = null;
		Dormebex.BIMTypes.NBS_Integer integer					= new Dormebex.BIMTypes.NBS_Integer();
		Dormebex.BIMTypes.NBS_Decimal decimalval				= new Dormebex.BIMTypes.NBS_Decimal();
		Dormebex.BIMTypes.NBS_IntegerArray duplStepValue		= new Dormebex.BIMTypes.NBS_IntegerArray();
		Dormebex.BIMTypes.NBS_DecimalArray decimalArrayVal	= new Dormebex.BIMTypes.NBS_DecimalArray();
		Dormebex.BIMTypes.NBS_Date dateval					= new Dormebex.BIMTypes.NBS_Date();
		Dormebex.BIMTypes.NBS_Logical logical					= new Dormebex.BIMTypes.NBS_Logical();
		Dormebex.BIMTypes.NBS_String stringVal				= new Dormebex.BIMTypes.NBS_String();

        // The three temporary strings are created and filled before any type test, so they exist
        // even when the Item type matches no branch.
        NbsString	*pTempName = new_NbsString();
		NbsString	*pTempID = new_NbsString();
		NbsString	*pTempUnit = new_NbsString();

		// pTempName is filled from uAttrib.ID and pTempID from uAttrib.Name, and every constructor
		// below takes them in that order.
		readBimString(pTempName, uAttrib.ID);
		readBimString(pTempID, uAttrib.Name);
		readBimString(pTempUnit, uAttrib.Unit);

		// The attribute is built only when both the name and ID strings were allocated; a null
		// unit string does not prevent this.
		if (pTempName != null && pTempID != null)
		{
			if (integer.GetType() == uAttrib.Item.GetType())
			{
				integer = (Dormebex.BIMTypes.NBS_Integer)uAttrib.Item;
				pAttrib = new_NbsUserDefinedAttribute(pTempName, pTempID, integer.Value);
			}
			else if (decimalval.GetType() == uAttrib.Item.GetType())
			{
				decimalval = (Dormebex.BIMTypes.NBS_Decimal)uAttrib.Item;
				pAttrib = new_NbsUserDefinedAttribute(pTempName, pTempID, decimalval.Value);
			}
			else if (duplStepValue.GetType() == uAttrib.Item.GetType())
			{
				pAttrib = new_NbsUserDefinedAttribute(pTempName, pTempID);
				duplStepValue = (Dormebex.BIMTypes.NBS_IntegerArray)uAttrib.Item;
				// Values are added through the Dormerio helpers by casting to NbsAttribute*, the
				// same path used for Dormerio attributes.
				if (duplStepValue.Value.Length > 0) foreach (System.Int32 duplValue in duplStepValue.Value) NbsDormerioAttribute_addDuplVal((NbsAttribute*)pAttrib, duplValue);
			}
			else if (decimalArrayVal.GetType() == uAttrib.Item.GetType())
			{
				pAttrib = new_NbsUserDefinedAttribute(pTempName, pTempID);
				decimalArrayVal = (Dormebex.BIMTypes.NBS_DecimalArray)uAttrib.Item;
				if (decimalArrayVal.Value.Length > 0) foreach (System.Double duplValue in decimalArrayVal.Value) NbsDormerioAttribute_addDecimalArrayVal((NbsAttribute*)pAttrib, duplValue);
			}
			else if (dateval.GetType() == uAttrib.Item.GetType())
			{
				dateval = (Dormebex.BIMTypes.NBS_Date)uAttrib.Item;
				pAttrib = new_NbsUserDefinedAttribute(pTempName, pTempID, dateval.Day, dateval.Month, dateval.Year);
			}
			else if (logical.GetType() == uAttrib.Item.GetType())
			{
				logical = (Dormebex.BIMTypes.NBS_Logical)uAttrib.Item;
				NbsLogical *logical2 = new_NbsLogical();
				if (logical2 != null)
				{
					if (logical.Value == Dormebex.BIMTypes.NBS_LogicalValue.NBS_LogicalTrue)
						NbsLogical_setLogicalTrue(logical2);
					else if (logical.Value == Dormebex.BIMTypes.NBS_LogicalValue.NBS_LogicalFalse)
						NbsLogical_setLogicalFalse(logical2);
					else
						NbsLogical_setLogicalUndefined(logical2);
					pAttrib = new_NbsUserDefinedAttribute(pTempName, pTempID, logical2);
					@delete(logical2);
				}
			}
			else if (stringVal.GetType() == uAttrib.Item.GetType())
			{
				NbsString *nsChar = new_NbsString();
				if (nsChar != null)
				{
					stringVal = (Dormebex.BIMTypes.NBS_String)uAttrib.Item;
					readBimString(nsChar, stringVal.Value);
					pAttrib = new_NbsUserDefinedAttribute(pTempName, pTempID, nsChar);
					NbsString_destroy(nsChar, 1);
				}
			}

			if (pAttrib != null)
			{
				// The unit is set on every attribute that was built, before its properties are
				// attached and before it is added to the collection.
				NbsUserDefinedAttribute_setUnit(pAttrib, pTempUnit);
				if (uAttrib.Property != null) 
					readAttributeProperties(NbsNemAttribute_getProperties((NbsAttribute*)pAttrib), uAttrib.Property);
                NbsUserDefinedAttributes_addUserDefinedAttribute(userDefinedAttributes, pAttrib);
			}
		}
		if (pTempName != null)
		{
			// Each temporary is first destructed and then deleted, in that order.
			NbsString_destruct(pTempName);
			@delete(pTempName);
		}
		if (pTempID != null)
		{
			NbsString_destruct(pTempID);
			@delete(pTempID);
		}
		if (pTempUnit != null)
		{
			NbsString_destruct(pTempUnit);
			@delete(pTempUnit);
		}
		return 0;
	}

/// <summary>
/// Reads the three attribute groups in a fixed order: Dormerio, then user-defined, then internal. A
/// null node or a null group is skipped. Per-item results are ignored, and the method always
/// returns 0.
/// </summary>
public unsafe int readAttributes(NbsDormerioAttributes* dormerioAttributes, NbsUserDefinedAttributes* userDefinedAttributes, NbsInternalAttributes* internalAttributes, Dormebex.BIMTypes.NBS_Attributes xmlNode)
{
	if (xmlNode != null)
	{
		if (xmlNode.DormerioAttribute != null) 
		{
			foreach (Dormebex.BIMTypes.NBS_DormerioAttribute allplAttrib in xmlNode.DormerioAttribute) 
				readDormerioAttribute(dormerioAttributes, allplAttrib);
		}
		if (xmlNode.UserDefinedAttribute != null) 
		{
			foreach (Dormebex.BIMTypes.NBS_UserDefinedAttribute usrAttrib in xmlNode.UserDefinedAttribute) 
				readUserDefinedAttribute(userDefinedAttributes, usrAttrib);
		}
		if(xmlNode.InternalAttribute != null)
		{
			foreach (Dormebex.BIMTypes.NBS_InternalAttribute internAttrib in xmlNode.InternalAttribute) 
				readInternalAttribute(internalAttributes, internAttrib);
		}
	}
	return (0);
}

/// <summary>
/// Fills bimAttrib.UserDefinedAttribute from the native collection, with one managed entry per
/// native attribute at the same index. Each entry gets its property names, unit, ID, name and
/// value. When the native count is 0 or less, the array is not assigned and keeps whatever it held
/// before. For a count of 3, entries 0, 1 and 2 are read.
/// </summary>
public unsafe void writeUserDefinedAttributes(Dormebex.BIMTypes.NBS_Attributes bimAttrib, NbsUserDefinedAttributes* userAttribs)
{
	if (NbsImport_UserDefinedAttributes_getUserCount(userAttribs) > 0)
	{
		bimAttrib.UserDefinedAttribute = new Dormebex.BIMTypes.NBS_UserDefinedAttribute[NbsImport_UserDefinedAttributes_getUserCount(userAttribs)];

		for (int i = 0; i < NbsImport_UserDefinedAttributes_getUserCount(userAttribs); ++i)
		{
			Dormebex.BIMTypes.NBS_UserDefinedAttribute userAttrib		= new Dormebex.BIMTypes.NBS_UserDefinedAttribute();
			NbsUserDefinedAttribute *pUserAttrib						= NbsUserDefinedAttributes_getUserAttribute(userAttribs, i);
			NbsProperties *properties									= NbsNemAttribute_getProperties((NbsAttribute*)pUserAttrib);

            // Property stays null when the native attribute has no properties, which matches the
            // null check readAttributeProperties is guarded by on the read side.
            if (NbsAttributeProperties_getAttributePropertyCount(properties) > 0)
            {
				userAttrib.Property = new Dormebex.BIMTypes.NBS_Property[NbsAttributeProperties_getAttributePropertyCount(properties)];
                for (int j = 0; j < NbsAttributeProperties_getAttributePropertyCount(properties); ++j)
                {
					userAttrib.Property[j] = new Dormebex.BIMTypes.NBS_Property();
					NbsString *pStr = NbsAttributeProperties_getAttributeProperty(properties, j);

					// This is the same buffer copy as writeBimString: (length + 1) * 2 bytes are
					// filled by the native side, read up to the first zero char and then freed.
					char *pChar = (char*)Marshal.AllocHGlobal((NbsString_length(pStr) + 1) * 2).ToPointer();
					NbsString_copyToBuffer(pStr, pChar);
					string sChar = new string(pChar);
					Marshal.FreeHGlobal(new IntPtr(pChar));
					userAttrib.Property[j].Name = sChar;
				}
			}

			// The unit, ID and name are copied with the same buffer pattern, one after another.
			NbsString *pStrUnit = NbsUserDefinedAttribute_getUnit(pUserAttrib);
			char *pCharUnit = (char*)Marshal.AllocHGlobal((NbsString_length(pStrUnit) + 1) * 2).ToPointer();
			NbsString_copyToBuffer(pStrUnit, pCharUnit);
			string sCharUnit = new string(pCharUnit);
			Marshal.FreeHGlobal(new IntPtr(pCharUnit));
			userAttrib.Unit = sCharUnit;

			NbsString *pStrID = NbsNemAttribute_getID(pUserAttrib);
			char *pCharID = (char*)Marshal.AllocHGlobal((NbsString_length(pStrID) + 1) * 2).ToPointer();
			NbsString_copyToBuffer(pStrID, pCharID);
			string sCharID = new string(pCharID);
			Marshal.FreeHGlobal(new IntPtr(pCharID));
			userAttrib.ID = sCharID;

			NbsString *pStrName = NbsNemAttribute_getName(pUserAttrib);
			char *pCharName = (char*)Marshal.AllocHGlobal((NbsString_length(pStrName) + 1) * 2).ToPointer();
			NbsString_copyToBuffer(pStrName, pCharName);
			string sCharName = new string(pCharName);
			Marshal.FreeHGlobal(new IntPtr(pCharName));
			userAttrib.Name = sCharName;

			userAttrib.Item = getAllplValue((NbsAttribute*)pUserAttrib);

			bimAttrib.UserDefinedAttribute[i] = userAttrib;
		}
	}
}

/// <summary>
/// Mirrors writeUserDefinedAttributes for Dormerio attributes, which carry only properties, an ID
/// and a value. Unlike the other strings here, the ID is assigned straight from
/// NbsNemAttribute_getID without going through an unmanaged buffer.
/// </summary>
public unsafe void writeDormerioAttributes(Dormebex.BIMTypes.NBS_Attributes bimAttrib, NbsDormerioAttributes* dormerioAttribs)
{
	if (NbsImport_DormerioAttributes_getDormerioCount(dormerioAttribs) > 0)
	{
		bimAttrib.DormerioAttribute = new Dormebex.BIMTypes.NBS_DormerioAttribute[NbsImport_DormerioAttributes_getDormerioCount(dormerioAttribs)];

		for (int i = 0; i < NbsImport_DormerioAttributes_getDormerioCount(dormerioAttribs); ++i)
		{
			Dormebex.BIMTypes.NBS_DormerioAttribute allplAttrib	= new Dormebex.BIMTypes.NBS_DormerioAttribute();
			NbsDormerioAttribute *pAllplAttrib						= NbsDormerioAttributes_getDormerioAttribute(dormerioAttribs, i);
			NbsProperties *properties								= NbsNemAttribute_getProperties((NbsAttribute*)pAllplAttrib);

            if (NbsAttributeProperties_getAttributePropertyCount(properties) > 0)
            {
				allplAttrib.Property = new Dormebex.BIMTypes.NBS_Property[NbsAttributeProperties_getAttributePropertyCount(properties)];
                for (int j = 0; j < NbsAttributeProperties_getAttributePropertyCount(properties); ++j)
                {
					allplAttrib.Property[j] = new Dormebex.BIMTypes.NBS_Property();
					NbsString *pStr = NbsAttributeProperties_getAttributeProperty(properties, j);

					char *pChar = (char*)Marshal.AllocHGlobal((NbsString_length(pStr) + 1) * 2).ToPointer();
					NbsString_copyToBuffer(pStr, pChar);
					string sChar = new string(pChar);
					Marshal.FreeHGlobal(new IntPtr(pChar));
					allplAttrib.Property[j].Name = sChar;
				}
			}
			allplAttrib.ID	= NbsNemAttribute_getID(pAllplAttrib);
			allplAttrib.Item = getAllplValue((NbsAttribute*)pAllplAttrib);

			bimAttrib.DormerioAttribute[i] = allplAttrib;
		}
	}
}

/// <summary>
/// Has the same shape as the other write methods, but internal attributes carry a Key copied
/// through a buffer instead of an ID, name and unit. With a count of 0 or less, InternalAttribute
/// is left unassigned.
/// </summary>
public unsafe void writeInternalAttributes(Dormebex.BIMTypes.NBS_Attributes bimAttrib, NbsInternalAttributes* internalAttribs)
{
	if (NbsImport_InternalAttributes_getInternalCount(internalAttribs) > 0)
	{
		bimAttrib.InternalAttribute = new Dormebex.BIMTypes.NBS_InternalAttribute[NbsImport_InternalAttributes_getInternalCount(internalAttribs)];

		for (int i = 0; i < NbsImport_InternalAttributes_getInternalCount(internalAttribs); ++i)
		{
			Dormebex.BIMTypes.NBS_InternalAttribute internalAttrib = new Dormebex.BIMTypes.NBS_InternalAttribute();
			NbsInternalAttribute *pInternalAttrib = NbsInternalAttributes_getInternalAttribute(internalAttribs, i);
			NbsProperties *properties = NbsNemAttribute_getProperties((NbsAttribute*)pInternalAttrib);

            if (NbsAttributeProperties_getAttributePropertyCount(properties) > 0)
            {
				internalAttrib.Property = new Dormebex.BIMTypes.NBS_Property[NbsAttributeProperties_getAttributePropertyCount(properties)];
                for (int j = 0; j < NbsAttributeProperties_getAttributePropertyCount(properties); ++j)
                {
					internalAttrib.Property[j] = new Dormebex.BIMTypes.NBS_Property();
					NbsString *pStr = NbsAttributeProperties_getAttributeProperty(properties, j);

					char *pChar = (char*)Marshal.AllocHGlobal((NbsString_length(pStr) + 1) * 2).ToPointer();
					NbsString_copyToBuffer(pStr, pChar);
					string sChar = new string(pChar);
					Marshal.FreeHGlobal(new IntPtr(pChar));
					internalAttrib.Property[j].Name = sChar;
				}
			}

			NbsString *pStrKey = NbsInternalAttribute_getKey(pInternalAttrib);
			char *pCharID = (char*)Marshal.AllocHGlobal((NbsString_length(pStrKey) + 1) * 2).ToPointer();
			NbsString_copyToBuffer(pStrKey, pCharID);
			string sCharID = new string(pCharID);
			Marshal.FreeHGlobal(new IntPtr(pCharID));
			internalAttrib.Key = sCharID;

			internalAttrib.Item = getAllplValue((NbsAttribute*)pInternalAttrib);

			bimAttrib.InternalAttribute[i] = internalAttrib;
		}
	}
}
}
