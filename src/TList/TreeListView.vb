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
        ' The rows shown, top to bottom (a node, then its children while it is expanded), and the
        ' depth of each; rebuilt by NodesChanged.
        Private ReadOnly m_Rows As New List(Of Node)
        Private ReadOnly m_Levels As New List(Of Integer)
        ' Its value is the index of the top row shown.
        Private WithEvents m_Scroll As New VScrollBar
        Private Const Indent As Integer = 16

        Public Sub New()
            m_Nodes = New NodeCollection(Me)
            m_Columns = New TreeListColumnCollection(Me)
            m_Selection = New NodesSelection(Me)
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.Selectable, True)
            m_Scroll.Dock = DockStyle.Right
            m_Scroll.Visible = False
            Controls.Add(m_Scroll)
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
        ''' Called when nodes, texts, the focus or the selection change: lists the rows shown again,
        ''' scrolls the focused row into view and repaints.
        ''' </summary>
        Friend Sub NodesChanged()
            If m_Update = 0 Then
                m_Rows.Clear()
                m_Levels.Clear()
                AddRows(m_Nodes, 0)
                ShowFocused()
                Invalidate()
            End If
        End Sub

        Private Sub AddRows(ByVal nodes As NodeCollection, ByVal level As Integer)
            For Each n As Node In nodes
                m_Rows.Add(n)
                m_Levels.Add(level)
                If n.IsExpanded Then AddRows(n.Nodes, level + 1)
            Next
        End Sub

        ''' <summary>
        ''' How many whole rows fit under the column header.
        ''' </summary>
        Private ReadOnly Property PageRows() As Integer
            Get
                Return Math.Max(1, (ClientSize.Height - RowOptions.ItemHeight) \ RowOptions.ItemHeight)
            End Get
        End Property

        ''' <summary>
        ''' Fits the scroll bar to the rows and the height (shown only when the rows do not fit) and
        ''' moves the top row so that the focused row is in view.
        ''' </summary>
        Private Sub ShowFocused()
            Dim top As Integer = m_Scroll.Value
            Dim i As Integer = m_Rows.IndexOf(m_Focused)
            If i >= 0 AndAlso i < top Then top = i
            If i >= top + PageRows Then top = i - PageRows + 1
            top = Math.Max(0, Math.Min(top, m_Rows.Count - PageRows))
            m_Scroll.Visible = m_Rows.Count > PageRows
            m_Scroll.Maximum = Math.Max(0, m_Rows.Count - 1)
            m_Scroll.LargeChange = PageRows
            m_Scroll.Value = top
        End Sub

        Private Sub m_Scroll_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles m_Scroll.ValueChanged
            Invalidate()
        End Sub

        ' A click on the scroll bar leaves the keyboard with the rows.
        Private Sub m_Scroll_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles m_Scroll.GotFocus
            Focus()
        End Sub

        Protected Overrides Sub OnSizeChanged(ByVal e As EventArgs)
            MyBase.OnSizeChanged(e)
            ShowFocused()
        End Sub

        ''' <summary>
        ''' Draws the column header, then one row per node shown: its background (the selection
        ''' colour for selected and focused rows, else the node's BackColor), the row header when
        ''' RowOptions.ShowHeader, and the text of each column, the first indented by depth.
        ''' </summary>
        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim g As Graphics = e.Graphics
            Dim h As Integer = RowOptions.ItemHeight
            Dim x0 As Integer = IIf(RowOptions.ShowHeader, RowOptions.HeaderWidth, 0)
            Dim flags As TextFormatFlags = TextFormatFlags.VerticalCenter Or TextFormatFlags.SingleLine Or TextFormatFlags.EndEllipsis Or TextFormatFlags.NoPrefix
            Dim x As Integer = x0
            g.Clear(BackColor)
            For Each c As TreeListColumn In m_Columns
                Dim r As New Rectangle(x, 0, c.Width, h)
                ControlPaint.DrawButton(g, r, ButtonState.Normal)
                TextRenderer.DrawText(g, c.Caption, Font, r, ForeColor, IIf(c.HeaderFormat.TextAlignment = ContentAlignment.MiddleCenter, flags Or TextFormatFlags.HorizontalCenter, flags))
                x += c.Width
            Next
            For i As Integer = m_Scroll.Value To Math.Min(m_Rows.Count - 1, m_Scroll.Value + PageRows)
                Dim n As Node = m_Rows(i)
                Dim y As Integer = h + (i - m_Scroll.Value) * h
                Dim fore As Color = ForeColor
                If n Is m_Focused OrElse m_Selection.Contains(n) Then
                    g.FillRectangle(SystemBrushes.Highlight, x0, y, ClientSize.Width - x0, h)
                    fore = SystemColors.HighlightText
                ElseIf Not n.BackColor.IsEmpty Then
                    Using b As New SolidBrush(n.BackColor)
                        g.FillRectangle(b, x0, y, ClientSize.Width - x0, h)
                    End Using
                End If
                If RowOptions.ShowHeader Then ControlPaint.DrawButton(g, New Rectangle(0, y, x0, h), ButtonState.Normal)
                x = x0
                For c As Integer = 0 To m_Columns.Count - 1
                    Dim shift As Integer = IIf(c = 0, m_Levels(i) * Indent, 0)
                    TextRenderer.DrawText(g, n(c), Font, New Rectangle(x + shift, y, m_Columns(c).Width - shift, h), fore, flags)
                    x += m_Columns(c).Width
                Next
            Next
        End Sub

        ''' <summary>
        ''' A click (either button) takes the keyboard focus and focuses and selects the row under
        ''' the mouse; the right button then opens the ContextMenuStrip for that row.
        ''' </summary>
        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            Focus()
            Dim i As Integer = m_Scroll.Value + (e.Y - RowOptions.ItemHeight) \ RowOptions.ItemHeight
            If e.Y >= RowOptions.ItemHeight AndAlso i < m_Rows.Count Then FocusRow(m_Rows(i))
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Function IsInputKey(ByVal keyData As Keys) As Boolean
            If keyData = Keys.Up OrElse keyData = Keys.Down Then Return True
            Return MyBase.IsInputKey(keyData)
        End Function

        ''' <summary>
        ''' Up and Down move the focus and the selection to the row above or below.
        ''' </summary>
        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            Dim i As Integer = m_Rows.IndexOf(m_Focused)
            If e.KeyCode = Keys.Up AndAlso i > 0 Then FocusRow(m_Rows(i - 1))
            If e.KeyCode = Keys.Down AndAlso i + 1 < m_Rows.Count Then FocusRow(m_Rows(i + 1))
            MyBase.OnKeyDown(e)
        End Sub

        ''' <summary>
        ''' The shortcut keys of the ContextMenuStrip's items (F4, Ctrl+F) act while the view has
        ''' the focus; Mono does not pass keys on to a context menu that is not open.
        ''' </summary>
        Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
            If ContextMenuStrip IsNot Nothing Then
                For Each item As ToolStripMenuItem In ContextMenuStrip.Items.OfType(Of ToolStripMenuItem)()
                    If item.ShortcutKeys = keyData AndAlso item.Enabled Then
                        item.PerformClick()
                        Return True
                    End If
                Next
            End If
            Return MyBase.ProcessCmdKey(msg, keyData)
        End Function

        Private Sub FocusRow(ByVal n As Node)
            BeginUpdate()
            m_Selection.Clear()
            m_Selection.Add(n)
            FocusedNode = n
            EndUpdate()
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
        Inherits ObjectModel.Collection(Of Node)
        Private ReadOnly m_View As TreeListView

        Friend Sub New(ByVal view As TreeListView)
            m_View = view
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal n As Node)
            If Not Contains(n) Then MyBase.InsertItem(index, n)
            m_View.NodesChanged()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            m_View.NodesChanged()
        End Sub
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
