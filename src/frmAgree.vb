Imports System.Windows.Forms

Public Class frmAgree
    Inherits Parent
    ''' <summary>
    ''' The path is formed by plain concatenation, so agree_file must already end with a path
    ''' separator.
    ''' </summary>
    Private fs As String = agree_file + "license.htm"
    Private s3 As String = "Не найден файл лицензии. Активация не возможна!"

    Dim okOperationF As Boolean = OkOperation ''Завести для соблюдения соглашения
    ''' <summary>
    ''' Set when the license file is missing; btnOk then closes the form without setting OkOperation
    ''' to True, so the caller treats it as a refusal.
    ''' </summary>
    Private b As Boolean = False

    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        init_comp()
    End Sub

    Private Sub init_comp()

        If Lang = "2" Then
            Me.Text = "The license agreement"
            s3 = "The file of the license is not found. Activation is not successful!"
            btnOk.Text = "I accept conditions of the agreement"
            btnCancel.Text = "I do not accept"
        End If

        ' The agreement is shown in the browser control. If the file is missing, the warning
        ' appears and OkOperation is forced to False while the form is still being constructed.
        If System.IO.File.Exists(fs) Then
            wbrA.Url = New System.Uri(fs)
        Else
            MsgShow(Me, s3, 2, sAttention)
            b = True
            OkOperation = False
        End If

    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        If b = False Then OkOperation = True
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        OkOperation = False
        Me.Close()
    End Sub
End Class
