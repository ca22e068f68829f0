// The rest of NbsWrapperAttributes: the native functions of the host's attribute lists that
// NbsWrapperAttributes.cs calls (signatures from the call sites), readBimString,
// readInternalAttribute and getAllplValue. The host's library is not rebuilt, so the calls work
// only inside the host. The value getters (NbsImport_Attribute_*) are not called in the files;
// getAllplValue, which the files call to read a value of any kind, reads through them.
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Security;

partial class NbsWrapperAttributes : NbsModule
{
	/// <summary>
	/// The kinds of attribute value, in the order readDormerioAttribute tries them.
	/// </summary>
	private enum NbsValueType
	{
		Integer,
		Decimal,
		IntegerArray,
		DecimalArray,
		Date,
		Logical,
		String
	}

	/// <summary>
	/// Copies a text of the XML model into a native string.
	/// </summary>
	private unsafe void readBimString(NbsString* target, string source)
	{
		setNbsString(target, source);
	}

	/// <summary>
	/// Builds one native internal attribute from the key and an integer or text value, as the
	/// host's constructors take them (other kinds of value add nothing), attaches the properties
	/// and adds it to the list. Always returns 0.
	/// </summary>
	private unsafe int readInternalAttribute(NbsInternalAttributes* internalAttributes, Dormebex.BIMTypes.NBS_InternalAttribute iAttrib)
	{
		NbsInternalAttribute* pAttrib = null;
		sbyte* keyText = Module1.convertStringToLPCTSTR(iAttrib.Key);
		NbsInternalAttribute* memory = (NbsInternalAttribute*)Module1.@new(0x38);
		if (memory != null)
		{
			if (iAttrib.Item is Dormebex.BIMTypes.NBS_Integer)
			{
				pAttrib = Module1.ConstructInternalAttribute(memory, keyText, ((Dormebex.BIMTypes.NBS_Integer)iAttrib.Item).Value);
			}
			else if (iAttrib.Item is Dormebex.BIMTypes.NBS_String)
			{
				sbyte* valueText = Module1.convertStringToLPCTSTR(((Dormebex.BIMTypes.NBS_String)iAttrib.Item).Value);
				pAttrib = Module1.ConstructInternalAttribute(memory, keyText, valueText);
				Module1.delete(valueText);
			}
			else
			{
				Module1.delete(memory);
			}
		}
		if (pAttrib != null)
		{
			if (iAttrib.Property != null)
				readAttributeProperties(NbsNemAttribute_getProperties((NbsAttribute*)pAttrib), iAttrib.Property);
			Module1.AddInternalAttribute(internalAttributes, pAttrib);
		}
		Module1.delete(keyText);
		return 0;
	}

