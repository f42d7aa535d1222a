' Loads settings, builds the category tree and data columns, and runs a WMI inventory scan of a
' typed or preset computer on a worker thread. The Start click checks the input and trial quota,
' disables the buttons and starts ThreadGetConf on GetConf. GetConf resolves the host through DNS,
' connects a cimv2 scope and a DEFAULT StdRegProv scope, hands both to Cfk with fN, and reports
' through ThreadLabel and ThreadGetConfComplete events. HThreadLabel1 and HThreadGetConfComplete1
' apply those reports to the labels, progress bar and buttons, and refresh the view when fN names
' a file. State shared across the thread includes nComp, fN, bool_reg and the stored credentials.
Imports System.Threading
Imports System.Management

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The clock label is filled once at load; the progress bar stays hidden until a scan
        ' reports a positive value.
        Me.lblTime.Text = Format(Now, "HH:mm:ss")
        Me.Pgr1.Visible = False

        GetSettings()

        Dim AppParameter As String = ""
        'args check
        If My.Application.CommandLineArgs.Count > 0 Then
            ' Only the first command-line argument is considered, and any others are ignored.
            AppParameter = My.Application.CommandLineArgs.Item(0)
            ' True when the last occurrence of RCfk starts exactly where a suffix of that length
            ' would begin, so for a 4-character RCfk and a 12-character argument the match must
            ' sit at index 8.
            If AppParameter.LastIndexOf(Module_Main.RCfk) = AppParameter.Length - Module_Main.RCfk.Length Then
                ' A matching argument is stored in fN and shown at once, as if a scan had just
                ' produced it.
                Me.fN = AppParameter
                RefrConfData(Me.TrvGroup, Me.TLsvData)
            End If
        End If

    End Sub

    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Aborting the scan thread keeps a running GetConf from raising events into a form that is
        ' closing; the check covers the case where Start was never clicked.
        If Not Me.ThreadGetConf Is Nothing Then Me.ThreadGetConf.Abort()
    End Sub

