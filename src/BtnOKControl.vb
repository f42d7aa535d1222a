Public Class BtnOKControl
    ' Declare the event.
    Public Event ButtonOKClick(ByVal sender As Object, ByVal e As System.EventArgs)

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        RaiseEvent ButtonOKClick(sender, e)
    End Sub

    Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Runs after InitializeComponent, which creates Button1 and ToolTip1.
        Call init_comp()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Dim s3 As String = "Сохранить изменения - F2"

    Private Sub init_comp()
        ' Only "2" selects the English tooltip; the caption is "OK" either way.
        If Lang = "2" Then
            Button1.Text = "OK"
            s3 = "Save changes - F2"
        End If
        ToolTip1.SetToolTip(Me.Button1, s3)

    End Sub
End Class
