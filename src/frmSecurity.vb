''' <summary>
''' Edits the stored user settings: the current-user flag, the user name and the password. Load
''' copies bCurrent, tUserName and tPassword into the fields. OK writes the fields back, calls
''' SetSettings and closes. Cancel closes without changing them.
''' </summary>
Public Class frmSecurity

    Public Sub New()
        InitializeComponent()

        ' Инициализация собственных компонентов
        Init_Comp()
    End Sub
    Private Sub Init_Comp()
        'Обработчики событий
        AddHandler BtnOKCancelControl1.BtnOKControl1.Button1.KeyDown, AddressOf HandlKey
        AddHandler BtnOKCancelControl1.BtnCancelControl1.Button1.KeyDown, AddressOf HandlKey
        AddHandler TabControl1.KeyDown, AddressOf HandlKey

        ' When Lang is "2", the captions are replaced with English text.
        If Lang = "2" Then
            Me.Text = "User parameters"
            TabPage1.Text = "Main"
            checkCurrent.Text = "Current user"
            Label1.Text = "User name (domain\user)"
            Label2.Text = "Password"
        End If
    End Sub

    Private Sub frmSecurity_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Установка значений полей
        SetFields()
    End Sub

    ' обработка клавиш
    Private Sub HandlKey(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.F2 Then
            BtnOKCancelControl1.BtnOKControl1.Button1.PerformClick()   'Ок
        End If
        If e.KeyCode = Keys.Escape Then
            BtnOKCancelControl1.BtnCancelControl1.Button1.PerformClick() 'отменить
        End If
    End Sub

    Private Sub SetFields()
        'Установка значений полей
        checkCurrent.Checked = bCurrent
        txtUserName.Text = tUserName
        txtPassword.Text = tPassword
    End Sub

    Private Sub BtnOKCancelControl1_ButtonCancelClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOKCancelControl1.ButtonCancelClick
        'отмена
        Me.Close()
    End Sub

    Private Sub BtnOKCancelControl1_ButtonOKClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOKCancelControl1.ButtonOKClick
        'Ок
        bCurrent = checkCurrent.Checked
        tUserName = txtUserName.Text
        tPassword = txtPassword.Text
        ' Runs only after all three values have been taken from the fields, so it sees the edited
        ' values.
        SetSettings()
        Me.Close()
    End Sub
End Class