#Region "Create TreeView"
    Private Sub SetTrvGroup()
        Me.ImageListGroup = New ImageList

        Dim NewNode As TreeNode
        ' Each index is read as the image count just before its Add, so it equals the position of
        ' the image added next, running from 0 for PctComp up to 24 for PctAccount.
        Dim imgIdx1 As Integer, imgIdx2 As Integer, imgIdx3 As Integer, imgIdx5 As Integer, imgIdx8 As Integer
        Dim imgIdx4 As Integer, imgIdx6 As Integer, imgIdx7 As Integer, imgIdx9 As Integer, imgIdx10 As Integer

        ' Add images in Me.ImageListGroup
        imgIdx1 = Me.ImageListGroup.Images.Count
        Me.ImageListGroup.Images.Add(Me.PctComp.Image)

        imgIdx2 = Me.ImageListGroup.Images.Count
        Me.ImageListGroup.Images.Add(Me.PctProcessor.Image)

        imgIdx3 = Me.ImageListGroup.Images.Count
        Me.ImageListGroup.Images.Add(Me.PctMotherboard.Image)

        imgIdx4 = Me.ImageListGroup.Images.Count
        Me.ImageListGroup.Images.Add(Me.PctMemory.Image)

        imgIdx5 = Me.ImageListGroup.Images.Count
        Me.ImageListGroup.Images.Add(Me.PctVideo.Image)

        imgIdx6 = Me.ImageListGroup.Images.Count
        Me.ImageListGroup.Images.Add(Me.PctHdd.Image)

        imgIdx7 = Me.ImageListGroup.Images.Count
        Me.ImageListGroup.Images.Add(Me.PctNet.Image)

        imgIdx8 = Me.ImageListGroup.Images.Count
        Me.ImageListGroup.Images.Add(Me.PctPrinter.Image)

        imgIdx9 = Me.ImageListGroup.Images.Count
        Me.ImageListGroup.Images.Add(Me.PctModem.Image)

        imgIdx10 = Me.ImageListGroup.Images.Count
        Me.ImageListGroup.Images.Add(Me.PctSound.Image)

        Dim imgIdx11 As Integer = Me.ImageListGroup.Images.Count
        Me.ImageListGroup.Images.Add(Me.PctKeyboard.Image)

        Dim imgIdx12 As Integer = Me.ImageListGroup.Images.Count
        Me.ImageListGroup.Images.Add(Me.PctWindows.Image)

        Dim imgIdx13 As Integer = Me.ImageListGroup.Images.Count
        Me.ImageListGroup.Images.Add(Me.PctSecurity.Image)

        Dim imgIdx14 As Integer = Me.ImageListGroup.Images.Count
        Me.ImageListGroup.Images.Add(Me.PctDevice.Image)

        Dim imgIdx15 As Integer = Me.ImageListGroup.Images.Count
        Me.ImageListGroup.Images.Add(Me.PctProg.Image)

        Dim imgIdx16 As Integer = Me.ImageListGroup.Images.Count
        Me.ImageListGroup.Images.Add(Me.PctGroup.Image)

        Dim imgIdx17 As Integer = Me.ImageListGroup.Images.Count
        Me.ImageListGroup.Images.Add(Me.PctAutoStart.Image)

        Dim imgIdx18 As Integer = Me.ImageListGroup.Images.Count
        Me.ImageListGroup.Images.Add(Me.PctUpdate.Image)

        Dim imgIdx19 As Integer = Me.ImageListGroup.Images.Count
        Me.ImageListGroup.Images.Add(Me.PctProcess.Image)

        Dim imgIdx20 As Integer = Me.ImageListGroup.Images.Count
        Me.ImageListGroup.Images.Add(Me.PctService.Image)

        Dim imgIdx21 As Integer = Me.ImageListGroup.Images.Count
        Me.ImageListGroup.Images.Add(Me.PctDatabase.Image)

        Dim imgIdx22 As Integer = Me.ImageListGroup.Images.Count
        Me.ImageListGroup.Images.Add(Me.PctAddInf.Image)

        Dim imgIdx23 As Integer = Me.ImageListGroup.Images.Count
        Me.ImageListGroup.Images.Add(Me.PctVariable.Image)

        Dim imgIdx24 As Integer = Me.ImageListGroup.Images.Count
        Me.ImageListGroup.Images.Add(Me.PctShare.Image)

        Dim imgIdx25 As Integer = Me.ImageListGroup.Images.Count
        Me.ImageListGroup.Images.Add(Me.PctAccount.Image)

        Me.TrvGroup.ImageList = Me.ImageListGroup

        ' BeginUpdate holds repainting until EndUpdate, so the 26 nodes below appear in one
        ' redraw.
        Me.TrvGroup.BeginUpdate()

        ' Three root groups are built: the all-computer root with 11 hardware children, a Windows
        ' root with 9 children and an additional-information root with 3; the Tag strings mark
        ' which category each node selects.
        NewNode = New TreeNode(Me.STCompAll, imgIdx1, imgIdx1)
        NewNode.Tag = Me.STag_compall
        ' The Computer child reuses the root's image index, so both show PctComp.
        Dim NewNode2 As New TreeNode(Me.STComputer, imgIdx1, imgIdx1)
        NewNode2.Tag = Me.STag_comp
        NewNode.Nodes.Add(NewNode2)
        NewNode2 = New TreeNode(Me.STProcessor, imgIdx2, imgIdx2)
        NewNode2.Tag = Me.STag_cpu
        NewNode.Nodes.Add(NewNode2)
        NewNode2 = New TreeNode(Me.STMotherboard, imgIdx3, imgIdx3)
        NewNode2.Tag = Me.STag_mboard
        NewNode.Nodes.Add(NewNode2)
        NewNode2 = New TreeNode(Me.STMemory, imgIdx4, imgIdx4)
        NewNode2.Tag = Me.STag_memory
        NewNode.Nodes.Add(NewNode2)
        NewNode2 = New TreeNode(Me.STVideo, imgIdx5, imgIdx5)
        NewNode2.Tag = Me.STag_video
        NewNode.Nodes.Add(NewNode2)
        NewNode2 = New TreeNode(Me.STHdd, imgIdx6, imgIdx6)
        NewNode2.Tag = Me.STag_disk
        NewNode.Nodes.Add(NewNode2)
        NewNode2 = New TreeNode(Me.STNet, imgIdx7, imgIdx7)
        NewNode2.Tag = Me.STag_net
        NewNode.Nodes.Add(NewNode2)
        NewNode2 = New TreeNode(Me.STPrinter, imgIdx8, imgIdx8)
        NewNode2.Tag = Me.STag_printer
        NewNode.Nodes.Add(NewNode2)
        NewNode2 = New TreeNode(Me.STModem, imgIdx9, imgIdx9)
        NewNode2.Tag = Me.STag_modem
        NewNode.Nodes.Add(NewNode2)
        NewNode2 = New TreeNode(Me.STSound, imgIdx10, imgIdx10)
        NewNode2.Tag = Me.STag_sound
        NewNode.Nodes.Add(NewNode2)
        NewNode2 = New TreeNode(Me.STKeyboard, imgIdx11, imgIdx11)
        NewNode2.Tag = Me.STag_keyboard
        NewNode.Nodes.Add(NewNode2)
        Me.TrvGroup.Nodes.Add(NewNode)

        NewNode = New TreeNode(Me.STWindows, imgIdx12, imgIdx12)
        NewNode.Tag = Me.STag_windows
        NewNode2 = New TreeNode(Me.STSecurity, imgIdx13, imgIdx13)
        NewNode2.Tag = Me.STag_security
        NewNode.Nodes.Add(NewNode2)
        NewNode2 = New TreeNode(Me.STDevice, imgIdx14, imgIdx14)
        NewNode2.Tag = Me.STag_device
        NewNode.Nodes.Add(NewNode2)
        NewNode2 = New TreeNode(Me.STProgram, imgIdx15, imgIdx15)
        NewNode2.Tag = Me.STag_program
        NewNode.Nodes.Add(NewNode2)
        NewNode2 = New TreeNode(Me.STGroupProgram, imgIdx16, imgIdx16)
        NewNode2.Tag = Me.STag_group
        NewNode.Nodes.Add(NewNode2)
        NewNode2 = New TreeNode(Me.STAutoStart, imgIdx17, imgIdx17)
        NewNode2.Tag = Me.STag_autostart
        NewNode.Nodes.Add(NewNode2)
        NewNode2 = New TreeNode(Me.STUpdate, imgIdx18, imgIdx18)
        NewNode2.Tag = Me.STag_update
        NewNode.Nodes.Add(NewNode2)
        NewNode2 = New TreeNode(Me.STProcess, imgIdx19, imgIdx19)
        NewNode2.Tag = Me.STag_process
        NewNode.Nodes.Add(NewNode2)
        NewNode2 = New TreeNode(Me.STService, imgIdx20, imgIdx20)
        NewNode2.Tag = Me.STag_service
        NewNode.Nodes.Add(NewNode2)
        NewNode2 = New TreeNode(Me.STDatabase, imgIdx21, imgIdx21)
        NewNode2.Tag = Me.STag_database
        NewNode.Nodes.Add(NewNode2)
        Me.TrvGroup.Nodes.Add(NewNode)

        NewNode = New TreeNode(Me.STAddInf, imgIdx22, imgIdx22)
        NewNode.Tag = Me.STag_addinf
        NewNode2 = New TreeNode(Me.STVariable, imgIdx23, imgIdx23)
        NewNode2.Tag = Me.STag_variable
        NewNode.Nodes.Add(NewNode2)
        NewNode2 = New TreeNode(Me.STShare, imgIdx24, imgIdx24)
        NewNode2.Tag = Me.STag_share
        NewNode.Nodes.Add(NewNode2)
        NewNode2 = New TreeNode(Me.STAccount, imgIdx25, imgIdx25)
        NewNode2.Tag = Me.STag_account
        NewNode.Nodes.Add(NewNode2)
        Me.TrvGroup.Nodes.Add(NewNode)

        ' Expanding inside the update block lets every child show without extra repaints.
        Me.TrvGroup.ExpandAll()
        Me.TrvGroup.EndUpdate()

        ' Create ImageListData
        Me.ImageListData = New ImageList
        ' The data view gets a new, empty image list of its own, apart from the tree's list.
        Me.TLsvData.Images = Me.ImageListData
        Dim column As TList.TreeListColumn
        ' Two columns, 200 and 300 pixels wide, with headers centred; their captions come from
        ' SData1 and SData2.
        column = New TList.TreeListColumn("col1", Me.SData1, 200)
        column.HeaderFormat.TextAlignment = ContentAlignment.MiddleCenter
        Me.TLsvData.Columns.Add(column)
        column = New TList.TreeListColumn("col2", Me.SData2, 300)
        column.HeaderFormat.TextAlignment = ContentAlignment.MiddleCenter
        Me.TLsvData.Columns.Add(column)

        ' The first root becomes the default selection, the node HThreadGetConfComplete1 later
        ' compares against.
        Me.TrvGroup.SelectedNode = Me.TrvGroup.Nodes(0)
        Me.TrvGroup.Select()

    End Sub
