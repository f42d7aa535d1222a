Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.ComponentModel.Design.Serialization
Imports System.Reflection
Imports System.Globalization

Namespace TList

    ''' <summary>
    ''' Lets the designer show a column as one line of text and write it into generated code as a
    ''' call to the two-string constructor.
    ''' </summary>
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
                ' A column with Caption "Name" and Fieldname "cust_name" is shown as "Name,
                ' cust_name", caption first.
                Return String.Format("{0}, {1}", Column.Caption, Column.Fieldname)
            ElseIf destType Is GetType(InstanceDescriptor) AndAlso TypeOf value Is TreeListColumn Then
                Dim Column As TreeListColumn = CType(value, TreeListColumn)
                ' The lookup targets New(String, String), so that constructor must keep this exact
                ' signature for designer serialization to work.
                Dim ctor As ConstructorInfo = GetType(TreeListColumn).GetConstructor(New Type() {GetType(String), GetType(String)})
                ' Arguments go in constructor order (fieldname, then caption), the reverse of the
                ' display string; False marks the descriptor as incomplete, so the serializer may
                ' write further members after the constructor call.
                Return New InstanceDescriptor(ctor, New Object() {Column.Fieldname, Column.Caption}, False)
            Else
                Return MyBase.ConvertTo(context, info, value, destType)
            End If
        End Function 'ConvertTo
    End Class

    ''' <summary>
    ''' Gives the collection property a fixed summary in the property grid instead of listing its
    ''' columns.
    ''' </summary>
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
                ' The text is the same whatever the collection holds, including when it is empty.
                Return "(Columns Collection)"
            End If
            Return MyBase.ConvertTo(context, culture, value, destinationType)
        End Function

    End Class 'ColumnsTypeConverter

    ''' <summary>
    ''' A column of the tree-list: the field it shows, its header caption and its width.
    ''' </summary>
    <TypeConverter(GetType(ColumnConverter))> _
    Public Class TreeListColumn
        Public Fieldname As String
        Public Caption As String
        ''' <summary>
        ''' Columns built with the two-argument constructor keep this default of 100.
        ''' </summary>
        Public Width As Integer = 100
        ''' <summary>
        ''' Only the reference is fixed; its TextAlignment can still be set per column.
        ''' </summary>
        Public ReadOnly HeaderFormat As New ColumnHeaderFormat

        Public Sub New(ByVal fieldname As String, ByVal caption As String)
            Me.Fieldname = fieldname
            Me.Caption = caption
        End Sub

        Public Sub New(ByVal fieldname As String, ByVal caption As String, ByVal width As Integer)
            ' Chaining keeps the assignment of fieldname and caption in one place before width is
            ' applied.
            Me.New(fieldname, caption)
            Me.Width = width
        End Sub
    End Class

    Public Class ColumnHeaderFormat
        Public TextAlignment As ContentAlignment = ContentAlignment.MiddleLeft
    End Class

    <TypeConverter(GetType(ColumnsTypeConverter))> _
    Public Class TreeListColumnCollection
        Inherits ObjectModel.Collection(Of TreeListColumn)
        ''' <summary>
        ''' The view that owns this collection; it is redrawn when columns are inserted.
        ''' </summary>
        Private ReadOnly m_View As TreeListView

        ''' <summary>
        ''' Friend, so only code in this assembly can create a collection and bind it to a view.
        ''' </summary>
        Friend Sub New(ByVal view As TreeListView)
            m_View = view
        End Sub

        ''' <summary>
        ''' Add and Insert both go through here, so each new column triggers one repaint after it is
        ''' stored.
        ''' </summary>
        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal column As TreeListColumn)
            MyBase.InsertItem(index, column)
            m_View.Invalidate()
        End Sub
    End Class

End Namespace
