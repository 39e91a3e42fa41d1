' Stores registry-like keys and typed values in a SQLite database file. Keys are rows in
' RegDb_Keys linked to their parent by ParentID, and values are rows in RegDb_Values whose data is
' serialized by BinaryWriter into a BLOB. Open must run first: it creates the file and folders if
' needed, opens the single shared connection and seeds ten fixed root key rows. Public calls such
' as OpenKey, SetValue, GetValue, EnumKeys and the delete methods turn a key into a numeric row ID
' by walking path segments down from a root ID, then run SQL on that connection through
' CommandExecute. A key passed as CurrentUser is first redirected to a sub-key whose path
' BuildKeyFullPath builds with the current user name as a format argument.
Imports System.Text
Imports System.IO

Imports Devart.Data.SQLite

Public Class RegDb

    'SQLite DB - Connection
    Private conRegDb As SQLiteConnection

    ''' <summary>
    ''' Nothing is opened here; Open must be called before any member that uses the connection.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Any earlier connection is closed first, so calling Open again switches files. With bCreate
    ''' False a missing file raises an exception; with bCreate True a missing file and its folders
    ''' are created before connecting. Tables are created only when absent, so reopening an existing
    ''' database keeps its keys and values.
    ''' </summary>
    Public Sub Open(ByVal sFile As String, ByVal bCreate As Boolean)

        'Close the Db
        Close()

        'Does the Db Exist
        Dim bExists As Boolean = File.Exists(sFile)

        'Make sure that we can create/open this file
        If bCreate = False AndAlso bExists = False Then
            Throw New Exception(String.Format("RegDb file not found: {0}", sFile))
        End If


        'If not exists create the file anyway
        If bExists = False Then

            'Preprocess the sFile so all folders will be created
            sFile = sFile.Replace("/"c, "\"c)

            'Get the Path
            Dim sPath As String = Path.GetDirectoryName(sFile)
            ' After the replace only backslashes remain, and the segments are rejoined one at a
            ' time. Example: C:\a\b\reg.db gives C:, a and b, so C:\a and then C:\a\b are checked
            ' and created in that order. For a bare file name the directory is empty, the loop
            ' does not run and no folder is created.
            Dim asPath() As String = sPath.Split(New Char() {"/"c, "\"c})

            'Create not existing folders
            Dim sbPath As New System.Text.StringBuilder()
            ' The first segment is appended without an existence check because the loop starts at
            ' index 1.
            sbPath.Append(asPath(0))
            For i As Integer = 1 To asPath.Length - 1
                sbPath.Append("\"c)
                sbPath.Append(asPath(i))
                Dim sNewPath As String = sbPath.ToString()
                If Directory.Exists(sNewPath) = False Then
                    Directory.CreateDirectory(sNewPath)
                End If
            Next

            'Create the file
            Using fs As IO.FileStream = IO.File.Open(sFile, IO.FileMode.OpenOrCreate)
            End Using

        End If


        'Create the connection string
        Dim builder As New SQLiteConnectionStringBuilder()
        builder.DataSource = sFile
        builder.UTF16 = False
        ' The file already exists at this point, either found or just created above.
        builder.FailIfMissing = False
        Dim conString As String = builder.ToString()

        'Create the SQLite connection
        conRegDb = New SQLiteConnection(conString)

        'Open it
        If conRegDb.State = ConnectionState.Closed Then conRegDb.Open()

        'Check if the needed tables exists
        If TableExists("RegDb_Keys") = False Then

            'Create RegDb_Keys
            CommandExecute("CREATE TABLE [RegDb_Keys] (" & _
                           "ID INTEGER PRIMARY KEY AUTOINCREMENT NOT NULL, " & _
                           "Name TEXT NOT NULL, ParentID INT NOT NULL)", True)

            CommandExecute("CREATE INDEX [Keys_Name] ON RegDb_Keys(Name)", True)


            ' Root keys get explicit IDs taken from the RegKeyEnum values, so the enum can be
            ' passed directly as a ParentID later. The two arrays are matched by position and must
            ' keep the same length and order.
            Dim arBaseKeys() As RegKeyEnum = _
                {RegKeyEnum.LocalMachine, RegKeyEnum.CurrentUser, _
                 RegKeyEnum.ReservedKey1, RegKeyEnum.ReservedKey2, _
                 RegKeyEnum.ReservedKey3, RegKeyEnum.ReservedKey4, _
                 RegKeyEnum.ReservedKey5, RegKeyEnum.ReservedKey6, _
                 RegKeyEnum.ReservedKey7, RegKeyEnum.ReservedKey8}

            Dim arBaseKeyNames() As String = _
                {"LOCAL_MACHINE", "CURRENT_USER", _
                 "RESERVED1", "RESERVED2", "RESERVED3", "RESERVED4", _
                 "RESERVED5", "RESERVED6", "RESERVED7", "RESERVED8"}


            For i As Integer = 0 To arBaseKeys.Length - 1
                Dim sQuery As String = String.Format("INSERT INTO [RegDb_Keys] " & _
                                                     "(ID, Name, ParentID) VALUES " & _
                                                     "({0},'{1}',0)", CType(arBaseKeys(i), Integer), arBaseKeyNames(i))
                ' Roots are stored with ParentID 0. With AUTOINCREMENT, keys added later receive
                ' IDs above the largest explicit root ID.
                CommandExecute(sQuery, True)
            Next


        End If

        'Check if the needed tables exists
        If TableExists("RegDb_Values") = False Then

            'Create RegDb_Values
            CommandExecute("CREATE TABLE [RegDb_Values] (" & _
                           "ID INTEGER PRIMARY KEY NOT NULL, " & _
                           "ParentID INT NOT NULL, " & _
                           "Name TEXT NOT NULL, " & _
                           "Type INT NOT NULL, " & _
                           "Data BLOB, " & _
                           "Encrypted INT NOT NULL DEFAULT 0)", True)

            'Indexes
            CommandExecute("CREATE INDEX [Values_Name] ON RegDb_Values(Name)", True)

        End If

    End Sub

    ''' <summary>
    ''' Only an open connection is closed and its reference cleared; a connection in any other state
    ''' stays referenced.
    ''' </summary>
    Public Sub Close()
        If conRegDb IsNot Nothing AndAlso conRegDb.State = ConnectionState.Open Then
            conRegDb.Close()
            conRegDb = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Calls Close during finalization.
    ''' </summary>
    Protected Overrides Sub Finalize()
        Close()
        MyBase.Finalize()
    End Sub

    ''' <summary>
    ''' Runs raw SQL text on the shared connection, which Open must already have set. With bNonQuery
    ''' True it returns Nothing. Otherwise the whole reader result is loaded into a new DataTable,
    ''' so callers index row cells by their position in the SELECT list.
    ''' </summary>
    Private Function CommandExecute(ByVal sQuery As String, _
                                    ByVal bNonQuery As Boolean) As DataTable

        Dim dtReturn As DataTable = Nothing

        Dim cmd As New SQLiteCommand(sQuery, conRegDb)
        cmd.CommandType = CommandType.Text

        If bNonQuery = True Then
            cmd.ExecuteNonQuery()
        Else

            Dim r As SQLiteDataReader = cmd.ExecuteReader()

            dtReturn = New DataTable()
            dtReturn.Load(r)

        End If

        Return dtReturn

    End Function

    ''' <summary>
    ''' The table name is formatted into the query text held in StringCipher.DecryptedBlock12. Only
    ''' the row count matters: any returned row means the table is present.
    ''' </summary>
    Private Function TableExists(ByVal sTableName As String) As Boolean

        Dim sQuery As String = String.Format(StringCipher.DecryptedBlock12, sTableName)

        Dim dt As DataTable = CommandExecute(sQuery, False)
        Dim i As Integer = dt.Rows.Count

        Return i > 0

    End Function

    ''' <summary>
    ''' First looks the value up by lowercased, quote-doubled name and parent key. If a row is
    ''' found, its first column, held in iParentID, is formatted into the update text. If not, a new
    ''' row is inserted and the parent key is bound as one more parameter. Name, type, encrypted
    ''' flag and data are always bound as parameters, and the name is bound in its original case.
    ''' </summary>
    Private Sub InsertOrUpdateValue(ByVal sValueName As String, _
                                    ByVal baData As Byte(), _
                                    ByVal eParentRegKey As RegKeyEnum, _
                                    ByVal bEncrypted As Boolean, _
                                    ByVal eDataType As RegDataTypeEnum)

        'Construct the Query String
        Dim sQuery As String = String.Format(StringCipher.DecryptedBlock13, _
                                             sValueName.ToLower().Replace("'", "''"), CType(eParentRegKey, Integer))

        'Execute the Query
        Dim dt As DataTable = CommandExecute(sQuery, False)

        'Check if the Value exists
        Dim i As Integer = dt.Rows.Count

        Dim cmd As New SQLiteCommand()
        cmd.Connection = conRegDb
        cmd.CommandType = CommandType.Text

        'Add parameters
        cmd.Parameters.Add(StringCipher.DecryptedBlock14, SQLiteType.Text, sValueName.Length).Value = sValueName
        cmd.Parameters.Add(StringCipher.DecryptedBlock15, SQLiteType.Int32, 4).Value = CType(eDataType, Integer)
        ' Convert.ChangeType turns True into 1 and False into 0 for the Int32 parameter.
        cmd.Parameters.Add(StringCipher.DecryptedBlock16, SQLiteType.Int32, 4).Value = DirectCast(Convert.ChangeType(bEncrypted, GetType(Integer)), Integer)
        ' A Nothing baData is given size 0 instead of reading Length.
        cmd.Parameters.Add(StringCipher.DecryptedBlock17, SQLiteType.Blob, If(baData Is Nothing, 0, baData.Length)).Value = baData

        ' Only the first matching row is used.
        If i > 0 Then
            'Update
            Dim iParentID As Integer = DirectCast(Convert.ChangeType(dt.Rows(0)(0), GetType(Integer)), Integer)
            sQuery = String.Format(StringCipher.DecryptedBlock18, iParentID)
        Else
            'Insert
            sQuery = StringCipher.DecryptedBlock19
            cmd.Parameters.Add(StringCipher.DecryptedBlock20, SQLiteType.Int32, 4).Value = CType(eParentRegKey, Integer)
        End If

        cmd.CommandText = sQuery

        'Execute the Query
        cmd.ExecuteNonQuery()

    End Sub

    ''' <summary>
    ''' Reads in two steps. The first query finds the row by lowercased name and parent and yields
    ''' its ID in column 0. The second fetches the type in column 0 and the data in column 1 for
    ''' that ID, and the blob is then decoded according to the type. Returns Nothing when no row is
    ''' found, when the data is null, or when the type is None or not listed.
    ''' </summary>
    Private Function GetTableValue(ByVal eParentRegKey As RegKeyEnum, _
                                   ByVal sValueName As String) As Object

        Dim oRet As Object = Nothing

        'Construct the Query String
        Dim sQuery As String = String.Format(StringCipher.DecryptedBlock21, _
                                             sValueName.ToLower().Replace("'", "''"), CType(eParentRegKey, Integer))

        'Execute the Query
        Dim dt As DataTable = CommandExecute(sQuery, False)

        'Check if the Value exists
        Dim i As Integer = dt.Rows.Count

        If i > 0 Then

            Dim iParentID As Integer = DirectCast(Convert.ChangeType(dt.Rows(0)(0), GetType(Integer)), Integer)
            Dim bEncrypted As Boolean = DirectCast(Convert.ChangeType(dt.Rows(0)(1), GetType(Boolean)), Boolean)

            'Get the Value
            Dim sField As String = StringCipher.DecryptedBlock22
            ' sField, taken from DecryptedBlock22, is formatted into the second query together
            ' with the row ID.
            sQuery = String.Format(StringCipher.DecryptedBlock23, sField, iParentID)

            'Execute the Query
            dt = CommandExecute(sQuery, False)

            'Check if the Value exists
            i = dt.Rows.Count

            If i > 0 Then

                Dim oVal As Object = dt.Rows(0)(1)

                ' Data stored as null comes back as DBNull, and is returned as Nothing.
                If oVal Is Nothing OrElse IsDBNull(oVal) Then
                    Return Nothing
                End If

                ' The blob is read back in the layout BinaryWriter used in SetValue. Text is a
                ' length-prefixed string and numbers are fixed-size little-endian values. Example:
                ' Int32 5 is stored as bytes 05 00 00 00 and reads back as 5.
                Dim baData As Byte() = DirectCast(oVal, Byte())
                Dim ms As New MemoryStream(baData, 0, baData.Length, False)
                Dim br As New BinaryReader(ms)
                Try

                    Dim ieDataType As RegDataTypeEnum = DirectCast(dt.Rows(0)(0), RegDataTypeEnum)
                    Select Case ieDataType

                        Case RegDataTypeEnum.Text
                            oRet = br.ReadString()

                        Case RegDataTypeEnum.Int32
                            oRet = br.ReadInt32()

                        Case RegDataTypeEnum.UInt32
                            oRet = br.ReadUInt32()

                        Case RegDataTypeEnum.Single
                            oRet = br.ReadSingle()

                        Case RegDataTypeEnum.Double
                            oRet = br.ReadDouble()

                        Case RegDataTypeEnum.Binary
                            ' Binary returns the stored blob object as it came from the row, not
                            ' through the reader.
                            oRet = oVal

                        ' None, like any unlisted type, leaves oRet as Nothing.
                        Case RegDataTypeEnum.None

                    End Select

                Finally
                    br = Nothing
                    ms.Dispose()
                End Try

            End If

        End If

        Return oRet

    End Function

    'Default SubPath
    Private m_sDefSubPath As String = ""

    ''' <summary>
    ''' Resolves sKey below eRegKeyRoot to a key row ID, creating missing segments when bCreate is
    ''' True. The returned enum holds a row ID rather than one of the named roots, and is passed
    ''' back into the other methods as a key.
    ''' </summary>
    Public Function OpenKey(ByVal eRegKeyRoot As RegKeyEnum, _
                            ByVal sKey As String, _
                            ByVal bCreate As Boolean) As RegKeyEnum

        Return OpenEntityKey(eRegKeyRoot, sKey, bCreate)

    End Function

    ''' <summary>
    ''' Returns the path of the CommonApplicationData special folder; Open does not call it.
    ''' </summary>
    Public Function GetCommonAppDataFolder() As String

        Dim sProgramData As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)
        Return sProgramData

    End Function

    ''' <summary>
    ''' CurrentUser is first mapped to the per-user sub-key, which is created if needed. The target
    ''' key row must exist. Data is then serialized by eDataType and handed to InsertOrUpdateValue.
    ''' Text uses ToString for non-strings, and UInt32 and Int32 go through Convert.ChangeType.
    ''' Single and Double must already be boxed as exactly that type, or DirectCast throws.
    ''' </summary>
    Public Sub SetValue(ByVal eRegKey As RegKeyEnum, _
                        ByVal sValueName As String, _
                        ByVal eDataType As RegDataTypeEnum, _
                        ByVal bEncrypted As Boolean, _
                        ByVal data As Object)

        'Alter the RegKey is CURRENT_USER
        If eRegKey = RegKeyEnum.CurrentUser Then eRegKey = OpenEntityKey(eRegKey, "", True)

        'Ensure that the Key exists
        Dim sQuery As String = String.Format("SELECT ID FROM [RegDb_Keys] " & _
                                              "WHERE ID={0}", CType(eRegKey, Integer))

        Dim dt As DataTable = CommandExecute(sQuery, False)

        'Check if the Key exists
        Dim i As Integer = dt.Rows.Count

        ' Any key ID without a row in RegDb_Keys raises here, before anything is written.
        If i = 0 Then
            Throw New Exception("Key not found")
        End If

        Dim ms As New MemoryStream()
        Dim bw As New BinaryWriter(ms)
        Try

            If data Is Nothing Then

                ' This Select only validates the type. Every listed type then takes the same path:
                ' a row with no blob and the encrypted flag False.
                Select Case eDataType
                    Case RegDataTypeEnum.Text

                    Case RegDataTypeEnum.Binary

                    Case RegDataTypeEnum.UInt32, RegDataTypeEnum.Single, RegDataTypeEnum.Double, RegDataTypeEnum.None, RegDataTypeEnum.Int32

                    Case Else
                        Throw New Exception("RegDataType not implemented")
                End Select

                InsertOrUpdateValue(sValueName, Nothing, eRegKey, False, eDataType)

            Else

                Select Case eDataType

                    Case RegDataTypeEnum.Text
                        Dim s As String
                        If data.GetType IsNot GetType(String) Then
                            s = data.ToString()
                        Else
                            s = DirectCast(data, String)
                        End If
                        bw.Write(s)
                        ' ms.ToArray returns the bytes written so far, which for Text begin with
                        ' the string's length prefix.
                        InsertOrUpdateValue(sValueName, ms.ToArray(), eRegKey, bEncrypted, eDataType)

                    Case RegDataTypeEnum.Binary
                        InsertOrUpdateValue(sValueName, DirectCast(data, Byte()), eRegKey, bEncrypted, eDataType)

                    Case RegDataTypeEnum.UInt32
                        ' Example: a Long 7 converts to UInt32 7 and is stored as 4 bytes. A
                        ' negative number makes Convert.ChangeType throw an OverflowException.
                        bw.Write(DirectCast(Convert.ChangeType(data, GetType(UInt32)), UInt32))
                        InsertOrUpdateValue(sValueName, ms.ToArray(), eRegKey, bEncrypted, eDataType)

                    Case RegDataTypeEnum.Int32
                        bw.Write(DirectCast(Convert.ChangeType(data, GetType(Int32)), Int32))
                        InsertOrUpdateValue(sValueName, ms.ToArray(), eRegKey, bEncrypted, eDataType)

                    Case RegDataTypeEnum.Single
                        bw.Write(DirectCast(data, Single))
                        InsertOrUpdateValue(sValueName, ms.ToArray(), eRegKey, bEncrypted, eDataType)

                    Case RegDataTypeEnum.Double
                        bw.Write(DirectCast(data, Double))
                        InsertOrUpdateValue(sValueName, ms.ToArray(), eRegKey, bEncrypted, eDataType)

                    Case RegDataTypeEnum.None
                        ' None stores no blob and ignores both data and bEncrypted.
                        InsertOrUpdateValue(sValueName, Nothing, eRegKey, False, eDataType)

                    Case Else
                        Throw New Exception("RegDataType not implemented")

                End Select

            End If

        Finally
            bw = Nothing
            ms.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Maps CurrentUser to the per-user sub-key, creating it if absent, then reads through
    ''' GetTableValue. A missing value returns Nothing rather than raising.
    ''' </summary>
    Public Function GetValue(ByVal eRegKey As RegKeyEnum, _
                             ByVal sValueName As String) As Object

        'Alter the RegKey is CURRENT_USER
        If eRegKey = RegKeyEnum.CurrentUser Then eRegKey = OpenEntityKey(eRegKey, "", True)

        Return GetTableValue(eRegKey, sValueName)

    End Function

    ''' <summary>
    ''' The name is lowercased and quote-doubled as in the lookups of GetTableValue and
    ''' InsertOrUpdateValue, then formatted with the parent ID into DecryptedBlock01.
    ''' </summary>
    Private Sub DeleteTableValue(ByVal eParentRegKey As RegKeyEnum, _
                                 ByVal sValueName As String)

        'Construct the Query String
        Dim sQuery As String = String.Format(StringCipher.DecryptedBlock01, _
                                             sValueName.ToLower().Replace("'", "''"), CType(eParentRegKey, Integer))

        'Execute the Query
        CommandExecute(sQuery, True)

    End Sub

    Public Sub DeleteValue(ByVal eRegKey As RegKeyEnum, _
                           ByVal sValueName As String)

        'Alter the RegKey is CURRENT_USER
        If eRegKey = RegKeyEnum.CurrentUser Then eRegKey = OpenEntityKey(eRegKey, "", True)

        DeleteTableValue(eRegKey, sValueName)

    End Sub

    ''' <summary>
    ''' The two named roots are refused outright. For any other key, a name starting with &lt; or [
    ''' whose parent is LocalMachine or CurrentUser is refused too. If the key row is missing, the
    ''' checks are skipped and the update changes no rows. Quotes in the new name are doubled, and
    ''' Nothing becomes an empty name.
    ''' </summary>
    Public Sub RenameKey(ByVal eRegKey As RegKeyEnum, _
                         ByVal sNewName As String)

        'Avoid the Root Key rename
        If eRegKey = RegKeyEnum.CurrentUser OrElse eRegKey = RegKeyEnum.LocalMachine Then
            Throw New Exception("Cannot rename Root Key")
        End If

        Dim iKeyID As Integer = CType(eRegKey, Integer)

        'Construct the Query String
        Dim sQuery As String = String.Format("SELECT ParentID, Name FROM [RegDb_Keys] " & _
                                             "WHERE ID={0}", iKeyID)

        'Execute the Query
        Dim dt As DataTable = CommandExecute(sQuery, False)

        'Check if the Key exists
        Dim i As Integer = dt.Rows.Count

        If i > 0 Then

            Dim eParentID As RegKeyEnum = DirectCast(Convert.ChangeType(dt.Rows(0)(0), GetType(Integer)), RegKeyEnum)
            Dim sName As String = DirectCast(Convert.ChangeType(dt.Rows(0)(1), GetType(String)), String)

            'Avoid rename of special keys
            If sName.Length > 0 AndAlso (sName(0) = "<"c OrElse sName(0) = "["c) Then
                'Avoid the Root Key rename
                If eParentID = RegKeyEnum.LocalMachine OrElse eParentID = RegKeyEnum.CurrentUser Then
                    Throw New Exception("Cannot rename Root Key")
                End If
            End If

        End If

        'rename the Key
        sQuery = String.Format("UPDATE [RegDb_Keys] SET Name='{0}' " & _
                               "WHERE ID={1}", If(sNewName, "").Replace("'", "''"), iKeyID)

        'Execute the Query
        CommandExecute(sQuery, True)

    End Sub

    ''' <summary>
    ''' Applies the same root and special-name checks as RenameKey; other root IDs such as the
    ''' reserved ones are not blocked. The key's whole subtree and the values of each key in it are
    ''' removed.
    ''' </summary>
    Public Sub DeleteKey(ByVal eRegKey As RegKeyEnum)

        'Avoid the Root Key deletion
        If eRegKey = RegKeyEnum.CurrentUser OrElse eRegKey = RegKeyEnum.LocalMachine Then
            Throw New Exception("Cannot delete Root Key")
        End If

        'Construct the Query String
        Dim sQuery As String = String.Format("SELECT ParentID, Name FROM [RegDb_Keys] " & _
                                             "WHERE ID={0}", CType(eRegKey, Integer))

        'Execute the Query
        Dim dt As DataTable = CommandExecute(sQuery, False)

        'Check if the Key exists
        Dim i As Integer = dt.Rows.Count

        If i > 0 Then

            Dim eParentID As RegKeyEnum = DirectCast(Convert.ChangeType(dt.Rows(0)(0), GetType(Integer)), RegKeyEnum)
            Dim sName As String = DirectCast(Convert.ChangeType(dt.Rows(0)(1), GetType(String)), String)

            'Avoid delete of special keys
            If sName.Length > 0 AndAlso (sName(0) = "<"c OrElse sName(0) = "["c) Then
                'Avoid the Root Key deletion
                If eParentID = RegKeyEnum.LocalMachine OrElse eParentID = RegKeyEnum.CurrentUser Then
                    Throw New Exception("Cannot delete Root Key")
                End If
            End If

        End If

        ' Descendants are deleted before the key itself.
        DeleteSubFolders(eRegKey)
        DeleteKeyItself(eRegKey)

    End Sub

    ''' <summary>
    ''' Builds the full path as OpenEntityKey does, lowercases it and walks the segments from
    ''' eRegKeyRoot, comparing against LOWER(Name), so the match ignores case. A missing segment
    ''' throws instead of returning 0. The final ID goes through DeleteKey and its root checks.
    ''' </summary>
    Public Sub DeleteSubKey(ByVal eRegKeyRoot As RegKeyEnum, _
                            ByVal sSubKey As String)

        Dim sPath As String = BuildKeyFullPath(eRegKeyRoot, sSubKey, m_sDefSubPath)

        'Convert to Lower case
        sPath = sPath.ToLower()

        'Split the path
        Dim asPath() As String = sPath.Split(New Char() {"/"c, "\"c})


        'Test if one folder is provided
        If asPath IsNot Nothing AndAlso asPath.Length > 0 Then

            Dim eParent As RegKeyEnum = eRegKeyRoot

            For i As Integer = 0 To asPath.Length - 1

                Dim sQuery As String
                sQuery = String.Format("SELECT ID FROM [RegDb_Keys] " & _
                                       "WHERE ParentID={0} AND LOWER(Name)='{1}'", CInt(eParent), asPath(i).Replace("'", "''"))

                Dim dt As DataTable = CommandExecute(sQuery, False)
                Dim iCount As Integer = dt.Rows.Count

                If iCount = 0 Then
                    Throw New Exception("Cannot resolve Key ID")
                End If

                ' Each resolved ID becomes the parent for the next segment.
                eParent = DirectCast(Convert.ChangeType(dt.Rows(0)(0), GetType(Integer)), RegKeyEnum)

            Next

            DeleteKey(eParent)

        Else
            'Invalid sub-key name
            Throw New Exception("No SubKey specified")
        End If

    End Sub

    ''' <summary>
    ''' Returns only direct children, keyed by ID and queried in Name order. Unlike EnumValues,
    ''' CurrentUser is not remapped here, so it lists the children of that root row itself.
    ''' </summary>
    Public Function EnumKeys(ByVal eRegKey As RegKeyEnum) As System.Collections.Generic.IDictionary(Of RegKeyEnum, String)

        Dim dicRet As New Dictionary(Of RegKeyEnum, String)

        'Construct the Query String
        Dim sQuery As String = String.Format("SELECT ID, Name FROM [RegDb_Keys] " & _
                                             "WHERE ParentID={0} ORDER BY [Name]", _
                                              CType(eRegKey, Integer))

        'Execute the Query
        Dim dt As DataTable = CommandExecute(sQuery, False)

        For Each row As DataRow In dt.Rows

            Dim eID As RegKeyEnum = DirectCast(Convert.ChangeType(row(0), GetType(Integer)), RegKeyEnum)
            ' DirectCast needs Name to come back as a String; the column is declared TEXT NOT
            ' NULL.
            Dim sName As String = DirectCast(row(1), String)
            dicRet.Add(eID, sName)

        Next

        Return dicRet

    End Function

    ''' <summary>
    ''' Lists the value names under the key in Name order. With bGetValues each value is read by a
    ''' separate GetTableValue call; otherwise every entry is Nothing. Two rows with the same Name
    ''' under one key would make Dictionary.Add throw.
    ''' </summary>
    Public Function EnumValues(ByVal eRegKey As RegKeyEnum, ByVal bGetValues As Boolean) As System.Collections.Generic.IDictionary(Of String, Object)

        'Alter the RegKey is CURRENT_USER
        If eRegKey = RegKeyEnum.CurrentUser Then eRegKey = OpenEntityKey(eRegKey, "", True)

        Dim dicRet As New Dictionary(Of String, Object)

        'Construct the Query String
        Dim sQuery As String = String.Format("SELECT ID, Name FROM [RegDb_Values] " & _
                                             "WHERE ParentID={0} ORDER BY [Name]", _
                                             CType(eRegKey, Integer))

        'Execute the Query
        Dim dt As DataTable = CommandExecute(sQuery, False)

        For Each row As DataRow In dt.Rows

            Dim o As Object = Nothing
            Dim sName As String = DirectCast(row(1), String)

            If bGetValues = True Then
                o = GetTableValue(eRegKey, sName)
            End If

            dicRet.Add(sName, o)

        Next

        Return dicRet

    End Function

    Private Function CurrentUserName() As String
        Return Environment.UserName
    End Function

    ''' <summary>
    ''' Chooses among four format strings from StringCipher based on two conditions: whether
    ''' sSubPath is empty and whether the root is CurrentUser. Only CurrentUser paths receive the
    ''' user name, which falls back to DecryptedBlock02 when empty. Other roots with no sub-path
    ''' return sKey unchanged. Example: LocalMachine, an empty sub-path and sKey a\b return a\b.
    ''' </summary>
    Private Function BuildKeyFullPath(ByVal eRegKeyRoot As RegKeyEnum, _
                                      ByVal sKey As String, _
                                      ByVal sSubPath As String) As String

        Dim sPath As String = Nothing

        Dim sCurrentUserName As String = CurrentUserName()

        'Fall back to a default user name
        If eRegKeyRoot = RegKeyEnum.CurrentUser AndAlso String.IsNullOrEmpty(sCurrentUserName) Then
            sCurrentUserName = StringCipher.DecryptedBlock02
        End If

        'Check if a sub-path is not specified
        If String.IsNullOrEmpty(sSubPath) = True Then
            If eRegKeyRoot = RegKeyEnum.CurrentUser Then
                ' With CurrentUser and no sKey a separate format is used; this is the path that
                ' SetValue, GetValue, DeleteValue and EnumValues resolve when they remap
                ' CurrentUser.
                If String.IsNullOrEmpty(sKey) = False Then
                    sPath = String.Format(StringCipher.DecryptedBlock03, sCurrentUserName, sKey)
                Else
                    sPath = String.Format(StringCipher.DecryptedBlock04, sCurrentUserName)
                End If
            Else
                'Not a current user level
                sPath = sKey
            End If
        Else
            'Check an alteration of CURRENT_USER
            If eRegKeyRoot = RegKeyEnum.CurrentUser Then
                sPath = String.Format(StringCipher.DecryptedBlock05, sSubPath, sCurrentUserName, sKey)
            Else
                sPath = String.Format(StringCipher.DecryptedBlock06, sSubPath, sKey)
            End If
        End If

        Return sPath

    End Function

    ''' <summary>
    ''' Returns column 0 of the first row from the query formatted with the table name, or -1 when
    ''' no row comes back.
    ''' </summary>
    Private Function GetLastRowID(ByVal sTableName As String) As Integer

        Dim iQueried As Integer = -1

        Dim sQuery As String = String.Format(StringCipher.DecryptedBlock07, sTableName)

        'Execute the Query
        Dim dt As DataTable = CommandExecute(sQuery, False)

        'Check the result
        Dim iExistingEntries As Integer = dt.Rows.Count

        If iExistingEntries > 0 Then
            iQueried = DirectCast(Convert.ChangeType(dt.Rows(0)(0), GetType(Integer)), Integer)
        End If

        Return iQueried

    End Function

    ''' <summary>
    ''' Walks the split path from the root ID, looking up each segment as a child of the current
    ''' parent; a found row's ID becomes the next parent. With bCreate True a missing segment is
    ''' inserted and its ID read back through GetLastRowID right after the insert. With bCreate
    ''' False a missing segment sets the parent to 0, and later segments are searched under parent
    ''' 0. Example: for a\b, if a is ID 11 under the root and b is missing, bCreate True inserts b
    ''' under 11 and returns its new ID.
    ''' </summary>
    Private Function OpenEntityKey(ByVal eRegKeyRoot As RegKeyEnum, _
                                   ByVal sKey As String, _
                                   ByVal bCreate As Boolean) As RegKeyEnum

        If eRegKeyRoot <> RegKeyEnum.CurrentUser AndAlso _
          String.IsNullOrEmpty(sKey) Then
            'Common exception
            Throw New Exception(StringCipher.DecryptedBlock08)
        Else
            'Calculate the Key Full Path
            Dim sPath As String = BuildKeyFullPath(eRegKeyRoot, sKey, m_sDefSubPath)
            ' A doubled separator yields an empty segment, which is looked up or created like any
            ' other name.
            Dim asPath() As String = sPath.Split(New Char() {"/"c, "\"c})

            'Process from the level of the root
            Dim iParentID As Integer = CType(eRegKeyRoot, Integer)

            For i As Integer = 0 To asPath.Length - 1

                Dim sFolder As String = asPath(i)

                'Try to open it
                Dim sQuery As String = String.Format(StringCipher.DecryptedBlock09, iParentID, sFolder.Replace("'", "''"))
                Dim dt As DataTable = CommandExecute(sQuery, False)
                Dim iCount As Integer = dt.Rows.Count

                'Check the result
                If iCount > 0 Then
                    'Use it
                    iParentID = DirectCast(Convert.ChangeType(dt.Rows(0)(0), GetType(Integer)), Integer)
                Else
                    dt = Nothing
                    'Is a Create Requested?
                    If bCreate = True Then
                        'Create the folder
                        sQuery = String.Format(StringCipher.DecryptedBlock10, sFolder.Replace("'", "''"), iParentID)
                        'Create it
                        CommandExecute(sQuery, True)
                        'Retrieve the folder ID
                        iParentID = GetLastRowID(StringCipher.DecryptedBlock11)
                    Else
                        'Key not found
                        iParentID = 0
                    End If
                End If

                'Release the result
                dt = Nothing

            Next

            'Return the resultant Key, otherwise zero
            Return CType(iParentID, RegKeyEnum)

        End If

    End Function

    ''' <summary>
    ''' Runs two statements formatted with the key ID, one for the key row and one for its values.
    ''' It does not visit children; DeleteSubFolders handles those.
    ''' </summary>
    Private Sub DeleteKeyItself(ByVal eRegKey As RegKeyEnum)

        Dim sQuery As String

        'Delete the Key
        sQuery = String.Format(StringCipher.DecryptedBlock24, CType(eRegKey, Integer))
        CommandExecute(sQuery, True)

        'Delete the Values
        sQuery = String.Format(StringCipher.DecryptedBlock25, CType(eRegKey, Integer))
        CommandExecute(sQuery, True)

    End Sub

    ''' <summary>
    ''' Works depth-first: for each child ID returned by the DecryptedBlock26 query, it clears that
    ''' child's descendants first and then the child and its values. The key passed in is not
    ''' deleted here, and recursion goes one call deeper per tree level.
    ''' </summary>
    Private Sub DeleteSubFolders(ByVal eRegKey As RegKeyEnum)

        Dim sQuery As String

        'First, retrieve the subfolders
        sQuery = String.Format(StringCipher.DecryptedBlock26, CType(eRegKey, Integer))

        Dim dt As DataTable = CommandExecute(sQuery, False)

        For Each row As DataRow In dt.Rows
            Dim iID As Integer = DirectCast(Convert.ChangeType(row(0), GetType(Integer)), Integer)
            DeleteSubFolders(CType(iID, RegKeyEnum))
            DeleteKeyItself(CType(iID, RegKeyEnum))
        Next

    End Sub

End Class
