' Supplies a property grid with a drop-down of column names for a CopyTableColumnAttributes
' instance, taken from its AvailableCols, offering the list only when that instance's ReadOnly is
' True.
Imports System.ComponentModel

Namespace CopyTableWizard
Public Class ColNamesListConverter
    Inherits StringConverter

    Public Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
        Dim ctAttr As CopyTableColumnAttributes = TryCast(context.Instance, CopyTableColumnAttributes)
        Return ctAttr.ReadOnly
    End Function

    Public Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As TypeConverter.StandardValuesCollection
        Dim ctAttr As CopyTableColumnAttributes = TryCast(context.Instance, CopyTableColumnAttributes)
        Return New StandardValuesCollection(ctAttr.AvailableCols)
    End Function

    ''' <summary>
    ''' Uses the same ReadOnly test as GetStandardValuesSupported, so whenever the list is shown the
    ''' user cannot type a value outside it.
    ''' </summary>
    Public Overrides Function GetStandardValuesExclusive(ByVal context As ITypeDescriptorContext) As Boolean
        Dim ctAttr As CopyTableColumnAttributes = TryCast(context.Instance, CopyTableColumnAttributes)
        Return ctAttr.ReadOnly
    End Function
End Class
End Namespace
