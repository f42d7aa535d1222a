' Builds a configuration file for one machine and later shows a chosen group of it in a tree list.
' Cfk runs a fixed sequence of WMI queries (D, DSelect) and registry readers (the DRegistry
' family, GetInternetExplorer, GetDirectX) against the given ManagementScope objects, and
' EnableGrConf decides which groups run. Every step writes through the same FCfk writer and
' receives the same state strings and lists, so earlier steps can feed later ones and the order of
' steps matters. Progress goes out through ThreadLabel in steps of ten. RefrConfData reopens the
' file named by the form's fN when a group is selected, checks its first line against ProgID, and
' passes each line through Section and FillData before ShowData fills TLsvData.
Imports KeeperConf.TList
Imports KeeperConf.TList.TreeListView
Imports System.Management
Imports System.IO
Imports System.IO.StreamReader
Imports System.IO.StreamWriter
Imports Microsoft.Win32
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Scan Config File"

    ''' <summary>
    ''' Returns an empty string unless an exception reaches the Catch, in which case it returns
    ''' SM_Err_Scan followed by the exception message. The output file name goes back through fN,
    ''' which is set only once the first query leaves GetA True. The Win32_ComputerSystem query
    ''' decides whether anything else runs. Every later step is gated by EnableGrConf, except the
    ''' operating system, environment, process and service steps, which run on every scan that gets
    ''' past GetA.
    ''' </summary>
    Function Cfk(ByVal IPComp As String, ByVal HostName As String, ByVal Scope As ManagementScope, ByVal RegistryScope As ManagementScope, ByRef fN As String) As String

        ' An empty result covers two cases: a scan that ran to the end, and a first query that
        ' left GetA False so that nothing else ran. Callers can tell them apart only by whether fN
        ' was set.
        Cfk = ""
        ' Fields is reused by every query. Each block resizes it, clears it and then lists the
        ' property names for one class before handing it to D or DSelect.
        Dim Fields() As String



        Dim SystemType As String
        Dim WinVer As String
        Dim AutoUpdateState As String
        Dim WinDefendState As String
        Dim FirewallState As String
        ' LstRCfk describes the output file. Only the first query and the PnP query receive it;
        ' every other call passes Nothing in its place.
        Dim LstRCfk As FileInfo
        ' FCfk is the single writer shared by every step below. No step opens its own file.
        Dim FCfk As StreamWriter
        ' GetA is the gate for the whole scan. It starts False, and only the block under If GetA
        ' writes anything beyond the first query.
        Dim GetA As Boolean
        Dim DefenderWorking As String

        Try
            Dim DeviceName As String
            ' The host name is uppercased before RCfk is appended, so "pc01" and "PC01" give the
            ' same DeviceName and therefore the same file. A Nothing HostName throws here, inside
            ' the Try, and Cfk returns the error text.
            DeviceName = HostName.ToUpper & RCfk
            ' The output path is PCfkDir, a backslash, then DeviceName. For host "srv2" the file
            ' is "SRV2" followed by RCfk, inside PCfkDir.
            LstRCfk = New FileInfo(PCfkDir & "\" & DeviceName)
            ' FCfk has no writer yet. Later lines call FCfk.WriteLine directly once GetA is True,
            ' so the first query is what must leave a usable writer behind.
            FCfk = Nothing
            GetA = False
            ' SystemType, WinVer, AutoUpdateState, FirewallState, WinDefendState and
            ' DefenderWorking are reset only here and then passed to every call in the scan. A
            ' value left in them by one step can reach the later steps, such as DirectX, automatic
            ' update, firewall and Defender.
            SystemType = "32"
            WinVer = ""
            AutoUpdateState = ""
            WinDefendState = ""
            FirewallState = ""
            DefenderWorking = ""

            ' LAntiVirus goes to every D and DSelect call and to DRegistry, and DRegistryAntiVirus
            ' reads it at the very end.
            Dim LAntiVirus As New List(Of RUpdate)

            Dim LstCDDVD As New List(Of String)
            Dim LstFloppy As New List(Of String)
            Dim LstModem As New List(Of String)



            ' ReDim Fields(14) gives 15 slots numbered 0 to 14, which is why Array.Clear is given
            ' a count of 15. Every later block keeps the same pairing: upper bound n in ReDim and
            ' count n+1 in Array.Clear.
            ReDim Fields(14)
            Array.Clear(Fields, 0, 15)
            Fields(0) = "Name"
            Fields(1) = "UserName"
            Fields(2) = "Domain"
            Fields(3) = "Manufacturer"
            Fields(4) = "Model"
            Fields(5) = "Description"
            Fields(6) = "SystemType"
            Fields(7) = "TotalPhysicalMemory"
            Fields(8) = "CurrentTimeZone"
            Fields(9) = "AdminPasswordStatus"
            Fields(10) = "DomainRole"
            Fields(11) = "InfraredSupported"
            Fields(12) = "WakeUpType"
            Fields(13) = "OEMStringArray"
            Fields(14) = "Status"

            ' This call differs from the later D calls: it passes GetA and LstRCfk where they pass
            ' True and Nothing. The rest of the scan, including setting fN, depends on what this
            ' call leaves in GetA and FCfk.
            D(IPComp, Scope, "Win32_ComputerSystem", Fields, FCfk, GetA, LstRCfk, Nothing, SystemType, WinVer, AutoUpdateState, FirewallState, _
            WinDefendState, DefenderWorking, LAntiVirus, LstCDDVD, LstFloppy, LstModem)
            ' When GetA stays False, nothing further is queried or written, fN keeps the caller's
            ' value and Cfk returns an empty string.
            If GetA Then
                ' The IPAddress line is written straight after the ComputerSystem data and only
                ' when that group is enabled. It records IPComp exactly as passed in, joined to
                ' its key by Add_S.
                If EnableGrConf("[ComputerSystem") Then
                    FCfk.WriteLine("IPAddress" & Add_S & IPComp)
                End If
                ' fN is set before the remaining steps run. If a later step throws, the caller
                ' still receives the file name together with the error text.
                fN = DeviceName
                ' Progress moves in tens from here, up to 100 before the antivirus step.
                RaiseEvent ThreadLabel("", 10)

                If EnableGrConf("[BaseBoard") Then
                    ReDim Fields(5)
                    Array.Clear(Fields, 0, 6)
                    Fields(0) = "Name"
                    Fields(1) = "Manufacturer"
                    Fields(2) = "Model"
                    Fields(3) = "Product"
                    Fields(4) = "SerialNumber"
                    Fields(5) = "Version"
                    ' From here on the D calls pass True and Nothing instead of GetA and LstRCfk,
                    ' and all but the operating system query pass Nothing instead of a registry
                    ' scope.
                    D(IPComp, Scope, "Win32_BaseBoard", Fields, FCfk, True, Nothing, Nothing, SystemType, WinVer, _
                    AutoUpdateState, FirewallState, WinDefendState, DefenderWorking, LAntiVirus, LstCDDVD, LstFloppy, LstModem)
                End If
                '**********************************************************************
                ' Version de Bios
                '**********************************************************************
                If EnableGrConf("[Bios") Then
                    ReDim Fields(7)
                    Array.Clear(Fields, 0, 8)
                    Fields(0) = "Name"
                    Fields(1) = "Manufacturer"
                    Fields(2) = "ReleaseDate"
                    Fields(3) = "SerialNumber"
                    Fields(4) = "SMBIOSBIOSVersion"
                    Fields(5) = "Version"
                    Fields(6) = "CurrentLanguage"
                    Fields(7) = "Status"
                    D(IPComp, Scope, "Win32_Bios", Fields, FCfk, True, Nothing, Nothing, SystemType, WinVer, AutoUpdateState, FirewallState, _
                    WinDefendState, DefenderWorking, LAntiVirus, LstCDDVD, LstFloppy, LstModem)
                End If
                RaiseEvent ThreadLabel("", 20)
                '**********************************************************************
                ' Memory RAM
                '**********************************************************************
                If EnableGrConf("[PhysicalMemory") Then
                    ReDim Fields(14)
                    Array.Clear(Fields, 0, 15)
                    Fields(0) = "DeviceLocator"
                    Fields(1) = "BankLabel"
                    Fields(2) = "Capacity"
                    Fields(3) = "Datawidth"
                    Fields(4) = "FormFactor"
                    Fields(5) = "MemoryType"
                    Fields(6) = "TotalWidth"
                    Fields(7) = "Manufacturer"
                    Fields(8) = "PositionInRow"
                    Fields(9) = "SerialNumber"
                    Fields(10) = "Speed"
                    Fields(11) = "TypeDetail"
                    Fields(12) = "InterleavePosition"
                    Fields(13) = "InterleaveDataDepth"
                    Fields(14) = "Tag"

                    D(IPComp, Scope, "Win32_PhysicalMemory", Fields, FCfk, True, Nothing, Nothing, SystemType, WinVer, _
                    AutoUpdateState, FirewallState, WinDefendState, DefenderWorking, LAntiVirus, LstCDDVD, LstFloppy, LstModem)
                End If

                '**********************************************************************
                ' Processor
                '**********************************************************************
                If EnableGrConf("[Processor") Then
                    ' The processor block lists 25 property names, so the upper bound is 24 and
                    ' the clear count is 25.
                    ReDim Fields(24)
                    Array.Clear(Fields, 0, 25)
                    Fields(0) = "DeviceID"
                    Fields(1) = "Name"
                    Fields(2) = "Description"
                    Fields(3) = "CurrentClockSpeed"
                    Fields(4) = "MaxClockSpeed"
                    Fields(5) = "Manufacturer"
                    Fields(6) = "ExtClock"
                    Fields(7) = "L2CacheSize"
                    Fields(8) = "SocketDesignation"
                    Fields(9) = "AddressWidth"
                    Fields(10) = "DataWidth"
                    Fields(11) = "ProcessorId"
                    Fields(12) = "Version"
                    Fields(13) = "CurrentVoltage"
                    Fields(14) = "ProcessorType"
                    Fields(15) = "Architecture"
                    Fields(16) = "L2CacheSpeed"
                    Fields(17) = "NumberOfCores"
                    Fields(18) = "L3CacheSize"
                    Fields(19) = "L3CacheSpeed"
                    Fields(20) = "NumberOfLogicalProcessors"
                    Fields(21) = "Level"
                    Fields(22) = "UpgradeMethod"
                    Fields(23) = "CpuStatus"
                    Fields(24) = "Status"

                    D(IPComp, Scope, "Win32_Processor", Fields, FCfk, True, Nothing, Nothing, SystemType, WinVer, _
                    AutoUpdateState, FirewallState, WinDefendState, DefenderWorking, LAntiVirus, LstCDDVD, LstFloppy, LstModem)
                End If

                RaiseEvent ThreadLabel("", 30)
                '**********************************************************************
                ' Network
                '**********************************************************************
                If EnableGrConf("[NetworkAdapterConfiguration") Then
                    ReDim Fields(10)
                    Array.Clear(Fields, 0, 11)
                    Fields(0) = "ServiceName"
                    Fields(1) = "Description"
                    Fields(2) = "DHCPEnabled"
                    Fields(3) = "DHCPServer"
                    Fields(4) = "DNSHostName"
                    Fields(5) = "IPAddress"
                    Fields(6) = "MACAddress"
                    Fields(7) = "DatabasePath"
                    Fields(8) = "IPSubnet"
                    Fields(9) = "DNSDomain"
                    Fields(10) = "TcpipNetbiosOptions"
                    ' Unlike D, DSelect also takes a condition text, here written as a WQL
                    ' comparison on DHCPEnabled. The adapter group is the only hardware group
                    ' queried this way.
                    DSelect(IPComp, Scope, "Win32_NetworkAdapterConfiguration", Fields, FCfk, " DHCPEnabled=true ", True, Nothing, Nothing, SystemType, WinVer, _
                    AutoUpdateState, FirewallState, WinDefendState, DefenderWorking, LAntiVirus, LstCDDVD, LstFloppy, LstModem)
                End If


                ' The operating system block has no EnableGrConf check, so it runs on every scan
                ' that gets past GetA.
                ReDim Fields(33)
                Array.Clear(Fields, 0, 34)
                Fields(0) = "Caption"
                Fields(1) = "BuildNumber"
                Fields(2) = "BuildType"
                Fields(3) = "Version"
                Fields(4) = "CountryCode"
                Fields(5) = "CodeSet"
                Fields(6) = "Manufacturer"
                Fields(7) = "InstallDate"
                Fields(8) = "Organization"
                Fields(9) = "OSType"
                Fields(10) = "FreePhysicalMemory"
                Fields(11) = "FreeVirtualMemory"
                Fields(12) = "TotalVirtualMemorySize"
                Fields(13) = "TotalVisibleMemorySize"
                Fields(14) = "SerialNumber"
                Fields(15) = "ServicePackMajorVersion"
                Fields(16) = "ServicePackMinorVersion"
                Fields(17) = "WindowsDirectory"
                Fields(18) = "SystemDevice"
                Fields(19) = "SystemDirectory"
                Fields(20) = "RegisteredUser"
                Fields(21) = "ProductType"
                Fields(22) = "OSLanguage"
                Fields(23) = "NumberOfUsers"
                Fields(24) = "NumberOfProcesses"
                Fields(25) = "LocalDateTime"
                Fields(26) = "LastBootUpTime"
                Fields(27) = "EncryptionLevel"
                Fields(28) = "CurrentTimeZone"
                Fields(29) = "CSDVersion"
                Fields(30) = "SizeStoredInPagingFiles"
                Fields(31) = "CSName"
                Fields(32) = "OSArchitecture"
                Fields(33) = "Status"


                D(IPComp, Scope, "Win32_OperatingSystem", Fields, FCfk, True, Nothing, RegistryScope, _
                  SystemType, WinVer, _
                AutoUpdateState, FirewallState, WinDefendState, DefenderWorking, LAntiVirus, LstCDDVD, LstFloppy, LstModem)

                '**********************************************************************
                ' Internet Explorer Version
                '**********************************************************************
                If EnableGrConf("[InternetExplorer") Then
                    ' Internet Explorer data comes only from the registry scope. This call takes
                    ' none of the shared state strings or lists.
                    GetInternetExplorer(RegistryScope, FCfk)
                End If

                '**********************************************************************
                ' DirectX Version
                '**********************************************************************
                If EnableGrConf("[DirectX") Then
                    ' GetDirectX gets WinVer as it stands after the operating system query. Moving
                    ' this call above that query would hand it the empty value set at the start.
                    GetDirectX(RegistryScope, FCfk, WinVer)
                End If

                RaiseEvent ThreadLabel("", 40)

                '**********************************************************************
                ' Cartes Graphiques
                '**********************************************************************
                If EnableGrConf("[VideoController") Then
                    ReDim Fields(18)
                    Array.Clear(Fields, 0, 19)
                    Fields(0) = "Name"
                    Fields(1) = "AdapterCompatibility"
                    Fields(2) = "AdapterDACType"
                    Fields(3) = "AdapterRAM"
                    Fields(4) = "CurrentHorizontalResolution"
                    Fields(5) = "CurrentVerticalResolution"
                    Fields(6) = "CurrentRefreshRate"
                    Fields(7) = "MaxRefreshRate"
                    Fields(8) = "MinRefreshRate"
                    Fields(9) = "DriverVersion"
                    Fields(10) = "InfFileName"
                    Fields(11) = "VideoProcessor"
                    Fields(12) = "VideoArchitecture"
                    Fields(13) = "CurrentBitsPerPixel"
                    Fields(14) = "VideoMemoryType"
                    Fields(15) = "DriverDate"
                    Fields(16) = "InstalledDisplayDrivers"
                    Fields(17) = "Availability"
                    Fields(18) = "Status"

                    D(IPComp, Scope, "Win32_VideoController", Fields, FCfk, True, Nothing, Nothing, SystemType, WinVer, _
                    AutoUpdateState, FirewallState, WinDefendState, DefenderWorking, LAntiVirus, LstCDDVD, LstFloppy, LstModem)
                End If
                '**********************************************************************
                ' Moniteurs
                '**********************************************************************
                If EnableGrConf("[DesktopMonitor") Then
                    ' The DesktopMonitor group is filled from the registry scope through
                    ' DRegistryMonitor, not by a WMI class query.
                    DRegistryMonitor(RegistryScope, FCfk)
                End If
                '**********************************************************************
                ' Disques Durs
                '**********************************************************************
                If EnableGrConf("[DiskDrive") Then
                    ReDim Fields(15)
                    Array.Clear(Fields, 0, 16)
                    Fields(0) = "Model"
                    Fields(1) = "Size"
                    Fields(2) = "InterfaceType"
                    Fields(3) = "Manufacturer"
                    Fields(4) = "TotalCylinders"
                    Fields(5) = "TotalHeads"
                    Fields(6) = "TotalSectors"
                    Fields(7) = "TotalTracks"
                    Fields(8) = "Signature"
                    Fields(9) = "PNPDeviceID"
                    Fields(10) = "MediaType"
                    Fields(11) = "Partitions"
                    Fields(12) = "TracksPerCylinder"
                    Fields(13) = "SectorsPerTrack"
                    Fields(14) = "SerialNumber"
                    Fields(15) = "Status"
                    D(IPComp, Scope, "Win32_DiskDrive", Fields, FCfk, True, Nothing, Nothing, SystemType, WinVer, _
                    AutoUpdateState, FirewallState, WinDefendState, DefenderWorking, LAntiVirus, LstCDDVD, LstFloppy, LstModem)
                End If

                ' Or evaluates all four EnableGrConf calls, and the PnP query runs if any one of
                ' them is enabled. For example, with only "[Device_Modem" enabled, the query still
                ' runs, but only the modem loop below writes lines.
                If EnableGrConf("[DiskDrive") Or EnableGrConf("[Device_CDROM") Or EnableGrConf("[Device_Floppy") Or EnableGrConf("[Device_Modem") Then
                    ReDim Fields(4)
                    Array.Clear(Fields, 0, 5)
                    Fields(0) = "ClassGuid"
                    Fields(1) = "Name"
                    Fields(2) = "Manufacturer"
                    Fields(3) = "Service"
                    Fields(4) = "Status"
                    ' Like the first call, this one passes GetA and LstRCfk rather than True and
                    ' Nothing. It must run before the CD-ROM, floppy and modem loops below, since
                    ' those loops only write what LstCDDVD to LstModem hold afterwards.
                    DSelect(IPComp, Scope, "Win32_PnPEntity", Fields, FCfk, "", GetA, LstRCfk, Nothing, SystemType, WinVer, _
                    AutoUpdateState, FirewallState, WinDefendState, DefenderWorking, LAntiVirus, LstCDDVD, LstFloppy, LstModem)
                End If

                '**********************************************************************
                ' CD ROM Drive
                '**********************************************************************
                Dim F As String = ""
                ' F is declared once and reused as the loop variable for the CD-ROM, floppy and
                ' modem loops. Each list entry is written as one whole line.
                If EnableGrConf("[Device_CDROM") Then
                    ' LstCDDVD to LstModem start empty and are touched only by the query calls
                    ' above. If the PnP query was skipped, these loops write nothing.
                    For Each F In LstCDDVD
                        FCfk.WriteLine(F)
                    Next
                End If
                '**********************************************************************
                ' Floppy
                '**********************************************************************
                If EnableGrConf("[Device_Floppy") Then
                    For Each F In LstFloppy
                        FCfk.WriteLine(F)
                    Next
                End If
                '**********************************************************************
                ' Modem
                '**********************************************************************
                If EnableGrConf("[Device_Modem") Then
                    For Each F In LstModem
                        FCfk.WriteLine(F)
                    Next
                End If

                RaiseEvent ThreadLabel("", 50)
                '**********************************************************************
                ' Logical Disks
                '**********************************************************************
                If EnableGrConf("[LogicalDisk") Then
                    ' Logical disks are queried separately from physical drives, so each has its
                    ' own group check and its own section.
                    ReDim Fields(10)
                    Array.Clear(Fields, 0, 11)
                    Fields(0) = "Name"
                    Fields(1) = "Description"
                    Fields(2) = "DriveType"
                    Fields(3) = "FileSystem"
                    Fields(4) = "Size"
                    Fields(5) = "FreeSpace"
                    Fields(6) = "VolumeName"
                    Fields(7) = "VolumeSerialNumber"
                    Fields(8) = "Compressed"
                    Fields(9) = "SupportsDiskQuotas"
                    Fields(10) = "Status"
                    D(IPComp, Scope, "Win32_LogicalDisk", Fields, FCfk, True, Nothing, Nothing, SystemType, WinVer, _
                    AutoUpdateState, FirewallState, WinDefendState, DefenderWorking, LAntiVirus, LstCDDVD, LstFloppy, LstModem)
                End If

                '**********************************************************************
                ' Keyboard
                '**********************************************************************
                If EnableGrConf("[Keyboard") Then
                    ReDim Fields(5)
                    Array.Clear(Fields, 0, 6)
                    Fields(0) = "Name"
                    Fields(1) = "Description"
                    Fields(2) = "NumberOfFunctionKeys"
                    Fields(3) = "PowerManagementSupported"
                    Fields(4) = "Manufacturer"
                    Fields(5) = "Status"
                    D(IPComp, Scope, "Win32_Keyboard", Fields, FCfk, True, Nothing, Nothing, SystemType, WinVer, _
                    AutoUpdateState, FirewallState, WinDefendState, DefenderWorking, LAntiVirus, LstCDDVD, LstFloppy, LstModem)
                End If
                '**********************************************************************
                ' Pointing
                '**********************************************************************
                If EnableGrConf("[PointingDevice") Then
                    ReDim Fields(9)
                    Array.Clear(Fields, 0, 10)
                    Fields(0) = "Name"
                    Fields(1) = "Manufacturer"
                    Fields(2) = "NumberOfButtons"
                    Fields(3) = "DeviceInterface"
                    Fields(4) = "DoubleSpeedThreshold"
                    Fields(5) = "Handedness"
                    Fields(6) = "InfFileName"
                    Fields(7) = "PointingType"
                    Fields(8) = "PowerManagementSupported"
                    Fields(9) = "Status"
                    D(IPComp, Scope, "Win32_PointingDevice", Fields, FCfk, True, Nothing, Nothing, SystemType, WinVer, _
                    AutoUpdateState, FirewallState, WinDefendState, DefenderWorking, LAntiVirus, LstCDDVD, LstFloppy, LstModem)
                End If

                '**********************************************************************
                ' Sound
                '**********************************************************************
                If EnableGrConf("[SoundDevice") Then
                    ReDim Fields(5)
                    Array.Clear(Fields, 0, 6)
                    Fields(0) = "Name"
                    Fields(1) = "Manufacturer"
                    Fields(2) = "ConfigManagerErrorCode"
                    Fields(3) = "ConfigManagerUserConfig"
                    Fields(4) = "PowerManagementSupported"
                    Fields(5) = "Status"
                    D(IPComp, Scope, "Win32_SoundDevice", Fields, FCfk, True, Nothing, Nothing, SystemType, WinVer, _
                    AutoUpdateState, FirewallState, WinDefendState, DefenderWorking, LAntiVirus, LstCDDVD, LstFloppy, LstModem)
                End If
                RaiseEvent ThreadLabel("", 60)
                '**********************************************************************
                ' Codecs
                '**********************************************************************
                If EnableGrConf("[CodecFile") Then
                    ' Codec files are queried through the WMI scope with the same shared state as
                    ' every other D call, even though no codec data feeds a later step.
                    ReDim Fields(8)
                    Array.Clear(Fields, 0, 9)
                    Fields(0) = "Caption"
                    Fields(1) = "Description"
                    Fields(2) = "InstallDate"
                    Fields(3) = "Manufacturer"
                    Fields(4) = "Version"
                    Fields(5) = "LastAccessed"
                    Fields(6) = "LastModified"
                    Fields(7) = "Group"
                    Fields(8) = "Status"
                    D(IPComp, Scope, "Win32_CodecFile", Fields, FCfk, True, Nothing, Nothing, SystemType, WinVer, _
                    AutoUpdateState, FirewallState, WinDefendState, DefenderWorking, LAntiVirus, LstCDDVD, LstFloppy, LstModem)
                End If
                '**********************************************************************
                ' Printer
                '**********************************************************************
                If EnableGrConf("[Printer") Then
                    ' The printer block lists 17 property names, including both PrinterStatus and
                    ' Status.
                    ReDim Fields(16)
                    Array.Clear(Fields, 0, 17)
                    Fields(0) = "Name"
                    Fields(1) = "Default"
                    Fields(2) = "Local"
                    Fields(3) = "PortName"
                    Fields(4) = "NetWork"
                    Fields(5) = "Shared"
                    Fields(6) = "ShareName"
                    Fields(7) = "HorizontalResolution"
                    Fields(8) = "VerticalResolution"
                    Fields(9) = "PrintProcessor"
                    Fields(10) = "WorkOffline"
                    Fields(11) = "Attributes"
                    Fields(12) = "CapabilityDescriptions"
                    Fields(13) = "Hidden"
                    Fields(14) = "PrinterPaperNames"
                    Fields(15) = "PrinterStatus"
                    Fields(16) = "Status"
                    D(IPComp, Scope, "Win32_Printer", Fields, FCfk, True, Nothing, Nothing, SystemType, WinVer, _
                    AutoUpdateState, FirewallState, WinDefendState, DefenderWorking, LAntiVirus, LstCDDVD, LstFloppy, LstModem)
                End If
                '**********************************************************************
                ' Share
                '**********************************************************************
                If EnableGrConf("[Share") Then
                    ReDim Fields(5)
                    Array.Clear(Fields, 0, 6)
                    Fields(0) = "Name"
                    Fields(1) = "Path"
                    Fields(2) = "Description"
                    Fields(3) = "Type"
                    Fields(4) = "AllowMaximum"
                    Fields(5) = "Status"
                    D(IPComp, Scope, "Win32_Share", Fields, FCfk, True, Nothing, Nothing, SystemType, WinVer, _
                    AutoUpdateState, FirewallState, WinDefendState, DefenderWorking, LAntiVirus, LstCDDVD, LstFloppy, LstModem)
                End If
                RaiseEvent ThreadLabel("", 70)
                '*************************************************************
                'Port ,connector Scan
                '*************************************************************
                If EnableGrConf("[SystemSlot") Then
                    ' Slots and port connectors are separate groups, and each is written only when
                    ' its own group is enabled.
                    ReDim Fields(10)
                    Array.Clear(Fields, 0, 11)
                    Fields(0) = "Caption"
                    Fields(1) = "ConnectorType"
                    Fields(2) = "CurrentUsage"
                    Fields(3) = "MaxDataWidth"
                    Fields(4) = "Number"
                    Fields(5) = "PMESignal"
                    Fields(6) = "Shared"
                    Fields(7) = "SlotDesignation"
                    Fields(8) = "SupportsHotPlug"
                    Fields(9) = "Tag"
                    Fields(10) = "Status"
                    D(IPComp, Scope, "Win32_SystemSlot", Fields, FCfk, True, Nothing, Nothing, SystemType, WinVer, _
                    AutoUpdateState, FirewallState, WinDefendState, DefenderWorking, LAntiVirus, LstCDDVD, LstFloppy, LstModem)
                End If

                If EnableGrConf("[PortConnector") Then
                    ReDim Fields(2)
                    Array.Clear(Fields, 0, 3)
                    Fields(0) = "InternalReferenceDesignator"
                    Fields(1) = "ConnectorType"
                    Fields(2) = "PortType"
                    D(IPComp, Scope, "Win32_PortConnector", Fields, FCfk, True, Nothing, Nothing, SystemType, WinVer, _
                    AutoUpdateState, FirewallState, WinDefendState, DefenderWorking, LAntiVirus, LstCDDVD, LstFloppy, LstModem)
                End If

                '****************************************
                ' Logiciels
                '****************************************
                If EnableGrConf("[Product") Or EnableGrConf("[Update") Or EnableGrConf("[AntiVirus") Then
                    ' DRegistry runs if any of Product, Update or AntiVirus is enabled. With only
                    ' AntiVirus enabled it still runs, because it receives the same LAntiVirus and
                    ' SystemType that DRegistryAntiVirus uses at the end.
                    DRegistry(RegistryScope, FCfk, SystemType, LAntiVirus)
                End If
                '****************************************
                ' Programmes services
                '****************************************
                If EnableGrConf("[LogicalProgramGroup") Then

                    ReDim Fields(2)
                    Array.Clear(Fields, 0, 3)
                    Fields(0) = "GroupName"
                    Fields(1) = "InstallDate"
                    Fields(2) = "UserName"
                    D(IPComp, Scope, "Win32_LogicalProgramGroup", Fields, FCfk, True, Nothing, Nothing, SystemType, WinVer, _
                    AutoUpdateState, FirewallState, WinDefendState, DefenderWorking, LAntiVirus, LstCDDVD, LstFloppy, LstModem)
                End If

                '**********************************************************************
                ' Commandes de démarrage
                '**********************************************************************

                If EnableGrConf("[StartupCommand") Then

                    ReDim Fields(3)
                    Array.Clear(Fields, 0, 4)
                    Fields(0) = "Name"
                    Fields(1) = "Command"
                    Fields(2) = "Location"
                    Fields(3) = "User"

                    ' The condition text is a WQL comparison on Location, passed to DSelect with
                    ' the same shared state as the other queries.
                    DSelect(IPComp, Scope, "Win32_StartupCommand", Fields, FCfk, " Location<>'Startup'", True, Nothing, Nothing, SystemType, WinVer, _
                    AutoUpdateState, FirewallState, WinDefendState, DefenderWorking, LAntiVirus, LstCDDVD, LstFloppy, LstModem)
                End If

                ' After progress 80, environment variables are read from the registry scope with
                ' no group check, like processes and services below.
                RaiseEvent ThreadLabel("", 80)
                '****************************************
                ' Variables 'environnement
                '****************************************
                DRegistryEnvironment(RegistryScope, FCfk)

                '*********************************************************************
                ' SQLServer DB
                '*********************************************************************
                If EnableGrConf("[DataBase") Then
                    ' The database step reads only through the registry scope and writes through
                    ' FCfk, with none of the shared state strings.
                    DRegistryDataBase(RegistryScope, FCfk)
                End If

                '*************************************************************
                ' Driver , ODBC
                '*************************************************************
                If EnableGrConf("[ODBCDriver") Then
                    ' ODBC drivers are likewise read through the registry scope, not through a WMI
                    ' class.
                    DRegistryODBCDriver(RegistryScope, FCfk)
                End If
                '**********************************************************************
                ' CompteUtilisateurs
                '**********************************************************************
                If EnableGrConf("[UserAccount") Then
                    ' The user account block lists 12 property names, so the upper bound is 11 and
                    ' the clear count is 12.
                    ReDim Fields(11)
                    Array.Clear(Fields, 0, 12)
                    Fields(0) = "Caption"
                    Fields(1) = "Description"
                    Fields(2) = "Disabled"
                    Fields(3) = "Domain"
                    Fields(4) = "FullName"
                    Fields(5) = "Name"
                    Fields(6) = "Lockout"
                    Fields(7) = "PasswordChangeable"
                    Fields(8) = "PasswordExpires"
                    Fields(9) = "PasswordRequired"
                    Fields(10) = "LocalAccount"
                    Fields(11) = "Status"
                    D(IPComp, Scope, "Win32_UserAccount", Fields, FCfk, True, Nothing, Nothing, SystemType, WinVer, _
                    AutoUpdateState, FirewallState, WinDefendState, DefenderWorking, LAntiVirus, LstCDDVD, LstFloppy, LstModem)
                End If

                '**********************************************************************
                ' Tâches
                '**********************************************************************

                ReDim Fields(5)
                ' Processes, and services below, are queried on every scan that gets past GetA.
                ' Neither has an EnableGrConf check.
                Array.Clear(Fields, 0, 6)
                Fields(0) = "Name"
                Fields(1) = "CommandLine"
                Fields(2) = "WorkingSetSize"
                Fields(3) = "CreationDate"
                Fields(4) = "ThreadCount"
                Fields(5) = "Priority"

                D(IPComp, Scope, "Win32_Process", Fields, FCfk, True, Nothing, Nothing, SystemType, WinVer, _
                AutoUpdateState, FirewallState, WinDefendState, DefenderWorking, LAntiVirus, LstCDDVD, LstFloppy, LstModem)
                ' Progress reaches 90 after processes, so the service query and the three registry
                ' state steps that follow share the last ten percent.
                RaiseEvent ThreadLabel("", 90)

                '**********************************************************************
                ' Services
                '**********************************************************************
                ReDim Fields(11)
                Array.Clear(Fields, 0, 12)
                Fields(0) = "DisplayName"
                Fields(1) = "Name"
                Fields(2) = "PathName"
                Fields(3) = "Started"
                Fields(4) = "AcceptPause"
                Fields(5) = "AcceptStop"
                Fields(6) = "Description"
                Fields(7) = "DesktopInteract"
                Fields(8) = "ErrorControl"
                Fields(9) = "ServiceType"
                Fields(10) = "StartMode"
                Fields(11) = "State"
                D(IPComp, Scope, "Win32_Service", Fields, FCfk, True, Nothing, Nothing, SystemType, WinVer, _
                AutoUpdateState, FirewallState, WinDefendState, DefenderWorking, LAntiVirus, LstCDDVD, LstFloppy, LstModem)
                '****************************************
                ' Automatic Update
                '****************************************
                If EnableGrConf("[AutomaticUpdate") Then
                    ' DRegistryAutoUpdate receives the same AutoUpdateState variable that every
                    ' earlier query was given, so it sees whatever they left in it.
                    DRegistryAutoUpdate(RegistryScope, FCfk, AutoUpdateState)
                End If

                '****************************************
                ' Windows Firewall  Status
                '****************************************
                If EnableGrConf("[Firewall") Then
                    ' DRegistryFirewall likewise receives the FirewallState variable carried
                    ' through every earlier call.
                    DRegistryFirewall(RegistryScope, FCfk, FirewallState)
                End If
                '****************************************
                ' Windows Defender Status
                '****************************************
                If EnableGrConf("[WindowsDefender") Then
                    ' DRegistryDefender gets both Defender state variables together,
                    ' WinDefendState and DefenderWorking.
                    DRegistryDefender(RegistryScope, FCfk, WinDefendState, DefenderWorking)
                End If
                ' Progress reports 100 before the antivirus step and the close run, so those
                ' finish after the display shows completion.
                RaiseEvent ThreadLabel("", 100)
                '****************************************
                ' Antivirus Status depuis Windows XP
                '****************************************
                If EnableGrConf("[AntiVirus") Then
                    ' This is the last writer in the scan, and it shares LAntiVirus and SystemType
                    ' with DRegistry. Moving it earlier would hand it a list the software pass has
                    ' not yet seen.
                    DRegistryAntiVirus(LAntiVirus, FCfk, SystemType, RegistryScope)
                End If
                ' FCfk starts as Nothing and is closed here on the normal path and in the catch
                ' below when a step throws, so it is checked before Close.
                If Not (FCfk Is Nothing) Then
                    ' On the normal path, the file is closed here only after the antivirus step
                    ' has written its lines.
                    FCfk.Close()
                End If

            End If
        Catch ex As Exception
            ' The error text joins SM_Err_Scan and the exception message with one space. Whatever
            ' was already written stays in the file, since this code does not delete it, and fN
            ' may already name it.
            Cfk = SM_Err_Scan & " " & ex.Message
            If Not (FCfk Is Nothing) Then FCfk.Close()
        End Try
    End Function

#End Region

#Region "Msg"
#End Region

#Region "Data"
    '*********************************************
    'Select a Group event
    '**********************************************
    Private Sub TrvGroup_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TrvGroup.AfterSelect
        ' Every change of selection in TrvGroup rereads the whole configuration file from disk and
        ' rebuilds TLsvData for the newly selected group.
        RefrConfData(TrvGroup, TLsvData)
    End Sub

    '*******************************************************************************************************
    'Read data of the configuration file and display Lines and Items sorted by the SortItem property
    '*******************************************************************************************************

    Private Sub RefrConfData(ByRef TrvGroup As TreeView, ByRef TLsvData As TreeListView)

        ' With no selected node, nothing happens and no message is shown.
        If Not (TrvGroup.SelectedNode Is Nothing) Then
            ' This reads the form-level fN, not a parameter, and trims it. An empty name returns
            ' silently without touching the view.
            Dim fN1 As String = fN.Trim()
            If fN1 <> "" Then
                ' A name that is not rooted, like the one Cfk produces, is taken as relative to
                ' PCfkDir. A rooted path (drive letter or /) is used as it stands.
                If Not Path.IsPathRooted(fN1) Then
                    fN1 = PCfkDir & "\" & fN1
                End If
                ' A missing file shows SCfkFileNotFound and leaves the current view and label as
                ' they were.
                If File.Exists(fN1) Then
                    Dim SR As StreamReader = Nothing
                    Try

                        Dim Lst As New FileInfo(fN1)
                        ' FileInfo.OpenText gives a StreamReader that reads the file as UTF-8
                        ' text.
                        SR = Lst.OpenText
                        ' The first line is read without trimming. If the file is empty, ReadLine
                        ' returns Nothing, and Li.ToUpper then throws into the Catch, which closes
                        ' SR and shows the exception message.
                        Dim Li As String = SR.ReadLine

                        Dim NameSection As String = ""
                        Dim NamePar As String = ""
                        Dim ValuePar As String = ""

                        ' JPar and IStartNamePar start at -1, and StartNamePar, NameSection,
                        ' NamePar and ValuePar start empty. Together these are the parser state
                        ' carried from one line to the next.
                        Dim JPar As Integer = -1
                        Dim StartNamePar As String = ""
                        Dim IStartNamePar As Integer = -1


                        ' The header check uppercases both sides and accepts ProgID anywhere in
                        ' the first line, not only at its start, so a difference in case alone
                        ' does not reject the file.
                        If Li.ToUpper.IndexOf(ProgID.ToUpper) >= 0 Then
                            ' The label is built from the untrimmed form fN, not from the rooted
                            ' and trimmed fN1.
                            lblFile.Text = MakeFN(fN)

                            ' BeginUpdate holds off redrawing until EndUpdate. Clearing the nodes
                            ' ensures the view shows only the newly parsed group.
                            TLsvData.BeginUpdate()
                            TLsvData.Nodes.Clear()
                            ' SetJPar runs before any line is read, so JPar is prepared for the
                            ' selected group's Tag before parsing starts.
                            SetJPar(TrvGroup.SelectedNode.Tag, JPar)

                            ' The header line goes through Section but not FillData, so it can set
                            ' section state without adding rows itself.
                            If Li <> "" Then
                                Section(TrvGroup.SelectedNode.Tag, JPar, StartNamePar, IStartNamePar, Li, NameSection, NamePar, ValuePar, TLsvData)
                            End If
                            ' Peek returns -1 at the end of the stream, so the loop reads every
                            ' remaining line. Later lines are trimmed and blank ones are skipped.
                            While SR.Peek > -1
                                Li = SR.ReadLine.Trim()
                                If Li <> "" Then

                                    ' Section runs before FillData on each line. Both share the
                                    ' section, parameter, value and start parameter locals, so
                                    ' keep this order.
                                    Section(TrvGroup.SelectedNode.Tag, JPar, StartNamePar, IStartNamePar, Li, NameSection, NamePar, ValuePar, TLsvData)
                                    FillData(TrvGroup.SelectedNode.Tag, JPar, NameSection, NamePar, ValuePar, StartNamePar, IStartNamePar, TLsvData)
                                End If
                            End While
                            ' ShowData is given the state left by the last line, after the loop,
                            ' together with JPar, the selected Tag and IStartNamePar.
                            ShowData(JPar, TrvGroup.SelectedNode.Tag, NameSection, IStartNamePar, TLsvData)
                            ' The tree is expanded while updates are still suspended, so all rows
                            ' show at once when EndUpdate runs.
                            TLsvData.ExpandAll()
                            TLsvData.EndUpdate()
                        Else
                            ' A first line without ProgID clears the view and the label and resets
                            ' fN. Later selections then stop at the empty-name check until fN is
                            ' set again.
                            TLsvData.BeginUpdate()
                            TLsvData.Nodes.Clear()
                            TLsvData.EndUpdate()
                            lblFile.Text = ""
                            fN = ""
                            MsgShow(Me, SCfkError, 2, "")
                        End If
                        ' On the normal path SR is closed here, after both the accepted and the
                        ' rejected branch.
                        SR.Close()
                    Catch ex As Exception
                        ' SR is checked because the exception may come from OpenText itself,
                        ' before a reader exists.
                        If Not (SR Is Nothing) Then SR.Close()
                        MsgShow(Me, ex.Message, 2, "")
                    End Try
                Else
                    ' The message reports the missing file by its SCfkFileNotFound text only,
                    ' without the path that was tried.
                    MsgShow(Me, SCfkFileNotFound, 2, "")
                End If
            End If
        End If
    End Sub

#End Region

End Class
