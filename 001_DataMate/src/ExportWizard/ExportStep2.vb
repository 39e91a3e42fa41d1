' Lets the user choose which columns of a DataTable to export, set their order, and edit each
' column's export settings in a property grid. It also defines the item class used in both list
' boxes. When the step is shown, the source list is filled once from the table's columns, and each
' column is wrapped in an ExportColumnAttributes that holds the ExportStep1 instance. List buttons
' and double-clicks move those same objects between the lists or reorder them, and selecting an
' export column binds it to the grid. Validation requires at least one column, plus nonzero widths
' when step 1 chose fixed length, then copies the ordered items and the header checkbox into the
' Friend fields.
Imports System.ComponentModel
Imports Utils

Namespace ExportWizard
Friend Class ExportStep2
    Inherits TSWizards.BaseInteriorStep

    ''' <summary>
    ''' Stays Nothing until validation passes; it then holds the same item objects as the export
    ''' list, in list order.
    ''' </summary>
    Friend ExportCols As List(Of ExportColumnAttributes)
    ''' <summary>
    ''' Copied from the checkbox only during validation, so it reflects the box as it was when the
    ''' user last passed this step.
    ''' </summary>
    Friend WriteColNamesOn1stLine As Boolean

    ''' <summary>
    ''' Read only when the step is shown, to build the source column list.
    ''' </summary>
    Private _dt As DataTable
    ''' <summary>
    ''' Set in the show handler and read by validation for the file type, so validation depends on
    ''' the step having been shown first.
    ''' </summary>
    Private _prevStep As ExportStep1

    Friend Sub New(ByVal dt As DataTable)
        InitializeComponent()
        _dt = dt
    End Sub

    Private Sub ExportStep2_ShowStep(ByVal sender As Object, ByVal e As TSWizards.ShowStepEventArgs)
        Try
            ' Looked up each time the step is shown; this same instance is handed to every new
            ' column item.
            _prevStep = DirectCast(Me.Wizard.GetStep(ExportWzStepIDs.ExportStep1), ExportStep1)

            ' Filling only when both lists are empty keeps the user's selection and order when
            ' they return to this step.
            If lstSourceColumns.Items.Count = 0 AndAlso lstExportCols.Items.Count = 0 Then
                For Each col As DataColumn In _dt.Columns
                    lstSourceColumns.Items.Add(New ExportColumnAttributes(col.ColumnName, col.DataType, _prevStep))
                Next
            End If
        Catch ex As Exception
            ' On error the message is shown and the step still appears, possibly with an empty or
            ' partial list.
            MessageBox.Show(ex.Message, Nothing, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Reset does nothing, so both lists keep their contents.
    ''' </summary>
    Private Sub ExportStep2_ResetStep(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub ExportStep2_ValidateStep(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Try
            'Make sure they've selected something
            If lstExportCols.Items.Count = 0 Then
                ' Caught below, which cancels navigation and shows this resource text.
                Throw New Exception(My.Resources.ExportStep2_ValReqd)
            End If

            Me.WriteColNamesOn1stLine = Me.chkColNamesOn1stLine.Checked
            ' Rebuilt from scratch on every validation, with capacity preset to the number of
            ' chosen columns.
            Me.ExportCols = New List(Of ExportColumnAttributes)(lstExportCols.Items.Count)

            'Do per-column validations & store the info
            For i As Integer = 0 To lstExportCols.Items.Count - 1

                Dim col As ExportColumnAttributes = DirectCast(lstExportCols.Items(i), ExportColumnAttributes)

                'Make sure the Fixed Length column widths are entered for all columns
                If _prevStep.FileType = FileTypeEnum.FixedLength AndAlso col.FixedLength = 0 Then
                    ' Applies only to the fixed-length file type; the first column with width 0
                    ' stops validation, leaving ExportCols partly filled.
                    Throw New Exception(My.Resources.ExportStep2_ValFixedLengthReq)
                End If

                'Set the Export Name to the column name if not set (should not be possible with the current interface)
                If col.ExportName.Length = 0 Then
                    ' Changes the item itself, so the grid and later steps see the filled-in name.
                    col.ExportName = col.Name
                End If

                ' Export order is list order, which the up and down buttons control.
                Me.ExportCols.Add(col)
            Next

        Catch excp As Exception
            ' Cancelling keeps the wizard on this step.
            e.Cancel = True
            MessageBox.Show(Me, excp.Message, Nothing, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

#Region "Move Cols Up/Down"

    Private Sub btnColDown_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnColDown.Click
        ' SelectedIndex is -1 when nothing is selected.
        Dim iSelectedIndex As Integer = lstExportCols.SelectedIndex

        ' The last item, or no selection (-1), cannot move down.
        If iSelectedIndex > -1 AndAlso iSelectedIndex < lstExportCols.Items.Count - 1 Then
            ' With three items and index 1 selected, the item is removed and reinserted at index
            ' 2. It is then reselected there, so repeated clicks keep moving it.
            Dim obData As Object = lstExportCols.Items(iSelectedIndex)
            lstExportCols.Items.RemoveAt(iSelectedIndex)

            lstExportCols.Items.Insert(iSelectedIndex + 1, obData)
            lstExportCols.SelectedIndex = iSelectedIndex + 1
        End If
    End Sub

    Private Sub btnColUp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnColUp.Click
        Dim iSelectedIndex As Integer = lstExportCols.SelectedIndex

        ' Index 0 (already at the top) and -1 (no selection) are both left alone.
        If iSelectedIndex > 0 Then
            Dim obData As Object = lstExportCols.Items(iSelectedIndex)
            lstExportCols.Items.RemoveAt(iSelectedIndex)

            lstExportCols.Items.Insert(iSelectedIndex - 1, obData)
            lstExportCols.SelectedIndex = iSelectedIndex - 1
        End If
    End Sub

#End Region

#Region "Move Column Names Left/Right"

    Private Sub lstExportCols_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstExportCols.SelectedIndexChanged
        ' The grid edits the selected item object directly, so changes persist in the list without
        ' copying. A null SelectedItem clears the grid.
        Me.grdExportProperties.SelectedObject = lstExportCols.SelectedItem
    End Sub

    Private Sub lstSourceColumns_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstSourceColumns.DoubleClick
        ' Passing Nothing is harmless because the select and deselect handlers never read sender
        ' or e.
        btnSelect_Click(Nothing, Nothing)
    End Sub

    Private Sub lstExportCols_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstExportCols.DoubleClick
        btnDeselect_Click(Nothing, Nothing)
    End Sub

    Private Sub btnSelect_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSelect.Click
        While lstSourceColumns.SelectedIndices.Count > 0
            ' Each removal shifts later indexes, so the loop always takes the first remaining
            ' selected index and stops when none are selected. Items are appended to the export
            ' list in source order.
            Dim idxVal As Integer = lstSourceColumns.SelectedIndices(0)
            Dim obData As Object = lstSourceColumns.Items(idxVal)
            lstSourceColumns.Items.RemoveAt(idxVal)
            lstExportCols.Items.Add(obData)
        End While

        ' Clears any leftover selection.
        lstSourceColumns.ClearSelected()
    End Sub

    Private Sub btnSelectAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSelectAll.Click
        While lstSourceColumns.Items.Count > 0
            Dim obData As Object = lstSourceColumns.Items(0)
            lstSourceColumns.Items.RemoveAt(0)
            lstExportCols.Items.Add(obData)
        End While
    End Sub

    Private Sub btnDeselect_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDeselect.Click
        ' Walking the selection backwards removes higher indexes first, so lower selected indexes
        ' stay valid. For example, with 1 and 3 selected, item 3 goes first and then item 1. Items
        ' return to the end of the source list in reverse order, not in table order.
        For idx2 As Integer = lstExportCols.SelectedIndices.Count - 1 To 0 Step -1
            Dim idx2Val As Integer = lstExportCols.SelectedIndices(idx2)
            Dim obData As Object = lstExportCols.Items(idx2Val)
            lstExportCols.Items.RemoveAt(idx2Val)
            lstSourceColumns.Items.Add(obData)
        Next

        ' Clears the selection so the grid is not left pointing at an item that has moved.
        lstExportCols.ClearSelected()
    End Sub

    Private Sub btnDeselectAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDeselectAll.Click
        ' Moves every export column back, preserving their relative order.
        While lstExportCols.Items.Count > 0
            Dim obData As Object = lstExportCols.Items(0)
            lstExportCols.Items.RemoveAt(0)
            lstSourceColumns.Items.Add(obData)
        End While
    End Sub

#End Region

End Class

''' <summary>
''' Represents a Column in the export file.  
''' </summary>
''' <remarks>
''' To be used as an Item in the Export Cols listbox,
''' and the All Cols listbox; has a specialized ToString(), and 
''' also provides for editing of properties via the PropertyGrid
''' control.
''' </remarks>
<DefaultProperty("Name")> _
Partial Friend Class ExportColumnAttributes
    Implements ICustomTypeDescriptor

#Region "Member Variables"

    Private _name As String
    Private _exportName As String
    Private _dateTimeFormat As String
    ''' <summary>
    ''' Only passed on to the property descriptors built in GetProperties1.
    ''' </summary>
    Private _prevStep As ExportStep1
    Private _dataType As Type
    ''' <summary>
    ''' Defaults to 0, which fixed-length validation rejects until the user sets a width.
    ''' </summary>
    Private _fixedLength As UInteger
#End Region

    ''' <summary>
    ''' The export name starts as the column's name.
    ''' </summary>
    Friend Sub New(ByVal sName As String, ByVal dataType As Type, ByVal prevStep As ExportStep1)
        _name = sName
        ' The export name defaults to the source column name.
        _exportName = sName
        _dataType = dataType
        _prevStep = prevStep
    End Sub

#Region "ToString Override"
    Public Overrides Function ToString() As String
        ' The list boxes display this text.
        Return _name
    End Function
#End Region

#Region "Serialization"
    ''' <summary>
    ''' Record layout: name, export name, date format, length as UInt32, then type name. Null
    ''' strings are written as empty because BinaryWriter cannot write a null string.
    ''' </summary>
    Friend Overridable Sub Serialize(ByVal writer As System.IO.BinaryWriter)
        writer.Write(Me.Name)
        writer.Write(If(Me.ExportName, ""))
        writer.Write(If(Me.DateTimeFormat, ""))
        writer.Write(Me.FixedLength)
        writer.Write(Me.DataType.ToString)
    End Sub

    Friend Overridable Sub Deserialize(ByVal reader As System.IO.BinaryReader)
        ' Fields are read in the same order they were written; empty strings are turned back into
        ' Nothing.
        Me.Name = reader.ReadString()
        Me.ExportName = reader.ReadString()
        If Me.ExportName.Length = 0 Then Me.ExportName = Nothing
        Me.DateTimeFormat = reader.ReadString()
        If Me.DateTimeFormat.Length = 0 Then Me.DateTimeFormat = Nothing
        Me.FixedLength = reader.ReadUInt32()
        ' The type name is read only to move the stream past the record; DataType keeps its
        ' current value.
        reader.ReadString()
    End Sub
#End Region

#Region "Property Accessors"
    ''' <summary>
    ''' ReadOnly makes the grid show Name and DataType without allowing edits.
    ''' </summary>
    <Category("Settings")> _
    <[ReadOnly](True)> _
    <DescriptionAttribute("Name of the column")> _
    Public Property Name() As String
        Get
            Return _name
        End Get
        Set(ByVal value As String)
            _name = value
        End Set
    End Property

    <Category("Settings")> _
    <[ReadOnly](True)> _
    <DescriptionAttribute("The type of the column")> _
    Public Property DataType() As Type
        Get
            Return _dataType
        End Get
        Set(ByVal value As Type)
            _dataType = value
        End Set
    End Property

    <Category("Settings")> _
    <DescriptionAttribute("The column name written to the export file")> _
    Public Property ExportName() As String
        Get
            Return _exportName
        End Get
        Set(ByVal value As String)
            _exportName = value
        End Set
    End Property

    <Category("Settings")> _
    <DescriptionAttribute("The length of the column for fixed length output")> _
    Public Property FixedLength() As UInteger
        Get
            Return _fixedLength
        End Get
        Set(ByVal value As UInteger)
            _fixedLength = value
        End Set
    End Property

    <Category("Settings")> _
    <DescriptionAttribute("The Format template to use for a Date/Time column, e.g. dddd, MMMM dd yyyy")> _
    Public Property DateTimeFormat() As String
        Get
            Return _dateTimeFormat
        End Get
        Set(ByVal value As String)
            _dateTimeFormat = value
        End Set
    End Property
#End Region

#Region "ICustomTypeDescriptor Implementation"
    Private Function GetAttributes() As System.ComponentModel.AttributeCollection Implements System.ComponentModel.ICustomTypeDescriptor.GetAttributes
        ' Most members here pass the Type rather than Me, so TypeDescriptor uses default
        ' reflection instead of calling back into this implementation.
        Return TypeDescriptor.GetAttributes(Me.GetType())
    End Function

    Private Function GetClassName() As String Implements System.ComponentModel.ICustomTypeDescriptor.GetClassName
        Return TypeDescriptor.GetClassName(Me.GetType())
    End Function

    Private Function GetComponentName() As String Implements System.ComponentModel.ICustomTypeDescriptor.GetComponentName
        Return TypeDescriptor.GetComponentName(Me.GetType())
    End Function

    Private Function GetConverter() As System.ComponentModel.TypeConverter Implements System.ComponentModel.ICustomTypeDescriptor.GetConverter
        Return TypeDescriptor.GetConverter(Me.GetType())
    End Function

    Private Function GetDefaultEvent() As System.ComponentModel.EventDescriptor Implements System.ComponentModel.ICustomTypeDescriptor.GetDefaultEvent
        Return TypeDescriptor.GetDefaultEvent(Me.GetType())
    End Function

    Private Function GetDefaultProperty() As System.ComponentModel.PropertyDescriptor Implements System.ComponentModel.ICustomTypeDescriptor.GetDefaultProperty
        Return TypeDescriptor.GetDefaultProperty(Me.GetType())
    End Function

    Private Function GetEditor(ByVal editorBaseType As System.Type) As Object Implements System.ComponentModel.ICustomTypeDescriptor.GetEditor
        Return TypeDescriptor.GetEditor(Me.GetType(), editorBaseType)
    End Function

    Private Function GetEvents(ByVal attributes() As System.Attribute) As System.ComponentModel.EventDescriptorCollection Implements System.ComponentModel.ICustomTypeDescriptor.GetEvents
        Return TypeDescriptor.GetEvents(Me.GetType(), attributes)
    End Function

    Private Function GetEvents1() As System.ComponentModel.EventDescriptorCollection Implements System.ComponentModel.ICustomTypeDescriptor.GetEvents
        Return TypeDescriptor.GetEvents(Me.GetType())
    End Function

    Private Function GetProperties(ByVal attributes() As System.Attribute) As System.ComponentModel.PropertyDescriptorCollection Implements System.ComponentModel.ICustomTypeDescriptor.GetProperties
        ' The attribute filter is ignored, so callers such as the PropertyGrid get the same
        ' wrapped set as the parameterless overload.
        Return DirectCast(Me, ICustomTypeDescriptor).GetProperties()
    End Function

    Private Function GetProperties1() As System.ComponentModel.PropertyDescriptorCollection Implements System.ComponentModel.ICustomTypeDescriptor.GetProperties
        Dim props As PropertyDescriptorCollection = TypeDescriptor.GetProperties(Me.GetType())
        ' One wrapper is built per reflected property; for the five properties, newProps holds
        ' five entries, indexes 0 to 4.
        Dim newProps(props.Count - 1) As PropertyDescriptor
        For i As Integer = 0 To props.Count - 1
            ' Each wrapper receives the original descriptor and the step 1 instance.
            newProps(i) = New ExportColumnAttributesReadOnlyPD(props(i), _prevStep)
        Next

        ' False leaves the collection modifiable.
        Dim newPropsColl As New PropertyDescriptorCollection(newProps, False)

        Return newPropsColl
    End Function

    Private Function GetPropertyOwner(ByVal pd As System.ComponentModel.PropertyDescriptor) As Object Implements System.ComponentModel.ICustomTypeDescriptor.GetPropertyOwner
        ' Every property value is read from and written to this item.
        Return Me
    End Function
#End Region

End Class
End Namespace
