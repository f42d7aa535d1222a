Imports System.Drawing
Imports System.Reflection
Imports KeeperConf

''' <summary>Jobs 4, 7, 8 and 9: the tree-list of the main window, its rows, the properties
''' dialog, the search and select all.</summary>
Public Class TreeListTests

    ''' <summary>Gives the tree-list a mouse press or a key, as its window would.</summary>
    Private Sub Send(ByVal t As TList.TreeListView, ByVal handler As String, ByVal e As EventArgs)
        ' OnMouseDown and OnKeyDown are protected, so they are reached by reflection;
        ' MethodInfo.Invoke dispatches virtually, so the tree-list's own override runs.
        GetType(Control).GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(t, {e})
    End Sub

    ''' <summary>A left click on the shown row i (0 is the first row under the column header).</summary>
    Private Sub ClickRow(ByVal t As TList.TreeListView, ByVal i As Integer)
        ' The header takes the first ItemHeight pixels, so row i starts at (i + 1) * ItemHeight
        ' and the +2 lands inside it; with an item height of 18, row 5 gives y = 110, inside 108
        ' to 125.
        Send(t, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 40, (i + 1) * t.RowOptions.ItemHeight + 2, 0))
    End Sub

    <Fact>
    Public Sub SelectedGroupShowsItsSectionsAndParametersShadingTheSectionRows()
        Ui.Run(Sub()
                   ' services.cfk is saved as this computer's report before the window opens, so
                   ' it is what the window shows.
                   Dim f As frmMain = Ui.OpenMain("services.cfk")
                   Dim rows = Ui.Group(f, "service")
                   Assert.Equal({"Dhcp", "Eventlog", "Fax", "Spooler", "W32Time", "WSearch"}, rows.Select(Function(n) n(0)).ToArray())
                   Assert.Equal("Print Spooler", Ui.Value(rows, "Spooler", "display name"))
                   Assert.Equal("spoolsv.exe", Ui.Value(rows, "Spooler", "path name"))
                   ' The first row is the Dhcp section, shaded; the second its first parameter.
                   Using b As New Bitmap(f.TLsvData.Width, f.TLsvData.Height)
                       f.TLsvData.DrawToBitmap(b, New Rectangle(0, 0, b.Width, b.Height))
                       ' Points 27 and 45 are the middles of the first and second rows, assuming a
                       ' header and rows of 18 pixels; section rows get the light shade, parameter
                       ' rows the window colour.
                       Assert.Equal(Color.FromArgb(240, 248, 255).ToArgb, b.GetPixel(300, 18 + 9).ToArgb)
                       Assert.Equal(SystemColors.Window.ToArgb, b.GetPixel(300, 36 + 9).ToArgb)
                   End Using
                   ' A column converts to the constructor call that the designer writes for it.
                   Dim column As TList.TreeListColumn = f.TLsvData.Columns(1)
                   ' The column's type converter yields an InstanceDescriptor, and invoking it
                   ' builds a new column; equal Fieldname and Caption show that the constructor
                   ' call carries both.
                   Dim made = CType(CType(ComponentModel.TypeDescriptor.GetConverter(column).ConvertTo(column, GetType(ComponentModel.Design.Serialization.InstanceDescriptor)), ComponentModel.Design.Serialization.InstanceDescriptor).Invoke(), TList.TreeListColumn)
                   Assert.Equal({column.Fieldname, column.Caption}, {made.Fieldname, made.Caption})
               End Sub)
    End Sub

    <Fact>
    Public Sub F4OpensPropertiesOfTheRowClickedThenMovedToWithDown()
        Ui.Run(Sub()
                   Dim f As frmMain = Ui.OpenMain("sample.cfk")
                   Dim shown As String = ""
                   ' Row 5 counts child rows as shown, so it is the "user name" parameter.
                   ClickRow(f.TLsvData, 5)
                   Assert.Equal("user name", f.TLsvData.FocusedNode(0))
                   ' Down moves the focus to the next shown row, the "domain" parameter.
                   Send(f.TLsvData, "OnKeyDown", New KeyEventArgs(Keys.Down))
                   Ui.Answer(Of frmParameterModi)(Sub(p)
                                                      shown = p.txtPar.Text & "=" & p.txtValue.Text
                                                      p.Close()
                                                  End Sub)
                   ' &H100 is WM_KEYDOWN; F4 is handled in PreProcessMessage, so it is sent there
                   ' rather than through OnKeyDown.
                   f.TLsvData.PreProcessMessage(Message.Create(f.TLsvData.Handle, &H100, New IntPtr(Keys.F4), IntPtr.Zero))
                   Assert.Equal("domain=WORKGROUP", shown)
                   ' After the click and the move, the selection holds only the focused row.
                   Assert.Equal({f.TLsvData.FocusedNode}, f.TLsvData.NodesSelection.ToArray())
               End Sub)
    End Sub

    <Fact>
    Public Sub SearchFindsTheNextMatchingRowAfterTheFocusedOneAndScrollsToIt()
        Ui.Run(Sub()
                   Dim f As frmMain = Ui.OpenMain("services.cfk")
                   ' A row focused in another group does not carry over: the search starts at
                   ' the first row, whose text fills the search box.
                   ClickRow(f.TLsvData, 2)
                   Dim rows = Ui.Group(f, "service")
                   Dim found As New List(Of String)
                   Ui.Answer(Of frmSearch)(Sub(s)
                                               ' The first entry records the text the search box
                                               ' opened with.
                                               found.Add(s.txtSearch.Text)
                                               s.txtSearch.Text = "path name"
                                               For i As Integer = 1 To 2
                                                   ' The first search finds the Dhcp section's "path
                                                   ' name"; the second starts after that focused row
                                                   ' and finds Eventlog's.
                                                   s.btnSearch.PerformClick()
                                                   found.Add(f.TLsvData.FocusedNode.Parent(0))
                                               Next
                                               ' Lower case still finds the WSearch row, so
                                               ' matching ignores case.
                                               s.txtSearch.Text = "wsearch"
                                               s.btnSearch.PerformClick()
                                               s.Close()
                                           End Sub)
                   f.MenuItemSearchTLsvData.PerformClick()
                   Assert.Equal({"Dhcp", "Dhcp", "Eventlog"}, found)
                   ' rows(5) is the WSearch section, the sixth top row of the group.
                   Assert.Same(rows(5), f.TLsvData.FocusedNode)
                   ' WSearch is row 60 of 72: the rows shown end with it or go past it.
                   Dim bar As VScrollBar = f.TLsvData.Controls.OfType(Of VScrollBar).Single()
                   ' Rows of 18 pixels that fit below the 18-pixel header; at a client height of
                   ' 400, page = (400 - 18) \ 18 = 21.
                   Dim page As Integer = (f.TLsvData.ClientSize.Height - 18) \ 18
                   ' bar.Value is the first shown row, so with page 21 it must lie between 40 and
                   ' 60.
                   Assert.InRange(60 - bar.Value, 0, page - 1)
               End Sub)
    End Sub

    <Fact>
    Public Sub SearchSaysSoWhenTheTextIsEmptyOrNotFound()
        Ui.Run(Sub()
                   Dim f As frmMain = Ui.OpenMain("sample.cfk")
                   Dim texts As New List(Of String)
                   Ui.Answer(Of frmSearch)(Sub(s)
                                               For Each text As String In {"", "no such row"}
                                                   s.txtSearch.Text = text
                                                   ' One message box opens over the search dialog per
                                                   ' click, so an answer is queued before each click;
                                                   ' answering the newest dialog first clears the
                                                   ' message box before the search dialog.
                                                   Ui.AnswerMessage(texts)
                                                   s.btnSearch.PerformClick()
                                               Next
                                               s.Close()
                                           End Sub)
                   f.MenuItemSearchTLsvData.PerformClick()
                   ' An empty search text and a text with no match each give their own message.
                   Assert.Equal({"Enter value for search", "Data isn't found"}, texts)
               End Sub)
    End Sub

    <Fact>
    Public Sub SelectAllSelectsEveryRow()
        Ui.Run(Sub()
                   Dim f As frmMain = Ui.OpenMain("sample.cfk")
                   f.MenuItemSelectAllTLsvData.PerformClick()
                   ' Each top row followed by its child rows in the order shown; Assert.Equal
                   ' compares arrays in order, so the selection must list rows in that same order.
                   Dim all = f.TLsvData.Nodes.SelectMany(Function(n) {n}.Concat(n.Nodes)).ToArray()
                   Assert.Equal(all, f.TLsvData.NodesSelection.ToArray())
               End Sub)
    End Sub

End Class
