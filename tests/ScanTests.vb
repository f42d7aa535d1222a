Imports KeeperConf

''' <summary>Jobs 2, 3 and 10: scanning this computer, a computer by name, and with the user's
''' credentials, over the test computer tests/data/wmi/127.0.0.1.wmi.</summary>
Public Class ScanTests

    ''' <summary>
    ''' Status-line prefix a successful scan leaves in lblError; the tests use StartsWith because
    ''' Scan returns the whole label text, which may carry more after it.
    ''' </summary>
    Private Const Done As String = "The configuration is successfully got"

    ''' <summary>
    ''' Every test here reads back this one name, so the report of the test computer is
    ''' LOCALHOST.cfk whether it was scanned as this computer or typed by name; Reset deletes the
    ''' folder before each test, so an old file cannot satisfy it.
    ''' </summary>
    Private Function Report() As String()
        Return File.ReadAllLines(Path.Combine(Ui.CfkDir, "LOCALHOST.cfk"))
    End Function

    <Fact>
    Public Sub PictureButtonScansThisComputerWithConvertedCodesAndShowsIt()
        Ui.Run(Sub()
                   Dim f As frmMain = Ui.OpenMain()
                   ' With no target, Scan clicks the picture button and waits until both scan
                   ' buttons are enabled again before returning the status text.
                   Assert.StartsWith(Done, Ui.Scan(f))
                   Dim cfk As String() = Report()
                   ' The report's first line must be the program's ProgID.
                   Assert.Equal(ProgID, cfk(0))
                   ' Assert.Contains on a string array matches whole elements, so each expected
                   ' line must be a complete report line and not a substring of one; the two
                   ' IPAddress lines come from two adapters, one listing two addresses joined by a
                   ' comma and a space.
                   For Each line As String In {"AdminPasswordStatus = Enabled", "DomainRole = Member Workstation",
                                               "OEMStringArray = Contoso, 1[0922]", "Architecture = x64",
                                               "ProcessorType = Central Processor", "UpgradeMethod = Socket LGA1151",
                                               "CpuStatus = CPU Enabled", "CurrentUsage = In Use", "MaxDataWidth = 64",
                                               "PortType = USB", "IPAddress = 192.168.1.57, fe80::1", "IPAddress = 127.0.0.1"}
                       Assert.Contains(line, cfk)
                   Next
                   ' A Description line with this value must not be written at all.
                   Assert.DoesNotContain("Description = Static adapter", cfk)
                   Assert.Equal("LOCALHOST.cfk", f.lblFile.Text)
                   ' The scan also refreshes the window: the tree-list's Computer row must show
                   ' the scanned computer name, read from its child row "network computer".
                   Assert.Equal("TESTPC", Ui.Value(f.TLsvData.Nodes.ToList(), "Computer", "network computer"))
                   Assert.Equal("OK", Ui.Value(Ui.Group(f, "disk"), "DVD drive", "state"))
               End Sub)
    End Sub

    <Fact>
    Public Sub StartButtonScansAComputerByNameAndCountsIt()
        Ui.Run(Sub()
                   Dim f As frmMain = Ui.OpenMain()
                   ' Scanning by a typed name goes through txtIPComp and btnStart rather than the
                   ' picture button.
                   Assert.StartsWith(Done, Ui.Scan(f, "localhost"))
                   Assert.Contains("Name = TESTPC", Report())
                   ' The typed name is stored as parameter_1 under MySectionPar, which is what the
                   ' trial limit counts.
                   Assert.Equal("localhost", GetSetting(MyName, MySectionPar, "parameter_1", ""))
               End Sub)
    End Sub

    <Fact>
    Public Sub StartButtonRefusesAnEmptyFieldAndAnUnknownName()
        Ui.Run(Sub()
                   Dim f As frmMain = Ui.OpenMain()
                   Dim texts As New List(Of String)
                   ' Only one answer is queued, so the second scan must finish without any dialog;
                   ' a message box there would be recorded as unexpected and fail the run.
                   Ui.AnswerMessage(texts)
                   Ui.Scan(f, " ")
                   Assert.Equal({"Enter the IP address or the name of the remote computer"}, texts)
                   ' An unknown name is reported only on the status line, and no report file is
                   ' written.
                   Assert.Equal("The computer isn't found", Ui.Scan(f, "no-such-host.invalid"))
                   Assert.False(File.Exists(Path.Combine(Ui.CfkDir, "LOCALHOST.cfk")))
               End Sub)
    End Sub

    <Fact>
    Public Sub TrialCountsOnlyScannedComputersAndRefusesTheSixteenth()
        Ui.Run(Sub()
                   ' Fourteen names stored before the window opens, one short of the trial limit
                   ' of 15.
                   For i As Integer = 1 To 14
                       SaveParameter("pc" & i)
                   Next
                   Dim f As frmMain = Ui.OpenMain()
                   ' No repository for the machine: WMI refuses it, and the failed scan is not counted.
                   Environment.SetEnvironmentVariable("KEEPERCONF_WMI_REPOSITORY", Ui.Data(""))
                   ' This failed scan must not use up a place; otherwise the next scan would
                   ' already be the sixteenth.
                   Assert.StartsWith("Unable to connect to RPC service: The RPC server is unavailable", Ui.Scan(f, "localhost"))
                   Environment.SetEnvironmentVariable("KEEPERCONF_WMI_REPOSITORY", Ui.Data("wmi"))
                   ' A successful scan of a new name: 14 stored plus this one makes 15.
                   Assert.StartsWith(Done, Ui.Scan(f, "127.0.0.1"))
                   Dim texts As New List(Of String)
                   Ui.AnswerMessage(texts)
                   ' localhost was only tried and failed before, so it is new now and would be the
                   ' sixteenth computer, which the program refuses with a message box.
                   Ui.Scan(f, "localhost")
                   Assert.Equal({"For the trial period, the maximum quantity of computers is limited - 15"}, texts)
               End Sub)
    End Sub

    <Fact>
    Public Sub UserParametersAreStoredAndUsedByTheNextScan()
        Ui.Run(Sub()
                   Dim f As frmMain = Ui.OpenMain()
                   ' The answer must be queued before the menu click, because the frmSecurity
                   ' dialog opens modally inside the click and the UI timer fills it in and
                   ' presses OK.
                   Dim setUser = Sub(name As String, password As String, current As Boolean)
                                     Ui.Answer(Of frmSecurity)(Sub(d)
                                                                   d.txtUserName.Text = name
                                                                   d.txtPassword.Text = password
                                                                   d.checkCurrent.Checked = current
                                                                   d.BtnOKCancelControl1.BtnOKControl1.Button1.PerformClick()
                                                               End Sub)
                                     f.MenuItemSecurityUser.PerformClick()
                                 End Sub
                   setUser("TESTPC\admin", "wrong", False)
                   ' Both settings are stored as strings, the flag as "False".
                   Assert.Equal({"TESTPC\admin", "False"}, {GetSetting(MyName, MySection, nameUsName), GetSetting(MyName, MySection, nameCurUser)})
                   ' The password is not stored as typed, and the next start reads it back.
                   Assert.DoesNotContain("wrong", GetSetting(MyName, MySection, nameUsPass))
                   ' Clearing the variable and reading the settings again shows that the stored
                   ' form decodes back to the typed password.
                   tPassword = ""
                   GetSettings()
                   Assert.Equal("wrong", tPassword)
                   ' With the current-user box unchecked, the stored wrong password is used and
                   ' access is refused.
                   Assert.StartsWith("Unauthorized access: Access is denied", Ui.Scan(f))
                   setUser("TESTPC\admin", "wrong", True)
                   ' With the box checked, the scan succeeds even though the stored password is
                   ' still wrong.
                   Assert.StartsWith(Done, Ui.Scan(f))
                   setUser("TESTPC\admin", "secret", False)
                   ' The earlier report is deleted so that Report can only read the file written
                   ' by this third scan.
                   File.Delete(Path.Combine(Ui.CfkDir, "LOCALHOST.cfk"))
                   Assert.StartsWith(Done, Ui.Scan(f))
                   Assert.Contains("Name = TESTPC", Report())
               End Sub)
    End Sub

End Class
