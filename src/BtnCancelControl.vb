''' <summary>
''' Runs after InitializeComponent, which creates Button1 and ToolTip1.
''' </summary>
Public Class BtnCancelControl
    Public Event ButtonCancelClick(ByVal sender As Object, ByVal e As System.EventArgs)

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        RaiseEvent ButtonCancelClick(sender, e)
    End Sub


    Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        Call init_comp()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private s4 As String = "Отмена - ESC"

    Private Sub init_comp()
        ' Only "2" switches to English; any other value keeps the Russian text.
        If Lang = "2" Then
            Button1.Text = "Cancel"
            s4 = "Cancel - ESC"
        End If
        ToolTip1.SetToolTip(Me.Button1, s4)
    End Sub
End Class
