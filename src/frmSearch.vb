''' <summary>
''' Searches a TreeListView handed in through TreeListViewF for the next node whose first column
''' contains the entered text, ignoring case. The caller sets TreeListViewF before the form loads.
''' Load copies the focused node's text into the box. Each Search click picks the node after the
''' focused one and walks the tree depth-first through SeekInTrvList and SeekInTrvList1 until a node
''' matches. A match becomes the only selected node and the focused node, with its ancestors
''' expanded, so the next click continues past it; the walk stops at the last node and does not wrap
''' to the top.
''' </summary>
Public Class frmSearch
    ''' <summary>
    ''' The opener must set this before the form is shown; while it is Nothing, Load leaves the box
    ''' empty and Search does nothing.
    ''' </summary>
    Public TreeListViewF As TList.TreeListView = Nothing
    ''' <summary>
    ''' Message texts for not found, bad search pattern and empty input; Init_Comp replaces all
    ''' three with English text when Lang is "2".
    ''' </summary>
    Dim SM1 As String = "Данные не найдены"
    Dim SM3 As String = "Шаблон для поиска составлен не правильно"
    Dim SM4 As String = "Введите значение для поиска"

    Public Sub New()
        InitializeComponent()

        ' Инициализация собственных компонентов
        Init_Comp()
    End Sub
    Private Sub Init_Comp()
        'Обработчики событий
        AddHandler btnSearch.KeyDown, AddressOf HandlKey
        AddHandler btnCancel.KeyDown, AddressOf HandlKey
        AddHandler txtSearch.KeyDown, AddressOf HandlKey
        ' The text box gets both handlers, so F2, Escape and Enter all work there, while the
        ' buttons and the form react only to F2 and Escape.
        AddHandler txtSearch.KeyDown, AddressOf HandlKeyString
        AddHandler Me.KeyDown, AddressOf HandlKey

        'Проверка языка
        If Lang = "2" Then
            Me.Text = "Search of data"
            Label1.Text = "Search value"
            btnSearch.Text = "Search"
            btnCancel.Text = "Cancel"

            SM1 = "Data isn't found"
            SM3 = "The template for search is made not correctly"
            SM4 = "Enter value for search"
        End If
    End Sub
    ' обработка клавиш
    Private Sub HandlKey(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.F2 Then
            btnSearch.PerformClick()        'найти
        End If
        If e.KeyCode = Keys.Escape Then
            btnCancel.PerformClick()        'отменить
        End If
    End Sub
    Private Sub HandlKeyString(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Enter Then
            btnSearch.PerformClick()        'найти
        End If
    End Sub

    Private Sub frmSearch_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Заполним поле поиска значением из узла
        If TreeListViewF Is Nothing = False Then
            If TreeListViewF.FocusedNode Is Nothing = False Then
                Dim s As String = TreeListViewF.FocusedNode.Item(0)
                ' Cut to 250 characters, the same limit btnSearch_Click applies to typed text.
                If s.Length > 250 Then s = s.Substring(0, 250)
                txtSearch.Text = s
                txtSearch.Select()
            End If
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        'Отмена
        Me.Close()
    End Sub

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        'поиск далее
        If TreeListViewF Is Nothing = False Then
            'проверка на null
            If txtSearch.Text = "" Then
                MsgShow(Me, SM4, 0, "")
                txtSearch.Focus()
                Exit Sub
            End If
            ' Set through ByRef by the search routines once a node matches; stays False when the
            ' walk runs past the end of the tree.
            Dim fl As Boolean = False
            Try
                Dim TextSr As String = txtSearch.Text
                If TextSr.Length > 250 Then TextSr = TextSr.Substring(0, 250)

                Dim T1 As TList.Node
                ' Start after the focused node in depth-first order: its first child, else its
                ' next sibling, else the next sibling of the nearest ancestor that has one. The
                ' focused node is skipped, so repeated clicks move on to the next match. With no
                ' focused node the search starts at the first node.
                Dim T As TList.Node = TreeListViewF.FocusedNode
                If T Is Nothing Then
                    If TreeListViewF.Nodes.Count > 0 Then T1 = TreeListViewF.Nodes.Item(0)
                ElseIf T.Nodes.Count > 0 Then
                    T1 = T.Nodes.Item(0)
                Else                        'Есть ли последующий узел
                    T1 = T.NextSibling
                    ' Example: in tree A(A1, A2), B with A2 focused, A2 has no children or next
                    ' sibling, so the loop climbs to A and starts from B; with B focused and
                    ' childless, T1 stays Nothing and the not-found message follows.
                    If T1 Is Nothing Then   'Поднятся вверх
                        T1 = T.Parent
                        Do While T1 Is Nothing = False
                            Dim Tn As TList.Node = T1.NextSibling
                            If Tn Is Nothing Then
                                T1 = T1.Parent
                            Else
                                T1 = Tn
                                Exit Do
                            End If
                        Loop
                    End If
                End If
                'Выполним поиск значения
                If T1 Is Nothing = False Then
                    SeekInTrvList(T1, fl, TextSr)
                End If

                Me.Cursor = Cursors.Default
                'если не найдено
                If fl = False Then MsgShow(Me, SM1, 0, "")
            Catch ex As Exception
                ' Any exception during the walk is reported with the bad-pattern message followed
                ' by the exception text.
                MsgShow(Me, SM3 & ControlChars.Cr & ex.Message, 0, "")
            End Try
        End If
    End Sub
    'Поиск в TreeListView по значению
    Private Sub SeekInTrvList(ByVal T As TList.Node, ByRef F As Boolean, ByVal Val As String)
        ' Checks T, then its subtree through SeekInTrvList1, then recurses into the next sibling
        ' or, at the end of a sibling list, into the next sibling of the nearest ancestor that has
        ' one. F stops every level once set. Each move to a following node adds a recursion level.
        If F = False Then
            Dim S As String = T.Item(0)
            S = S.ToUpper
            Val = Val.ToUpper
            ' Case-insensitive substring test: "abc" against node text "xABCx" compares
            ' "XABCX".IndexOf("ABC") = 1, which is at least 0, so it matches.
            If S.IndexOf(Val) >= 0 Then
                F = True
                ' Clearing first leaves the match as the only selected node, and focusing it makes
                ' it the start point for the next click.
                TreeListViewF.NodesSelection.Clear()
                TreeListViewF.FocusedNode = T
                ExpandAllParent(T)
                TreeListViewF.NodesSelection.Add(T)
            End If
            If F = False Then
                'Проверим все дочерние узлы выделенного узла
                For Each TT As TList.Node In T.Nodes
                    SeekInTrvList1(TT, F, Val)
                    If F = True Then Exit For
                Next
            End If
            If F = False Then
                'Проверим все последующие узлы
                Dim TT As TList.Node = T.NextSibling
                If TT Is Nothing = False Then
                    SeekInTrvList(TT, F, Val)
                Else
                    TT = T.Parent
                    Do While TT Is Nothing = False
                        Dim Ttt As TList.Node = TT.NextSibling      'следующий сиблинг ?
                        If Ttt Is Nothing = False Then
                            SeekInTrvList(Ttt, F, Val)
                            Exit Do
                        End If
                        TT = TT.Parent
                    Loop
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Expands every ancestor up to the root so the matched node is visible; T itself is not
    ''' expanded.
    ''' </summary>
    Private Sub ExpandAllParent(ByVal T As TList.Node)
        Do While T.Parent Is Nothing = False
            T.Parent.Expand()
            T = T.Parent
        Loop
    End Sub
    'Поиск в TreeListView по значению
    Private Sub SeekInTrvList1(ByVal T As TList.Node, ByRef F As Boolean, ByVal Val As String)
        ' Visits only T and its descendants in preorder, never its siblings. Val must already be
        ' upper case, which SeekInTrvList ensures before calling.
        If F = False Then
            Dim S As String = T.Item(0)
            S = S.ToUpper
            If S.IndexOf(Val) >= 0 Then
                F = True
                TreeListViewF.NodesSelection.Clear()
                TreeListViewF.FocusedNode = T
                ExpandAllParent(T)
                TreeListViewF.NodesSelection.Add(T)
            End If
            If F = False Then
                For Each TT As TList.Node In T.Nodes
                    SeekInTrvList1(TT, F, Val)
                    If F = True Then Exit Sub
                Next
            End If
        End If
    End Sub
End Class