	/// <summary>
	/// The value of a native attribute as the XML value class of its kind; null for an unknown kind.
	/// </summary>
	private unsafe object getAllplValue(NbsAttribute* attribute)
	{
		switch ((NbsValueType)NbsImport_Attribute_getValueType(attribute))
		{
			case NbsValueType.Integer:
			{
				Dormebex.BIMTypes.NBS_Integer integer = new Dormebex.BIMTypes.NBS_Integer();
				integer.Value = NbsImport_Attribute_getInteger(attribute);
				return integer;
			}
			case NbsValueType.Decimal:
			{
				Dormebex.BIMTypes.NBS_Decimal decimalval = new Dormebex.BIMTypes.NBS_Decimal();
				decimalval.Value = NbsImport_Attribute_getDecimal(attribute);
				return decimalval;
			}
			case NbsValueType.IntegerArray:
			{
				Dormebex.BIMTypes.NBS_IntegerArray duplStepValue = new Dormebex.BIMTypes.NBS_IntegerArray();
				duplStepValue.Value = new int[NbsImport_Attribute_getArrayCount(attribute)];
				for (int i = 0; i < duplStepValue.Value.Length; ++i)
					duplStepValue.Value[i] = NbsImport_Attribute_getDuplVal(attribute, i);
				return duplStepValue;
			}
			case NbsValueType.DecimalArray:
			{
				Dormebex.BIMTypes.NBS_DecimalArray arrayDecimal = new Dormebex.BIMTypes.NBS_DecimalArray();
				arrayDecimal.Value = new double[NbsImport_Attribute_getArrayCount(attribute)];
				for (int i = 0; i < arrayDecimal.Value.Length; ++i)
					arrayDecimal.Value[i] = NbsImport_Attribute_getDecimalArrayVal(attribute, i);
				return arrayDecimal;
			}
			case NbsValueType.Date:
			{
				int day, month, year;
				NbsImport_Attribute_getDate(attribute, &day, &month, &year);
				Dormebex.BIMTypes.NBS_Date dateval = new Dormebex.BIMTypes.NBS_Date();
				dateval.Day = day;
				dateval.Month = month;
				dateval.Year = year;
				return dateval;
			}
			case NbsValueType.Logical:
			{
				Dormebex.BIMTypes.NBS_Logical logical = new Dormebex.BIMTypes.NBS_Logical();
				int value = NbsImport_Attribute_getLogical(attribute);
				if (value == 1)
					logical.Value = Dormebex.BIMTypes.NBS_LogicalValue.NBS_LogicalTrue;
				else if (value == 0)
					logical.Value = Dormebex.BIMTypes.NBS_LogicalValue.NBS_LogicalFalse;
				else
					logical.Value = Dormebex.BIMTypes.NBS_LogicalValue.NBS_LogicalUndefined;
				return logical;
			}
			case NbsValueType.String:
			{
				Dormebex.BIMTypes.NBS_String stringVal = new Dormebex.BIMTypes.NBS_String();
				stringVal.Value = writeBimString(NbsImport_Attribute_getString(attribute));
				return stringVal;
			}
		}
		return null;
	}

	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	private unsafe static extern NbsProperties* NbsNemAttribute_getProperties(NbsAttribute* p0);

	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	private unsafe static extern NbsString* NbsNemAttribute_getID(NbsUserDefinedAttribute* p0);

	/// <summary>
	/// The number of one of the host's attributes.
	/// </summary>
	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	private unsafe static extern int NbsNemAttribute_getID(NbsDormerioAttribute* p0);

	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	private unsafe static extern NbsString* NbsNemAttribute_getName(NbsUserDefinedAttribute* p0);

	/// <summary>
	/// Adds a property; the list takes over the string.
	/// </summary>
	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	private unsafe static extern int NbsExport_AttributeProperties_addAttributeProperty(NbsProperties* p0, NbsString* p1);

	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	private unsafe static extern int NbsAttributeProperties_getAttributePropertyCount(NbsProperties* p0);

	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	private unsafe static extern NbsString* NbsAttributeProperties_getAttributeProperty(NbsProperties* p0, int p1);

	/// <summary>
	/// One of the host's attributes with an integer value.
	/// </summary>
	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	private unsafe static extern NbsDormerioAttribute* new_NbsDormerioAttribute(int p0, int p1);

	/// <summary>
	/// One of the host's attributes with a decimal value.
	/// </summary>
	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	private unsafe static extern NbsDormerioAttribute* new_NbsDormerioAttribute(int p0, double p1);

	/// <summary>
	/// One of the host's attributes without a value yet, for an array of values added one by one.
	/// </summary>
	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	private unsafe static extern NbsDormerioAttribute* new_NbsDormerioAttribute(int p0);

	/// <summary>
	/// One of the host's attributes with a date (day, month, year).
	/// </summary>
	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	private unsafe static extern NbsDormerioAttribute* new_NbsDormerioAttribute(int p0, int p1, int p2, int p3);

	/// <summary>
	/// One of the host's attributes with a logical value; the logical is copied.
	/// </summary>
	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	private unsafe static extern NbsDormerioAttribute* new_NbsDormerioAttribute(int p0, NbsLogical* p1);

	/// <summary>
	/// One of the host's attributes with a text; the string is copied.
	/// </summary>
	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	private unsafe static extern NbsDormerioAttribute* new_NbsDormerioAttribute(int p0, NbsString* p1);

	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	private unsafe static extern int NbsDormerioAttribute_addDuplVal(NbsAttribute* p0, int p1);

	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	private unsafe static extern int NbsDormerioAttribute_addDecimalArrayVal(NbsAttribute* p0, double p1);

