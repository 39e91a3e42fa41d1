' Wraps property descriptors so a property grid can decide, per property, whether a column
' attribute may be edited. ColumnAttributesPropertyDescriptor forwards each member to the wrapped
' descriptor, except that SetValue unwraps a ColumnAttributes to its Name for the new-name
' property and ShouldSerializeValue also compares against a DefaultValueAttribute. The import
' subclass reads live state from the wizard's first two steps each time IsReadOnly is asked, while
' the copy-table subclass relies on the flag fixed at construction.
Imports System.ComponentModel
Imports System.Data
Imports System.Drawing.Design
Imports System.Windows.Forms

#If UseLocalizedResAssembly Then
Imports ResAssembly
#End If

Namespace ImportWizard
Class ImportColumnAttributesReadOnlyPD
    Inherits ColumnAttributesPropertyDescriptor

    Private m_importStep1 As ImportStep1
    Private m_importStep2 As ImportStep2
    Private m_readOnly As Boolean

    Friend Sub New(ByVal pd As PropertyDescriptor, ByVal bReadOnly As Boolean, ByVal step1 As ImportStep1, ByVal step2 As ImportStep2)
        MyBase.New(pd)
        m_readOnly = bReadOnly
        m_importStep1 = step1
        m_importStep2 = step2
    End Sub

    ''' <summary>
    ''' Name is always editable, Format is locked only for delimited files, and every other property
    ''' is locked unless step 2 is creating a new table; m_readOnly is recomputed on each call, so
    ''' the constructor's bReadOnly is replaced.
    ''' </summary>
    Public Overrides ReadOnly Property IsReadOnly() As Boolean
        Get
            If String.Compare(_pd.DisplayName, TextRes.Name, True) = 0 Then
                Return False
            End If

            If String.Compare(_pd.DisplayName, TextRes.Format, True) = 0 Then
                ' Example: for a delimited file this returns True and Format cannot be edited; for
                ' any other file type it stays editable.
                Return (m_importStep1.FileType = FileTypeEnum.Delimited)
            End If

            m_readOnly = Not m_importStep2.IsNewTable
            Return m_readOnly

        End Get
    End Property
End Class
End Namespace

Namespace CopyTableWizard
Class CopyTableColumnAttributesReadOnlyPD
    Inherits ColumnAttributesPropertyDescriptor

    Private m_readOnly As Boolean

    Friend Sub New(ByVal pd As PropertyDescriptor, ByVal bReadOnly As Boolean)
        MyBase.New(pd)
        m_readOnly = bReadOnly
    End Sub

    ''' <summary>
    ''' When the flag is set, only NewColName and NewColType stay editable; when it is clear, every
    ''' property is editable, whatever the wrapped descriptor's own IsReadOnly says.
    ''' </summary>
    Public Overrides ReadOnly Property IsReadOnly() As Boolean
        Get
            If m_readOnly Then
                If String.Compare(_pd.DisplayName, TextRes.NewColName, True) = 0 Then
                    Return False
                End If
                If String.Compare(_pd.DisplayName, TextRes.NewColType, True) = 0 Then
                    Return False
                End If
                Return m_readOnly
            End If
            Return m_readOnly
        End Get
    End Property
End Class
End Namespace

Class ColumnAttributesPropertyDescriptor
    Inherits PropertyDescriptor

    Protected _pd As PropertyDescriptor

    ''' <summary>
    ''' MyBase.New(pd) copies the name and attributes from pd, and _pd is kept so every value
    ''' operation reaches the original descriptor.
    ''' </summary>
    Friend Sub New(ByVal pd As PropertyDescriptor)
        MyBase.New(pd)
        _pd = pd
    End Sub

    Public Overrides ReadOnly Property ComponentType() As Type
        Get
            Return _pd.ComponentType
        End Get
    End Property

    Public Overrides ReadOnly Property IsReadOnly() As Boolean
        Get
            Return _pd.IsReadOnly
        End Get
    End Property

    Public Overrides ReadOnly Property PropertyType() As Type
        Get
            Return _pd.PropertyType
        End Get
    End Property

    Public Overrides Function CanResetValue(ByVal component As Object) As Boolean
        Return _pd.CanResetValue(component)
    End Function

    Public Overrides Function GetValue(ByVal component As Object) As Object
        Return _pd.GetValue(component)
    End Function

    Public Overrides Sub ResetValue(ByVal component As Object)
        _pd.ResetValue(component)
    End Sub

    Public Overrides Sub SetValue(ByVal component As Object, ByVal val As Object)
        ' The Name drop-down (ColNamesListConverter) can hand back a ColumnAttributes object. Only
        ' its Name is stored.
        If TypeOf val Is ColumnAttributes AndAlso String.Compare(TextRes.NewColName, Name, True) = 0 Then
            _pd.SetValue(component, (CType(val, ColumnAttributes)).Name)
        Else
            _pd.SetValue(component, val)
        End If
    End Sub

    ''' <summary>
    ''' Serializes whenever the wrapped descriptor says so; otherwise, with a DefaultValueAttribute,
    ''' only when the current value differs from it, and with no such attribute always. Example:
    ''' default 0 and value 0 gives False, value 5 gives True.
    ''' </summary>
    Public Overrides Function ShouldSerializeValue(ByVal component As Object) As Boolean
        Dim b As Boolean = _pd.ShouldSerializeValue(component)
        If b Then
            Return True
        Else
            Dim attr As DefaultValueAttribute = CType(_pd.Attributes(GetType(DefaultValueAttribute)), DefaultValueAttribute)
            If attr IsNot Nothing Then
                Return Not Object.Equals(_pd.GetValue(component), attr.Value)
            Else
                Return True
            End If
        End If
    End Function

End Class
