''' <summary>
''' Asks for a password and checks it against passF when the form closes. Enter, OK and Cancel all
''' just call Close, so every exit runs the check in FormClosing. On a match, the shared OkOperation
''' flag is set to True. Otherwise a warning is shown and the form still closes. When Lang is "2",
''' the texts switch to English.
''' </summary>
Public Class frmPassword
    Dim s1 As String = "Не верный пароль."
    ''' <summary>
    ''' Expected password, which the caller must set before the form closes; the typed text is
    ''' compared with it exactly as the = operator does.
    ''' </summary>
    Public passF As String
    Dim okOperationF As Boolean = OkOperation
    '****************************************************************************************************
    Sub New()
        ' Этот вызов является обязательным для конструктора форм Windows Form.
        InitializeComponent()
        ' Добавьте все инициализирующие действия после вызова InitializeComponent().
        init_comp()
    End Sub
    '****************************************************************************************************
    Private Sub init_comp()
        If Lang = "2" Then
            s1 = "Not the correct password."
            Text = "Enter the password"

            Label1.Text = "Password to a key"
        End If
    End Sub
    '****************************************************************************************************
    Private Sub tPass_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tPass.KeyDown
        ' Enter only closes the form; the comparison itself happens in FormClosing.
        If e.KeyCode = Keys.Enter Then
            Close()
        End If
    End Sub
    '****************************************************************************************************
    Private Sub BtnOKCancelControl1_ButtonCancelClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnOKCancelControl1.ButtonCancelClick
        Close()
    End Sub
    Private Sub BtnOKCancelControl1_ButtonOKClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnOKCancelControl1.ButtonOKClick
        Close()
    End Sub
    '****************************************************************************************************
    Private Sub frmPassword_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If tPass.Text = passF Then
            ' This form only ever sets the flag to True, so a wrong password leaves it at whatever
            ' value it had before.
            OkOperation = True
        Else
            ' e.Cancel is not set, so the form closes after the message and the user gets no
            ' second attempt here.
            MsgShow(Me, s1, 2, sAttention)
        End If

    End Sub
End Class
