' Runs a three-step wizard that copies a table between two connections, and supplies the column
' object that its grid edits. The wizard form keeps the source and destination connections, table
' names and schema table in Friend fields, and its load handler creates the steps in order,
' passing both connections. CopyTableColumnAttributes adds an Import flag and an editing clone,
' and its name setter pulls in the settings of a matching available column. Its
' ICustomTypeDescriptor implementation gives the grid wrapped property descriptors that carry the
' current read-only flag.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Drawing
Imports System.ComponentModel
Imports TSWizards
Imports TenTec.Windows.iGridLib

Namespace CopyTableWizard
Public Class CopyTableWizard

    Friend SrcConn As DbConn
    Friend DstConn As DbConn
    Friend SrcTable As String
    Friend DstTable As String
    Friend TblSchema As DataTable

    ''' <summary>
    ''' srcTable Nothing copies the result table tblSchema; a table name copies that table, whose
    ''' column schema tblSchema holds or step 1 reads. dstTable is the target to select first.
    ''' </summary>
    Friend Sub New(ByVal src As DbConn, ByVal srcTable As String, ByVal dst As DbConn, ByVal dstTable As String, ByVal tblSchema As DataTable)
        InitializeComponent()
        SrcConn = src
        Me.SrcTable = srcTable
        DstConn = dst
        Me.DstTable = dstTable
        Me.TblSchema = tblSchema
    End Sub

    ''' <summary>
    ''' Steps are added in the order the wizard shows them; each gets both connections but not the
    ''' table names or schema, which stay in this form's fields.
    ''' </summary>
    Private Sub CopyTableWizardLoad(ByVal sender As Object, ByVal e As System.EventArgs)
        AddStep(My.Resources.CopyTblStep1Name, New CopyTableStep1(SrcConn, DstConn))
        AddStep(My.Resources.CopyTblStep2Name, New CopyTableStep2(SrcConn, DstConn))
        AddStep(My.Resources.CopyTblStep3Name, New CopyTableStep3(SrcConn, DstConn))
    End Sub

    Protected Overrides Sub SaveSettingsClicked(ByVal sSettingsFile As String)
    End Sub

    Protected Overrides Sub LoadSettingsClicked(ByVal sSettingsFile As String)
    End Sub

End Class

