' Describes one source column of an import, adding an import flag and a fixed-length width to the
' inherited column attributes. Serialize and Deserialize extend the base binary format with these
' two values in a fixed order. The ICustomTypeDescriptor members answer metadata queries from the
' class's own type. GetProperties replaces every standard property descriptor with a wrapper built
' from the inherited read-only flag and the two wizard steps held by the instance.
Imports System.ComponentModel
Imports System.Drawing.Design

Namespace ImportWizard

    <DefaultProperty("Name")> _
    Friend Class ImportColumnAttributes
        Inherits ColumnAttributes
        Implements ICustomTypeDescriptor

        ''' <summary>
        ''' Kept so they can be handed to each property descriptor wrapper built in GetProperties.
        ''' </summary>
        Private ws1 As ImportStep1
        Private ws2 As ImportStep2

        ' If the source column is to be imported, or not.
        Private _bImport As Boolean

        ''' <summary>
        ''' A new column is imported.
        ''' </summary>
        Friend Sub New(ByVal sName As String, ByVal dbTypes() As String, ByVal step1 As ImportStep1, ByVal step2 As ImportStep2)
            MyBase.New(sName, dbTypes)
            ws1 = step1
            ws2 = step2
            ' A new column starts out marked for import until the user clears the flag.
            _bImport = True
        End Sub

        <Description("Import Column"), Category("Settings")> _
        Public Property [Import]() As Boolean
            Get
                Return _bImport
            End Get
            Set(ByVal value As Boolean)
                _bImport = value
            End Set
        End Property


        ''' <summary>
        ''' Unsigned, so a width can never be negative, and it stays zero until it is set.
        ''' </summary>
        Private _iFixedLength As UInt32

        <Browsable(True), Category("Settings"), Description("Then import column length in the fixed length file")> _
        Public Property [FixedLength]() As UInt32
            Get
                Return _iFixedLength
            End Get
            Set(ByVal value As UInt32)
                _iFixedLength = value
            End Set
        End Property

        ''' <summary>
        ''' Base fields are written first, then the Boolean and then the UInt32. Deserialize reads
        ''' them back in exactly this order, so changing one side without the other corrupts every
        ''' later field in the stream.
        ''' </summary>
        Friend Overrides Sub Serialize(ByVal writer As System.IO.BinaryWriter)
            MyBase.Serialize(writer)
            writer.Write(Import)
            writer.Write(Me.FixedLength)
        End Sub

        Friend Overrides Sub Deserialize(ByVal reader As System.IO.BinaryReader)
            MyBase.Deserialize(reader)
            ' Reads one byte as the Boolean and then four bytes as the width, mirroring what
            ' BinaryWriter wrote in Serialize.
            Me.Import = reader.ReadBoolean()
            Me.FixedLength = reader.ReadUInt32()
        End Sub


#Region "ICustomTypeDescriptor Implementation"

        ''' <summary>
        ''' Being Private, these implementations are reachable only through the interface. Each one
        ''' delegates to TypeDescriptor with the runtime type, so metadata comes from the class's
        ''' declared attributes rather than from this instance.
        ''' </summary>
        Private Shadows Function GetAttributes() As AttributeCollection Implements ICustomTypeDescriptor.GetAttributes
            Return TypeDescriptor.GetAttributes(Me.GetType())
        End Function

        Private Shadows Function GetClassName() As String Implements ICustomTypeDescriptor.GetClassName
            Return TypeDescriptor.GetClassName(Me.GetType())
        End Function

        Private Shadows Function GetComponentName() As String Implements ICustomTypeDescriptor.GetComponentName
            Return TypeDescriptor.GetComponentName(Me.GetType())
        End Function

        Private Shadows Function GetConverter() As TypeConverter Implements ICustomTypeDescriptor.GetConverter
            Return TypeDescriptor.GetConverter(Me.GetType())
        End Function

        Private Shadows Function GetDefaultEvent() As EventDescriptor Implements ICustomTypeDescriptor.GetDefaultEvent
            Return TypeDescriptor.GetDefaultEvent(Me.GetType())
        End Function

        Private Shadows Function GetDefaultProperty() As PropertyDescriptor Implements ICustomTypeDescriptor.GetDefaultProperty
            Return TypeDescriptor.GetDefaultProperty(Me.GetType())
        End Function

        Private Shadows Function GetEditor(ByVal editorBaseType As Type) As Object Implements ICustomTypeDescriptor.GetEditor
            Return TypeDescriptor.GetEditor(Me.GetType(), editorBaseType)
        End Function

        Private Shadows Function GetEvents(ByVal attributes() As Attribute) As EventDescriptorCollection Implements ICustomTypeDescriptor.GetEvents
            Return TypeDescriptor.GetEvents(Me.GetType(), attributes)
        End Function

        Private Shadows Function GetEvents() As EventDescriptorCollection Implements ICustomTypeDescriptor.GetEvents
            Return TypeDescriptor.GetEvents(Me.GetType())
        End Function

        Private Shadows Function GetProperties(ByVal attributes() As Attribute) As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
            ' Both GetProperties overloads return the same collection.
            Return GetProperties()
        End Function

        Private Shadows Function GetProperties() As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
            ' Querying by Type instead of by instance keeps TypeDescriptor from calling back into
            ' this ICustomTypeDescriptor implementation, which would recurse endlessly.
            Dim standardPropertyDescriptors As PropertyDescriptorCollection = TypeDescriptor.GetProperties(Me.GetType())

            ' VB array bounds are upper indices, so Count - 1 yields Count slots; with no
            ' properties the bound is -1 and the array is empty.
            Dim customPropertyDescriptors(standardPropertyDescriptors.Count - 1) As PropertyDescriptor

            Dim i As Integer
            For i = 0 To standardPropertyDescriptors.Count - 1
                ' Each wrapper receives the _bReadOnly value as it is at this call, together with
                ' both step references.
                customPropertyDescriptors(i) = New ImportColumnAttributesReadOnlyPD(standardPropertyDescriptors(i), _bReadOnly, Me.ws1, Me.ws2)
            Next i

            ' False leaves the returned collection modifiable by callers.
            Dim retPropertyCollection As New PropertyDescriptorCollection(customPropertyDescriptors, False)

            Return retPropertyCollection
        End Function

        Private Shadows Function GetPropertyOwner(ByVal pd As PropertyDescriptor) As Object Implements ICustomTypeDescriptor.GetPropertyOwner
            ' Returning this instance means the wrapped descriptors get and set their values on
            ' this column object.
            Return Me
        End Function
#End Region

    End Class

End Namespace