	/// <summary>
	/// Adds an attribute; the list takes it over.
	/// </summary>
	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	private unsafe static extern int NbsDormerioAttributes_addDormerioAttribute(NbsDormerioAttributes* p0, NbsDormerioAttribute* p1);

	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	private unsafe static extern int NbsImport_DormerioAttributes_getDormerioCount(NbsDormerioAttributes* p0);

	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	private unsafe static extern NbsDormerioAttribute* NbsDormerioAttributes_getDormerioAttribute(NbsDormerioAttributes* p0, int p1);

	/// <summary>
	/// A user-defined attribute (id, name) with an integer value; the strings are copied.
	/// </summary>
	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	private unsafe static extern NbsUserDefinedAttribute* new_NbsUserDefinedAttribute(NbsString* p0, NbsString* p1, int p2);

	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	private unsafe static extern NbsUserDefinedAttribute* new_NbsUserDefinedAttribute(NbsString* p0, NbsString* p1, double p2);

	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	private unsafe static extern NbsUserDefinedAttribute* new_NbsUserDefinedAttribute(NbsString* p0, NbsString* p1);

	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	private unsafe static extern NbsUserDefinedAttribute* new_NbsUserDefinedAttribute(NbsString* p0, NbsString* p1, int p2, int p3, int p4);

	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	private unsafe static extern NbsUserDefinedAttribute* new_NbsUserDefinedAttribute(NbsString* p0, NbsString* p1, NbsLogical* p2);

	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	private unsafe static extern NbsUserDefinedAttribute* new_NbsUserDefinedAttribute(NbsString* p0, NbsString* p1, NbsString* p2);

	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	private unsafe static extern void NbsUserDefinedAttribute_setUnit(NbsUserDefinedAttribute* p0, NbsString* p1);

	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	private unsafe static extern NbsString* NbsUserDefinedAttribute_getUnit(NbsUserDefinedAttribute* p0);

	/// <summary>
	/// Adds an attribute; the list takes it over.
	/// </summary>
	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	private unsafe static extern int NbsUserDefinedAttributes_addUserDefinedAttribute(NbsUserDefinedAttributes* p0, NbsUserDefinedAttribute* p1);

	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	private unsafe static extern int NbsImport_UserDefinedAttributes_getUserCount(NbsUserDefinedAttributes* p0);

	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	private unsafe static extern NbsUserDefinedAttribute* NbsUserDefinedAttributes_getUserAttribute(NbsUserDefinedAttributes* p0, int p1);

	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	private unsafe static extern int NbsImport_InternalAttributes_getInternalCount(NbsInternalAttributes* p0);

	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	private unsafe static extern NbsInternalAttribute* NbsInternalAttributes_getInternalAttribute(NbsInternalAttributes* p0, int p1);

	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	private unsafe static extern NbsString* NbsInternalAttribute_getKey(NbsInternalAttribute* p0);

	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	private unsafe static extern NbsLogical* new_NbsLogical();

	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	private unsafe static extern void NbsLogical_setLogicalTrue(NbsLogical* p0);

	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	private unsafe static extern void NbsLogical_setLogicalFalse(NbsLogical* p0);

	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	private unsafe static extern void NbsLogical_setLogicalUndefined(NbsLogical* p0);

	/// <summary>
	/// The kind of value of an attribute (NbsValueType).
	/// </summary>
	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	private unsafe static extern int NbsImport_Attribute_getValueType(NbsAttribute* p0);

	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	private unsafe static extern int NbsImport_Attribute_getInteger(NbsAttribute* p0);

	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	private unsafe static extern double NbsImport_Attribute_getDecimal(NbsAttribute* p0);

	/// <summary>
	/// The number of values of an integer or decimal array.
	/// </summary>
	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	private unsafe static extern int NbsImport_Attribute_getArrayCount(NbsAttribute* p0);

	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	private unsafe static extern int NbsImport_Attribute_getDuplVal(NbsAttribute* p0, int p1);

	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	private unsafe static extern double NbsImport_Attribute_getDecimalArrayVal(NbsAttribute* p0, int p1);

	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	private unsafe static extern void NbsImport_Attribute_getDate(NbsAttribute* p0, int* p1, int* p2, int* p3);

	/// <summary>
	/// 1 true, 0 false, any other value undefined.
	/// </summary>
	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	private unsafe static extern int NbsImport_Attribute_getLogical(NbsAttribute* p0);

	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	private unsafe static extern NbsString* NbsImport_Attribute_getString(NbsAttribute* p0);
}
