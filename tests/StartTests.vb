Imports KeeperConf

''' <summary>Job 1: the program starts with its main window.</summary>
Public Class StartTests

    <Fact>
    Public Sub MainWindowShowsTrialTitleAndThreeGroupRoots()
        Ui.Run(Sub()
                   Dim f As frmMain = Ui.OpenMain()
                   ' With no stored settings the title shows the trial mode.
                   Assert.Equal("Configuration Keeper - Trial", f.Text)
                   ' The group tree has three roots holding 11, 9 and 3 groups in that order; the
                   ' first root is selected, and with no saved report the tree-list is empty.
                   Assert.Equal({11, 9, 3}, f.TrvGroup.Nodes.Cast(Of TreeNode).Select(Function(n) n.Nodes.Count).ToArray())
                   Assert.Same(f.TrvGroup.Nodes(0), f.TrvGroup.SelectedNode)
                   Assert.Equal(0, f.TLsvData.Nodes.Count)
               End Sub)
    End Sub

    <Fact>
    Public Sub SavedFileOfThisComputerIsShownAtStart()
        Ui.Run(Sub()
                   ' Same name Ui.OpenMain builds: the host name of the loopback address in upper
                   ' case, which the program looks for at start.
                   Dim host As String = Net.Dns.GetHostEntry("127.0.0.1").HostName.ToUpper
                   Directory.CreateDirectory(Ui.CfkDir)
                   File.Copy(Ui.Data("sample.cfk"), Path.Combine(Ui.CfkDir, host & ".cfk"))
                   Dim f As frmMain = Ui.OpenMain()
                   Assert.Equal(host & ".cfk", f.lblFile.Text)
                   ' n(0) is the text of a row's first column.
                   Dim top As String() = f.TLsvData.Nodes.Select(Function(n) n(0)).ToArray()
                   Assert.Contains("Computer", top)
                   Dim computer = f.TLsvData.Nodes.First(Function(n) n(0) = "Computer")
                   Assert.Contains(computer.Nodes, Function(n) n(0) = "network computer" AndAlso n(1) = "TESTPC")
               End Sub)
    End Sub

End Class
