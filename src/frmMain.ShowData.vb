' Parses text lines into a shared parameter table, ArrPar, then shows each finished section as a
' tree in a TreeListView; the form also runs a clock label, a security dialog and an exit command.
' Rows for one tag are contiguous, and each row holds the tag, section, parameter name, caption
' and current value in columns 0 to 4. SetJPar finds the tag's first row. Section and FillData
' then handle each line in turn, saving values into column 4. ShowData writes the collected
' section out once its start parameter has a value, then clears those values so the next section
' can fill them.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Private Sub Section(ByVal STag As String, ByVal JPar As Integer, ByRef StartNamePar As String, ByRef IStartNamePar As Integer, ByVal Sr As String, ByRef NameSection As String, ByRef NamePar As String, ByRef ValuePar As String, ByRef TLsvData As TList.TreeListView)
        Dim Ai As Integer
        NamePar = "" : ValuePar = ""
        ' A line that contains both section delimiters and Add_B starts a new section, so the
        ' values gathered for the previous section are flushed first. Any other line is split into
        ' a name and a value at Add_S.
        If Sr.IndexOf(Add_S1) > 0 And Sr.IndexOf(Add_S2) > 0 And Sr.IndexOf(Add_B) >= 0 Then
            Call ShowData(JPar, STag, NameSection, IStartNamePar, TLsvData)
            Ai = Sr.IndexOf(Add_S1) + 1
            ' The section name is the text between the two delimiters, with the first delimiter
            ' left out.
            NameSection = Sr.Substring(Ai, Sr.IndexOf(Add_S2) - Ai)
            Call SetStartPar(STag, JPar, NameSection, StartNamePar, IStartNamePar)
        Else
            Ai = Sr.IndexOf(Add_S.ToUpper)
            If Ai >= 0 Then
                NamePar = Sr.Substring(0, Ai)
                ValuePar = Sr.Substring(Ai + Add_S.Length).Trim
            End If
        End If
    End Sub
    Private Sub SetJPar(ByVal STag As String, ByRef JPar As Integer)
        Dim Ai As Integer = 0
        ' The search runs only while JPar is still negative, so the first match found stays fixed
        ' for later lines of the same tag.
        If JPar < 0 Then
            Do Until ArrPar(Ai, 0) = "" Or Ai > MaxLArrPar
                If ArrPar(Ai, 0).ToUpper = STag.ToUpper Then
                    JPar = Ai
                    Exit Do
                End If
                Ai += 1
            Loop
        End If
    End Sub
    Private Sub FillData(ByVal STag As String, ByVal JPar As Integer, ByVal NameSection As String, ByVal NamePar As String, ByVal ValuePar As String, ByVal StartNamePar As String, ByVal IStartNamePar As Integer, ByRef TLsvData As TList.TreeListView)
        Dim Ai As Integer = 0
        If JPar >= 0 And NamePar <> "" Then
            Ai = JPar
            ' The scan stops at an empty tag or at the first row of a different tag, so it only
            ' covers the contiguous block that starts at JPar.
            Do Until ArrPar(Ai, 0) = "" Or Ai > MaxLArrPar Or ArrPar(Ai, 0) <> STag
                If ArrPar(Ai, 1).ToUpper = NameSection.ToUpper And ArrPar(Ai, 2).ToUpper = NamePar.ToUpper Then
                    ' If the slot already holds a value, the same parameter has appeared again, so
                    ' the previous set is flushed as a node before it is overwritten.
                    If ArrPar(Ai, 4) <> "" Then Call ShowData(JPar, STag, NameSection, IStartNamePar, TLsvData)
                    ArrPar(Ai, 4) = ValuePar
                    Exit Do
                End If
                Ai += 1
            Loop
        End If
    End Sub
    Private Sub ShowData(ByVal JPar As Integer, ByVal STag As String, ByVal NameSection As String, ByVal IStartNamePar As Integer, ByRef TLsvData As TList.TreeListView)
        Dim Ai, Aj As Integer
        Dim Node, Node1 As TList.Node
        ' Nothing is shown until the section's start parameter holds a value, so an empty section
        ' adds no node.
        If IStartNamePar >= 0 AndAlso ArrPar(IStartNamePar, 4) <> "" Then
            '--- Добавляем в список коллекты и секции 
            Ai = JPar
            Aj = 0 : Node1 = Nothing
            Do Until ArrPar(Ai, 0) = "" Or Ai > MaxLArrPar Or ArrPar(Ai, 0) <> STag
                ' An empty NameSection matches every row of the tag.
                If IIf(NameSection <> "", NameSection.ToUpper = ArrPar(Ai, 1).ToUpper, True) Then
                    ' The first matching row becomes the parent node and the later rows become its
                    ' children. For example, caption "Port" with value "COM1" gives "Port - COM1",
                    ' and no dash is added if either part is empty.
                    If Aj = 0 Then
                        Node1 = New TList.Node
                        Node1(0) = ArrPar(Ai, 3) + IIf(ArrPar(Ai, 3) <> "" And ArrPar(Ai, 4) <> "", " - ", "") + ArrPar(Ai, 4)
                        Node1.BackColor = Color.FromArgb(240, 248, 255)
                    Else
                        Node = New TList.Node
                        Node(0) = ArrPar(Ai, 3)
                        Node(1) = ArrPar(Ai, 4)
                        Node1.Nodes.Add(Node)
                    End If
                    Aj += 1
                End If
                Ai += 1
            Loop
            If Aj > 0 Then
                TLsvData.Nodes.Add(Node1)
            End If

            '--- Сброс значений (отметяить что данные ранее скопированны)
            Aj = JPar
            Do Until ArrPar(Aj, 0) = "" Or Aj > MaxLArrPar Or ArrPar(Aj, 0) <> STag
                If IIf(NameSection <> "", NameSection.ToUpper = ArrPar(Aj, 1).ToUpper, True) Then
                    ArrPar(Aj, 4) = ""
                End If
                Aj += 1
            Loop
        End If
    End Sub
    Private Sub SetStartPar(ByVal STag As String, ByVal JPar As Integer, ByVal NameSection As String, ByRef StartNamePar As String, ByRef IStartNamePar As Integer)
        Dim Ai As Integer
        StartNamePar = "" : Ai = 0
        If JPar >= 0 Then
            Ai = JPar
            Do Until ArrPar(Ai, 0) = "" Or Ai > MaxLArrPar Or ArrPar(Ai, 0) <> STag
                If ArrPar(Ai, 1).ToUpper = NameSection.ToUpper Then
                    ' A matching row with no parameter name is the section header, so the next row
                    ' is used as the start parameter.
                    If ArrPar(Ai, 2) = "" Then
                        StartNamePar = ArrPar(Ai + 1, 1) & "_" & ArrPar(Ai + 1, 2)
                        IStartNamePar = Ai + 1
                    Else
                        StartNamePar = ArrPar(Ai, 1) & "_" & ArrPar(Ai, 2)
                        IStartNamePar = Ai
                    End If
                    Exit Do
                End If
                Ai = Ai + 1
            Loop
        End If
    End Sub

    Private Sub TimerTime_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerTime.Tick
        Me.lblTime.Text = Format(Now, "HH:mm:ss")
    End Sub
    Private Sub MenuItemSecurityUser_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItemSecurityUser.Click
        Using SecurityForm As New frmSecurity
            Call GetPosCenterParent(SecurityForm, Me)
            SecurityForm.ShowDialog(Me)
        End Using
    End Sub
    Private Sub MenuItemExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemExit.Click
        Close()
    End Sub

End Class
