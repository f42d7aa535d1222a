''' <summary>
''' A dialog that shows a parameter's name and value, taken from node T, in two text boxes. The
''' caller sets T before the form loads, and Load copies the node's first two items into the boxes.
''' F2 and Escape act as the OK and Cancel buttons through HandlKey. When Lang is "2", the captions
''' switch to English.
''' </summary>
Public Class frmParameterModi
    ''' <summary>
    ''' Node supplying the name (item 0) and value (item 1). If it is still Nothing at Load, both
    ''' boxes stay empty.
    ''' </summary>
    Public T As KeeperConf.TList.Node = Nothing
    '****************************************************************************************************
    Sub New()
        ' Этот вызов является обязательным для конструктора форм Windows Form.
        InitializeComponent()
        ' Добавьте все инициализирующие действия после вызова InitializeComponent().
        Init_Comp()
    End Sub
    '****************************************************************************************************
    Private Sub Init_Comp()
        ' The KeyDown handler is attached to both inner buttons and the tab control, so the F2 and
        ' Escape shortcuts work whichever of them has focus.
        AddHandler BtnOKCancelControl1.BtnOKControl1.Button1.KeyDown, AddressOf Me.HandlKey
        AddHandler BtnOKCancelControl1.BtnCancelControl1.Button1.KeyDown, AddressOf Me.HandlKey
        AddHandler TabControl1.KeyDown, AddressOf Me.HandlKey
        If Lang = "2" Then
            Me.Text = "Parameters property"
            TabPage1.Text = "Main"

            Label1.Text = "Parameter"
            Label2.Text = "Value"
        End If
    End Sub
    '****************************************************************************************************
    Private Sub frmParameterModi_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Not T Is Nothing Then
            txtPar.Text = T(0)
            txtValue.Text = T(1)
        End If
    End Sub
    '****************************************************************************************************
    Private Sub HandlKey(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        ' PerformClick sends the key through the same path as a mouse click, so the ButtonOKClick
        ' or ButtonCancelClick handler below runs.
        If e.KeyCode = Keys.F2 Then BtnOKCancelControl1.BtnOKControl1.Button1.PerformClick()
        If e.KeyCode = Keys.Escape Then BtnOKCancelControl1.BtnCancelControl1.Button1.PerformClick()
    End Sub
    Private Sub BtnOKCancelControl1_ButtonCancelClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnOKCancelControl1.ButtonCancelClick
        Me.Close()
    End Sub
    Private Sub BtnOKCancelControl1_ButtonOKClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnOKCancelControl1.ButtonOKClick
        Me.Close()
    End Sub
End Class
