' Translates raw WMI property values, held as strings, into readable labels. Each Convert_ routine
' takes a WMI class path, a property name and a value passed by reference. It acts only when the
' path matches its own class and the property is one it knows, and then overwrites the value in
' place. Values it does not list are left exactly as passed. Each routine checks a different class
' path, so they can be called one after another on the same value in any order, and at most one
' will change it.
Imports System.Drawing.Drawing2D
Imports System.Data.OleDb
Imports System.Management

Partial Module Module_Main

#Region " Convert functions "

    ''' <summary>
    ''' Handles two Win32_Printer properties. PrinterStatus is a lookup of single codes, and
    ''' Attributes is a bit mask expanded into a list of names.
    ''' </summary>
    Private Sub Convert_Win32_Printer(ByVal MPath As String, ByVal S As String, ByRef S1 As String)
        If MPath = "Win32_Printer" Then
            Select Case S
                ' Only codes 1 to 7 are mapped. Any other string, such as "0" or an empty value,
                ' passes through unchanged.
                Case "PrinterStatus"
                    Select Case S1
                        Case "1" : S1 = "Other"
                        Case "2" : S1 = "Unknown"
                        Case "3" : S1 = "Idle"
                        Case "4" : S1 = "Printing"
                        Case "5" : S1 = "Warming Up"
                        Case "6" : S1 = "Stopped printing"
                        Case "7" : S1 = "Offline"
                    End Select

                ' Unlike the other cases, this branch always replaces S1, even when no known bit
                ' is set.
                Case "Attributes"
                    ' Starts empty so the IIf checks below can tell whether a separator is needed
                    ' before the next name.
                    Dim AttrNames As String = ""
                    ' S1 is a string here, so this relies on Visual Basic converting it to a
                    ' number for the bitwise And. The first flag can assign directly because the
                    ' list is still empty at this point.
                    If (S1 And &H1) <> 0 Then AttrNames = "Queued"
                    ' IIf inserts ", " only when a name has already been added, so the result
                    ' never starts with a separator.
                    If (S1 And &H2) <> 0 Then AttrNames = AttrNames + IIf(AttrNames = "", "", ", ") + "Direct"
                    If (S1 And &H4) <> 0 Then AttrNames = AttrNames + IIf(AttrNames = "", "", ", ") + "Default"
                    If (S1 And &H8) <> 0 Then AttrNames = AttrNames + IIf(AttrNames = "", "", ", ") + "Shared"
                    If (S1 And &H10) <> 0 Then AttrNames = AttrNames + IIf(AttrNames = "", "", ", ") + "Network"
                    If (S1 And &H20) <> 0 Then AttrNames = AttrNames + IIf(AttrNames = "", "", ", ") + "Hidden"
                    If (S1 And &H40) <> 0 Then AttrNames = AttrNames + IIf(AttrNames = "", "", ", ") + "Local"
                    If (S1 And &H80) <> 0 Then AttrNames = AttrNames + IIf(AttrNames = "", "", ", ") + "EnableDevQ"
                    If (S1 And &H100) <> 0 Then AttrNames = AttrNames + IIf(AttrNames = "", "", ", ") + "KeepPrintedJobs"
                    If (S1 And &H200) <> 0 Then AttrNames = AttrNames + IIf(AttrNames = "", "", ", ") + "DoCompleteFirst"
                    If (S1 And &H400) <> 0 Then AttrNames = AttrNames + IIf(AttrNames = "", "", ", ") + "WorkOffline"
                    If (S1 And &H800) <> 0 Then AttrNames = AttrNames + IIf(AttrNames = "", "", ", ") + "EnableBIDI"
                    If (S1 And &H1000) <> 0 Then AttrNames = AttrNames + IIf(AttrNames = "", "", ", ") + "OnlyRaw"
                    ' Bits above &H2000 have no name in this table and are silently dropped from
                    ' the result.
                    If (S1 And &H2000) <> 0 Then AttrNames = AttrNames + IIf(AttrNames = "", "", ", ") + "Published"
                    ' Worked example: "12" is &H4 + &H8, so it becomes "Default, Shared". "0" sets
                    ' no bits and becomes an empty string. "8192" becomes "Published".
                    S1 = AttrNames
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Only TcpipNetbiosOptions is translated. Every other property of this class is returned
    ''' unchanged.
    ''' </summary>
    Private Sub Convert_Win32_NetworkAdapterConfiguration(ByVal MPath As String, ByVal S As String, ByRef S1 As String)
        If MPath = "Win32_NetworkAdapterConfiguration" Then
            Select Case S
                Case "TcpipNetbiosOptions"
                    Select Case S1
                        ' Here code 0 has a meaning, whereas most other tables in this module
                        ' start at 1 or higher.
                        Case "0" : S1 = "EnableNetbiosViaDhcp"
                        Case "1" : S1 = "EnableNetbios"
                        Case "2" : S1 = "DisableNetbios"
                    End Select
            End Select
        End If
    End Sub


    ''' <summary>
    ''' Maps DriveType codes 1 to 6. A value of "0", or anything else outside that range, stays
    ''' numeric.
    ''' </summary>
    Private Sub Convert_Win32_LogicalDisk(ByVal MPath As String, ByVal S As String, ByRef S1 As String)
        If MPath = "Win32_LogicalDisk" Then
            Select Case S
                Case "DriveType"
                    Select Case S1
                        Case "1" : S1 = "No Root Directory"
                        Case "2" : S1 = "Removable Disk"
                        Case "3" : S1 = "Local Disk"
                        Case "4" : S1 = "Network Drive"
                        Case "5" : S1 = "Compact Disc"
                        Case "6" : S1 = "RAM Disk"
                    End Select
            End Select
        End If
    End Sub


    Private Sub Convert_Win32_VideoController(ByVal MPath As String, ByVal S As String, ByRef S1 As String)
        ' This one routine serves both Win32_VideoController and Win32_DesktopMonitor, so any
        ' property name below is translated for either class.
        If MPath = "Win32_VideoController" Or MPath = "Win32_DesktopMonitor" Then
            Select Case S
                Case "VideoArchitecture"
                    Select Case S1
                        ' Codes 1 and 2 are not listed and remain as digits. The table jumps from
                        ' 12 straight to 160.
                        Case "3" : S1 = "CGA"
                        Case "4" : S1 = "EGA"
                        Case "5" : S1 = "VGA"
                        Case "6" : S1 = "SVGA"
                        Case "7" : S1 = "MDA"
                        Case "8" : S1 = "HGC"
                        Case "9" : S1 = "MCGA"
                        Case "10" : S1 = "8514A"
                        Case "11" : S1 = "XGA"
                        Case "12" : S1 = "Linear Frame Buffer"
                        Case "160" : S1 = "PC-98"
                    End Select


                ' Codes below 3 are not in this table, so they are left unchanged.
                Case "VideoMemoryType"
                    Select Case S1
                        Case "3" : S1 = "VRAM"
                        Case "4" : S1 = "DRAM"
                        Case "5" : S1 = "SRAM"
                        Case "6" : S1 = "WRAM"
                        Case "7" : S1 = "EDO RAM"
                        Case "8" : S1 = "Burst Synchronous DRAM"
                        Case "9" : S1 = "Pipelined Burst SRAM"
                        Case "10" : S1 = "CDRAM"
                        Case "11" : S1 = "3DRAM"
                        Case "12" : S1 = "SDRAM"
                        Case "13" : S1 = "SGRAM"
                    End Select

                ' Covers Availability codes 3 to 17. The same names apply to a monitor's
                ' Availability because of the shared class check above.
                Case "Availability"
                    Select Case S1
                        Case "3" : S1 = "Running or Full Power"
                        Case "4" : S1 = "Warning"
                        Case "5" : S1 = "In Test"
                        Case "6" : S1 = "Not Applicable"
                        Case "7" : S1 = "Power Off"
                        Case "8" : S1 = "Offline"
                        Case "9" : S1 = "Off Duty"
                        Case "10" : S1 = "Degraded"
                        Case "11" : S1 = "Not Installed"
                        Case "12" : S1 = "Install Error"
                        Case "13" : S1 = "Power Save - Unknown"
                        Case "14" : S1 = "Power Save - Low Power Mode"
                        Case "15" : S1 = "Power Save - Standby"
                        Case "16" : S1 = "Power Cycle"
                        Case "17" : S1 = "Power Save - Warning"
                    End Select
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Translates four Win32_PhysicalMemory properties. Each uses its own table, and any unlisted
    ''' code is left as the original digits.
    ''' </summary>
    Private Sub Convert_Win32_PhysicalMemory(ByVal MPath As String, ByVal S As String, ByRef S1 As String)
        If MPath = "Win32_PhysicalMemory" Then
            Select Case S
                ' The table starts at 2, so "0" and "1" are not translated.
                Case "FormFactor"
                    Select Case S1
                        Case "2" : S1 = "SIP"
                        Case "3" : S1 = "DIP"
                        Case "4" : S1 = "ZIP"
                        Case "5" : S1 = "SOJ"
                        Case "6" : S1 = "Proprietary"
                        Case "7" : S1 = "SIMM"
                        Case "8" : S1 = "DIMM"
                        Case "9" : S1 = "TSOP"
                        Case "10" : S1 = "PGA"
                        Case "11" : S1 = "RIMM"
                        Case "12" : S1 = "SODIMM"
                        Case "13" : S1 = "SRIMM"
                        Case "14" : S1 = "SMD"
                        Case "15" : S1 = "SSMP"
                        Case "16" : S1 = "QFP"
                        Case "17" : S1 = "TQFP"
                        Case "18" : S1 = "SOIC"
                        Case "19" : S1 = "LCC"
                        Case "20" : S1 = "PLCC"
                        Case "21" : S1 = "BGA"
                        Case "22" : S1 = "FPBGA"
                        Case "23" : S1 = "LGA"
                    End Select

                ' Maps only codes 0 to 2. Higher positions keep their numeric form.
                Case "InterleavePosition"
                    Select Case S1
                        Case "0" : S1 = "Noninterleaved"
                        Case "1" : S1 = "First position"
                        Case "2" : S1 = "Second position"
                    End Select

                ' DDR-2, code 21, is the last entry. Any newer or higher code passes through as a
                ' number.
                Case "MemoryType"
                    Select Case S1
                        Case "2" : S1 = "DRAM"
                        Case "3" : S1 = "Synchronous DRAM"
                        Case "4" : S1 = "Cache DRAM"
                        Case "5" : S1 = "EDO"
                        Case "6" : S1 = "EDRAM"
                        Case "7" : S1 = "VRAM"
                        Case "8" : S1 = "SRAM"
                        Case "9" : S1 = "RAM"
                        Case "10" : S1 = "ROM"
                        Case "11" : S1 = "Flash"
                        Case "12" : S1 = "EEPROM"
                        Case "13" : S1 = "FEPROM"
                        Case "14" : S1 = "EPROM"
                        Case "15" : S1 = "CDRAM"
                        Case "16" : S1 = "3DRAM"
                        Case "17" : S1 = "SDRAM"
                        Case "18" : S1 = "SGRAM"
                        Case "19" : S1 = "RDRAM"
                        Case "20" : S1 = "DDR"
                        Case "21" : S1 = "DDR-2"
                    End Select

                ' Matches only exact single values. A combined value such as "136" (128 + 8)
                ' matches no case and stays numeric, unlike the bit-by-bit expansion used for
                ' printer Attributes.
                Case "TypeDetail"
                    Select Case S1
                        Case "8" : S1 = "Fast-paged"
                        Case "16" : S1 = "Static column"
                        Case "32" : S1 = "Pseudo-static"
                        Case "64" : S1 = "RAMBUS"
                        Case "128" : S1 = "Synchronous"
                        Case "256" : S1 = "CMOS"
                        Case "512" : S1 = "EDO"
                        Case "1024" : S1 = "Window DRAM"
                        Case "2048" : S1 = "Cache DRAM"
                        Case "4096" : S1 = "Nonvolatile"
                    End Select
            End Select
        End If

    End Sub

#End Region

End Module
