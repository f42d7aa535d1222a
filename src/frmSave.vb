''' <summary>
''' Lets the user pick parameter groups by checking nodes in a copy of a caller-supplied tree. Load
''' clones the top-level nodes of Trv into TrvGroup and passes each root and its direct children to
''' GetParameters. On OK, the Checked state of the same two levels is stored with SaveSetting under
''' the node's Tag, and Save is set. F2 and Escape act as OK and Cancel.
''' </summary>
Public Class frmSave
    ''' <summary>
    ''' Both Trv and ImageListGroup must be set before Load; if either is Nothing, the tree stays
    ''' empty.
    ''' </summary>
    Public Trv As System.Windows.Forms.TreeView = Nothing
    Public ImageListGroup As ImageList = Nothing
    ''' <summary>
    ''' Becomes True only when OK is pressed, so the caller can read it after the form closes to
    ''' tell OK from Cancel.
    ''' </summary>
    Public Save As Boolean = False

    Sub New()

        ' Этот вызов является обязательным для конструктора форм Windows Form.
        InitializeComponent()

        ' Добавьте все инициализирующие действия после вызова InitializeComponent().
        Init_comp()
    End Sub
    Private Sub Init_comp()
        AddHandler BtnOKCancelControl1.BtnOKControl1.Button1.KeyDown, AddressOf Me.HandlKey
        AddHandler BtnOKCancelControl1.BtnCancelControl1.Button1.KeyDown, AddressOf Me.HandlKey
        AddHandler TabControl1.KeyDown, AddressOf Me.HandlKey
        If Lang = "2" Then
            Me.Text = "Choice of group of parameters"
            PageMain.Text = "Main"

        End If

    End Sub
    '****************************************************************************************************
    Private Sub HandlKey(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.F2 Then BtnOKCancelControl1.BtnOKControl1.Button1.PerformClick()
        If e.KeyCode = Keys.Escape Then BtnOKCancelControl1.BtnCancelControl1.Button1.PerformClick()
    End Sub
    '****************************************************************************************************
    Private Sub frmSave_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Not ImageListGroup Is Nothing And Not Trv Is Nothing Then
            TrvGroup.ImageList = ImageListGroup
            ' BeginUpdate suppresses redrawing while the clones are added; EndUpdate repaints
            ' once.
            TrvGroup.BeginUpdate()
            For Each tr As TreeNode In Trv.Nodes
                ' Clone copies the node together with its children, so checking nodes here does
                ' not change the caller's tree.
                Dim t1 As TreeNode = tr.Clone
                TrvGroup.Nodes.Add(t1)
            Next
            TrvGroup.ExpandAll()
            TrvGroup.EndUpdate()
            ' Only roots and their direct children are visited; deeper nodes are not passed to
            ' GetParameters.
            For Each t As TreeNode In TrvGroup.Nodes
                GetParameters(t)
                For Each t1 As TreeNode In t.Nodes
                    GetParameters(t1)
                Next
            Next
        End If
    End Sub
    '****************************************************************************************************
    Private Sub SaveParameters(ByRef t As TreeNode)
        ' The key is the node's Tag and the stored value is its Checked state, in the MyName
        ' application's MySectionPar section.
        SaveSetting(MyName, MySectionPar, t.Tag, t.Checked)
    End Sub
    '****************************************************************************************************
    Private Sub BtnOKCancelControl1_ButtonCancelClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnOKCancelControl1.ButtonCancelClick
        Close()
    End Sub
    Private Sub BtnOKCancelControl1_ButtonOKClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnOKCancelControl1.ButtonOKClick
        Save = True
        ' The loop variables are declared As Object, so t.Nodes is resolved late-bound; the walk
        ' covers the same two levels as Load.
        For Each t As Object In TrvGroup.Nodes
            SaveParameters(t)
            For Each t1 As Object In t.Nodes
                SaveParameters(t1)
            Next
        Next
        Me.Close()
    End Sub
End Class
