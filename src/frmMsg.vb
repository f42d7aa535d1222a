''' <summary>
''' A modal message box: the caller sets sMessage, sHeader and k, shows it, then reads k as the
''' answer. On load, k picks the icon and buttons: 1 is a Yes/No question, 3 is a question with
''' three buttons, 2 is an error with OK, and 0 or any other value is information with OK. Buttons
''' are 74 pixels wide with 8-pixel gaps, and their positions are computed from the form width. The
''' buttons set k to 0, 1 or 2 and close the form. Escape on a top-level control keeps 1, turns 3
''' into 2, and gives 0 otherwise. Captions switch to English when Lang is "2".
''' </summary>
Public Class frmMsg
    Public sMessage As String = ""
    Public sHeader As String = ""
    Public k As Integer = 0
    Private s3 As String = "Да"

    Public Sub New()
        ' Обязательный вызов для конструктора.
        InitializeComponent()
        init_comp()
    End Sub

    Private Sub init_comp()
        ' инициализация компонента
        If Lang = "2" Then
            btnOk.Text = "OK"
            btnCancel.Text = "No"
            btnCancel1.Text = "Cancel"
            s3 = "Yes"
        End If
        pct.Visible = True
        btnOk.Visible = True
        Dim fc As Control
        For Each fc In Me.Controls
            AddHandler fc.KeyDown, AddressOf HandlEsc1
        Next
    End Sub

    Private Sub frmMsg_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        lbl.Text = sMessage
        If sHeader <> "" Then
            Me.Text = sHeader
        Else
            Me.Text = sAttention
        End If

        Select Case k
            Case 0
                pct.Image = pctI.Image
                btnOk.Location = New System.Drawing.Point((Me.Size.Width - 74) / 2, btnOk.Location.Y)
            Case 1
                pct.Image = pctQ.Image
                btnOk.Location = New System.Drawing.Point((Me.Size.Width - 156) / 2, btnOk.Location.Y)
                btnCancel.Location = New System.Drawing.Point(btnOk.Location.X + 74 + 8, btnCancel.Location.Y)
                btnCancel.Visible = True
                btnOk.Text = s3
            Case 2
                pct.Image = pctE.Image
                btnOk.Location = New System.Drawing.Point((Me.Size.Width - 74) / 2, btnOk.Location.Y)
            Case 3
                pct.Image = pctQ.Image
                btnOk.Location = New System.Drawing.Point((Me.Size.Width - 230) / 3, btnOk.Location.Y)
                btnCancel.Location = New System.Drawing.Point(btnOk.Location.X + 74 + 8, btnCancel.Location.Y)
                btnCancel.Visible = True
                btnCancel1.Location = New System.Drawing.Point(btnCancel.Location.X + 74 + 8, btnCancel.Location.Y)
                btnCancel1.Visible = True
                btnOk.Text = s3
            Case Else
                pct.Image = pctI.Image
                btnOk.Location = New System.Drawing.Point((Me.Size.Width - 74) / 2, btnOk.Location.Y)
        End Select
        pct.Visible = True
        btnOk.Visible = True
    End Sub
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        k = 0
        Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        k = 1
        Close()
    End Sub

    Private Sub btnCancel1_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel1.Click
        k = 2
        Close()
    End Sub

    Private Sub HandlEsc1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Dim CtrlCurrent As Control
        CtrlCurrent = CType(sender, Control)
        If e.KeyCode = Keys.Escape Then
            Select Case k
                Case 0
                    k = 0
                Case 1
                    k = 1
                Case 2
                    k = 0
                Case 3
                    k = 2
                Case Else
                    k = 0
            End Select
            CtrlCurrent.FindForm.Close()
        End If
    End Sub
End Class
