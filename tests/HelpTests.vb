Imports KeeperConf

''' <summary>Jobs 11 and 12: the About box and activation.</summary>
Public Class HelpTests

    <Fact>
    Public Sub AboutShowsProgramVersionAndTrial()
        Ui.Run(Sub()
                   Dim f As frmMain = Ui.OpenMain()
                   Dim shown As String() = Nothing
                   ' The answer is registered before the menu click shows the About box; it
                   ' records the three labels and closes the box with OK.
                   Ui.Answer(Of frmZag)(Sub(z)
                                            shown = {z.lblName.Text, z.lblProduct.Text, z.lblLicence.Text}
                                            z.BtnOKControl1.Button1.PerformClick()
                                        End Sub)
                   f.MenuItemHelpAbout.PerformClick()
                   Assert.Equal({"Configuration Keeper", "Configuration Keeper 2.2, version 2.2.00", "Trial"}, shown)
               End Sub)
    End Sub

    <Fact>
    Public Sub ActivationWritesTheKeyRequestAndRefusesMissingForeignAndDamagedKeys()
        Ui.Run(Sub()
                   Dim dir As String = Ui.TempDir()
                   Dim request As String = Path.Combine(dir, "ForKey.sgr")
                   Dim damaged As String = Path.Combine(dir, "Key.sgr")
                   ' A plain-text Key.sgr is no valid key, so the last attempt must refuse it as
                   ' damaged.
                   File.WriteAllText(damaged, "not a key")
                   Dim f As frmMain = Ui.OpenMain()
                   Dim said As New List(Of String)
                   Ui.Answer(Of frmActiv)(Sub(a)
                                              Ui.AnswerFile(request)
                                              ' Button1 writes the key request to the path
                                              ' answered here, and the file is read back after the
                                              ' window closes.
                                              a.Button1.PerformClick()
                                              ' missing: the dialog is cancelled
                                              Ui.AnswerFile(Nothing)
                                              Ui.AnswerMessage(said)
                                              a.Button2.PerformClick()
                                              ' foreign: the request file is no key
                                              Ui.AnswerFile(request)
                                              Ui.AnswerMessage(said)
                                              ' With the request file offered as the key, an
                                              ' agreement window comes up and is accepted with OK
                                              ' before the refusal.
                                              Ui.Answer(Of frmAgree)(Sub(g) g.btnOk.PerformClick())
                                              Ui.AnswerMessage(said)
                                              a.Button2.PerformClick()
                                              Ui.AnswerFile(damaged)
                                              Ui.AnswerMessage(said)
                                              a.Button2.PerformClick()
                                              ' The three Button2 attempts give the four messages
                                              ' asserted below, in the order they appear there.
                                              a.Close()
                                          End Sub)
                   f.MenuItemHelpActivation.PerformClick()
                   Using r As New Resources.ResourceReader(request)
                       ' The request is a resources file holding exactly the entries "a" and "b";
                       ' they are sorted because the reader's order is not relied on.
                       Assert.Equal({"a", "b"}, r.Cast(Of DictionaryEntry).Select(Function(e) CStr(e.Key)).OrderBy(Function(k) k))
                   End Using
                   Assert.Equal({"Activation is not successful.", "The file of the license is not found. Activation is not successful!", "Activation is not successful.", "Activation is not successful."}, said)
                   ' Every attempt having failed, the title still says Trial and bool_reg stays
                   ' False.
                   Assert.Equal("Configuration Keeper - Trial", f.Text)
                   Assert.False(bool_reg)
               End Sub)
    End Sub

End Class
