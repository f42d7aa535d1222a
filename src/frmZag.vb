''' <summary>
''' The About box: program name, product and version, author, and the licence line (trial, or the
''' owner and date of the activation). OK and Esc close it.
''' </summary>
Public Class frmZag
    Inherits Parent
    Private sVersion As String = "версия"
    Private sTrialLine As String = "Пробная версия"
    Private sOwner As String = "Владелец лицензии: "
    Private sDate As String = ", дата активации: "

    Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Init_Comp()
    End Sub

    Private Sub Init_Comp()
        If Lang = "2" Then
            Me.Text = "About"
            sVersion = "version"
            sTrialLine = "Trial"
            sOwner = "Licensed to: "
            sDate = ", activated on: "
        End If
        AddHandler BtnOKControl1.Button1.KeyDown, AddressOf HandlKey
        AddHandler Me.KeyDown, AddressOf HandlKey

        lblName.Text = sName
        lblProduct.Text = Product & ", " & sVersion & " " & N_Ver
        lblAuthor.Text = Author
        If bool_reg = False Then
            lblLicence.Text = sTrialLine
        Else
            lblLicence.Text = sOwner & POwnerAct & sDate & PDateAct
        End If
    End Sub

    Private Sub HandlKey(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub

    Private Sub BtnOKControl1_ButtonOKClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnOKControl1.ButtonOKClick
        Me.Close()
    End Sub
End Class
