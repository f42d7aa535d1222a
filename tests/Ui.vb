Imports System.Threading
Imports System.Runtime.ExceptionServices
Imports KeeperConf

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs test code on one thread that pumps window messages, as the program's UI thread does;
''' answers the modal dialogs the code opens, in the order the test expects them; and starts each
''' test with an empty program folder and no stored settings (the test run's HOME is a temporary
''' folder, see README).
''' </summary>
Public Module Ui
    Private m_Host As Control
    Private ReadOnly m_Answers As New Queue(Of KeyValuePair(Of Type, Action(Of Form)))
    Private ReadOnly m_Unexpected As New List(Of String)

    Private Sub StartThread()
        Dim ready As New ManualResetEvent(False)
        Dim t As New Thread(Sub()
                                m_Host = New Control()
                                m_Host.CreateControl()
                                Dim h As IntPtr = m_Host.Handle
                                Dim timer As New Windows.Forms.Timer With {.Interval = 50}
                                AddHandler timer.Tick, AddressOf AnswerDialogs
                                timer.Start()
                                ready.Set()
                                Application.Run()
                            End Sub)
        t.SetApartmentState(ApartmentState.STA)
        t.IsBackground = True
        t.Start()
        ready.WaitOne()
    End Sub

    ''' <summary>Runs body on the UI thread with a clean program state, and fails when the body
    ''' fails, when a dialog came that the test did not expect, or when an expected one never
    ''' came.</summary>
    Public Sub Run(ByVal body As Action)
        If m_Host Is Nothing Then StartThread()
        Dim err As ExceptionDispatchInfo = Nothing
        m_Host.Invoke(New MethodInvoker(Sub()
                                            Try
                                                Reset()
                                                body()
                                            Catch ex As Exception
                                                err = ExceptionDispatchInfo.Capture(ex)
                                            Finally
                                                For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                                    f.Dispose()
                                                Next
                                            End Try
                                        End Sub))
        If err IsNot Nothing Then err.Throw()
        Assert.Empty(m_Unexpected)
        Assert.Empty(m_Answers)
    End Sub

    ''' <summary>The next modal dialog must be a T; handler reads it and closes it.</summary>
    Public Sub Answer(Of T As Form)(ByVal handler As Action(Of T))
        m_Answers.Enqueue(New KeyValuePair(Of Type, Action(Of Form))(GetType(T), Sub(f) handler(CType(f, T))))
    End Sub

    ''' <summary>The next modal dialog must be the program's message box; returns nothing, but
    ''' adds its text to the list given.</summary>
    Public Sub AnswerMessage(ByVal texts As List(Of String))
        Answer(Of frmMsg)(Sub(f)
                              texts.Add(f.lbl.Text)
                              f.btnOk.PerformClick()
                          End Sub)
    End Sub

    ''' <summary>The next modal dialog must be a file dialog: it is given the path (Nothing:
    ''' cancelled), as a user types it and presses Open or Save.</summary>
    Public Sub AnswerFile(ByVal path As String)
        Answer(Of Form)(Sub(f)
                            Dim any As Reflection.BindingFlags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic
                            Dim dlg As Object = f.GetType().GetField("owner", any).GetValue(f)
                            Dim field = Function(name As String) CType(GetType(FileDialog).GetField(name, any).GetValue(dlg), Control)
                            If path Is Nothing Then
                                CType(field("cancelButton"), Button).PerformClick()
                            Else
                                field("fileNameComboBox").Text = path
                                CType(field("openSaveButton"), Button).PerformClick()
                            End If
                        End Sub)
    End Sub

    Private ReadOnly m_Answering As New Dictionary(Of Form, Date)

    ' A handler may open the next dialog, so it runs from the message queue and not inside this
    ' tick: under Mono the timer does not tick again while its tick handler runs.
    Private Sub AnswerDialogs(ByVal sender As Object, ByVal e As EventArgs)
        ' The last opened first: a message box over a dialog is answered before the dialog.
        For Each f As Form In Application.OpenForms.Cast(Of Form).Reverse().ToList()
            If Not f.Visible OrElse Not f.Modal Then Continue For
            If m_Answering.ContainsKey(f) Then
                ' An answer that did not close its dialog would hang the run.
                If Now > m_Answering(f).AddSeconds(10) Then
                    m_Unexpected.Add(f.GetType().Name & " still open after its answer")
                    f.Close()
                End If
                Continue For
            End If
            m_Answering(f) = Now
            If m_Answers.Count > 0 AndAlso m_Answers.Peek().Key.IsInstanceOfType(f) Then
                Dim handler As Action(Of Form) = m_Answers.Dequeue().Value
                m_Host.BeginInvoke(New MethodInvoker(Sub()
                                                         Try
                                                             handler(f)
                                                         Catch ex As Exception
                                                             m_Unexpected.Add(f.GetType().Name & ": " & ex.ToString())
                                                             f.Close()
                                                         End Try
                                                     End Sub))
            Else
                Dim msg As frmMsg = TryCast(f, frmMsg)
                m_Unexpected.Add(f.GetType().Name & If(msg IsNot Nothing, ": " & msg.lbl.Text, ""))
                f.Close()
            End If
            Exit For
        Next
    End Sub

    ''' <summary>A key pressed on a control: its KeyDown handlers run as for the real key.</summary>
    Public Sub Press(ByVal c As Control, ByVal key As Keys)
        GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(c, {New KeyEventArgs(key)})
    End Sub

    ''' <summary>Pumps messages until cond holds, for work the program does on its own thread.</summary>
    Public Sub WaitFor(ByVal cond As Func(Of Boolean), Optional ByVal seconds As Integer = 60)
        Dim until As Date = Now.AddSeconds(seconds)
        Do Until cond()
            If Now > until Then Throw New TimeoutException("condition not met in " & seconds & " s")
            Application.DoEvents()
            Thread.Sleep(20)
        Loop
    End Sub

    ''' <summary>Opens the main window as the program does at start; with a file of tests/data
    ''' saved first as this computer's report, which the start then shows.</summary>
    Public Function OpenMain(Optional ByVal saved As String = Nothing) As frmMain
        If saved IsNot Nothing Then
            Directory.CreateDirectory(CfkDir)
            File.Copy(Data(saved), Path.Combine(CfkDir, Net.Dns.GetHostEntry("127.0.0.1").HostName.ToUpper & ".cfk"))
        End If
        Dim f As New frmMain
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>Scans as a user does: with no target the picture button (this computer), else
    ''' the name typed in the box and the button beside it; waits until the scan ended and returns
    ''' the status line.</summary>
    Public Function Scan(ByVal f As frmMain, Optional ByVal target As String = Nothing) As String
        If target Is Nothing Then
            f.btnCurrComp.PerformClick()
        Else
            f.txtIPComp.Text = target
            f.btnStart.PerformClick()
        End If
        WaitFor(Function() f.btnStart.Enabled AndAlso f.btnCurrComp.Enabled)
        Application.DoEvents()
        Return f.lblError.Text
    End Function

    ''' <summary>Selects the group whose tag is given, as a click in the group tree does, and
    ''' returns the rows the tree-list then shows: each top row with its child rows.</summary>
    Public Function Group(ByVal f As frmMain, ByVal tag As String) As List(Of TList.Node)
        For Each root As TreeNode In f.TrvGroup.Nodes
            For Each n As TreeNode In {root}.Concat(root.Nodes.Cast(Of TreeNode))
                If CStr(n.Tag) = tag Then
                    f.TrvGroup.SelectedNode = n
                    Application.DoEvents()
                    Return f.TLsvData.Nodes.ToList()
                End If
            Next
        Next
        Throw New ArgumentException("no group " & tag)
    End Function

    ''' <summary>The value of the child row with the caption given, in the first top row whose
    ''' own text starts with head; Nothing where there is none.</summary>
    Public Function Value(ByVal rows As List(Of TList.Node), ByVal head As String, ByVal caption As String) As String
        For Each top As TList.Node In rows.Where(Function(r) r(0).StartsWith(head))
            For Each n As TList.Node In top.Nodes
                If n(0) = caption Then Return n(1)
            Next
        Next
        Return Nothing
    End Function

    ''' <summary>The folder the program keeps its .cfk files in.</summary>
    Public Function CfkDir() As String
        Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), Manufacturer, Product)
    End Function

    ''' <summary>A new empty folder of the test's own.</summary>
    Public Function TempDir() As String
        Return Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "kc-" & Guid.NewGuid().ToString("N"))).FullName
    End Function

    ''' <summary>A file of tests/data, as copied beside the tests.</summary>
    Public Function Data(ByVal name As String) As String
        Return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data", name)
    End Function

    Private Sub Reset()
        m_Answers.Clear()
        m_Unexpected.Clear()
        m_Answering.Clear()
        If Directory.Exists(CfkDir) Then Directory.Delete(CfkDir, True)
        If GetAllSettings(MyName, MySection) IsNot Nothing OrElse GetAllSettings(MyName, MySectionPar) IsNot Nothing Then DeleteSetting(MyName)
        tUserName = "" : tPassword = "" : bCurrent = False
        Environment.SetEnvironmentVariable("KEEPERCONF_WMI_REPOSITORY", Data("wmi"))
    End Sub
End Module