#End Region

    Private Sub btnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStart.Click
        ' A blank target is rejected before any thread starts, and focus returns to the text box.
        If Me.txtIPComp.Text.Trim = "" Then
            MsgShow(Me, Me.StartGetConfErr, 2, "")
            Me.txtIPComp.Select()
            Exit Sub
        End If
        ' When bool_reg is False, GetParameter must accept the target, or the scan stops with a
        ' message that has qc appended.
        If bool_reg = False Then
            'check trial
            If GetParameter(txtIPComp.Text.Trim) = False Then
                MsgShow(Me, Me.sErrMaxCompForTrial & qc.ToString, 2, "")
                Exit Sub
            End If
        End If

        ' Both buttons stay disabled for the life of the worker, which keeps a second scan from
        ' starting, and HThreadGetConfComplete1 turns them back on.
        Me.btnStart.Enabled = False
        Me.btnCurrComp.Enabled = False
        ' Clearing nComp makes GetConf read the target from the text box rather than from a preset
        ' name.
        nComp = ""
        Me.ThreadGetConf = New Thread(AddressOf GetConf)
        Me.ThreadGetConf.Start()
    End Sub

    ''' <summary>
    ''' Runs on ThreadGetConf, and every path that reaches E1 raises ThreadGetConfComplete so the
    ''' form can restore its controls.
    ''' </summary>
    Private Sub GetConf()
        'Return IP computer
        Dim hostname As String
        Dim ip As String
        'text field
        Dim fScan As String = ""
        Dim fScan2 As String = ""
        ' fScan and fScan2 always start with the same text, so the fScan2 fallback below only
        ' matters if they ever differ.
        If nComp = "" Then
            fScan = Me.txtIPComp.Text.Trim
            fScan2 = Me.txtIPComp.Text.Trim
        Else
            fScan = nComp
            fScan2 = nComp
        End If

        hostname = ""
        If fScan <> "" Then
            hostname = fScan
        Else
            If fScan2 <> "" Then hostname = fScan2
        End If

        If hostname <> "" Then
            Try
                Dim ipEntry As System.Net.IPHostEntry = System.Net.Dns.GetHostEntry(hostname)
                hostname = ipEntry.HostName
                If ipEntry.AddressList.Length > 0 Then
                    ip = ipEntry.AddressList(0).ToString()
                    If ip <> fScan2 AndAlso fScan2 <> "127.0.0.1" Then
                        fScan2 = ip
                    End If

                End If

            Catch ex As System.Exception
                ' A DNS failure empties hostname, which sends the code into the not-found branch
                ' below.
                hostname = ""
            End Try

            ' The host counts as found only if a name came back and it differs from fScan2, so a
            ' lookup whose name is just the address string is reported as not found.
            If hostname <> "" And hostname <> fScan2 Then
                RaiseEvent ThreadLabel(SM_OK_FoundHost, 0)
            Else
                RaiseEvent ThreadLabel(SM_Err_NotFoundHost, 0)
                ' Jumping to E1 skips the WMI work but still raises the completion event.
                GoTo E1
            End If

            ' set local computer name
            Dim mComp As String = hostname
            ' The WMI target is the resolved address, or the typed text for loopback, and falls
            ' back to the host name only when fScan2 is empty.
            If fScan2 <> "" Then
                mComp = fScan2
            End If

            'Machine Name and credentials.
            Dim mName As String
            Dim mPwd As String
            ' Credentials are copied from the form fields once, before any connection is made.
            Dim mIsCurrent As Boolean = bCurrent
            mName = tUserName
            mPwd = tPassword

            ' Timing starts before the scopes connect, so the reported time includes connection
            ' setup.
            Dim startTime As DateTime = Now


            'ManagementPath and ManagementScope for a local computer and
            '   Default and CIMV2 namespaces.

            'The namespace in which most classes exist
            Dim nsCimv2 As New ManagementPath(String.Format("\\{0}\root\cimv2", mComp))
            'The namespace in which the StdRegProv class exist
            Dim nsDefault As New ManagementPath(String.Format("\\{0}\root\DEFAULT:StdRegProv", mComp))

            ' Set object for connect
            Dim msCim As ManagementScope
            ' msCim reaches the cimv2 namespace and msRes the DEFAULT namespace with StdRegProv;
            ' Cfk receives both.
            Dim msRes As ManagementScope

            'Connect to WMI.
            If mIsCurrent Or mName.Trim = "" Then
                'Current user always uses Null options.
                msCim = New ManagementScope(nsCimv2)
                ' With bCurrent set or no user name, no ConnectionOptions are given, and the
                ' process's own identity is used.
                msRes = New ManagementScope(nsDefault)
            Else
                'Machine and credentials, so use non-null options.
                Dim mo As New ConnectionOptions()
                ' Explicit user name and password go into both scopes through one shared
                ' ConnectionOptions object.
                mo.Username = mName
                mo.Password = mPwd
                msCim = New ManagementScope(nsCimv2, mo)
                msRes = New ManagementScope(nsDefault, mo)
            End If

            Dim res As String
            Dim tExec As TimeSpan
            Try
                ' Both scopes connect before the scan, so an authentication or RPC failure lands
                ' in the typed Catch blocks without calling Cfk.
                msCim.Connect()
                msRes.Connect()

                ' fN is cleared before Cfk gets it, so a file name from an earlier scan cannot
                ' trigger a refresh after this one fails.
                fN = ""

                ' A value of 5 makes HThreadLabel1 show the progress bar while Cfk runs.
                RaiseEvent ThreadLabel(SM_Wait, 5)

                'main routine
                res = Cfk(fScan2, hostname, msCim, msRes, fN)

                ' Cfk signals success with an empty string; any other text is shown as the error.
                If res <> "" Then
                    'fault
                    RaiseEvent ThreadLabel(res, 0)
                Else
                    'success
                    Dim endTime As DateTime = Now

                    tExec = endTime - startTime
                    ' Only the Minutes and Seconds parts are shown, so 75 seconds reads 01:15, and
                    ' a run of 3725 seconds reads 02:05 because the hour is dropped.
                    RaiseEvent ThreadLabel(SM_OK_Scan + " (time - " + tExec.Minutes.ToString.PadLeft(2, "0"c) + ":" + tExec.Seconds.ToString.PadLeft(2, "0"c) + ")", 0)

                    ' The trial count is saved only for an unregistered copy and only for a target
                    ' typed into the box, not a preset nComp.
                    If bool_reg = False And nComp = "" Then
                        'save scan guantity (component)
                        SaveParameter(txtIPComp.Text.Trim)
                    End If
                End If

            Catch err As System.Management.ManagementException
                ' Each caught exception type adds its own prefix to the exception message, and a
                ' value of 0 hides the progress bar.
                RaiseEvent ThreadLabel(SM_Err_FailedToAut + err.Message, 0)
            Catch rpcErr As System.Runtime.InteropServices.COMException
                RaiseEvent ThreadLabel(SM_Err_UnableRPC + rpcErr.Message, 0)
            Catch unauthorizedErr As System.UnauthorizedAccessException
                RaiseEvent ThreadLabel(SM_Err_UnautAccess + unauthorizedErr.Message, 0)
            End Try
        End If

