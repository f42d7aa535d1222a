Imports KeeperConf

''' <summary>The dialogs' own keys act as their handlers say: F2 confirms, Esc cancels or closes.</summary>
Public Class KeyTests

    <Fact>
    Public Sub DialogKeysConfirmCancelAndClose()
        Ui.Run(Sub()
                   Dim f As frmMain = Ui.OpenMain()
                   ' F2 on the OK button confirms the name typed for that key, while Esc cancels,
                   ' so only "user F2" is kept in tUserName.
                   For Each key As Keys In {Keys.F2, Keys.Escape}
                       Ui.Answer(Of frmSecurity)(Sub(d)
                                                     d.txtUserName.Text = "user " & key.ToString
                                                     Ui.Press(d.BtnOKCancelControl1.BtnOKControl1.Button1, key)
                                                 End Sub)
                       f.MenuItemSecurityUser.PerformClick()
                   Next
                   Assert.Equal("user F2", tUserName)

                   ' Esc in the group choice cancels the report: no save dialog follows.
                   Dim g As frmMain = Ui.OpenMain("sample.cfk")
                   Ui.Answer(Of frmSave)(Sub(d) Ui.Press(d.TabControl1, Keys.Escape))
                   g.MenuItemFileSave.PerformClick()

                   ' Esc on the About box's OK button and on the activation window's first button
                   ' closes each window, so both menu clicks return.
                   Ui.Answer(Of frmZag)(Sub(z) Ui.Press(z.BtnOKControl1.Button1, Keys.Escape))
                   f.MenuItemHelpAbout.PerformClick()
                   Ui.Answer(Of frmActiv)(Sub(a) Ui.Press(a.Button1, Keys.Escape))
                   f.MenuItemHelpActivation.PerformClick()
                   Ui.Answer(Of frmMsg)(Sub(m) Ui.Press(m.btnOk, Keys.Escape))
                   ' A message window closed with Esc makes MsgShow return 0.
                   Assert.Equal(0, MsgShow(f, "?", 2))
               End Sub)
    End Sub

End Class
