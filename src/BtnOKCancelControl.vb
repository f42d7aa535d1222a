Public Class BtnOKCancelControl
    ''' <summary>
    ''' The sender passed on is the inner Button, not this control.
    ''' </summary>
    Public Event ButtonOKClick(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event ButtonCancelClick(ByVal sender As Object, ByVal e As System.EventArgs)

    Sub New()

        ' Add any initialization after the InitializeComponent() call.
        ' This call is required by the designer.
        InitializeComponent()

    End Sub
    Dim XSpace As Integer = 3
    Dim YSpace As Integer = 8

    Private Sub BtnCancelControl1_ButtonCancelClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnCancelControl1.ButtonCancelClick
        RaiseEvent ButtonCancelClick(sender, e)
    End Sub

    Private Sub BtnOKControl1_ButtonOKClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnOKControl1.ButtonOKClick
        RaiseEvent ButtonOKClick(sender, e)
    End Sub

    Private Sub BtnOKCancelControl_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Dim x As Integer
        ' Centres both buttons across the width. E.g. width 166, buttons 78 + 3 + 78 = 159, so x =
        ' Int(7 / 2) = 3. A narrower control gives a negative x.
        x = CInt(Int((Me.Size.Width - (BtnOKControl1.Size.Width + XSpace + BtnCancelControl1.Size.Width)) / 2))
        BtnOKControl1.Location = New Point(x, YSpace) : x += BtnOKControl1.Size.Width + XSpace
        BtnCancelControl1.Location = New Point(x, YSpace) : x += BtnCancelControl1.Size.Width + XSpace

    End Sub

End Class
