Imports System.Resources
Imports System.Security.Cryptography

Public Class frmActiv
    Inherits Parent
    ''' <summary>
    ''' Russian default texts for dialogs and messages; Init_Comp replaces them with English ones
    ''' when Lang is "2", which is why they are mutable fields.
    ''' </summary>
    Private s1 As String = "Сохранение файла для генерации ключа"
    Private s3 As String = "Укажите файл ключа"
    Private s4 As String = "Файл ключа не найден."
    Private s5 As String = "Файл ключа не подходит."
    Private s6 As String = "Активация прошла успешно."
    Private s7 As String = "Активация не выполнена."

    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        Init_Comp()
    End Sub

    Private Sub Init_Comp()
        If Lang = "2" Then
            Me.Text = "Activation"
            s1 = "Record of a file for generation of a key"
            s3 = "Choose a file of a key"
            s4 = "The file of a key is not found."
            s5 = "The file of a key is not recognized."
            s6 = "Activation is executed successfully."
            s7 = "Activation is not successful."

            Label1.Text = "To create a file for generation of a key"
            Label2.Text = "To execute activation of the program"
        End If

        ' Only the controls directly in Me.Controls are enumerated, so controls nested inside a
        ' container on this form do not get the Escape handler.
        AddHandler Me.KeyDown, AddressOf HandlKey
        For Each c As Control In Me.Controls
            AddHandler c.KeyDown, AddressOf HandlKey
        Next

    End Sub

    ''' <summary>
    ''' Bound to the form and its direct child controls, so Escape closes the window wherever the
    ''' focus is among them; any other key is ignored.
    ''' </summary>
    Private Sub HandlKey(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub

    ''' <summary>
    ''' Writes the request file from which a key is made: two resources, "a" and "b", holding s_n1
    ''' and s_n2 encrypted. Cancelling the dialog or leaving the name empty writes nothing.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim sdlg As New SaveFileDialog
        sdlg.Filter = "SGR file|*.sgr"
        sdlg.Title = s1
        sdlg.FileName = "ForKey"
        If sdlg.ShowDialog() = Windows.Forms.DialogResult.OK AndAlso sdlg.FileName <> "" Then
            Dim RW As IResourceWriter
            Dim c_A As String
            Dim c_B As String
            ' Built with the same N_VerAct argument as the instance in Button2_Click, so data
            ' written here and key files read there go through one cipher setup.
            Dim mdes As New Simple3Des(N_VerAct)
            c_A = mdes.EncryptData(s_n1)
            c_B = mdes.EncryptData(s_n2)
            ' ResourceWriter creates or overwrites the chosen file; the resources reach the disk
            ' only when Close runs.
            RW = New ResourceWriter(sdlg.FileName)
            RW.AddResource("a", c_A)
            RW.AddResource("b", c_B)
            RW.Close()
        End If
    End Sub

    ''' <summary>
    ''' Activation runs as a chain of checks: read and decrypt the key file, ask for a password,
    ''' show the license agreement, parse two flags and compare the bound values. flsh is the single
    ''' failure flag, and once it is set every later step is skipped and only s7 is shown.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim s_a1 As String = ""
        Dim s_b1 As String = ""
        Dim s_c1 As String = ""
        Dim s_d1 As String = ""
        Dim s_e1 As String = ""
        Dim s_f1 As String = ""
        Dim s_g1 As String = ""
        Dim s_ci1 As String = ""
        Dim s_h1 As String = ""
        Dim Fl_ZT As Boolean = False
        Dim Fl_BZT As Boolean = False
        Dim ofdlg As New OpenFileDialog

        ofdlg.Filter = "SGR file|*.sgr|SGM file|*.sgm"
        ofdlg.Title = s3
        ofdlg.FileName = "Key"
        ' The dialog result is not checked; success depends only on whether FileName then names an
        ' existing file.
        ofdlg.ShowDialog()

        Dim flsh As Boolean = False

        Dim mdes As New Simple3Des(N_VerAct)
        If ofdlg.FileName <> "" And System.IO.File.Exists(ofdlg.FileName) Then
            Dim RR As ResourceReader = Nothing
            Try
                ' A file that is no resource file at all is refused like a damaged one.
                RR = New ResourceReader(ofdlg.FileName)
                ' Entries are mapped by name: i1 to s_a1, a1 to s_b1, b1 to s_c1, c1 to s_d1, d1
                ' to s_e1, e1 to s_f1, f1 to s_g1, g1 to s_ci1, h1 to s_h1. Any name that is
                ' absent leaves its variable empty.
                Dim des As IDictionaryEnumerator = RR.GetEnumerator
                While des.MoveNext
                    Select Case des.Key
                        Case "i1"
                            ' A value that will not decrypt sets flsh, and the loop stops right
                            ' after this entry.
                            Try
                                s_a1 = mdes.DecryptData(CType(des.Value, String))
                            Catch ex As System.Security.Cryptography.CryptographicException
                                flsh = True
                            End Try
                        Case "a1"
                            Try
                                s_b1 = mdes.DecryptData(CType(des.Value, String))
                            Catch ex As System.Security.Cryptography.CryptographicException
                                flsh = True
                            End Try
                        Case "b1"
                            Try
                                s_c1 = mdes.DecryptData(CType(des.Value, String))
                            Catch ex As System.Security.Cryptography.CryptographicException
                                flsh = True
                            End Try
                        Case "c1"
                            Try
                                s_d1 = mdes.DecryptData(CType(des.Value, String))
                            Catch ex As System.Security.Cryptography.CryptographicException
                                flsh = True
                            End Try
                        Case "d1"
                            Try
                                s_e1 = mdes.DecryptData(CType(des.Value, String))
                            Catch ex As System.Security.Cryptography.CryptographicException
                                flsh = True
                            End Try
                        Case "e1"
                            Try
                                s_f1 = mdes.DecryptData(CType(des.Value, String))
                            Catch ex As System.Security.Cryptography.CryptographicException
                                flsh = True
                            End Try
                        Case "f1"
                            Try
                                s_g1 = mdes.DecryptData(CType(des.Value, String))
                            Catch ex As System.Security.Cryptography.CryptographicException
                                flsh = True
                            End Try
                        Case "g1"
                            Try
                                s_ci1 = mdes.DecryptData(CType(des.Value, String))
                            Catch ex As System.Security.Cryptography.CryptographicException
                                flsh = True
                            End Try
                        Case "h1"
                            Try
                                s_h1 = mdes.DecryptData(CType(des.Value, String))
                            Catch ex As System.Security.Cryptography.CryptographicException
                                flsh = True
                            End Try
                        Case Else
                            ' Other names containing "a1" or "b1" are taken as further candidates
                            ' for s_b1 or s_c1. They are decrypted only while the value held so
                            ' far differs from s_n1 or s_n2, so a matching value is kept whatever
                            ' the entry order. A name containing both goes to s_b1, because "a1"
                            ' is tested first.
                            If des.Key.ToString.IndexOf("a1") >= 0 Then
                                Try
                                    If s_b1 <> s_n1 Then
                                        s_b1 = mdes.DecryptData(CType(des.Value, String))
                                    End If
                                Catch ex As System.Security.Cryptography.CryptographicException
                                    flsh = True
                                End Try
                            ElseIf des.Key.ToString.IndexOf("b1") >= 0 Then
                                Try
                                    If s_c1 <> s_n2 Then
                                        s_c1 = mdes.DecryptData(CType(des.Value, String))
                                    End If
                                Catch ex As System.Security.Cryptography.CryptographicException
                                    flsh = True
                                End Try
                            End If
                    End Select
                    If flsh Then Exit While
                End While
            Catch ex As Exception
                flsh = True
            End Try
            ' проверка ключей
            If Not flsh AndAlso s_a1 <> "" Then
                OkOperation = False
                Dim frm_password As New frmPassword
                frm_password.passF = s_a1
                frm_password.ShowDialog(Me)
                If OkOperation = False Then flsh = True
            End If
            ' frmAgree sets OkOperation to True only when its license file exists and the user
            ' accepts.
            If Not flsh Then
                OkOperation = False
                Me.Refresh()
                Dim frm_agree As New frmAgree
                frm_agree.ShowDialog(Me)
                Me.Refresh()
                If OkOperation = False Then flsh = True
            End If

            If Not flsh Then
                Try
                    ' The decrypted c1 text must convert to Boolean; an empty string, for example
                    ' when c1 was absent, throws and fails activation.
                    Fl_ZT = CType(s_d1, Boolean)
                Catch ex As Exception
                    flsh = True
                End Try
            End If

            If Not flsh Then
                Try
                    Fl_BZT = CType(s_e1, Boolean)
                Catch ex As Exception
                    flsh = True
                End Try
            End If
            'проверка ключей CheckLic()
            If Not flsh Then
                ' With the c1 flag True, the decrypted a1 must equal s_n1, which ties the key to
                ' the request made by Button1_Click. The d1 flag does the same for b1 and s_n2.
                ' With both flags False, no such match is required. Failing here shows s5 now and
                ' s7 later.
                If Fl_ZT AndAlso s_b1 <> s_n1 Then
                    flsh = True
                    MsgShow(Me, s5, 2, sAttention)
                End If
            End If
            If Not flsh Then
                If Fl_BZT AndAlso s_c1 <> s_n2 Then
                    flsh = True
                    MsgShow(Me, s5, 2, sAttention)
                End If
            End If
            ' All nine values, empty ones included, are encrypted again with the same mdes and
            ' stored in the settings, and Save writes them out.
            If Not flsh Then
                'Сохраняем настройки

                My.Settings.iii = mdes.EncryptData(s_a1)
                My.Settings.aaa = mdes.EncryptData(s_b1)
                My.Settings.bbb = mdes.EncryptData(s_c1)
                My.Settings.ccc = mdes.EncryptData(s_d1)
                My.Settings.ddd = mdes.EncryptData(s_e1)
                My.Settings.eee = mdes.EncryptData(s_f1)
                My.Settings.fff = mdes.EncryptData(s_g1)
                My.Settings.ggg = mdes.EncryptData(s_ci1)
                My.Settings.hhh = mdes.EncryptData(s_h1)
                My.Settings.Save()

            End If
            ' RR is closed only on this path, because the Else branch never opens a reader.
            If RR IsNot Nothing Then RR.Close()
        Else
            ' No file name was given, or the file does not exist.
            flsh = True

        End If
        If flsh Then
            MsgShow(Me, s7, 2, sAttention)
        Else
            MsgShow(Me, s6, 0, sAttention)
            ' Since bool_reg is set True just above, the caption update below always takes the
            ' owner-name branch on this path.
            bool_reg = True
            POwnerAct = s_f1 '' Владелец лицензии
            Try
                ' The date is built as year from h1, month from g1 and day from f1. Empty or
                ' out-of-range values throw, the error is swallowed, PDateAct stays unchanged and
                ' activation still counts as successful.
                Dim dat As New Date(CType(s_h1, Integer), CType(s_ci1, Integer), CType(s_g1, Integer))
                Dim dv As Date
                dv = dat
                PDateAct = dv.ToShortDateString '' Дата активации
            Catch ex As Exception

            End Try
            If Owner IsNot Nothing Then
                If bool_reg = False Then
                    Owner.Text = sName + sTrial
                Else
                    Owner.Text = sName + sHyphen + POwnerAct
                End If
            End If
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Process.Start hands the label text to the shell, which opens it with the default handler.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        System.Diagnostics.Process.Start(LinkLabel1.Text)
    End Sub
End Class
