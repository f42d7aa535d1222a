Imports System.Runtime.InteropServices
Imports System.Management
Imports System.Security.Cryptography
Imports System.IO


Partial Module Module_Main

    ''' <summary>
    ''' Writes a class heading between two blank lines. The prefix pieces and MPath are joined, then
    ''' padded on the right to RecLen with the first character of add_B1. Text already RecLen long
    ''' or longer is written whole, because PadRight never shortens.
    ''' </summary>
    Sub Zag(ByVal MPath As String, ByVal Sw As StreamWriter)
        Dim StrZ1 As String = Add_B & Add_S1 & MPath & Add_S2
        Sw.WriteLine("")
        Sw.WriteLine(StrZ1.PadRight(RecLen, CChar(add_B1)))
        Sw.WriteLine("")
    End Sub

    ''' <summary>
    ''' Collapses each run of spaces to one space by dropping every space that is directly followed
    ''' by another. The last space of a run is the one kept, so "a   b" gives "a b". Tabs and other
    ''' white space pass through unchanged.
    ''' </summary>
    Public Function DelTwoSpace(ByVal S As String) As String
        Dim ch As Char
        Dim Nd As Integer = 0
        Dim chQ As Boolean = True
        Dim S1 As String = ""
        For Each ch In S
            chQ = True
            If ch = " " And Nd + 1 < S.Length Then
                If S.Substring(Nd + 1, 1) = " " Then
                    chQ = False
                End If
            End If

            If chQ Then
                S1 &= ch
            End If
            Nd += 1
        Next
        Return S1
    End Function

    ''' <summary>
    ''' Reads s as hex digits in groups of four, swaps the two halves of each group, then turns
    ''' every two digits into one character through Chr. For example, "4241" is reordered to "4142"
    ''' and gives "AB". If a pair is not valid hex, or a group reads past the end, the exception is
    ''' caught and s is returned unchanged.
    ''' </summary>
    Public Function Conv(ByVal s As String) As String
        Dim i As Integer
        Dim s1 As String = ""
        Dim s2 As String = ""
        Try
            Do While (i + 2) < s.Length
                s1 &= s.Substring(i + 2, 2)
                s1 &= s.Substring(i, 2)
                i += 4
            Loop
            i = 0
            Do While i < s1.Length
                s2 &= Chr(Convert.ToInt32(s1.Substring(i, 2), 16))
                i += 2
            Loop
        Catch ex As Exception
            s2 = s
        End Try
        Return s2
    End Function

    Sub Test(ByVal Arr_File(,) As String, ByVal Arr_FileNew(,) As String, ByRef Arr_GrChanges() As String)
    End Sub

    ''' <summary>
    ''' Places f so that its centre falls on the centre of mf in screen coordinates, with half sizes
    ''' rounded down. If mf's middle maps to screen x 500 and f is 300 wide, f's left edge goes to
    ''' 350. A coordinate that would be negative is set to 10 instead.
    ''' </summary>
    Sub GetPosCenterParent(ByRef f As Form, ByRef mf As Form)
        Dim x As Integer = CInt(Math.Floor(mf.Size.Width / 2.0#))
        Dim y As Integer = CInt(Math.Floor(mf.Size.Height / 2.0#))
        Dim p As Point
        With mf
            p = .PointToScreen(New Drawing.Point(x, y))
            x = CInt(p.X - Math.Floor(f.Size.Width / 2.0#))
            y = CInt(p.Y - Math.Floor(f.Size.Height / 2.0#))
            If x < 0 Then x = 10
            If y < 0 Then y = 10
            f.StartPosition = FormStartPosition.Manual
            f.Location = New Point(x, y)
        End With
    End Sub

    ''' <summary>
    ''' Shows frmMsg as a modal dialog centred over f. It returns the value fMsg.k holds once
    ''' ShowDialog returns, which is the incoming k unless the dialog changes it. That value is read
    ''' before End Using disposes the form.
    ''' </summary>
    Public Function MsgShow(ByRef f As Form, ByVal s1 As String, Optional ByVal k As Integer = 0, Optional ByVal s2 As String = "") As Integer
        Using fMsg As New frmMsg
            fMsg.sMessage = s1
            fMsg.sHeader = s2
            fMsg.k = k
            GetPosCenterParent(fMsg, f)
            fMsg.ShowDialog(f)
            k = fMsg.k
        End Using
        Return k
    End Function

    ''' <summary>
    ''' An empty stored user name means nothing has been saved yet, so SetSettings writes the
    ''' current in-memory values instead of reading any. A stored flag that is not valid Boolean
    ''' text leaves bCurrent as it was.
    ''' </summary>
    Sub GetSettings()
        Dim tt As String
        tt = GetSetting(MyName, MySection, nameUsName, "")
        If tt = "" Then
            SetSettings()
        Else
            tUserName = tt
            tt = GetSetting(MyName, MySection, nameUsPass, "")
            ' The password is stored encrypted for the current user; one stored in plain text
            ' is read as it stands.
            Try
                tPassword = System.Text.Encoding.Unicode.GetString(ProtectedData.Unprotect(Convert.FromBase64String(tt), Nothing, DataProtectionScope.CurrentUser))
            Catch ex As Exception
                tPassword = tt
            End Try

            tt = GetSetting(MyName, MySection, nameCurUser, "")
            Try
                bCurrent = CType(tt, Boolean)
            Catch ex As Exception
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Writes the values in the form GetSettings reads back. The password is stored as Base64 of
    ''' the DPAPI-protected UTF-16 bytes, which only the same Windows user can unprotect. The flag
    ''' is stored as "True" or "False".
    ''' </summary>
    Sub SetSettings()
        SaveSetting(MyName, MySection, nameUsName, tUserName)
        SaveSetting(MyName, MySection, nameUsPass, Convert.ToBase64String(ProtectedData.Protect(System.Text.Encoding.Unicode.GetBytes(tPassword), Nothing, DataProtectionScope.CurrentUser)))
        SaveSetting(MyName, MySection, nameCurUser, bCurrent.ToString)
    End Sub

    ''' <summary>
    ''' Does nothing for an empty tree with no focused node. If no node has focus, the first node
    ''' gets it before the dialog opens. With Left True the dialog is not centred over FMe.
    ''' </summary>
    Public Sub DoTrvListSearch(ByVal TrvList As TList.TreeListView, ByVal FMe As Form, Optional ByVal Left As Boolean = False)
        If Not TrvList.FocusedNode Is Nothing Or TrvList.Nodes.Count > 0 Then
            With TrvList
                If .FocusedNode Is Nothing Then
                    .FocusedNode = .Nodes(0)
                End If
            End With
            Using Fr2 As New frmSearch
                Fr2.TreeListViewF = TrvList
                If Left Then
                Else
                    GetPosCenterParent(Fr2, FMe)
                End If
                Fr2.ShowDialog(FMe)
            End Using

        End If
    End Sub

    ''' <summary>
    ''' The node's Tag, as text, is the key for its checked state. A node with no stored value is
    ''' saved and shown as checked. A stored value that is not valid Boolean text leaves Checked
    ''' unchanged.
    ''' </summary>
    Sub GetParameters(ByRef t As TreeNode)
        Dim tt As String
        tt = GetSetting(MyName, MySectionPar, CStr(t.Tag), "")
        If tt = "" Then
            SaveSetting(MyName, MySectionPar, CStr(t.Tag), CStr(True))
            t.Checked = True
        Else
            Try
                t.Checked = CType(tt, Boolean)
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Returns the part after the last backslash, so "C:\dir\file.txt" gives "file.txt". Text with
    ''' no backslash comes back whole. So does text whose only backslash is its first character,
    ''' because i must be above 0.
    ''' </summary>
    Public Function MakeFN(ByVal f As String) As String
        Dim i As Integer = f.LastIndexOf("\")
        If i > 0 Then
            f = f.Substring(i + 1)
        End If
        Return f
    End Function

    ''' <summary>
    ''' Returns True only when all of these hold: fff, ggg and hhh are not blank, both flag settings
    ''' decrypt to Boolean text, and each flag that is set has its value equal to s_n1 or s_n2. Each
    ''' step runs only while bBad is still False. On success it also sets POwnerAct and PDateAct.
    ''' </summary>
    Public Function reg()
        Dim bBad As Boolean = False
        Dim s_f_d, s_f_Y, s_f_m As String
        Dim s_f_p, s_f_pd, s_f_e As String
        Dim b_pd, b_e As Boolean
        Dim s_f_o As String
        Dim ss As String
        Dim ss1 As String

        Dim Des3 As New Simple3Des(N_VerAct) ' ключ

        s_f_Y = ""
        s_f_m = ""
        s_f_d = ""

        s_f_p = ""
        s_f_pd = ""
        s_f_e = ""

        s_f_o = ""

        b_pd = False
        b_e = False

        ss = ""
        ss1 = ""

        If My.Settings.fff.Trim = "" Then bBad = True
        If My.Settings.ggg.Trim = "" Then bBad = True
        If My.Settings.hhh.Trim = "" Then bBad = True

        If Not bBad Then
            Try
                ' DecryptData returns empty text instead of throwing on failure, so a bad flag
                ' setting makes the Boolean conversion below fail and sets bBad.
                s_f_d = Des3.DecryptData(My.Settings.iii)
                s_f_Y = Des3.DecryptData(My.Settings.aaa)

                s_f_p = Des3.DecryptData(My.Settings.bbb)
                s_f_pd = Des3.DecryptData(My.Settings.ccc)
                s_f_e = Des3.DecryptData(My.Settings.ddd)

                s_f_m = Des3.DecryptData(My.Settings.eee)

                s_f_o = Des3.DecryptData(My.Settings.fff)

                ss = Des3.DecryptData(My.Settings.ggg)
                ss1 = Des3.DecryptData(My.Settings.hhh)


                Try
                    b_pd = CType(s_f_pd, Boolean)
                Catch ex As Exception
                    bBad = True
                End Try

                Try
                    b_e = CType(s_f_e, Boolean)
                Catch ex As Exception
                    bBad = True
                End Try
            Catch ex As CryptographicException
                bBad = True
            End Try
        End If

        If Not bBad Then
            ' Each comparison applies only when its flag is True. With both flags False, any s_f_Y
            ' and s_f_p are accepted.
            If b_pd Then
                If s_f_Y <> s_n1 Then
                    bBad = True
                End If
            End If
        End If

        If Not bBad Then
            If b_e Then
                If s_f_p <> s_n2 Then
                    bBad = True
                End If
            End If
        End If

        If Not bBad Then
            POwnerAct = s_f_m
            Try
                ' The year comes from ss1, the month from ss and the day from s_f_o. A non-numeric
                ' part or an impossible date, such as month 13, empties PDateAct but does not make
                ' the result False.
                Dim sd As New Date(CType(ss1, Integer), CType(ss, Integer), CType(s_f_o, Integer))
                Dim sd1 As New Date
                sd1 = sd
                PDateAct = sd1.ToShortDateString
            Catch ex As Exception
                PDateAct = ""
            End Try
        End If

        Return Not bBad

    End Function

    ''' <summary>
    ''' Checks the slots parameter_1 to parameter_qc in order. It returns True on a match, and also
    ''' as soon as it meets an empty slot before any match. It returns False only when every slot
    ''' holds another value, or when qc is below 1.
    ''' </summary>
    Function GetParameter(ByVal v As String) As Boolean
        Dim i As Integer
        Dim s As String
        For i = 1 To qc
            s = GetSetting(MyName, MySectionPar, "parameter_" & i.ToString, "")
            If s <> "" Then
                If s = v Then Return True
            Else
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' The first pass returns on a match, even after an empty slot has been seen. Only when v is
    ''' absent and some slot is empty does the second pass write v into the first empty slot. When
    ''' all qc slots hold other values, v is not saved.
    ''' </summary>
    Sub SaveParameter(ByVal v As String)
        Dim i As Integer
        Dim b As Boolean = False
        Dim s As String
        For i = 1 To qc
            s = GetSetting(MyName, MySectionPar, "parameter_" & i.ToString, "")
            If s <> "" Then
                If s = v Then Exit Sub
            Else
                b = True
            End If
        Next
        If b Then
            For i = 1 To qc
                s = GetSetting(MyName, MySectionPar, "parameter_" & i.ToString, "")
                If s = "" Then
                    SaveSetting(MyName, MySectionPar, "parameter_" & i.ToString, v)
                    Exit Sub
                End If
            Next
        End If
    End Sub


#Region " Classes "

    ''' <summary>
    ''' Every field starts as empty text except FeatureSupport, which starts as Nothing.
    ''' </summary>
    Public Class Monitor
        Public Name As String = ""
        Public MonitorManufacturer As String = ""
        Public ScreenHeight As String = ""
        Public ScreenWidth As String = ""
        Public MonitorID As String = ""
        Public SerialNumber As String = ""
        Public ProductSerialNumber As String = ""
        Public ManufactureDate As String = ""
        Public Version As String = ""
        Public VideoInput As String = ""
        Public ScreenSize As String = ""
        Public Gamma As String = ""
        Public FeatureSupport As String
        Public VerticalRate As String = ""
        Public HorizontalRate As String = ""
        Public MaxPixelClock As String = ""
        Public MaxResolution As String = ""
        Public AspectRatio As String = ""
        Public Timings As String = ""
    End Class

    Public Class Timing
        Public HPixels As Integer = 0
        Public VPixels As Integer = 0
        Public AspectRatio As String = ""
        Public RefreshRate As Integer = 0
    End Class

    Public Class RUpdate
        Public Name As String = ""
        Public Version As String = ""
        Public Vendor As String = ""
        Public InstallDate As Date
        Public Help As String = ""
        Public Location As String = ""
        Public Source As String = ""
        Public Uninstall As String = ""
        Public Size As String = ""
        Public Update As String = ""
        Public Language As String = ""
        Public ClassGuid As String = ""
        Public NeedUpdate As String = ""
        Public ServiceState As String = ""
        Public ServiceName As String = ""
    End Class

    Public Class ProdKey
        Public ClassGuid, ProductKey, ProductID As String
        Public Sub New(ByVal ClassGuid1 As String, ByVal ProductKey1 As String, ByVal ProductID1 As String)
            Me.ClassGuid = ClassGuid1
            Me.ProductKey = ProductKey1
            Me.ProductID = ProductID1
        End Sub
    End Class

    Public Class MNamesFields
        Public MColumnWidth As Integer
        Public MColumnFont As System.Drawing.Font
        Public MHeaderText, MDataName, MAlignment As String
        Public Sub New(ByVal MColumnWidth1 As Integer, ByVal MColumnFont1 As System.Drawing.Font, ByVal MHeaderText1 As String, ByVal MDataName1 As String, ByVal MAlignment1 As String)
            Me.MColumnWidth = MColumnWidth1
            Me.MColumnFont = MColumnFont1
            Me.MHeaderText = MHeaderText1
            Me.MDataName = MDataName1
            Me.MAlignment = MAlignment1
        End Sub
    End Class

    Public Class NTag
        Public KodTable As Long
        Public AddUser As String
        Public Sub New(ByVal KodTable1 As Long, ByVal AddUser1 As String)
            Me.KodTable = KodTable1
            Me.AddUser = AddUser1
        End Sub
    End Class

#End Region

    ''' <summary>
    ''' Encrypts and decrypts text with Triple DES. The key and IV are derived from text through
    ''' SHA-1, so two instances built from the same key text decrypt each other's output.
    ''' </summary>
    Public NotInheritable Class Simple3Des
        Private TripleDes As New TripleDESCryptoServiceProvider
        ''' <summary>
        ''' SHA-1 gives 20 bytes, which ReDim Preserve then resizes to length. For the 24-byte key,
        ''' four zero bytes are appended. For the 8-byte IV, only the first 8 hash bytes remain.
        ''' </summary>
        Private Function TruncateHash( _
            ByVal key As String, _
            ByVal length As Integer) As Byte()

            Dim sha1 As New SHA1CryptoServiceProvider

            ' Hash the key.  
            Dim keyBytes() As Byte = _
                System.Text.Encoding.Unicode.GetBytes(key)
            Dim hash() As Byte = sha1.ComputeHash(keyBytes)

            ' Truncate or pad the hash.  
            ReDim Preserve hash(length - 1)
            Return hash
        End Function
        Sub New(ByVal key As String)
            ' Initialize the crypto provider.
            TripleDes.Key = TruncateHash(key, TripleDes.KeySize \ 8)
            TripleDes.IV = TruncateHash("", TripleDes.BlockSize \ 8)
        End Sub

        ''' <summary>
        ''' Input is taken as UTF-16 text and output is Base64, and DecryptData reverses both steps.
        ''' </summary>
        Public Function EncryptData( _
            ByVal plaintext As String) As String

            ' Convert the plaintext string to a byte array.  
            Dim plaintextBytes() As Byte = _
                System.Text.Encoding.Unicode.GetBytes(plaintext)

            ' Create the stream.
            Dim ms As New System.IO.MemoryStream
            ' Create the encoder to write to the stream.
            Dim encStream As New CryptoStream(ms, _
                TripleDes.CreateEncryptor(), _
                System.Security.Cryptography.CryptoStreamMode.Write)

            ' Use the crypto stream to write the byte array to the stream.
            encStream.Write(plaintextBytes, 0, plaintextBytes.Length)
            encStream.FlushFinalBlock()

            ' Convert the encrypted stream to a printable string.
            Return Convert.ToBase64String(ms.ToArray)
        End Function

        ''' <summary>
        ''' Any failure, such as text that is not Base64, a wrong key or bad padding, returns empty
        ''' text instead of throwing.
        ''' </summary>
        Public Function DecryptData( _
            ByVal encryptedtext As String) As String
            Try

                ' Convert the encrypted text string to a byte array.  
                Dim encryptedBytes() As Byte = Convert.FromBase64String(encryptedtext)

                ' Create the stream.  
                Dim ms As New System.IO.MemoryStream
                ' Create the decoder to write to the stream.  
                Dim decStream As New CryptoStream(ms, _
                    TripleDes.CreateDecryptor(), _
                    System.Security.Cryptography.CryptoStreamMode.Write)

                ' Use the crypto stream to write the byte array to the stream.  
                decStream.Write(encryptedBytes, 0, encryptedBytes.Length)
                decStream.FlushFinalBlock()

                ' Convert the plaintext stream to a string.  
                Return System.Text.Encoding.Unicode.GetString(ms.ToArray)
            Catch ex As Exception
                Return ""
            End Try

        End Function
    End Class

End Module
