Imports KeeperConf

''' <summary>Job 2, the groups a scan reads from the registry (StdRegProv), seen in the viewer.</summary>
Public Class RegistryTests

    ''' <summary>
    ''' These constants are put into the interpolated repository text below; the Office GUID names
    ''' both the Uninstall entry and the registration key, so the product key and install date end
    ''' up on one program row.
    ''' </summary>
    Private Const Av As String = "HKLM\SOFTWARE\Microsoft\Security Center\Provider\Av"
    Private Const Uninstall As String = "HKLM\SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall"
    Private Const Office As String = "{90160000-0011-0000-1000-0000000FF1CE}"

    <Fact>
    Public Sub ScanShowsTheRegistryGroups()
        Ui.Run(Sub()
                   ' In this interpolated text, {{1}} gives a literal {1}, so the antivirus key is
                   ' ...\Av\{1}, while DigitalProductId and Edid put in "hex:" binary values;
                   ' headers without values, such as the NDP keys, still create the keys.
                   Dim f As frmMain = ScanRepository("x64-based PC", $"
[Win32_Service]
Name = ""avsvc""
State = ""Running""
[Win32_Service]
Name = ""WinDefend""
State = ""Running""
[Win32_Service]
Name = ""MpsSvc""
State = ""Running""
[HKLM\SYSTEM\CurrentControlSet\Services\SharedAccess\Parameters\FirewallPolicy\PublicProfile]
DoNotAllowExceptions = dword:1
[HKLM\SOFTWARE\Microsoft\Windows Defender\Signature Updates]
EngineVersion = ""1.1.24090.11""
[HKLM\SOFTWARE\Microsoft\Windows NT\CurrentVersion]
ProductId = ""00330-80000-00000-AA417""
DigitalProductId = {DigitalProductId("KCQ6B-RWJ7D-XY3PH-M8T4F-V2G9B")}
[HKLM\SOFTWARE\Microsoft\NET Framework Setup\NDP\v3.5]
[HKLM\SOFTWARE\Microsoft\NET Framework Setup\NDP\v4\Full]
[HKLM\SOFTWARE\Microsoft\NET Framework Setup\NDP\CDF]
[HKLM\SOFTWARE\Microsoft\Internet Explorer]
Version = ""9.11.19041.0""
svcVersion = ""11.1.19041.0""
[HKLM\SOFTWARE\Microsoft\Internet Explorer\Registration]
ProductId = ""00150-20000-00003-AA459""
[HKLM\SOFTWARE\Microsoft\DirectX]
Version = ""4.09.00.0904""
[HKLM\SYSTEM\CurrentControlSet\Enum\DISPLAY\DELA0A2\1&1&0&UID1\Device Parameters]
EDID = {Edid("TEST MONITOR")}
[{Uninstall}\{Office}]
DisplayName = ""Office Suite""
InstallDate = ""20230314""
[HKLM\SOFTWARE\Microsoft\Office\16.0\Registration\{Office}]
DigitalProductId = {DigitalProductId("PB4XK-2QTMD-7W9RJ-HCG6V-FY38M")}
[{Uninstall}\KB5002140]
DisplayName = ""Security Update for Office Suite""
ParentKeyName = ""Office16.PROPLUS""
ParentDisplayName = ""Office Suite""
[{Uninstall}\AvProduct]
DisplayName = ""Shield AV""
DisplayVersion = ""16.1""
Publisher = ""Shield Ltd""
[HKLM\SOFTWARE\Wow6432Node\Microsoft\Windows\CurrentVersion\Uninstall\Chrome]
DisplayName = ""Browser32""
[{Av}\{{1}}]
DISPLAYNAME = ""Shield AV""
PRODUCTEXE = ""C:\Program Files\Shield\ui.exe""
STATE = dword:397312
[HKLM\SYSTEM\CurrentControlSet\Services\Spooler]
ImagePath = expand:""%SystemRoot%\System32\spoolsv.exe""
[HKLM\SYSTEM\CurrentControlSet\Services\avsvc]
ImagePath = expand:""""C:\Program Files\Shield\avsvc.exe""""
[HKLM\SYSTEM\CurrentControlSet\Control\Session Manager\Environment]
OS = ""Windows_NT""
TEMP = expand:""%SystemRoot%\TEMP""
SystemRoot = ""C:\Windows""
[HKU\.DEFAULT\Environment]
SVC = ""x""
[HKU\S-1-5-21-1-2-3-1001\Environment]
EDITOR = ""notepad""
[HKLM\SOFTWARE\Microsoft\Microsoft SQL Server\Instance Names\SQL]
SQLEXPRESS = ""MSSQL15.SQLEXPRESS""
[HKLM\SOFTWARE\Microsoft\Microsoft SQL Server\MSSQL15.SQLEXPRESS\Setup]
Version = ""15.0.2000.5""
[HKLM\SOFTWARE\ODBC\ODBCINST.INI\ODBC Drivers]
SQL Server = ""Installed""
[HKLM\SOFTWARE\ODBC\ODBCINST.INI\SQL Server]
Driver = ""C:\WINDOWS\system32\SQLSRV32.dll""
DriverODBCVer = ""03.50""
")
                   Dim rows = Ui.Group(f, "windows")
                   Assert.Equal("KCQ6B-RWJ7D-XY3PH-M8T4F-V2G9B", Ui.Value(rows, "Windows", "product key"))
                   Assert.Equal("00330-80000-00000-AA417", Ui.Value(rows, "Windows", "product identifier"))
                   ' v3.5 and v4 are listed from NDP's subkeys, while CDF, which is also a subkey
                   ' of NDP, is not.
                   Assert.Equal("v3.5, v4", Ui.Value(rows, "Windows", "version .Net Framework"))

                   rows = Ui.Group(f, "addinf")
                   ' svcVersion 11.1.19041.0 is shown in place of Version 9.11.19041.0 when both
                   ' are present.
                   Assert.Equal("11.1.19041.0", Ui.Value(rows, "Internet Explorer", "version"))
                   Assert.Equal("00150-20000-00003-AA459", Ui.Value(rows, "Internet Explorer", "product identifier"))
                   ' The stored 4.09.00.0904 is shown as 12, while the older 4.08.01.0881 in
                   ' RegistryWithoutTheNewerValues is shown as stored.
                   Assert.Equal("12", Ui.Value(rows, "DirectX", "version"))

                   rows = Ui.Group(f, "video")
                   Assert.Equal("DEL", Ui.Value(rows, "Monitor - TEST MONITOR", "manufacturer"))
                   Assert.Equal("DELA0A2", Ui.Value(rows, "Monitor - TEST MONITOR", "identifier"))
                   ' 53 x 30 cm gives a diagonal of sqrt(53² + 30²) = sqrt(3709) ≈ 60.9 cm, which
                   ' is 60.9 / 2.54 ≈ 24 inches.
                   Assert.Equal("53 x 30 cm (24"")", Ui.Value(rows, "Monitor - TEST MONITOR", "screen size"))
                   Assert.Equal("1920x1080", Ui.Value(rows, "Monitor - TEST MONITOR", "max resolution"))
                   Assert.Equal("16:9", Ui.Value(rows, "Monitor - TEST MONITOR", "aspect ratio"))
                   Assert.Equal("640x480 4:3 60 Hz, 1280x1024 5:4 75 Hz, 1920x1080 16:9 60 Hz", Ui.Value(rows, "Monitor - TEST MONITOR", "timings"))
                   Assert.Equal("56-76 Hz", Ui.Value(rows, "Monitor - TEST MONITOR", "vertical rate"))
                   ' The year byte 29 plus 1990 gives 2019, and the week byte 12 is shown as it
                   ' stands.
                   Assert.Equal("2019, week 12", Ui.Value(rows, "Monitor - TEST MONITOR", "manufacture date"))

                   rows = Ui.Group(f, "program")
                   Assert.Equal("PB4XK-2QTMD-7W9RJ-HCG6V-FY38M", Ui.Value(rows, "Office Suite", "product key"))
                   ' InstallDate 20230314 is read as year, month and day, and is shown in the
                   ' short date format of the current culture.
                   Assert.Equal(New Date(2023, 3, 14).ToShortDateString, Ui.Value(rows, "Office Suite", "install date"))
                   ' On this x64 computer the 32-bit Wow6432Node Uninstall view is read as well.
                   Assert.Contains(rows, Function(r) r(0) = "Browser32")
                   ' An Uninstall entry with a ParentKeyName is moved from the program group to
                   ' the update group, named under its parent.
                   Assert.DoesNotContain(rows, Function(r) r(0).StartsWith("Security Update"))
                   Assert.Equal("Office Suite", Ui.Value(Ui.Group(f, "update"), "Security Update for Office Suite", "update"))

                   rows = Ui.Group(f, "security")
                   ' The avsvc service's ImagePath lies in the folder of the provider's
                   ' PRODUCTEXE, and it is Running; in RegistryWithoutTheNewerValues, where no
                   ' service matches, the state is null.
                   Assert.Equal("Running", Ui.Value(rows, "Antivirus - Shield AV", "state"))
                   Assert.Equal("16.1", Ui.Value(rows, "Antivirus - Shield AV", "version"))
                   Assert.Equal("False", Ui.Value(rows, "Antivirus - Shield AV", "state update"))
                   Assert.Equal("1.1.24090.11", Ui.Value(rows, "Windows defender", "engine version"))
                   Assert.Equal("1", Ui.Value(rows, "Firewall Windows", "do not allow exceptions"))

                   rows = Ui.Group(f, "variable")
                   ' TEMP is an expandable value, so %SystemRoot%\TEMP is expanded with SystemRoot
                   ' from the same Environment key, giving C:\Windows\TEMP.
                   Assert.Equal("C:\Windows\TEMP", Ui.Value(rows, "name - TEMP", "value"))
                   Assert.Equal("notepad", Ui.Value(rows, "EDITOR", "value"))
                   ' EDITOR comes from the user SID's Environment key, while SVC under .DEFAULT is
                   ' not listed.
                   Assert.DoesNotContain(rows, Function(r) r(0) = "SVC")

                   rows = Ui.Group(f, "database")
                   ' The instance name SQLEXPRESS maps to MSSQL15.SQLEXPRESS, and the Setup key
                   ' under that name holds the version.
                   Assert.Equal("15.0.2000.5", Ui.Value(rows, "SQLEXPRESS", "version"))
                   ' "SQL Server" is listed under ODBC Drivers, and its own ODBCINST.INI key gives
                   ' the driver path and the ODBC version.
                   Assert.Equal("C:\WINDOWS\system32\SQLSRV32.dll", Ui.Value(rows, "name - SQL Server", "driver"))
                   Assert.Equal("03.50", Ui.Value(rows, "name - SQL Server", "version"))
               End Sub)
    End Sub

    ''' <summary>A 32-bit computer whose registry has none of the keys but a 32-bit view.</summary>
    <Fact>
    Public Sub MissingKeysWriteNoSectionsAndA32BitComputerReadsOneView()
        Ui.Run(Sub()
                   ' On an X86-based PC only one registry view is read, so the Wow6432Node program
                   ' is left out, and a monitor key without an EDID value gives no monitor.
                   ScanRepository("X86-based PC", "
[HKLM\SOFTWARE\Wow6432Node\Microsoft\Windows\CurrentVersion\Uninstall\Chrome]
DisplayName = ""Browser32""
[HKLM\SYSTEM\CurrentControlSet\Enum\DISPLAY\Default_Monitor\1&1&0&UID0\Device Parameters]
")
                   ' Single requires this scan to have written exactly one report in Ui.CfkDir.
                   Dim text As String = File.ReadAllText(Directory.GetFiles(Ui.CfkDir, "*.cfk").Single())
                   Assert.Contains("[OperatingSystem]", text)
                   For Each s As String In {"[InternetExplorer]", "[DirectX]", "[DesktopMonitor]", "[Product]", "[Update]", "[AntiVirus]",
                                            "[Environment]", "[UserEnvironment]", "[DataBase]", "[ODBCDriver]", "ProductKey", "ProductId", "NETFramework"}
                       ' No section heading and none of the key, identifier or .NET values may
                       ' appear when the keys are missing.
                       Assert.DoesNotContain(s, text)
                   Next
               End Sub)
    End Sub

    ''' <summary>IE before version 10, DirectX before Vista, a monitor without a name, an
    ''' antivirus without an Uninstall entry whose signatures are out of date.</summary>
    <Fact>
    Public Sub RegistryWithoutTheNewerValues()
        Ui.Run(Sub()
                   Dim f As frmMain = ScanRepository("X86-based PC", $"
[HKLM\SOFTWARE\Microsoft\Internet Explorer]
Version = ""8.0.6001.18702""
[HKLM\SOFTWARE\Microsoft\DirectX]
Version = ""4.08.01.0881""
[HKLM\SYSTEM\CurrentControlSet\Enum\DISPLAY\DELA0A2\1&1&0&UID1\Device Parameters]
EDID = {Edid("")}
[{Av}\{{2}}]
DISPLAYNAME = ""Windows Defender""
PRODUCTEXE = ""windowsdefender://""
STATE = dword:266256
")
                   Dim rows = Ui.Group(f, "addinf")
                   Assert.Equal("8.0.6001.18702", Ui.Value(rows, "Internet Explorer", "version"))
                   Assert.Equal("4.08.01.0881", Ui.Value(rows, "DirectX", "version"))
                   Assert.Equal("DEL", Ui.Value(Ui.Group(f, "video"), "Monitor - DELA0A2", "manufacturer"))
                   rows = Ui.Group(f, "security")
                   Assert.Equal("True", Ui.Value(rows, "Antivirus - Windows Defender", "state update"))
                   Assert.Null(Ui.Value(rows, "Antivirus - Windows Defender", "state"))
               End Sub)
    End Sub

    ''' <summary>Scans this computer from a repository of a computer of the system type given with
    ''' Windows 10 and the registry sections given, and returns the main window.</summary>
    Private Function ScanRepository(ByVal systemType As String, ByVal registry As String) As frmMain
        Dim dir As String = Ui.TempDir()
        ' The two WMI instances are written first, and the registry text follows, starting on a
        ' new line; any later class or key header ends the operating system instance.
        File.WriteAllText(Path.Combine(dir, "127.0.0.1.wmi"), "[Win32_ComputerSystem]" & vbLf & "Name = ""TESTPC""" & vbLf & "SystemType = """ & systemType & """" & vbLf &
                          "[Win32_OperatingSystem]" & vbLf & "Caption = ""Windows 10""" & vbLf & "Version = ""10.0.19045""" & vbLf & registry)
        ' Setting the variable points the stub's Connect at this folder, and it stays set for the
        ' rest of the process.
        Environment.SetEnvironmentVariable("KEEPERCONF_WMI_REPOSITORY", dir)
        Dim f As frmMain = Ui.OpenMain()
        Ui.Scan(f)
        Return f
    End Function

    ''' <summary>A DigitalProductId holding the key in bytes 52-66: the key's base-24 digits as a
    ''' little-endian number.</summary>
    Private Function DigitalProductId(ByVal key As String) As String
        Dim b(66) As Byte
        For Each c As Char In key.Replace("-", "")
            ' Each character's position in the 24-letter alphabet is added to the number, after
            ' the number already held in bytes 52-66 is multiplied by 24, carrying byte by byte;
            ' e.g. "KC" gives K = 7, then 7 × 24 + 1 = 169 in byte 52.
            Dim carry As Integer = "BCDFGHJKMPQRTVWXY2346789".IndexOf(c)
            For i As Integer = 52 To 66
                carry += b(i) * 24
                b(i) = CByte(carry And 255)
                carry >>= 8
            Next
        Next
        Return HexValue(b)
    End Function

    ''' <summary>An EDID of a 53 x 30 cm Dell monitor made in week 12 of 2019: 640x480 at 60 Hz
    ''' (established), 1280x1024 at 75 Hz (standard), 1920x1080 at 60 Hz (detailed timing), 56-76 Hz,
    ''' and the name given when there is one.</summary>
    Private Function Edid(ByVal name As String) As String
        Dim e(127) As Byte
        Put(e, 8, &H10, &HAC, &HA2, &HA0)                 ' "DEL", product A0A2
        ' The year byte 29 is 2019 - 1990, and 53 and 30 are the width and height in cm that the
        ' screen size assert expects.
        Put(e, 16, 12, 29, 1, 4, &HA5, 53, 30, 120, &HE0)  ' week, year - 1990, version, input, cm, gamma
        Put(e, 35, &H20)                                  ' 640x480 at 60 Hz
        Put(e, 38, &H81, &H8F, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1)
        Put(e, 54, &H2, &H3A, &H80, &H18, &H71, &H38, &H2D, &H40)
        Put(e, 72, 0, 0, 0, &HFD, 0, 56, 76, 30, 83, 17)
        ' Edid("") in RegistryWithoutTheNewerValues skips this block, so no name is written.
        If name <> "" Then
            Put(e, 90, 0, 0, 0, &HFC, 0)
            ' The name is written in ASCII followed by a line feed, starting at byte 95.
            Text.Encoding.ASCII.GetBytes(name & vbLf).CopyTo(e, 95)
        End If
        Return HexValue(e)
    End Function

    Private Sub Put(ByVal e As Byte(), ByVal at As Integer, ByVal ParamArray v As Byte())
        ' Each value is copied in order from the offset given; the integer literals passed in must
        ' fit in a byte.
        v.CopyTo(e, at)
    End Sub

    Private Function HexValue(ByVal b As Byte()) As String
        ' Gives the "hex:" form that the stub reads as a binary registry value: each byte as two
        ' lowercase hex digits, joined by commas, e.g. bytes 16 and 172 give "hex:10,ac".
        Return "hex:" & String.Join(",", b.Select(Function(x) x.ToString("x2")))
    End Function

End Class
