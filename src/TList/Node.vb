Namespace TList

    ''' <summary>
    ''' One row of the tree-list: a text per column, child rows and a background colour.
    ''' </summary>
    Public Class Node
        Private ReadOnly m_Texts As New List(Of String)
        Private ReadOnly m_Nodes As NodeCollection
        Private m_Parent As Node
        Private m_Owner As NodeCollection
        Private m_Expanded As Boolean = False
        Public BackColor As Color = Color.Empty

        Public Sub New()
            m_Nodes = New NodeCollection(Me)
        End Sub

        ''' <summary>
        ''' The text of a column; a column never set reads as an empty string.
        ''' </summary>
        Default Public Property Item(ByVal column As Integer) As String
            Get
                If column < m_Texts.Count Then Return m_Texts(column)
                Return ""
            End Get
            Set(ByVal value As String)
                Do While m_Texts.Count <= column
                    m_Texts.Add("")
                Loop
                m_Texts(column) = value
                Invalidate()
            End Set
        End Property

        Public ReadOnly Property Nodes() As NodeCollection
            Get
                Return m_Nodes
            End Get
        End Property

        Public ReadOnly Property Parent() As Node
            Get
                Return m_Parent
            End Get
        End Property

        Public ReadOnly Property NextSibling() As Node
            Get
                If m_Owner Is Nothing Then Return Nothing
                Dim i As Integer = m_Owner.IndexOf(Me)
                If i >= 0 AndAlso i + 1 < m_Owner.Count Then Return m_Owner(i + 1)
                Return Nothing
            End Get
        End Property

        Public ReadOnly Property IsExpanded() As Boolean
            Get
                Return m_Expanded
            End Get
        End Property

        Public Sub Expand()
            m_Expanded = True
            Invalidate()
        End Sub

        Friend Sub Attach(ByVal owner As NodeCollection)
            m_Owner = owner
            m_Parent = owner.OwnerNode
        End Sub

        ''' <summary>
        ''' The view that shows this node, found through the root collection.
        ''' </summary>
        Friend ReadOnly Property View() As TreeListView
            Get
                If m_Owner Is Nothing Then Return Nothing
                Return m_Owner.View
            End Get
        End Property

        Private Sub Invalidate()
            If View IsNot Nothing Then View.NodesChanged()
        End Sub
    End Class

    ''' <summary>
    ''' The child rows of a node, or the top rows of a view.
    ''' </summary>
    Public Class NodeCollection
        Inherits ObjectModel.Collection(Of Node)
        Friend ReadOnly OwnerNode As Node
        Private ReadOnly m_View As TreeListView

        Friend Sub New(ByVal owner As Node)
            OwnerNode = owner
        End Sub

        Friend Sub New(ByVal view As TreeListView)
            m_View = view
        End Sub

        Friend ReadOnly Property View() As TreeListView
            Get
                If OwnerNode IsNot Nothing Then Return OwnerNode.View
                Return m_View
            End Get
        End Property

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal n As Node)
            MyBase.InsertItem(index, n)
            n.Attach(Me)
            If View IsNot Nothing Then View.NodesChanged()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            ' The view's own rows take its focus and selection with them.
            If OwnerNode Is Nothing Then
                m_View.FocusedNode = Nothing
                m_View.NodesSelection.Clear()
            End If
            If View IsNot Nothing Then View.NodesChanged()
        End Sub
    End Class

End Namespace
