Imports KeeperConf

''' <summary>Jobs 5, 6 and 13: open a .cfk, save the HTML report, exit.</summary>
Public Class FileTests

    ''' <summary>
    ''' Copies a shared test data file under a new name into the directory Ui.TempDir gives, and
    ''' returns the copy's path, so a test can alter or open it without touching the shared sample.
    ''' </summary>
    Private Shared Function CopyOf(ByVal name As String, ByVal dest As String) As String
        Dim dir As String = Ui.TempDir()
        File.Copy(Ui.Data(name), Path.Combine(dir, dest))
        Return Path.Combine(dir, dest)
    End Function

    <Fact>
    Public Sub OpenShowsTheFileAndRefusesOneWithoutHeader()
        Ui.Run(Sub()
                   Dim f As frmMain = Ui.OpenMain()
                   Ui.AnswerFile(CopyOf("sample.cfk", "other.cfk"))
                   f.MenuItemFileOpen.PerformClick()
                   ' The opened copy is proved shown by the computer name its "comp" group holds.
                   Assert.Equal("TESTPC", Ui.Value(Ui.Group(f, "comp"), "Computer", "network computer name"))

                   Dim bad As String = CopyOf("sample.cfk", "bad.cfk")
                   ' Skipping only the first line removes the header, so the rest of a valid
                   ' report must still be refused.
                   File.WriteAllLines(bad, File.ReadAllLines(bad).Skip(1))
                   Dim said As New List(Of String)
                   Ui.AnswerFile(bad)
                   Ui.AnswerMessage(said)
                   f.MenuItemFileOpen.PerformClick()
                   Assert.Equal({"The file format isn't recognized"}, said)
                   ' The tree and the file label are emptied after the refusal, not left showing
                   ' other.cfk, which opened successfully just before.
                   Assert.Equal(0, f.TLsvData.Nodes.Count)
                   Assert.Equal("", f.lblFile.Text)

                   ' An empty file is refused with the error, and is not left open.
                   Dim empty As String = Path.Combine(Ui.TempDir(), "empty.cfk")
                   File.WriteAllText(empty, "")
                   Ui.AnswerFile(empty)
                   Ui.AnswerMessage(said)
                   f.MenuItemFileOpen.PerformClick()
                   ' The refusal of the empty file adds a second message to the one the headerless
                   ' file gave; its wording is not checked.
                   Assert.Equal(2, said.Count)
                   ' Opening with FileShare.None throws an IOException if the program still holds
                   ' the file, so getting through this Using proves the refused file was closed.
                   Using New FileStream(empty, FileMode.Open, FileAccess.ReadWrite, FileShare.None)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub FirstCommandLineArgumentIsShownAtStart()
        Ui.Run(Sub()
                   ' The copied report is put into the private InternalCommandLine of the
                   ' application by reflection, so the main form finds it as its first
                   ' command-line argument when it starts.
                   Dim args As New ObjectModel.ReadOnlyCollection(Of String)({CopyOf("sample.cfk", "arg.cfk")})
                   Dim internal = GetType(ApplicationServices.ConsoleApplicationBase).GetProperty("InternalCommandLine", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                   internal.SetValue(KeeperConf.My.MyProject.Application, args)
                   Try
                       Dim f As frmMain = Ui.OpenMain()
                       Assert.Equal("TESTPC", Ui.Value(Ui.Group(f, "comp"), "Computer", "network computer name"))
                   Finally
                       ' The Finally resets the arguments to none, even when an assertion fails,
                       ' so later tests start the main form without a file.
                       internal.SetValue(KeeperConf.My.MyProject.Application, New ObjectModel.ReadOnlyCollection(Of String)({}))
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub SaveWritesTheTickedGroupsAsHtmlAndKeepsTheTicks()
        Ui.Run(Sub()
                   ' CopyOf is called here only for a fresh directory, so the report lands beside
                   ' x.cfk.
                   Dim html As String = Path.Combine(Path.GetDirectoryName(CopyOf("sample.cfk", "x.cfk")), "report.html")
                   Dim f As frmMain = Ui.OpenMain("sample.cfk")
                   Ui.Answer(Of frmSave)(Sub(d)
                                             ' Unticking the "cpu" group before OK means the
                                             ' report must lack the processor title, which the
                                             ' asserts below check.
                                             d.TrvGroup.Nodes(0).Nodes.Cast(Of TreeNode).First(Function(n) CStr(n.Tag) = "cpu").Checked = False
                                             d.BtnOKCancelControl1.BtnOKControl1.Button1.PerformClick()
                                         End Sub)
                   Ui.AnswerFile(html)
                   f.MenuItemFileSave.PerformClick()
                   Dim text As String = File.ReadAllText(html)
                   Assert.Contains(">computer</font>", text)
                   Assert.Contains(">TESTPC</font>", text)
                   Assert.DoesNotContain(">processor</font>", text)
                   Assert.EndsWith("</html>", text.TrimEnd())

                   Dim ticks As New List(Of Boolean)
                   ' A second save dialog is opened only to read its ticks and is then cancelled;
                   ' the second group, cpu, must still be unticked from the first save.
                   Ui.Answer(Of frmSave)(Sub(d)
                                             ticks.AddRange(d.TrvGroup.Nodes(0).Nodes.Cast(Of TreeNode).Select(Function(n) n.Checked))
                                             d.BtnOKCancelControl1.BtnCancelControl1.Button1.PerformClick()
                                         End Sub)
                   f.MenuItemFileSave.PerformClick()
                   Assert.Equal({True, False, True}, ticks.Take(3))

                   ' A report opened under another extension is saved too, titled by its name.
                   Dim upper As String = CopyOf("sample.cfk", "UPPER.CFK")
                   Ui.AnswerFile(upper)
                   f.MenuItemFileOpen.PerformClick()
                   Ui.Answer(Of frmSave)(Sub(d) d.BtnOKCancelControl1.BtnOKControl1.Button1.PerformClick())
                   html = Path.ChangeExtension(upper, ".html")
                   Ui.AnswerFile(html)
                   f.MenuItemFileSave.PerformClick()
                   text = File.ReadAllText(html)
                   ' The title is the report's full path without its extension, e.g. ...\UPPER for
                   ' ...\UPPER.CFK.
                   Assert.Contains("<title>" & Path.ChangeExtension(upper, Nothing) & "</title>", text)
                   Assert.EndsWith("</html>", text.TrimEnd())
               End Sub)
    End Sub

    <Fact>
    Public Sub SaveWithNothingShownSaysSo()
        Ui.Run(Sub()
                   Dim f As frmMain = Ui.OpenMain()
                   Dim said As New List(Of String)
                   Ui.AnswerMessage(said)
                   f.MenuItemFileSave.PerformClick()
                   ' With no report open, Save gives this message and no dialogs at all.
                   Assert.Equal({"There isn't data for saving"}, said)
               End Sub)
    End Sub

    <Fact>
    Public Sub ExitClosesTheWindowAlsoWhileAScanRuns()
        Ui.Run(Sub()
                   Dim f As frmMain = Ui.OpenMain()
                   ' The scan of this computer writes LOCALHOST.cfk in Ui.CfkDir, and that file is
                   ' checked once the window has closed.
                   Dim cfk As String = Path.Combine(Ui.CfkDir, "LOCALHOST.cfk")
                   ' The scan is held once the computer's section is written, until Exit stops it.
                   Dim written As New Threading.ManualResetEvent(False)
                   AddHandler f.ThreadLabel, Sub(s As String, v As Integer)
                                                 If v = 10 Then
                                                     written.Set()
                                                     ' Sleeping forever inside the handler blocks the
                                                     ' scan's thread at progress 10, so only Exit can end
                                                     ' the scan; WaitFor polls the event with a zero
                                                     ' timeout until it is set.
                                                     Threading.Thread.Sleep(Threading.Timeout.Infinite)
                                                 End If
                                             End Sub
                   f.btnCurrComp.PerformClick()
                   Ui.WaitFor(Function() written.WaitOne(0))
                   f.MenuItemExit.PerformClick()
                   Assert.True(f.IsDisposed)
                   ' The pause and DoEvents give the stopped scan time to close its file before
                   ' FileShare.None below would fail on a file still held.
                   Threading.Thread.Sleep(500)
                   Application.DoEvents()
                   ' The report is written as far as the scan got, and closed.
                   Using s As New FileStream(cfk, FileMode.Open, FileAccess.ReadWrite, FileShare.None)
                       ' The IP address is in the section written before the scan was held, so it
                       ' must be in the file.
                       Assert.Contains("IPAddress = 127.0.0.1", New StreamReader(s).ReadToEnd())
                   End Using
               End Sub)
    End Sub

End Class
