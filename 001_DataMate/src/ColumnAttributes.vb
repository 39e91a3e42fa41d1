' Holds one database column's settings for editing in a property grid, where the attributes on
' each property set its category, description and, for DbType and DefaultValue, a drop-down
' converter. Instances are filled in one of three ways: SetFromDataRow reads a provider schema row
' and picks between two row layouts by connection type, Deserialize reads a binary stream, and
' Assign copies fields from another instance. Serialize and Deserialize must keep the same field
' order, because the stream carries no names or markers. GetDbType turns the web service's numeric
' type codes into type-name strings held in the resources.
Imports System.Data.SqlClient
Imports System.IO
<System.ComponentModel.DefaultProperty("Name")> _
Class ColumnAttributes
    ''' <summary>
    ''' Backing fields are Protected so derived classes, such as the copy-wizard column, can read
    ''' and set them directly without going through the property setters.
    ''' </summary>
    Protected _sColName As String
    Protected _sColType As String
    Protected _sDefaultValue As String
    Protected _bAllowNullValue As Boolean
    Protected _bPrimaryKey As Boolean
    Protected _bIdentity As Boolean
    Protected _bUnique As Boolean
    Protected _bAutoIncrement As Boolean
    Protected _bReadOnly As Boolean
    Protected _nLength As Integer
    Friend DbTypes() As String ' used to expose metadata to a property grid

    ''' <summary>
    ''' A new column allows NULLs; dbTypes are the type names its grid offers.
    ''' </summary>
    Friend Sub New(ByVal sName As String, ByVal dbTypes() As String)
        _sColName = sName
        Me.DbTypes = dbTypes
        _bAllowNullValue = True
    End Sub


    ''' <summary>
    ''' Falls back to an empty string, so a grid or list that shows an unnamed column never receives
    ''' Nothing.
    ''' </summary>
    Public Overrides Function ToString() As String
        If _sColName IsNot Nothing Then
            Return _sColName
        End If

        Return ""
    End Function

    <System.ComponentModel.ReadOnly(False), _
        System.ComponentModel.Category("Settings"), _
        System.ComponentModel.Description("Name of the column in the Database")> _
    Public Property Name() As String
        Get
            Name = _sColName
        End Get
        Set(ByVal Value As String)
            _sColName = Value
        End Set
    End Property

    ''' <summary>
    ''' The DbTypesListConverter attribute gives the grid a drop-down for this value instead of free
    ''' text only.
    ''' </summary>
    <System.ComponentModel.Description("Type of the column in the Database"), _
        System.ComponentModel.TypeConverterAttribute(GetType(DbTypesListConverter)), _
        System.ComponentModel.Category("Settings")> _
    Property DbType() As String
        Get
            DbType = _sColType
        End Get
        Set(ByVal Value As String)
            _sColType = Value
        End Set
    End Property

    <System.ComponentModel.Description("Then column length in the database"), _
        System.ComponentModel.Category("Settings")> _
    Property Length() As Integer
        Get
            Length = _nLength
        End Get
        Set(ByVal Value As Integer)
            _nLength = Value
        End Set
    End Property

    <System.ComponentModel.Description("Allow NULLs"), _
        System.ComponentModel.Category("Settings")> _
    Property AllowNulls() As Boolean
        Get
            AllowNulls = _bAllowNullValue
        End Get
        Set(ByVal Value As Boolean)
            _bAllowNullValue = Value
        End Set
    End Property

    <System.ComponentModel.Description("Primary Key"), _
        System.ComponentModel.Category("Settings")> _
    Property PrimaryKey() As Boolean
        Get
            PrimaryKey = _bPrimaryKey
        End Get
        Set(ByVal Value As Boolean)
            _bPrimaryKey = Value
        End Set
    End Property

    <System.ComponentModel.Category("Settings"), _
        System.ComponentModel.Description("Identity Column")> _
    Property Identity() As Boolean
        Get
            Identity = _bIdentity
        End Get
        Set(ByVal Value As Boolean)
            _bIdentity = Value
        End Set
    End Property

    <System.ComponentModel.Description("Unique Column"), _
        System.ComponentModel.Category("Settings")> _
        Property Unique() As Boolean
        Get
            Unique = _bUnique
        End Get
        Set(ByVal Value As Boolean)
            _bUnique = Value
        End Set
    End Property

    <System.ComponentModel.Category("Settings"), _
        System.ComponentModel.Description("AutoIncrement Column")> _
    Property AutoIncrement() As Boolean
        Get
            AutoIncrement = _bAutoIncrement
        End Get
        Set(ByVal Value As Boolean)
            _bAutoIncrement = Value
        End Set
    End Property

    ''' <summary>
    ''' Shares the type-list converter with DbType; an empty value comes back as Nothing after a
    ''' Serialize/Deserialize round trip.
    ''' </summary>
    <System.ComponentModel.TypeConverterAttribute(GetType(DbTypesListConverter)), _
        System.ComponentModel.Category("Settings"), _
        System.ComponentModel.Description("Default value to use if no value in file. Use null, a value or leave blank.")> _
    Public Property DefaultValue() As String
        Get
            DefaultValue = _sDefaultValue
        End Get
        Set(ByVal Value As String)
            _sDefaultValue = Value
        End Set
    End Property

    ''' <summary>
    ''' Hidden from the grid; the copy-wizard subclass passes this flag to its property descriptors
    ''' and keeps it across name changes.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public Property [ReadOnly]() As Boolean
        Get
            [ReadOnly] = _bReadOnly
        End Get
        Set(ByVal Value As Boolean)
            _bReadOnly = Value
        End Set
    End Property

    ''' <summary>
    ''' Copies the settings of src onto this object. Passing bExcludeName True keeps the current
    ''' name, which the copy-wizard Name setter needs so that picking a column does not overwrite
    ''' the name it has just stored.
    ''' </summary>
    Friend Sub Assign(ByVal src As ColumnAttributes, ByVal bExcludeName As Boolean)
        If Not bExcludeName Then
            Name = src.Name
        End If
        AllowNulls = src.AllowNulls
        AutoIncrement = src.AutoIncrement
        DbType = src.DbType
        ' The array reference is shared, so both objects see any later edits to its items.
        DbTypes = src.DbTypes
        DefaultValue = src.DefaultValue
        Identity = src.Identity
        Length = src.Length
        PrimaryKey = src.PrimaryKey
        [ReadOnly] = src.ReadOnly
    End Sub

    ''' <summary>
    ''' Writes the fields in a fixed order that Deserialize reads back one for one, so adding or
    ''' reordering a field here means changing Deserialize the same way. BinaryWriter.Write(String)
    ''' throws on Nothing, so Name and DbType must be set before this is called; DefaultValue is
    ''' guarded below.
    ''' </summary>
    Friend Overridable Sub Serialize(ByVal writer As BinaryWriter)
        writer.Write(Name)
        writer.Write(AllowNulls)
        writer.Write(AutoIncrement)
        writer.Write(DbType)
        ' Nothing is written as an empty string, and Deserialize turns empty back into Nothing, so
        ' a blank default and a missing one come back as the same value.
        writer.Write(If((DefaultValue Is Nothing), "", DefaultValue))
        writer.Write(Identity)
        writer.Write(Length)
        writer.Write(PrimaryKey)
        writer.Write([ReadOnly])
    End Sub

    ''' <summary>
    ''' Must read exactly the types and the order that Serialize writes; any mismatch shifts every
    ''' later field.
    ''' </summary>
    Friend Overridable Sub Deserialize(ByVal reader As BinaryReader)
        Name = reader.ReadString()
        AllowNulls = reader.ReadBoolean()
        AutoIncrement = reader.ReadBoolean()
        DbType = reader.ReadString()
        DefaultValue = reader.ReadString()
        If String.IsNullOrEmpty(DefaultValue) Then
            DefaultValue = Nothing
        End If

        Identity = reader.ReadBoolean()
        Length = reader.ReadInt32()
        PrimaryKey = reader.ReadBoolean()
        [ReadOnly] = reader.ReadBoolean()
    End Sub

    ''' <summary>
    ''' Fills colAttribs from one row of a schema table. The columns argument is that table's column
    ''' set and is used to test which optional schema columns this provider returns. For SqlWeb
    ''' connections the row has a different layout and several settings are decoded from a bit mask.
    ''' Values are cast with DirectCast, so a DBNull in a required size or boolean cell throws
    ''' InvalidCastException.
    ''' </summary>
    Friend Shared Sub SetFromDataRow(ByVal colAttribs As ColumnAttributes, ByVal row As DataRow, ByVal columns As DataColumnCollection, ByVal eConnType As DbConnectionType)
        Dim obj As Object
        If eConnType <> DbConnectionType.SqlWeb Then
            obj = row(My.Resources.SchemaColumnName)
            colAttribs.Name = obj.ToString()
            obj = row(My.Resources.SchemaColumnSize)
            colAttribs.Length = DirectCast(obj, Integer)
            obj = row(My.Resources.SchemaIsKey)
            colAttribs.PrimaryKey = DirectCast(obj, Boolean)
            ' Uses the provider's type-name column when present; otherwise the DataType cell is
            ' converted to text with ToString.
            If columns.Contains(My.Resources.SchemaDataTypeName) Then
                obj = row(My.Resources.SchemaDataTypeName)
            Else
                obj = row(My.Resources.SchemaDataType)
            End If
            colAttribs.DbType = obj.ToString()
            If columns.Contains(My.Resources.SchemaProviderType) Then
                obj = row(My.Resources.SchemaProviderType)
            End If
            obj = row(My.Resources.SchemaIsUnique)
            colAttribs.Unique = DirectCast(obj, Boolean)
            obj = row(My.Resources.SchemaAllowDBNull)
            colAttribs.AllowNulls = DirectCast(obj, Boolean)
            ' Providers that report no identity column get Identity False instead of failing on
            ' the missing column.
            If columns.Contains(My.Resources.SchemaIsIdentity) Then
                obj = row(My.Resources.SchemaIsIdentity)
            Else
                obj = False
            End If
            colAttribs.Identity = DirectCast(obj, Boolean)
            obj = row(My.Resources.SchemaIsAutoIncrement)
            colAttribs.AutoIncrement = DirectCast(obj, Boolean)
        Else
            Dim eType As SqlWeb.DataTypeEnum = CType(-1, SqlWeb.DataTypeEnum)
            Dim bFixedLength As Boolean = False
            Dim bLong As Boolean = False
            obj = row(My.Resources.SchemaWebColumnName)
            colAttribs.Name = obj.ToString()
            ' nFlags stays 0 when the flags cell is Nothing, which leaves fixed length, long and
            ' primary key all False.
            Dim nFlags As UInteger = 0UI
            obj = row(My.Resources.SchemaWebFlags)
            If obj IsNot Nothing Then
                nFlags = DirectCast(obj, UInteger)
                ' Example: flags 32784 (16 + 32768) give bFixedLength True and bLong False here,
                ' and PrimaryKey True below.
                bFixedLength = ((nFlags And 16UI) = 16UI)
                bLong = ((nFlags And 128UI) = 128UI)
            End If
            obj = row(My.Resources.SchemaWebDataType)
            eType = CType(Convert.ToInt32(obj), SqlWeb.DataTypeEnum)
            colAttribs.DbType = GetDbType(eType, bFixedLength, bLong)
            obj = row(My.Resources.SchemaWebMaxLength)
            ' A DBNull maximum length leaves Length at its previous value, which is 0 for a new
            ' object.
            If obj IsNot DBNull.Value Then
                colAttribs.Length = Convert.ToInt32(obj)
            End If
            If (nFlags And 32768UI) = 32768UI Then
                obj = True
            Else
                obj = False
            End If
            ' This branch never sets Unique, Identity or AutoIncrement, so those keep whatever
            ' values the object already had.
            colAttribs.PrimaryKey = DirectCast(obj, Boolean)
            obj = row(My.Resources.SchemaWebIsNullable)
            colAttribs.AllowNulls = DirectCast(obj, Boolean)
        End If
    End Sub

    ''' <summary>
    ''' Maps a web-service type code to a resource type name. bFixedLength affects only the adChar
    ''' and adWChar cases: for example, adChar with bFixedLength True gives DbChar, and with False
    ''' gives DbVarChar. Unsigned integer codes map to the signed type of the same width.
    ''' </summary>
    Private Shared Function GetDbType(ByVal eSqlWebType As SqlWeb.DataTypeEnum, ByVal bFixedLength As Boolean, ByVal bUnicode As Boolean) As String
        Select Case eSqlWebType
            Case SqlWeb.DataTypeEnum.adChar
                If bFixedLength Then
                    Return My.Resources.DbChar
                End If
                Return My.Resources.DbVarChar
            Case SqlWeb.DataTypeEnum.adWChar
                If bFixedLength Then
                    Return My.Resources.DbNChar
                End If
                Return My.Resources.DbNVarChar
            Case SqlWeb.DataTypeEnum.adVarChar
                Return My.Resources.DbVarChar
            Case SqlWeb.DataTypeEnum.adVarWChar
                Return My.Resources.DbNVarChar
            Case SqlWeb.DataTypeEnum.adLongVarChar
                Return My.Resources.DbText
            Case SqlWeb.DataTypeEnum.adLongVarWChar
                Return My.Resources.DbNText
            Case SqlWeb.DataTypeEnum.adBSTR
                Return My.Resources.DbNVarChar
            Case SqlWeb.DataTypeEnum.adGUID
                Return My.Resources.DbUniqueIdentifier
            Case SqlWeb.DataTypeEnum.adDate
                Return My.Resources.DbDateTime
            Case SqlWeb.DataTypeEnum.adDBDate
                Return My.Resources.DbDateTime
            Case SqlWeb.DataTypeEnum.adDBTime
                Return My.Resources.DbDateTime
            Case SqlWeb.DataTypeEnum.adSingle
                Return My.Resources.DbDouble
            Case SqlWeb.DataTypeEnum.adDouble
                Return My.Resources.DbDouble
            Case SqlWeb.DataTypeEnum.adDecimal
                Return My.Resources.DbDecimal
            Case SqlWeb.DataTypeEnum.adNumeric
                Return My.Resources.DbNumeric
            Case SqlWeb.DataTypeEnum.adBoolean
                Return My.Resources.DbBoolean
            Case SqlWeb.DataTypeEnum.adTinyInt, SqlWeb.DataTypeEnum.adUnsignedTinyInt
                Return My.Resources.DbTinyInt
            Case SqlWeb.DataTypeEnum.adSmallInt, SqlWeb.DataTypeEnum.adUnsignedSmallInt
                Return My.Resources.DbInt16
            Case SqlWeb.DataTypeEnum.adInteger, SqlWeb.DataTypeEnum.adUnsignedInt
                Return My.Resources.DbInt32
            Case SqlWeb.DataTypeEnum.adBigInt, SqlWeb.DataTypeEnum.adUnsignedBigInt
                Return My.Resources.DbInt64
            Case SqlWeb.DataTypeEnum.adCurrency
                Return My.Resources.DbDecimal
            Case SqlWeb.DataTypeEnum.adFileTime
                Return My.Resources.DbDateTime
            Case SqlWeb.DataTypeEnum.adDBFileTime
                Return My.Resources.DbDateTime
            Case SqlWeb.DataTypeEnum.adDBTimeStamp
                Return My.Resources.DbDateTime
            Case SqlWeb.DataTypeEnum.adBinary
                Return My.Resources.DbBinary
            Case SqlWeb.DataTypeEnum.adVarBinary
                Return My.Resources.DbVarBinary
            Case SqlWeb.DataTypeEnum.adLongVarBinary
                Return My.Resources.DbImage
            Case SqlWeb.DataTypeEnum.adEmpty
                Return My.Resources.DbVariant
            Case SqlWeb.DataTypeEnum.adError
                Return My.Resources.DbInt32
            Case SqlWeb.DataTypeEnum.adChapter
                Return My.Resources.DbVarBinary
            Case SqlWeb.DataTypeEnum.adVariant
                Return My.Resources.DbVariant
            Case SqlWeb.DataTypeEnum.adIUnknown
                Return My.Resources.DbImage
            Case SqlWeb.DataTypeEnum.adIDispatch
                Return My.Resources.DbImage
            Case SqlWeb.DataTypeEnum.adVarNumeric
                Return My.Resources.DbDecimal
            Case SqlWeb.DataTypeEnum.adUserDefined
                Return My.Resources.DbVarBinary
            Case SqlWeb.DataTypeEnum.adPropVariant
                Return My.Resources.DbVariant
            ' Any code not matched above is treated as variable-length text.
            Case Else
                Return My.Resources.DbVarChar
        End Select
    End Function
End Class
