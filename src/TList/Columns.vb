Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.ComponentModel.Design.Serialization
Imports System.Reflection
Imports System.Globalization

Namespace TList

    Friend Class ColumnConverter
        Inherits ExpandableObjectConverter
        Public Sub New()
            MyBase.New()
        End Sub
        Public Overloads Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destType As Type) As Boolean
            If destType Is GetType(InstanceDescriptor) Then Return True
            If destType Is GetType(String) Then Return True
            Return MyBase.CanConvertTo(context, destType)
        End Function

        Public Overloads Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal info As CultureInfo, ByVal value As Object, ByVal destType As Type) As Object
            If destType Is GetType(String) Then
                Dim Column As TreeListColumn = CType(value, TreeListColumn)
                Return String.Format("{0}, {1}", Column.Caption, Column.Fieldname)
            ElseIf destType Is GetType(InstanceDescriptor) AndAlso value Is GetType(TreeListColumn) Then
                Dim Column As TreeListColumn = CType(value, TreeListColumn)
                Dim ctor As ConstructorInfo = GetType(TreeListColumn).GetConstructor(New Type() {GetType(String), GetType(String)})
                Return New InstanceDescriptor(CType(ctor, MemberInfo), New Object() {Column.Fieldname, Column.Caption}, False)
            Else
                Return MyBase.ConvertTo(context, info, value, destType)
            End If
        End Function 'ConvertTo
    End Class

    Friend Class ColumnsTypeConverter
        Inherits ExpandableObjectConverter
        ' Methods
        Public Sub New()
            MyBase.New()
        End Sub

        Public Overloads Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destinationType As Type) As Boolean
            If destinationType Is GetType(TreeListColumnCollection) Then
                Return True
            End If
            Return MyBase.CanConvertTo(context, destinationType)
        End Function

        Public Overloads Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object, ByVal destinationType As Type) As Object
            If destinationType Is GetType(String) Then
                Return "(Columns Collection)"
            End If
            Return MyBase.ConvertTo(context, culture, value, destinationType)
        End Function

    End Class 'ColumnsTypeConverter

End Namespace
