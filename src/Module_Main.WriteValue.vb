' Writes one WMI object's properties to the text report as "name + Add_S + value" lines, turning
' raw values into readable ones along the way. For each property name in Arr, WriteValue picks a
' conversion by name and class: dates, byte counts, arrays, and codes that the Convert_ routines
' map to text. While it writes, it sets the ByRef state the caller collects, such as SystemType,
' WinVer, the service states, DefenderWorking, the antivirus list and the PnP device lists. Two
' Static fields carry values across calls, so Size must come before FreeSpace and ClassGuid before
' the other PnP properties. A Win32_ComputerSystem pass with FValue False opens the report and
' writes its header.
Partial Module Module_Main

    Private Sub WriteValue(ByVal Arr() As String, ByVal Mo As System.Management.ManagementObject, ByVal IPComp As String, ByVal MPath As String, ByRef B As Boolean, _
                           ByRef Sw As IO.StreamWriter, ByRef FValue As Boolean, ByVal F As IO.FileInfo, ByVal RegistryScope As System.Management.ManagementScope, _
                           ByRef SystemType As String, ByRef WinVer As String, ByRef AutoUpdateState As String, ByRef FirewallState As String, ByRef WinDefendState As String, ByRef DefenderWorking As String, _
                           ByRef LAntiVirus As List(Of RUpdate), ByRef LstCDDVD As List(Of String), ByRef LstFloppy As List(Of String), ByRef LstModem As List(Of String))

        ' Holds the converted Size of the current logical disk until its FreeSpace arrives; being
        ' Static, it survives between calls and objects.
        Static TotalSize As String = ""
        ' Remembers the last ClassGuid seen for a PnP entity across calls, so properties listed
        ' before ClassGuid in Arr are filed under the previous device's class.
        Static DeviceClassGuid As String = ""
        Dim S As String
        Dim S1 As String = ""
        Dim Dat As New Date
        Dim Dat1 As New Date
        Dim p As Integer
        Dim R As RUpdate

        Dim EnabGrConf As Boolean

        ' Classes outside the five listed below are always written; for these five, EnableGrConf
        ' decides whether their section goes to the report at all.
        EnabGrConf = True
        If MPath = "Win32_OperatingSystem" Then
            EnabGrConf = EnableGrConf("[OperatingSystem")
        ElseIf MPath = "Win32_ComputerSystem" Then
            EnabGrConf = EnableGrConf("[ComputerSystem")
        ElseIf MPath = "Win32_PnPEntity" Then
            EnabGrConf = EnableGrConf("[PnPEntity")
        ElseIf MPath = "Win32_Process" Then
            EnabGrConf = EnableGrConf("[Process")
        ElseIf MPath = "Win32_Service" Then
            EnabGrConf = EnableGrConf("[Service")
        End If

        ' Each property name is handled on its own, and a failure on one skips only that name.
        For Each S In Arr
            ' B is ByRef and stays True after the first property, so the section heading is
            ' written once until the caller clears it.
            If B = False Then
                ' The report header is written only on the first Win32_ComputerSystem pass, and
                ' FValue then stops it from being written again.
                If MPath = "Win32_ComputerSystem" And FValue = False Then

                    ' When F is Nothing, Sw must already be open, because these writes sit outside
                    ' the Try and would throw.
                    If F IsNot Nothing Then
                        Sw = F.CreateText
                    End If
                    Sw.WriteLine(ProgID)
                    Sw.WriteLine("")
                    Sw.WriteLine(Author)
                    Sw.WriteLine(Txt_Ver + Add_S + CfkVer)
                    Dat = Now
                    Sw.WriteLine(Txt_Date + Add_S + Dat.ToShortDateString)
                    Sw.WriteLine(Txt_Time + Add_S + Dat.ToLongTimeString)

                    FValue = True
                End If
                If EnabGrConf Then
                    ' Cuts the six-character "Win32_" prefix, so "Win32_Service" becomes the
                    ' heading "Service".
                    Zag(MPath.Substring(6), Sw)
                End If
                B = True
            End If
            S1 = ""
            ' Any error, such as a missing property, a Nothing value or a malformed date, is
            ' swallowed here, and the loop moves on to the next name.
            Try
                ' Any name containing these words is treated as a timestamp string that begins
                ' with yyyyMMddHHmmss digits.
                If S.IndexOf("Date") >= 0 Or S.IndexOf("UpTime") >= 0 _
                    Or S.IndexOf("LastAccessed") >= 0 Or S.IndexOf("LastModified") >= 0 Then
                    ' For a disabled section, timestamps are skipped outright rather than just
                    ' left unwritten.
                    If Not EnabGrConf Then Continue For
                    S1 = Mo(S).ToString
                    ' The six fixed-width substrings are year(4), month(2), day(2), hour(2),
                    ' minute(2) and second(2); they are passed as strings and converted implicitly
                    ' to the integer arguments.
                    Dat1 = New Date(S1.Substring(0, 4), S1.Substring(4, 2), S1.Substring(6, 2), S1.Substring(8, 2), S1.Substring(10, 2), S1.Substring(12, 2))
                    ' A time of exactly midnight is taken to mean a date-only value and is printed
                    ' as a short date.
                    Sw.WriteLine(S + Add_S + If(Dat1.TimeOfDay.Ticks = 0, Dat1.ToShortDateString, Dat1.ToString))
                ElseIf MPath = "Win32_DiskDrive" And S.IndexOf("SerialNumber") >= 0 Then
                    Try
                        S1 = Mo(S).ToString
                    Catch
                    End Try
                    ' For example, a PNPDeviceID ending in "\ABC123" yields "ABC123", which Conv
                    ' then processes before trimming.
                    If S1 = "" Then
                        Try
                            S1 = Mo("PNPDeviceID").ToString
                            S1 = S1.Substring(S1.LastIndexOf("\") + 1)
                        Catch
                        End Try
                    End If
                    If S1 <> "" Then
                        S1 = Conv(S1)
                        S1 = S1.Trim
                        Sw.WriteLine("SerialNumber" + Add_S + S1)
                    End If
                Else
                    ' These byte-count properties are matched by substring, so any name containing
                    ' "Size" also lands here.
                    If S.IndexOf("TotalPhysicalMemory") >= 0 Or S.IndexOf("Capacity") >= 0 Or S.IndexOf("AdapterRAM") >= 0 Or S.IndexOf("Size") >= 0 _
                        Or S.IndexOf("FreeSpace") >= 0 Or S.IndexOf("FreePhysicalMemory") >= 0 Or S.IndexOf("FreeVirtualMemory") >= 0 Then
                        ' Byte values become megabytes, rounded up: 8589934592 / 1048576 = 8192,
                        ' and 1 byte still becomes 1.
                        If S <> "WorkingSetSize" And S <> "TotalVirtualMemorySize" And S <> "TotalVisibleMemorySize" And S <> "L2CacheSize" And S <> "L3CacheSize" _
                          And S <> "FreePhysicalMemory" And S <> "FreeVirtualMemory" Then
                            S1 = Math.Ceiling(Val(Mo(S).ToString()) / (1024 ^ 2)).ToString() 'Перевод в мегабайты
                        ElseIf S <> "L2CacheSize" And S <> "L3CacheSize" Then
                            S1 = Math.Ceiling(Val(Mo(S).ToString()) / 1024).ToString() 'Перевод в килобайты
                        Else
                            S1 = Mo(S).ToString
                        End If
                    ElseIf MPath = "Win32_NetworkAdapterConfiguration" And (S = "IPSubnet" Or S = "IPAddress") Then
                        S1 = ArrayToString(CType(Mo(S), Object()))
                        ' An adapter with no reported address gets the caller-supplied IPComp
                        ' instead of a blank line.
                        If S = "IPAddress" And S1.Trim = "" Then
                            S1 = IPComp
                        End If
                    ElseIf MPath = "Win32_Printer" And (S = "CapabilityDescriptions" Or S = "PrinterPaperNames") Then
                        S1 = ArrayToString(CType(Mo(S), Object()))
                    ElseIf MPath = "Win32_PortConnector" And S = "ConnectorType" Then
                        ' ConnectorType arrives as UInt16 codes, and ArrayToStringU16 is also
                        ' given the property and class names.
                        S1 = ArrayToStringU16(CType(Mo(S), UInt16()), S, MPath)
                    ElseIf MPath = "Win32_SystemSlot" And S = "ConnectorType" Then
                        S1 = ArrayToStringU16(CType(Mo(S), UInt16()), S, MPath)
                    ElseIf MPath = "Win32_ComputerSystem" And S = "OEMStringArray" Then
                        S1 = ArrayToString(CType(Mo(S), Object()))
                    Else
                        S1 = Mo(S).ToString.Trim
                        ' The processor name is trimmed, then passed through DelTwoSpace.
                        If MPath = "Win32_Processor" And S = "Name" Then
                            S1 = DelTwoSpace(S1)
                        End If
                    End If
                    If S1 <> "" Then
                        ' An extra "FName" line with the text after the last backslash is written
                        ' before the Caption line; nothing extra is written if there is no
                        ' backslash, or if it is the first character.
                        If MPath = "Win32_CodecFile" And S = "Caption" Then
                            p = S1.LastIndexOf("\")
                            If p > 0 Then
                                Sw.WriteLine("FName" + Add_S + S1.Substring(p + 1))
                            End If
                        End If
                        ' Service state is captured in two steps: the Name property marks a match
                        ' with "1", and the later State property of the same object replaces that
                        ' marker with the real state, so Name must come before State in Arr.
                        If MPath = "Win32_Service" Then
                            If S = "Name" Then
                                If S1.ToUpper = "wuauserv".ToUpper Then
                                    ' The check for an empty value means only the first matching
                                    ' service instance is recorded.
                                    If AutoUpdateState = "" Then
                                        AutoUpdateState = "1"
                                    End If
                                ElseIf S1.ToUpper = "MpsSvc".ToUpper Then
                                    If FirewallState = "" Then
                                        FirewallState = "1"
                                    End If
                                ElseIf S1.ToUpper = "WinDefend".ToUpper Then
                                    If WinDefendState = "" Then
                                        WinDefendState = "1"
                                    End If
                                End If
                                ' Antivirus entries are matched on service name without regard to
                                ' case, and only the first match is marked.
                                For Each R In LAntiVirus
                                    If R.ServiceName.ToUpper = S1.ToUpper Then
                                        If R.ServiceState = "" Then
                                            R.ServiceState = "1"
                                        End If
                                        Exit For
                                    End If
                                Next
                            End If
                            ' In the If/ElseIf chain, only the first pending marker gets the
                            ' state, while every antivirus entry still marked "1" gets it.
                            If S = "State" Then
                                If AutoUpdateState = "1" Then
                                    AutoUpdateState = S1
                                ElseIf FirewallState = "1" Then
                                    FirewallState = S1
                                ElseIf WinDefendState = "1" Then
                                    WinDefendState = S1
                                End If
                                For Each R In LAntiVirus
                                    If R.ServiceState = "1" Then
                                        R.ServiceState = S1
                                    End If
                                Next
                            End If
                        End If
                        ' DefenderWorking is set when a process with this name is seen, compared
                        ' without regard to case.
                        If MPath = "Win32_Process" AndAlso S = "Name" AndAlso S1.ToUpper = "MsAsCui.exe".ToUpper Then
                            DefenderWorking = "1"
                        End If
                        ' Each converter checks MPath itself, so at most one of them changes S1
                        ' for a given class.
                        Call Convert_Win32_ComputerSystem(MPath, S, S1)
                        Call Convert_Win32_Processor(MPath, S, S1)
                        Call Convert_Win32_SystemSlot(MPath, S, S1)
                        Call Convert_Win32_PortConnector(MPath, S, S1)
                        Call Convert_Win32_PhysicalMemory(MPath, S, S1)
                        Call Convert_Win32_VideoController(MPath, S, S1)
                        Call Convert_Win32_LogicalDisk(MPath, S, S1)
                        Call Convert_Win32_NetworkAdapterConfiguration(MPath, S, S1)
                        Call Convert_Win32_Printer(MPath, S, S1)
                        Call Convert_Win32_SoundDevice(MPath, S, S1)
                        Call Convert_Win32_PointingDevice(MPath, S, S1)
                        Call Convert_Win32_OperatingSystem(MPath, S, S1)
                        Call Convert_Win32_Share(MPath, S, S1)
                        ' Dots are removed from the baseboard serial before it is written.
                        If MPath = "Win32_BaseBoard" AndAlso S = "SerialNumber" Then
                            S1 = S1.Replace(".", "")
                        End If
                        If MPath = "Win32_PnPEntity" Then
                            ' ClassGuid only updates the remembered class when its value is
                            ' non-empty.
                            If S = "ClassGuid" Then
                                DeviceClassGuid = S1
                            End If
                            ' Properties of devices in this class are blanked, so nothing about
                            ' them is written or collected.
                            If DeviceClassGuid.ToUpper = "{4d36e972-e325-11ce-bfc1-08002be10318}".ToUpper Then
                                S1 = ""
                            ElseIf DeviceClassGuid.ToUpper = "{4d36e965-e325-11ce-bfc1-08002be10318}".ToUpper Then
                                ' On first use, each device list gets a block of a blank line, a
                                ' title padded to RecLen with add_B1, and another blank line.
                                If LstCDDVD.Count = 0 Then
                                    LstCDDVD.Add("")
                                    LstCDDVD.Add((Add_B + Add_S1 + "Device_CDROM" + Add_S2).PadRight(RecLen, add_B1))
                                    LstCDDVD.Add("")
                                End If
                                ' ClassGuid and Service are left out of the lists, but they, like
                                ' the listed properties, are still written to the report below.
                                If S <> "ClassGuid" And S <> "Service" Then
                                    LstCDDVD.Add(S + Add_S + S1)
                                End If
                            ElseIf DeviceClassGuid.ToUpper = "{4d36e980-e325-11ce-bfc1-08002be10318}".ToUpper Then
                                If LstFloppy.Count = 0 Then
                                    LstFloppy.Add("")
                                    LstFloppy.Add((Add_B + Add_S1 + "Device_Floppy" + Add_S2).PadRight(RecLen, add_B1))
                                    LstFloppy.Add("")
                                End If
                                If S <> "ClassGuid" And S <> "Service" Then
                                    LstFloppy.Add(S + Add_S + S1)
                                End If
                            ElseIf DeviceClassGuid.ToUpper = "{4d36e96d-e325-11ce-bfc1-08002be10318}".ToUpper Then
                                If LstModem.Count = 0 Then
                                    LstModem.Add("")
                                    LstModem.Add((Add_B + Add_S1 + "Device_Modem" + Add_S2).PadRight(RecLen, add_B1))
                                    LstModem.Add("")
                                End If
                                If S <> "ClassGuid" And S <> "Service" Then
                                    LstModem.Add(S + Add_S + S1)
                                End If
                            End If
                        End If
                        ' Values that a converter or the PnP filter emptied are not written.
                        If S1 <> "" Then
                            If EnabGrConf Then
                                Sw.WriteLine(S + Add_S + S1)
                            End If
                        End If
                        ' Size is stored already converted to megabytes, so the percentage
                        ' compares megabytes to megabytes; TotalSize is then cleared so that the
                        ' next disk needs its own Size.
                        If MPath = "Win32_LogicalDisk" Then
                            If S = "Size" Then TotalSize = S1
                            If S = "FreeSpace" AndAlso TotalSize <> "" Then
                                ' For example, Size 100000 and FreeSpace 25000 give Round(0.25 *
                                ' 100) = 25; this line is written even when FreeSpace itself was
                                ' empty-skipped.
                                Sw.WriteLine("FreeSpacePercent" + Add_S + Math.Round((CDbl(S1) / CDbl(TotalSize)) * 100, 0).ToString)
                                TotalSize = ""
                            End If
                        End If
                        ' Any SystemType text containing "64" marks the system as 64-bit;
                        ' otherwise SystemType is left unchanged.
                        If MPath = "Win32_ComputerSystem" And S = "SystemType" AndAlso S1.IndexOf("64") >= 0 Then
                            SystemType = "64"
                        End If
                        ' Registry product-key and framework output are written right after the
                        ' Version line, inside the operating-system section.
                        If MPath = "Win32_OperatingSystem" And S = "Version" Then
                            WinVer = S1
                            If EnabGrConf Then
                                DRegistryProductKey(RegistryScope, Sw, "SOFTWARE\Microsoft\Windows NT\CurrentVersion\")
                                SaveFramework(RegistryScope, Sw)
                            End If
                        End If
                    End If
                End If
            Catch
            End Try
        Next

    End Sub

    ''' <summary>
    ''' Maps the numeric Win32_Share Type to a label; codes not listed keep their numeric text.
    ''' </summary>
    Private Sub Convert_Win32_Share(ByVal MPath As String, ByVal S As String, ByRef S1 As String)
        If MPath = "Win32_Share" Then
            Select Case S
                Case "Type"
                    Select Case S1
                        Case "0"
                            S1 = "Disk Drive"
                        Case "1"
                            S1 = "Print Queue"
                        Case "2"
                            S1 = "Device"
                        Case "3"
                            S1 = "IPC"
                        ' The admin variants are the base codes 0 to 3 plus 2147483648, so
                        ' 2147483649 is 1 plus that offset.
                        Case "2147483648"
                            S1 = "Disk Drive Admin"
                        Case "2147483649"
                            S1 = "Print Queue Admin"
                        Case "2147483650"
                            S1 = "Device Admin"
                        Case "2147483651"
                            S1 = "IPC Admin"
                    End Select
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Replaces numeric OSType, ProductType and OSLanguage values of Win32_OperatingSystem with
    ''' text, changing S1 in place.
    ''' </summary>
    Private Sub Convert_Win32_OperatingSystem(ByVal MPath As String, ByVal S As String, ByRef S1 As String)
        If MPath = "Win32_OperatingSystem" Then
            Select Case S
                Case "OSType"
                    ' Codes 0, 1 and anything above 57 have no case here and stay numeric.
                    Select Case S1
                        Case "2"
                            S1 = "MACROS"
                        Case "3"
                            S1 = "ATTUNIX"
                        Case "4"
                            S1 = "DGUX"
                        Case "5"
                            S1 = "DECNT"
                        Case "6"
                            S1 = "Digital UNIX"
                        Case "7"
                            S1 = "OpenVMS"
                        Case "8"
                            S1 = "HPUX"
                        Case "9"
                            S1 = "AIX"
                        Case "10"
                            S1 = "MVS"
                        Case "11"
                            S1 = "OS400"
                        Case "12"
                            S1 = "OS/2"
                        Case "13"
                            S1 = "JavaVM"
                        Case "14"
                            S1 = "MSDOS"
                        Case "15"
                            S1 = "WIN3x"
                        Case "16"
                            S1 = "WIN95"
                        Case "17"
                            S1 = "WIN98"
                        Case "18"
                            S1 = "WINNT"
                        Case "19"
                            S1 = "WINCE"
                        Case "20"
                            S1 = "NCR3000"
                        Case "21"
                            S1 = "NetWare"
                        Case "22"
                            S1 = "OSF"
                        Case "23"
                            S1 = "DC/OS"
                        Case "24"
                            S1 = "Reliant UNIX"
                        Case "25"
                            S1 = "SCO UnixWare"
                        Case "26"
                            S1 = "SCO OpenServer"
                        Case "27"
                            S1 = "Sequent"
                        Case "28"
                            S1 = "IRIX"
                        Case "29"
                            S1 = "Solaris"
                        Case "30"
                            S1 = "SunOS"
                        Case "31"
                            S1 = "U6000"
                        Case "32"
                            S1 = "ASERIES"
                        Case "33"
                            S1 = "TandemNSK"
                        Case "34"
                            S1 = "TandemNT"
                        Case "35"
                            S1 = "BS2000"
                        Case "36"
                            S1 = "LINUX"
                        Case "37"
                            S1 = "Lynx"
                        Case "38"
                            S1 = "XENIX"
                        Case "39"
                            S1 = "VM/ESA"
                        Case "40"
                            S1 = "Interactive UNIX"
                        Case "41"
                            S1 = "BSDUNIX"
                        Case "42"
                            S1 = "FreeBSD"
                        Case "43"
                            S1 = "NetBSD"
                        Case "44"
                            S1 = "GNU Hurd"
                        Case "45"
                            S1 = "OS9"
                        Case "46"
                            S1 = "MACH Kernel"
                        Case "47"
                            S1 = "Inferno"
                        Case "48"
                            S1 = "QNX"
                        Case "49"
                            S1 = "EPOC"
                        Case "50"
                            S1 = "IxWorks"
                        Case "51"
                            S1 = "VxWorks"
                        Case "52"
                            S1 = "MiNT"
                        Case "53"
                            S1 = "BeOS"
                        Case "54"
                            S1 = "HP MPE"
                        Case "55"
                            S1 = "NextStep"
                        Case "56"
                            S1 = "PalmPilot"
                        Case "57"
                            S1 = "Rhapsody"
                    End Select
                ' Only values 1 to 3 are mapped; other values pass through unchanged.
                Case "ProductType"
                    Select Case S1
                        Case "1"
                            S1 = "Work Station"
                        Case "2"
                            S1 = "Domain Controller"
                        Case "3"
                            S1 = "Server"
                    End Select
                ' The language code is handed to GetLanguage, and whatever it returns replaces the
                ' value.
                Case "OSLanguage"
                    S1 = GetLanguage(S1)
            End Select
        End If
    End Sub

End Module
