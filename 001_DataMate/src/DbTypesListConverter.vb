' Gives the property grid a drop-down of database type names for a column. The list comes from the
' DbTypes of the ColumnAttributes being edited. The values are not exclusive, so a user may also
' type a name that isn't in the list.
Imports System.ComponentModel

Public Class DbTypesListConverter

    Inherits StringConverter

    '---------------------------------------------------------------
    Public Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
        '---------------------------------------------------------------
        Return True
    End Function


    '---------------------------------------------------------------
    Public Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As TypeConverter.StandardValuesCollection
        '---------------------------------------------------------------
        Dim ca As ColumnAttributes = TryCast(context.Instance, ColumnAttributes)
        ' This needs the edited instance to be a ColumnAttributes, because TryCast gives Nothing
        ' for any other object.
        Return New TypeConverter.StandardValuesCollection(ca.DbTypes)
    End Function


    '---------------------------------------------------------------
    Public Overrides Function GetStandardValuesExclusive(ByVal context As ITypeDescriptorContext) As Boolean
        '---------------------------------------------------------------
        Return False
    End Function
End Class