E1:
        ' Reached at the normal end and through GoTo E1 when the host is not found.
        RaiseEvent ThreadGetConfComplete()
    End Sub

    ''' <summary>
    ''' Resets the buttons and the progress bar; when fN is set, it refreshes the view directly if
    ''' the first root is already selected, and otherwise only moves the selection to that root.
    ''' </summary>
    Private Sub HThreadGetConfComplete1()
        Me.btnStart.Enabled = True
        Me.btnCurrComp.Enabled = True
        Me.Pgr1.Value = 0
        Me.Pgr1.Visible = False

        If fN <> "" Then
            'refresh
            If Me.TrvGroup.SelectedNode Is Me.TrvGroup.Nodes(0) Then
                RefrConfData(Me.TrvGroup, Me.TLsvData)
            Else
                Me.TrvGroup.SelectedNode = Me.TrvGroup.Nodes(0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' An empty s keeps the previous message, a positive v shows the bar at that value and zero
    ''' hides it, and the file label is rebuilt from fN on every call.
    ''' </summary>
    Private Sub HThreadLabel1(ByVal s As String, ByVal v As Integer)
        If s <> "" Then Me.lblError.Text = s
        If v > 0 Then
            Me.Pgr1.Visible = True
            Me.Pgr1.Value = v
        Else
            Me.Pgr1.Visible = False
        End If
        Me.lblFile.Text = MakeFN(fN)
    End Sub

End Class
