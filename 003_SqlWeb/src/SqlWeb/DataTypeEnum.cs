namespace SqlWeb
{
	/// <summary>
	/// Column data type codes sent by the server, with ADO's values. The short names are the ones
	/// the client parses with; each ad* name is an alias for the same code.
	/// </summary>
	public enum DataTypeEnum
	{
		Invalid = 0, adEmpty = Invalid,
		I2 = 2, adSmallInt = I2,
		I4 = 3, adInteger = I4,
		R4 = 4, adSingle = R4,
		R8 = 5, adDouble = R8,
		Currency = 6, adCurrency = Currency,
		Date = 7, adDate = Date,
		BSTR = 8, adBSTR = BSTR,
		IDispatch = 9, adIDispatch = IDispatch,
		Error = 10, adError = Error,
		Boolean = 11, adBoolean = Boolean,
		Variant = 12, adVariant = Variant,
		IUnknown = 13, adIUnknown = IUnknown,
		Decimal = 14, adDecimal = Decimal,
		I1 = 16, adTinyInt = I1,
		UI1 = 17, adUnsignedTinyInt = UI1,
		UI2 = 18, adUnsignedSmallInt = UI2,
		UI4 = 19, adUnsignedInt = UI4,
		I8 = 20, adBigInt = I8,
		UI8 = 21, adUnsignedBigInt = UI8,
		FileTime = 64, adFileTime = FileTime,
		GUID = 72, adGUID = GUID,
		Binary = 128, adBinary = Binary,
		Char = 129, adChar = Char,
		WChar = 130, adWChar = WChar,
		Numeric = 131, adNumeric = Numeric,
		UserDefined = 132, adUserDefined = UserDefined,
		DbDate = 133, adDBDate = DbDate,
		DbTime = 134, adDBTime = DbTime,
		DbTimeStamp = 135, adDBTimeStamp = DbTimeStamp,
		Chapter = 136, adChapter = Chapter,
		DbFileTime = 137, adDBFileTime = DbFileTime,
		PropVariant = 138, adPropVariant = PropVariant,
		VarNumeric = 139, adVarNumeric = VarNumeric,
		VarChar = 200, adVarChar = VarChar,
		LongVarChar = 201, adLongVarChar = LongVarChar,
		VarWChar = 202, adVarWChar = VarWChar,
		LongVarWChar = 203, adLongVarWChar = LongVarWChar,
		VarBinary = 204, adVarBinary = VarBinary,
		LongVarBinary = 205, adLongVarBinary = LongVarBinary
	}
}
