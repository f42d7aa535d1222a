Imports System.ComponentModel

Namespace TList

    ''' <summary>
    ''' A tree of rows shown in columns: each node is one row, its children indented under it.
    ''' </summary>
    Public Class TreeListView
        Inherits Control
        Implements ISupportInitialize

        Private ReadOnly m_Nodes As NodeCollection
        Private ReadOnly m_Columns As TreeListColumnCollection
        Private ReadOnly m_Selection As NodesSelection
        Private m_Focused As Node
        Private m_Update As Integer = 0
        Public Images As ImageList
        Public ReadOnly RowOptions As New RowSetting
        Public ReadOnly ViewOptions As New ViewSetting

        Public Sub New()
            m_Nodes = New NodeCollection(Me)
            m_Columns = New TreeListColumnCollection(Me)
            m_Selection = New NodesSelection(Me)
        End Sub

        Public ReadOnly Property Nodes() As NodeCollection
            Get
                Return m_Nodes
            End Get
        End Property

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
        Public ReadOnly Property Columns() As TreeListColumnCollection
            Get
                Return m_Columns
            End Get
        End Property

        Public ReadOnly Property NodesSelection() As NodesSelection
            Get
                Return m_Selection
            End Get
        End Property

        Public Property FocusedNode() As Node
            Get
                Return m_Focused
            End Get
            Set(ByVal value As Node)
                m_Focused = value
                NodesChanged()
            End Set
        End Property

        Public Sub BeginUpdate()
            m_Update += 1
        End Sub

        Public Sub EndUpdate()
            If m_Update > 0 Then m_Update -= 1
            NodesChanged()
        End Sub

        Public Sub ExpandAll()
            BeginUpdate()
            ExpandAll(m_Nodes)
            EndUpdate()
        End Sub

        Private Sub ExpandAll(ByVal nodes As NodeCollection)
            For Each n As Node In nodes
                n.Expand()
                ExpandAll(n.Nodes)
            Next
        End Sub

        ''' <summary>
        ''' Called when nodes, texts, the focus or the selection change.
        ''' </summary>
        Friend Sub NodesChanged()
            If m_Update = 0 Then Invalidate()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            BeginUpdate()
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            EndUpdate()
        End Sub
    End Class

    ''' <summary>
    ''' The selected rows of a view.
    ''' </summary>
    Public Class NodesSelection
        Implements IEnumerable(Of Node)
        Private ReadOnly m_List As New List(Of Node)
        Private ReadOnly m_View As TreeListView

        Friend Sub New(ByVal view As TreeListView)
            m_View = view
        End Sub

        Public Sub Add(ByVal n As Node)
            If Not m_List.Contains(n) Then m_List.Add(n)
            m_View.NodesChanged()
        End Sub

        Public Sub Clear()
            m_List.Clear()
            m_View.NodesChanged()
        End Sub

        Public ReadOnly Property Count() As Integer
            Get
                Return m_List.Count
            End Get
        End Property

        Public Function Contains(ByVal n As Node) As Boolean
            Return m_List.Contains(n)
        End Function

        Public Function GetEnumerator() As IEnumerator(Of Node) Implements IEnumerable(Of Node).GetEnumerator
            Return m_List.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return m_List.GetEnumerator()
        End Function
    End Class

    Public Class RowSetting
        Public HeaderWidth As Integer = 24
        Public ItemHeight As Integer = 18
        Public ShowHeader As Boolean = True
    End Class

    Public Class ViewSetting
        Public ShowGridLines As Boolean = True
        Public ShowLine As Boolean = True
        Public ShowPlusMinus As Boolean = True
    End Class

End Namespace