''' <summary>
''' The wizard's step keys, the values of My.Resources.CopyTblStepNName.
''' </summary>
Friend NotInheritable Class WizardSteps
    Friend Const Step1 As String = "Step1"
End Class

#Region "Derived class for defaults"

<DefaultProperty("Name")> Friend Class CopyTableColumnAttributes
    Inherits ColumnAttributes
    Implements ICustomTypeDescriptor

    ''' <summary>
    ''' Set by InternalClone as a shallow MemberwiseClone, so the DbTypes and AvailableCols arrays
    ''' are shared with the original.
    ''' </summary>
    Friend EditableCopy As CopyTableColumnAttributes
    ''' <summary>
    ''' Candidate columns that the Name setter searches; when this is Nothing, setting Name only
    ''' stores the text.
    ''' </summary>
    Friend AvailableCols() As ColumnAttributes

    Private _bImport As Boolean

    Friend Sub New(ByVal sName As String, ByVal dbTypes() As String)
        MyBase.New(sName, dbTypes)
    End Sub

    Friend Sub InternalClone()
        EditableCopy = CType(Me.MemberwiseClone(), CopyTableColumnAttributes)

    End Sub

    ''' <summary>
    ''' Overloads hides the base Name, so this lookup runs only when Name is set through a
    ''' CopyTableColumnAttributes reference; a ColumnAttributes reference reaches the base setter
    ''' and skips it.
    ''' </summary>
    <TypeConverterAttribute(GetType(ColNamesListConverter)), _
        CategoryAttribute("Settings"), _
        Description("Name of the column in the Database")> _
    Public Overloads Property Name() As String
        Get
            Name = _sColName
        End Get
        Set(ByVal Value As String)
            _sColName = Value
            ' Matching uses String.Compare's default case-sensitive comparison and stops at the
            ' first hit. For example, setting "Id" when AvailableCols holds "Id" copies that
            ' column's type, length and flags, while "id" copies nothing.
            If ((AvailableCols IsNot Nothing) AndAlso (_sColName IsNot Nothing)) Then
                Dim c As ColumnAttributes
                For Each c In AvailableCols
                    If (String.Compare(_sColName, c.Name) = 0) Then
                        Dim bROTmp As Boolean
                        ' Assign overwrites ReadOnly with the source column's value, so the flag
                        ' is saved and restored to keep this row's editability.
                        bROTmp = Me.ReadOnly
                        Assign(c, True)
                        Me.ReadOnly = bROTmp
                        Exit For
                    End If
                Next
            End If
        End Set
    End Property

    <CategoryAttribute("Settings"), _
        Description("Import Column")> _
        Public Property Import() As Boolean
        Get
            Import = _bImport
        End Get
        Set(ByVal Value As Boolean)
            _bImport = Value
        End Set
    End Property

    ''' <summary>
    ''' These members answer from the type's static metadata, so class-level attributes such as
    ''' DefaultProperty("Name") apply unchanged.
    ''' </summary>
    Function ICustomTypeDescriptor_GetAttributes() As System.ComponentModel.AttributeCollection Implements System.ComponentModel.ICustomTypeDescriptor.GetAttributes
        Return TypeDescriptor.GetAttributes(Me.GetType())
    End Function

    Function ICustomTypeDescriptor_GetClassName() As String Implements System.ComponentModel.ICustomTypeDescriptor.GetClassName
        Return TypeDescriptor.GetClassName(Me.GetType())
    End Function

    Function ICustomTypeDescriptor_GetComponentName() As String Implements System.ComponentModel.ICustomTypeDescriptor.GetComponentName
        Return TypeDescriptor.GetComponentName(Me.GetType())
    End Function

    Function ICustomTypeDescriptor_GetConverter() As System.ComponentModel.TypeConverter Implements System.ComponentModel.ICustomTypeDescriptor.GetConverter
        Return TypeDescriptor.GetConverter(Me.GetType())
    End Function

    Function ICustomTypeDescriptor_GetDefaultEvent() As System.ComponentModel.EventDescriptor Implements System.ComponentModel.ICustomTypeDescriptor.GetDefaultEvent
        Return TypeDescriptor.GetDefaultEvent(Me.GetType())
    End Function

    Function ICustomTypeDescriptor_GetDefaultProperty() As System.ComponentModel.PropertyDescriptor Implements System.ComponentModel.ICustomTypeDescriptor.GetDefaultProperty
        Return TypeDescriptor.GetDefaultProperty(Me.GetType())
    End Function

    Function ICustomTypeDescriptor_GetEditor(ByVal editorBaseType As System.Type) As Object Implements System.ComponentModel.ICustomTypeDescriptor.GetEditor
        Return TypeDescriptor.GetEditor(Me.GetType(), editorBaseType)
    End Function

    Function ICustomTypeDescriptor_GetEvents(ByVal attributes() As System.Attribute) As System.ComponentModel.EventDescriptorCollection Implements System.ComponentModel.ICustomTypeDescriptor.GetEvents
        Return TypeDescriptor.GetEvents(Me.GetType(), attributes)
    End Function

    Function ICustomTypeDescriptor_GetEvents() As System.ComponentModel.EventDescriptorCollection Implements System.ComponentModel.ICustomTypeDescriptor.GetEvents
        Return TypeDescriptor.GetEvents(Me.GetType())
    End Function

    ''' <summary>
    ''' The attribute filter is ignored, and every request gets the same wrapped set as the
    ''' parameterless overload.
    ''' </summary>
    Function DummyGetProperties(ByVal attributes() As Attribute) As System.ComponentModel.PropertyDescriptorCollection Implements System.ComponentModel.ICustomTypeDescriptor.GetProperties
        Return ICustomTypeDescriptor_GetProperties()
    End Function

    Function ICustomTypeDescriptor_GetProperties() As System.ComponentModel.PropertyDescriptorCollection Implements System.ComponentModel.ICustomTypeDescriptor.GetProperties
        Dim i As Integer
        Dim pdc As PropertyDescriptorCollection

        ' Each descriptor is wrapped with _bReadOnly as it stands at this call, so a change to
        ' ReadOnly shows only the next time the grid asks for properties.
        pdc = TypeDescriptor.GetProperties(Me.GetType())
        Dim apd(pdc.Count - 1) As PropertyDescriptor
        For i = 0 To pdc.Count - 1
            apd(i) = New CopyTableColumnAttributesReadOnlyPD(pdc(i), _bReadOnly)
        Next

        Dim lpd As New PropertyDescriptorCollection(apd, False)

        Return lpd
    End Function

    ''' <summary>
    ''' Returning this object makes grid edits land on it rather than on EditableCopy.
    ''' </summary>
    Function ICustomTypeDescriptor_GetPropertyOwner(ByVal pd As System.ComponentModel.PropertyDescriptor) As Object Implements System.ComponentModel.ICustomTypeDescriptor.GetPropertyOwner
        Return Me
    End Function

End Class

#End Region

End Namespace
