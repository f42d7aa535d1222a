' Handles the main form's menu and button actions. These open a .cfk file and refresh the group
' tree, select every row of the TLsvData list, show the properties, search, about and activation
' dialogs, and export checked groups to an HTML report. The export clones TrvGroup into an
' off-screen TreeView and visits each checked top-level or second-level node. For each one it
' fills an off-screen TreeListView through RefrConfData, then WriteData turns that list into table
' rows. Saving requires fN, which only the open handler sets here.
Imports System.Threading
Imports System.IO
Imports System.Management
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ' Change arr parameters
    Private Sub SetRowArrPar(ByRef IPar As Integer, V0 As String, V1 As String, V2 As String, V3 As String)
        ArrPar(IPar, 0) = V0
        ArrPar(IPar, 1) = V1
        ArrPar(IPar, 2) = V2
        ArrPar(IPar, 3) = V3
        IPar += 1
    End Sub
   
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ''' '
    ' Click open
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub MenuItemFileOpen_Click(sender As System.Object, e As System.EventArgs) Handles MenuItemFileOpen.Click
        Dim fD = New OpenFileDialog()
        Dim s As String
        ' Параметры
        fD.Filter = "Cfk files (*.cfk)|*.cfk|All files (*.*)|*.*"
        fD.Title = SSelectFile
        fD.InitialDirectory = PCfkDir
        ' Go dialog
        fD.ShowDialog()
        ' FileName is empty when the dialog is cancelled, so the trimmed length alone decides
        ' whether anything changes.
        s = Trim(fD.FileName)
        fD.Dispose()
        Refresh()
        ' Analysis
        If Len(s) > 0 Then
            fN = fD.FileName
            lblError.Text = ""
            ' Reassigning the node that is already selected does not change the selection, so in
            ' that case the data list is refreshed directly; otherwise the root node is selected
            ' instead.
            If TrvGroup.SelectedNode Is TrvGroup.Nodes.Item(0) Then
                RefrConfData(TrvGroup, TLsvData)
            Else
                TrvGroup.SelectedNode = TrvGroup.Nodes.Item(0)
            End If
        End If
    End Sub

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ''' '
    ' About
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub MenuItemHelpAbout_Click(sender As System.Object, e As System.EventArgs) Handles MenuItemHelpAbout.Click
        Using AboutBox As New frmZag()
            GetPosCenterParent(AboutBox, Me)
            AboutBox.ShowDialog(Me)
        End Using
    End Sub

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ''' '
    ' Right-click select all
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub MenuItemSelectAllTLsvData_Click(sender As System.Object, e As System.EventArgs) Handles MenuItemSelectAllTLsvData.Click
        Dim n As TList.Node
        ' BeginUpdate and EndUpdate defer redrawing until every node has been added.
        TLsvData.BeginUpdate()
        TLsvData.NodesSelection.Clear()
        ' Top-level nodes are added here and AddNextNodeToSelection adds their descendants, so the
        ' whole tree ends up selected in pre-order.
        For Each n In TLsvData.Nodes
            TLsvData.NodesSelection.Add(n)
            ' Next node
            AddNextNodeToSelection(n)
        Next
        TLsvData.EndUpdate()
    End Sub

    ' Select all subs
    Private Sub AddNextNodeToSelection(ByVal n As TList.Node)
        Dim nx As TList.Node
        For Each nx In n.Nodes
            TLsvData.NodesSelection.Add(nx)
            AddNextNodeToSelection(nx)
        Next
    End Sub

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ''' '
    ' Right-click properties
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub MenuItemPropertiesTLsvData_Click(sender As System.Object, e As System.EventArgs) Handles MenuItemPropertiesTLsvData.Click
        ' With no focused node there is nothing to edit, so no dialog opens.
        If TLsvData.FocusedNode Is Nothing Then Exit Sub
        Using fP = New frmParameterModi()
            fP.T = TLsvData.FocusedNode
            GetPosCenterParent(fP, Me)
            fP.ShowDialog(Me)
        End Using
    End Sub

    'TLsvData on double click
    Private Sub TLsvData_DoubleClick(sender As Object, e As System.EventArgs) Handles TLsvData.DoubleClick
        ' Double-click reuses the menu item's click path, including its focused-node check.
        MenuItemPropertiesTLsvData.PerformClick()
    End Sub

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ''' '
    ' Search
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub MenuItemSearchTLsvData_Click(sender As System.Object, e As System.EventArgs) Handles MenuItemSearchTLsvData.Click
        DoTrvListSearch(TLsvData, Me, False)
    End Sub
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ''' '
    ' Print table
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub ItemPrintTableTLsvData_Click(sender As System.Object, e As System.EventArgs) Handles ItemPrintTableTLsvData.Click

    End Sub

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ''' '
    ' Save
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub MenuItemFileSave_Click(sender As System.Object, e As System.EventArgs) Handles MenuItemFileSave.Click

        Dim sNameSaveFile As String
        ' Without an opened file the SNoSave message is shown instead of the save dialogs.
        If fN <> "" Then
            Using fmSave As New frmSave()
                fmSave.Trv = TrvGroup
                fmSave.ImageListGroup = ImageListGroup
                GetPosCenterParent(fmSave, Me)
                fmSave.ShowDialog(Me)
                ' The rest runs only when the dialog's Save flag is True after it closes.
                If fmSave.Save = True Then

                    'Namber for html file
                    sNameSaveFile = Path.ChangeExtension(fN, Nothing)
                    sNameSaveFile = sNameSaveFile & ".html"

                    Using fDSave = New SaveFileDialog()
                        fDSave.FileName = sNameSaveFile ' Default File Name
                        fDSave.Filter = "html file|*.html" ' Filter files by extension
                        fDSave.Title = SSaveFile
                        If fDSave.ShowDialog() = Windows.Forms.DialogResult.OK Then
                            sNameSaveFile = Trim(fDSave.FileName)
                        Else
                            ' An empty name after cancelling skips the writing block below.
                            sNameSaveFile = ""
                        End If
                    End Using

                    Refresh()
                    If sNameSaveFile <> "" Then
                        ' Open file
                        Me.Cursor = Cursors.WaitCursor
                        ' FileMode.Create truncates an existing file, so a previous report with
                        ' the same name is overwritten.
                        Using f As New FileStream(sNameSaveFile, FileMode.Create)
                            Dim sw As New StreamWriter(f)

                            sw.WriteLine("<html>")
                            sw.WriteLine("<head>")
                            sw.WriteLine("<meta http-equiv=""Content-Type"" content=""text/html; charset=utf-8"">")
                            ' HtmlEncode escapes characters such as < and &, so file and node text
                            ' cannot alter the markup.
                            sw.WriteLine("<title>" + Net.WebUtility.HtmlEncode(Path.ChangeExtension(fN, Nothing)) + "</title>")
                            sw.WriteLine("</head>")
                            sw.WriteLine("<body>")
                            sw.WriteLine("<table border=""0"" width=""776"" id=""table1"">")

                            ' Off-screen copies let RefrConfData be run for each group without
                            ' changing the selection or contents of the visible controls.
                            Dim TrvLoc As New System.Windows.Forms.TreeView
                            Dim TLsvDataLoc As New TList.TreeListView
                            Dim tn As TreeNode
                            For Each tn In TrvGroup.Nodes
                                Dim tv As TreeNode
                                ' Clone copies each node together with its subtree and Checked
                                ' state, so the checked choices carry into TrvLoc.
                                tv = tn.Clone()
                                TrvLoc.Nodes.Add(tv)
                            Next
                            ' Count node
                            Dim CountNode As Integer
                            CountNode = 0
                            For Each tn In TrvLoc.Nodes
                                GetParameters(tn)
                                If tn.Checked Then
                                    CountNode += 1
                                End If

                                For Each ti As TreeNode In tn.Nodes
                                    GetParameters(ti)
                                    If ti.Checked Then
                                        CountNode += 1
                                    End If
                                Next ti
                            Next tn

                            Pgr1.Maximum = CountNode
                            Pgr1.Visible = True
                            CountNode = 0
                            ' The second pass repeats the same traversal. Each checked node is
                            ' selected in TrvLoc, TLsvDataLoc is refilled, and its section is
                            ' appended. For example, two checked roots with one checked child each
                            ' give four sections and progress values 1 to 4.
                            For Each t As TreeNode In TrvLoc.Nodes
                                GetParameters(t)
                                If t.Checked Then
                                    TrvLoc.SelectedNode = t
                                    RefrConfData(TrvLoc, TLsvDataLoc)
                                    WriteData(sw, TLsvDataLoc, t)
                                    CountNode += 1
                                    Pgr1.Value = CountNode
                                End If

                                For Each ti As TreeNode In t.Nodes
                                    GetParameters(ti)
                                    If ti.Checked Then
                                        TrvLoc.SelectedNode = ti
                                        RefrConfData(TrvLoc, TLsvDataLoc)
                                        WriteData(sw, TLsvDataLoc, ti)
                                        CountNode += 1
                                        Pgr1.Value = CountNode
                                    End If
                                Next ti
                            Next t
                            ' Restores the progress bar to its idle range and hides it.
                            Pgr1.Value = 0
                            Pgr1.Maximum = 100
                            Pgr1.Visible = False

                            sw.WriteLine("</table>")
                            sw.WriteLine("</body>")
                            sw.WriteLine("</html>")

                            ' Closing the writer flushes buffered text to the file before the
                            ' Using block disposes the stream.
                            sw.Close()
                        End Using
                        Me.Cursor = Cursors.Default
                    End If
                End If
            End Using
        Else
            MsgShow(Me, SNoSave, 2, "")
        End If
    End Sub

    ''' <summary>
    ''' Emits one report section for node t. First comes a centered bold heading row with the node
    ''' text. Then each top-level row of the list becomes a full-width shaded row showing its first
    ''' column, followed by one two-cell row per child holding columns 0 and 1. Only these two list
    ''' levels are written.
    ''' </summary>
    Private Sub WriteData(ByRef Sw As StreamWriter, ByRef TLsvData As TList.TreeListView, t As TreeNode)
        Sw.WriteLine("<tr>")
        Sw.WriteLine("<td colspan=""2"">")
        Sw.WriteLine("<p align=""center""><b><font face=""Arial"" size=""2"">" + Net.WebUtility.HtmlEncode(t.Text) + "</font></b></td>")
        Sw.WriteLine("</tr>")

        Dim n, nx As TList.Node
        For Each n In TLsvData.Nodes
            Sw.WriteLine("<tr>")
            Sw.WriteLine("<td width=""99%"" colspan=""2"" bgcolor=""#F0F8FF"">")
            Sw.WriteLine("<font face=""Arial"" size=""2"">" + Net.WebUtility.HtmlEncode(n.Item(0)) + "</font></td>")
            Sw.WriteLine("</tr>")
            For Each nx In n.Nodes
                Sw.WriteLine("<tr>")
                Sw.WriteLine("<td width=""26%""><font face=""Arial"" size=""2"">" + Net.WebUtility.HtmlEncode(nx.Item(0)) + "</font></td>")
                Sw.WriteLine("<td width=""72%""><font face=""Arial"" size=""2"">" + Net.WebUtility.HtmlEncode(nx.Item(1)) + "</font></td>")
                Sw.WriteLine("</tr>")
            Next
        Next
    End Sub

    ' Activation
    Private Sub MenuItemHelpActivation_Click(sender As System.Object, e As System.EventArgs) Handles MenuItemHelpActivation.Click
        Using fr As New frmActiv()
            fr.ShowDialog(Me)
        End Using
    End Sub
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ''' '
    ' Кнопка текущий компьютер
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub btnCurrComp_Click(sender As System.Object, e As System.EventArgs) Handles btnCurrComp.Click
        ' Both buttons are disabled before the thread starts, so a second configuration read
        ' cannot be started from them meanwhile.
        btnCurrComp.Enabled = False
        btnStart.Enabled = False
        ' nComp is assigned before Start, so it is already set when the new thread begins.
        nComp = "127.0.0.1"
        ThreadGetConf = New System.Threading.Thread(AddressOf Me.GetConf)
        ThreadGetConf.Start()
    End Sub

    Private Delegate Sub HThreadGetConfComplete()
    Private Delegate Sub HThreadLabel(s As String, v As Integer)
    Public Delegate Sub ThreadGetConfCompleteEventHandler()
    Public Delegate Sub ThreadLabelEventHandler(s As String, v As Integer)
End Class
