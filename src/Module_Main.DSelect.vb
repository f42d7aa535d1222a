Imports System.IO

Partial Module Module_Main

    ''' <summary>
    ''' Writes, as D does, the instances of the class at MPath that meet the WQL Condition (all of
    ''' them when it is empty), all sharing one r flag that starts False; any error is swallowed.
    ''' </summary>
    Public Sub DSelect(ByVal IPComp As String, ByVal Scope As Management.ManagementScope, ByVal MPath As String, ByVal Arr() As String, ByRef Sw As StreamWriter, ByVal Condition As String, ByRef FValue As Boolean, ByVal F As FileInfo, ByVal RegistryScope As Management.ManagementScope, ByRef SystemType As String, ByRef WinVer As String, ByRef AutoUpdateState As String, ByRef FirewallState As String, ByRef WinDefendState As String, ByRef DefenderWorking As String, ByRef LAntiVirus As List(Of RUpdate), ByRef LstCDDVD As List(Of String), ByRef LstFloppy As List(Of String), ByRef LstModem As List(Of String))
        ' Created once per call, so it starts False for each query. The same variable is handed to
        ' WriteValue for every instance the query returns.
        Dim r As Boolean = False
        Try
            ' SelectQuery with a class name and a condition selects all properties of MPath and
            ' uses Condition as the WHERE part. An empty Condition leaves out the WHERE part, so
            ' every instance is returned. The query does not run until Get is enumerated below, so
            ' a bad class name, a bad condition or a failed connection shows up inside the loop.
            Dim Searcher As New Management.ManagementObjectSearcher(Scope, New Management.SelectQuery(MPath, Condition))

            Dim S As Management.ManagementObject

            ' Instances are passed on in the order WMI returns them. If an error is raised part
            ' way through, the loop stops. Whatever WriteValue has already done for earlier
            ' instances is kept, and the remaining instances are dropped without notice.
            For Each S In Searcher.Get
                WriteValue(Arr, S, IPComp, MPath, r, Sw, FValue, F, RegistryScope, SystemType, WinVer, AutoUpdateState, FirewallState, WinDefendState, DefenderWorking, LAntiVirus, LstCDDVD, LstFloppy, LstModem)

            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The values in order, joined by ", "; empty for Nothing.
    ''' </summary>
    Public Function ArrayToString(ByVal Arr As Object()) As String
        ' Starting from empty text lets the separator test below tell the first item from the
        ' rest.
        Dim str As String = ""
        ' A Nothing array gives empty text, the same result as an array with no elements.
        If Arr Is Nothing = False Then
            For Each buff As Object In Arr
                ' The separator is added only when str already holds text, so {1, 2, 3} gives "1,
                ' 2, 3". The test looks at the text, not the position, so an element whose text is
                ' empty adds nothing and also holds off the next separator: {"", "a"} gives "a".
                ' Every element must be non-Nothing, because ToString is called on it.
                str = str + IIf(str <> "", ", ", "") + buff.ToString
            Next
        End If
        Return str
    End Function

    ''' <summary>
    ''' Turns the AdminPasswordStatus, DomainRole and WakeUpType codes into names. Unknown codes
    ''' stay numeric.
    ''' </summary>
    Private Sub Convert_Win32_ComputerSystem(ByVal MPath As String, ByVal S As String, ByRef S1 As String)
        ' Like the other converters, it acts only when MPath names its own class, so the caller
        ' can pass every property of every class through all the converters in turn. Codes match
        ' as exact decimal text: "3" matches, but "03" or " 3" does not and is kept as it came.
        If MPath = "Win32_ComputerSystem" Then
            Select Case S
                ' Each of the four codes 0 to 3 maps to one fixed name, so "1" becomes "Enabled".
                Case "AdminPasswordStatus"
                    Select Case S1
                        Case "0" : S1 = "Disabled"
                        Case "1" : S1 = "Enabled"
                        Case "2" : S1 = "Not Implemented"
                        Case "3" : S1 = "Unknown"
                    End Select

                ' Zero is a valid role and is named, so "0" becomes "Standalone Workstation" and
                ' "3" becomes "Member Server".
                Case "DomainRole"
                    Select Case S1
                        Case "0" : S1 = "Standalone Workstation"
                        Case "1" : S1 = "Member Workstation"
                        Case "2" : S1 = "Standalone Server"
                        Case "3" : S1 = "Member Server"
                        Case "4" : S1 = "Backup Domain Controller"
                        Case "5" : S1 = "Primary Domain Controller"
                    End Select

                ' Only codes 0 to 8 are named. A code of 9 or more, or a negative one, matches no
                ' case.
                Case "WakeUpType"
                    Select Case S1
                        Case "0" : S1 = "Reserved"
                        Case "1" : S1 = "Other"
                        Case "2" : S1 = "Unknown"
                        Case "3" : S1 = "APM Timer"
                        Case "4" : S1 = "Modem Ring"
                        Case "5" : S1 = "LAN Remote"
                        Case "6" : S1 = "Power Switch"
                        Case "7" : S1 = "PCI PME#"
                        Case "8" : S1 = "AC Power Restored"
                    End Select
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Turns the Architecture, ProcessorType, UpgradeMethod and CpuStatus codes into names. Unknown
    ''' codes stay numeric.
    ''' </summary>
    Private Sub Convert_Win32_Processor(ByVal MPath As String, ByVal S As String, ByRef S1 As String)
        ' The four tables below are independent, so a property name that is not listed leaves S1
        ' untouched.
        If MPath = "Win32_Processor" Then
            Select Case S
                ' Codes 4, 7, 8, 10 and 11 are not used.
                Case "Architecture"
                    Select Case S1
                        Case "0" : S1 = "x86"
                        Case "1" : S1 = "MIPS"
                        Case "2" : S1 = "Alpha"
                        Case "3" : S1 = "PowerPC"
                        Case "5" : S1 = "ARM"
                        Case "6" : S1 = "ia64"
                        ' For example, "9" becomes "x64" and "12" becomes "ARM64", while a skipped
                        ' code such as "4" stays "4".
                        Case "9" : S1 = "x64"
                        Case "12" : S1 = "ARM64"
                    End Select

                ' Codes start at 1, so "0" is not named here and stays "0".
                Case "ProcessorType"
                    Select Case S1
                        Case "1" : S1 = "Other"
                        Case "2" : S1 = "Unknown"
                        Case "3" : S1 = "Central Processor"
                        Case "4" : S1 = "Math Processor"
                        Case "5" : S1 = "DSP Processor"
                        Case "6" : S1 = "Video Processor"
                    End Select

                ' The socket codes follow SMBIOS; newer sockets than SP3r2 stay numeric.
                Case "UpgradeMethod"
                    Select Case S1
                        Case "1" : S1 = "Other"
                        Case "2" : S1 = "Unknown"
                        Case "3" : S1 = "Daughter Board"
                        Case "4" : S1 = "ZIF Socket"
                        Case "5" : S1 = "Replacement/Piggy Back"
                        Case "6" : S1 = "None"
                        Case "7" : S1 = "LIF Socket"
                        Case "8" : S1 = "Slot 1"
                        Case "9" : S1 = "Slot 2"
                        Case "10" : S1 = "370 Pin Socket"
                        Case "11" : S1 = "Slot A"
                        Case "12" : S1 = "Slot M"
                        Case "13" : S1 = "Socket 423"
                        Case "14" : S1 = "Socket A (Socket 462)"
                        Case "15" : S1 = "Socket 478"
                        Case "16" : S1 = "Socket 754"
                        Case "17" : S1 = "Socket 940"
                        Case "18" : S1 = "Socket 939"
                        Case "19" : S1 = "Socket mPGA604"
                        Case "20" : S1 = "Socket LGA771"
                        Case "21" : S1 = "Socket LGA775"
                        Case "22" : S1 = "Socket S1"
                        Case "23" : S1 = "Socket AM2"
                        Case "24" : S1 = "Socket F (1207)"
                        Case "25" : S1 = "Socket LGA1366"
                        Case "26" : S1 = "Socket G34"
                        Case "27" : S1 = "Socket AM3"
                        Case "28" : S1 = "Socket C32"
                        Case "29" : S1 = "Socket LGA1156"
                        Case "30" : S1 = "Socket LGA1567"
                        Case "31" : S1 = "Socket PGA988A"
                        Case "32" : S1 = "Socket BGA1288"
                        Case "33" : S1 = "rPGA988B"
                        Case "34" : S1 = "BGA1023"
                        Case "35" : S1 = "BGA1224"
                        Case "36" : S1 = "LGA1155"
                        Case "37" : S1 = "LGA1356"
                        Case "38" : S1 = "LGA2011"
                        Case "39" : S1 = "Socket FS1"
                        Case "40" : S1 = "Socket FS2"
                        Case "41" : S1 = "Socket FM1"
                        Case "42" : S1 = "Socket FM2"
                        Case "43" : S1 = "Socket LGA2011-3"
                        Case "44" : S1 = "Socket LGA1356-3"
                        Case "45" : S1 = "Socket LGA1150"
                        Case "46" : S1 = "Socket BGA1168"
                        Case "47" : S1 = "Socket BGA1234"
                        Case "48" : S1 = "Socket BGA1364"
                        Case "49" : S1 = "Socket AM4"
                        Case "50" : S1 = "Socket LGA1151"
                        Case "51" : S1 = "Socket BGA1356"
                        Case "52" : S1 = "Socket BGA1440"
                        Case "53" : S1 = "Socket BGA1515"
                        Case "54" : S1 = "Socket LGA3647-1"
                        Case "55" : S1 = "Socket SP3"
                        Case "56" : S1 = "Socket SP3r2"
                    End Select

                ' Codes "5" and "6" both become "Reserved", so the two cannot be told apart after
                ' conversion. "0" is named "Unknown" rather than being left as a number.
                Case "CpuStatus"
                    Select Case S1
                        Case "0" : S1 = "Unknown"
                        Case "1" : S1 = "CPU Enabled"
                        Case "2" : S1 = "CPU Disabled by User via BIOS Setup"
                        Case "3" : S1 = "CPU Disabled By BIOS (POST Error)"
                        Case "4" : S1 = "CPU is Idle"
                        Case "5" : S1 = "Reserved"
                        Case "6" : S1 = "Reserved"
                        Case "7" : S1 = "Other"
                    End Select
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Turns the CurrentUsage and MaxDataWidth codes into names. Unknown codes stay numeric.
    ''' </summary>
    Private Sub Convert_Win32_SystemSlot(ByVal MPath As String, ByVal S As String, ByRef S1 As String)
        ' Acts only for Win32_SystemSlot. Each of the two tables below is looked up only for its
        ' own property name.
        If MPath = "Win32_SystemSlot" Then
            Select Case S
                ' Code "3" becomes "Available" and "4" becomes "In Use". Anything outside 0 to 4
                ' keeps its numeric text.
                Case "CurrentUsage"
                    Select Case S1
                        Case "0" : S1 = "Reserved"
                        Case "1" : S1 = "Other"
                        Case "2" : S1 = "Unknown"
                        Case "3" : S1 = "Available"
                        Case "4" : S1 = "In Use"
                    End Select

                ' The code stands for a width in bits: 3 is 64.
                Case "MaxDataWidth"
                    ' The result is still a number in text form. The widths 8 to 128 never fall in
                    ' the code range 0 to 4, so an already converted value is left alone if it
                    ' passes through again. For example, "2" becomes "32", and "32" then matches
                    ' no case.
                    Select Case S1
                        Case "0" : S1 = "8"
                        Case "1" : S1 = "16"
                        Case "2" : S1 = "32"
                        Case "3" : S1 = "64"
                        Case "4" : S1 = "128"
                    End Select
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Turns the PortType code into a name. Unknown codes stay numeric.
    ''' </summary>
    Private Sub Convert_Win32_PortConnector(ByVal MPath As String, ByVal S As String, ByRef S1 As String)
        If MPath = "Win32_PortConnector" Then
            Select Case S
                ' Zero is named "None" here rather than left numeric. Codes from 34 up match no
                ' case and stay as numbers.
                Case "PortType"
                    Select Case S1
                        Case "0" : S1 = "None"
                        Case "1" : S1 = "Parallel Port XT/AT Compatible"
                        Case "2" : S1 = "Parallel Port PS/2"
                        Case "3" : S1 = "Parallel Port ECP"
                        Case "4" : S1 = "Parallel Port EPP"
                        Case "5" : S1 = "Parallel Port ECP/EPP"
                        Case "6" : S1 = "Serial Port XT/AT Compatible"
                        Case "7" : S1 = "Serial Port 16450 Compatible"
                        Case "8" : S1 = "Serial Port 16550 Compatible"
                        Case "9" : S1 = "Serial Port 16550A Compatible"
                        Case "10" : S1 = "SCSI Port"
                        Case "11" : S1 = "MIDI Port"
                        Case "12" : S1 = "Joy Stick Port"
                        Case "13" : S1 = "Keyboard Port"
                        Case "14" : S1 = "Mouse Port"
                        Case "15" : S1 = "SSA SCSI"
                        Case "16" : S1 = "USB"
                        Case "17" : S1 = "FireWire (IEEE P1394)"
                        Case "18" : S1 = "PCMCIA Type I"
                        Case "19" : S1 = "PCMCIA Type II"
                        Case "20" : S1 = "PCMCIA Type III"
                        Case "21" : S1 = "CardBus"
                        Case "22" : S1 = "Access Bus Port"
                        Case "23" : S1 = "SCSI II"
                        Case "24" : S1 = "SCSI Wide"
                        Case "25" : S1 = "PC-98"
                        Case "26" : S1 = "PC-98-Hireso"
                        Case "27" : S1 = "PC-H98"
                        Case "28" : S1 = "Video Port"
                        Case "29" : S1 = "Audio Port"
                        Case "30" : S1 = "Modem Port"
                        Case "31" : S1 = "Network Port"
                        Case "32" : S1 = "8251 Compatible"
                        Case "33" : S1 = "8251 FIFO Compatible"
                    End Select
            End Select
        End If
    End Sub

End Module
