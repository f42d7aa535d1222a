Imports System.IO

Partial Module Module_Main

    ''' <summary>
    ''' Writes ProductKey, decoded from the DigitalProductId of HKLM\SubKey, and ProductId into the
    ''' section already open; each line only when its value is there. Any WMI failure is swallowed.
    ''' </summary>
    Public Sub DRegistryProductKey(ByVal RegistryScope As Management.ManagementScope, ByRef Sw As StreamWriter, ByVal SubKey As String)
        Try
            Dim registry_class As New Management.ManagementClass(RegistryScope, New Management.ManagementPath("DEFAULT:StdRegProv"), New Management.ObjectGetOptions)
            Dim method_invoke_params As Management.ManagementBaseObject = registry_class.GetMethodParameters("GetBinaryValue")

            method_invoke_params("hDefKey") = &H80000002L

            Dim P As ProdKey = GetProdKey(registry_class, method_invoke_params, SubKey, "")
            WritePar(Sw, "ProductKey", P.ProductKey)
            WritePar(Sw, "ProductId", P.ProductID)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' One line NETFramework with the installed .NET versions, the "v…" subkeys of the NDP key
    ''' (for example "v2.0.50727, v3.0, v3.5, v4"); no line when there are none.
    ''' </summary>
    Public Sub SaveFramework(ByVal RegistryScope As Management.ManagementScope, ByRef Sw As StreamWriter)
        Try
            Dim registry_class As New Management.ManagementClass(RegistryScope, New Management.ManagementPath("DEFAULT:StdRegProv"), New Management.ObjectGetOptions)
            Dim S As String = ""

            ' NDP also holds other subkeys (CDF on some systems); only the versions start with "v".
            For Each N As String In RegKeys(registry_class, &H80000002L, "SOFTWARE\Microsoft\NET Framework Setup\NDP\")
                If N.StartsWith("v") Then S = S + IIf(S <> "", ", ", "") + N
            Next
            WritePar(Sw, "NETFramework", S)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The InternetExplorer section: Version, then ProductKey and ProductId of its Registration
    ''' key. Without a version the whole section is omitted, header included.
    ''' </summary>
    Public Sub GetInternetExplorer(ByVal RegistryScope As Management.ManagementScope, ByRef Sw As StreamWriter)
        Try
            Dim registry_class As New Management.ManagementClass(RegistryScope, New Management.ManagementPath("DEFAULT:StdRegProv"), New Management.ObjectGetOptions)
            Dim method_invoke_params As Management.ManagementBaseObject = registry_class.GetMethodParameters("GetStringValue")

            method_invoke_params("hDefKey") = &H80000002L
            Dim s As String = "SOFTWARE\Microsoft\Internet Explorer\"

            ' From IE 10 on, Version keeps "9.x…" for compatibility and svcVersion holds the real one.
            Dim V As String = RegText(registry_class, method_invoke_params, "GetStringValue", s, "svcVersion")
            If V = "" Then V = RegText(registry_class, method_invoke_params, "GetStringValue", s, "Version")
            If V = "" Then Exit Sub

            Zag("InternetExplorer", Sw)
            Sw.WriteLine("Version" + Add_S + V)

            DRegistryProductKey(RegistryScope, Sw, s + "Registration\")
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The DirectX section with its Version; omitted, header included, when the key has none.
    ''' </summary>
    Public Sub GetDirectX(ByVal RegistryScope As Management.ManagementScope, ByRef Sw As StreamWriter, ByVal WinVer As String)
        Try
            Dim registry_class As New Management.ManagementClass(RegistryScope, New Management.ManagementPath("DEFAULT:StdRegProv"), New Management.ObjectGetOptions)
            Dim method_invoke_params As Management.ManagementBaseObject = registry_class.GetMethodParameters("GetStringValue")

            method_invoke_params("hDefKey") = &H80000002L

            Dim V As String = RegText(registry_class, method_invoke_params, "GetStringValue", "SOFTWARE\Microsoft\DirectX\", "Version")
            If V = "" Then Exit Sub

            ' The key has stayed at 4.09.00.0904 (DirectX 9.0c) since Windows XP; from Vista on the
            ' DirectX that ships with Windows follows from the Windows version ("10.0.19045" gives 12).
            If V = "4.09.00.0904" Then
                Dim P() As String = (WinVer + ".").Split(".")
                Select Case P(0) + "." + P(1)
                    Case "6.0"
                        V = "10"
                    Case "6.1"
                        V = "11"
                    Case "6.2"
                        V = "11.1"
                    Case "6.3"
                        V = "11.2"
                    Case "10.0"
                        V = "12"
                    Case Else
                        V = "9.0c"
                End Select
            End If

            Zag("DirectX", Sw)
            Sw.WriteLine("Version" + Add_S + V)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The DesktopMonitor section: one group per EDID found under Enum\DISPLAY\model\instance\
    ''' Device Parameters, each starting with its Name. No monitor, no section.
    ''' </summary>
    Public Sub DRegistryMonitor(ByVal RegistryScope As Management.ManagementScope, ByRef Sw As StreamWriter)
        Try
            Dim registry_class As New Management.ManagementClass(RegistryScope, New Management.ManagementPath("DEFAULT:StdRegProv"), New Management.ObjectGetOptions)
            Dim method_invoke_params As Management.ManagementBaseObject = registry_class.GetMethodParameters("GetBinaryValue")

            method_invoke_params("hDefKey") = &H80000002L
            Dim s As String = "SYSTEM\CurrentControlSet\Enum\DISPLAY\"
            Dim b As Boolean = False

            For Each Model As String In RegKeys(registry_class, method_invoke_params("hDefKey"), s)
                For Each Inst As String In RegKeys(registry_class, method_invoke_params("hDefKey"), s + Model + "\")
                    ' Monitors without an EDID (the default monitor) are skipped.
                    Dim Edid As Object = RegValue(registry_class, method_invoke_params, "GetBinaryValue", s + Model + "\" + Inst + "\Device Parameters\", "EDID")
                    If Edid Is Nothing = False Then
                        Dim M As Monitor = DecodeEdid(CType(Edid, Byte()))
                        If Not b Then
                            Zag("DesktopMonitor", Sw)
                            b = True
                        End If
                        ' Name starts each monitor's group in the viewer, so it is always written.
                        Sw.WriteLine("Name" + Add_S + M.Name)
                        WritePar(Sw, "MonitorManufacturer", M.MonitorManufacturer)
                        WritePar(Sw, "MonitorID", M.MonitorID)
                        WritePar(Sw, "VideoInput", M.VideoInput)
                        WritePar(Sw, "ScreenSize", M.ScreenSize)
                        WritePar(Sw, "AspectRatio", M.AspectRatio)
                        WritePar(Sw, "Gamma", M.Gamma)
                        WritePar(Sw, "FeatureSupport", M.FeatureSupport)
                        WritePar(Sw, "VerticalRate", M.VerticalRate)
                        WritePar(Sw, "HorizontalRate", M.HorizontalRate)
                        WritePar(Sw, "MaxPixelClock", M.MaxPixelClock)
                        WritePar(Sw, "MaxResolution", M.MaxResolution)
                        WritePar(Sw, "ManufactureDate", M.ManufactureDate)
                        WritePar(Sw, "SerialNumber", M.SerialNumber)
                        WritePar(Sw, "ProductSerialNumber", M.ProductSerialNumber)
                        WritePar(Sw, "Timings", M.Timings)
                        WritePar(Sw, "Version", M.Version)
                    End If
                Next
            Next
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Installed software from the Uninstall keys (and, on a 64-bit Windows, from the 32-bit view
    ''' under Wow6432Node): section Product for products, section Update for updates and hotfixes
    ''' (entries with a ParentKeyName or a ReleaseType), each only when its group is enabled and
    ''' has entries. Every entry also goes into LAntiVirus; the antivirus products that Security
    ''' Center lists get the ServiceName that the service pass of WriteValue fills the state for.
    ''' </summary>
    Public Sub DRegistry(ByVal RegistryScope As Management.ManagementScope, ByRef Sw As StreamWriter, ByVal SystemType As String, ByRef LAntiVirus As List(Of RUpdate))
        Try
            Dim registry_class As New Management.ManagementClass(RegistryScope, New Management.ManagementPath("DEFAULT:StdRegProv"), New Management.ObjectGetOptions)
            Dim method_invoke_params As Management.ManagementBaseObject = registry_class.GetMethodParameters("GetStringValue")

            method_invoke_params("hDefKey") = &H80000002L
            Dim HKLM As Object = method_invoke_params("hDefKey")
            Dim s, k As String
            Dim R As RUpdate
            Dim V As Object
            Dim LKey As New List(Of ProdKey)
            Dim LProduct As New List(Of RUpdate)
            Dim LUpdate As New List(Of RUpdate)

            Dim Views As New List(Of String)
            Views.Add("SOFTWARE\")
            If SystemType = "64" Then Views.Add("SOFTWARE\Wow6432Node\")

            For Each View As String In Views
                ' Office keeps each product's DigitalProductId under Registration\{product code},
                ' the name of the product's Uninstall key.
                s = View + "Microsoft\Office\"
                For Each Ver As String In RegKeys(registry_class, HKLM, s)
                    For Each G As String In RegKeys(registry_class, HKLM, s + Ver + "\Registration\")
                        LKey.Add(GetProdKey(registry_class, method_invoke_params, s + Ver + "\Registration\" + G + "\", G))
                    Next
                Next

                s = View + "Microsoft\Windows\CurrentVersion\Uninstall\"
                For Each N As String In RegKeys(registry_class, HKLM, s)
                    k = s + N + "\"
                    R = New RUpdate
                    ' Keys without a DisplayName are not shown by Windows either.
                    R.Name = RegText(registry_class, method_invoke_params, "GetStringValue", k, "DisplayName")
                    If R.Name <> "" Then
                        R.Version = RegText(registry_class, method_invoke_params, "GetStringValue", k, "DisplayVersion")
                        R.Vendor = RegText(registry_class, method_invoke_params, "GetStringValue", k, "Publisher")
                        ' InstallDate is kept as yyyyMMdd; any other form is left out.
                        Date.TryParseExact(RegText(registry_class, method_invoke_params, "GetStringValue", k, "InstallDate"), "yyyyMMdd", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, R.InstallDate)
                        R.Help = RegText(registry_class, method_invoke_params, "GetStringValue", k, "HelpLink")
                        R.Location = RegText(registry_class, method_invoke_params, "GetStringValue", k, "InstallLocation")
                        R.Source = RegText(registry_class, method_invoke_params, "GetStringValue", k, "InstallSource")
                        R.Uninstall = RegText(registry_class, method_invoke_params, "GetStringValue", k, "UninstallString")
                        ' EstimatedSize is in kilobytes; written in megabytes, rounded up.
                        V = RegValue(registry_class, method_invoke_params, "GetDWORDValue", k, "EstimatedSize")
                        If V Is Nothing = False Then R.Size = Math.Ceiling(V / 1024).ToString
                        ' For an update, the product it belongs to.
                        R.Update = RegText(registry_class, method_invoke_params, "GetStringValue", k, "ParentDisplayName")
                        V = RegValue(registry_class, method_invoke_params, "GetDWORDValue", k, "Language")
                        If V Is Nothing = False Then R.Language = GetLanguage(V.ToString)
                        ' Windows Installer products are named by their product code, a {GUID}.
                        If N.StartsWith("{") And N.Length = 38 Then R.ClassGuid = N

                        If RegText(registry_class, method_invoke_params, "GetStringValue", k, "ParentKeyName") <> "" Or RegText(registry_class, method_invoke_params, "GetStringValue", k, "ReleaseType") <> "" Then
                            LUpdate.Add(R)
                        Else
                            LProduct.Add(R)
                        End If
                        LAntiVirus.Add(R)
                    End If
                Next
            Next

            ' An antivirus product gets the service that runs from the folder of its PRODUCTEXE.
            s = "SOFTWARE\Microsoft\Security Center\Provider\Av\"
            For Each Av As String In RegKeys(registry_class, HKLM, s)
                R = FindAntiVirus(LAntiVirus, RegText(registry_class, method_invoke_params, "GetStringValue", s + Av + "\", "DISPLAYNAME"))
                k = RegText(registry_class, method_invoke_params, "GetStringValue", s + Av + "\", "PRODUCTEXE")
                k = k.Substring(0, k.LastIndexOf("\") + 1)
                If R IsNot Nothing And k <> "" Then
                    For Each N As String In RegKeys(registry_class, HKLM, "SYSTEM\CurrentControlSet\Services\")
                        If RegText(registry_class, method_invoke_params, "GetExpandedStringValue", "SYSTEM\CurrentControlSet\Services\" + N + "\", "ImagePath").Replace("""", "").ToUpper.StartsWith(k.ToUpper) Then
                            R.ServiceName = N
                            Exit For
                        End If
                    Next
                End If
            Next

            If EnableGrConf("[Product") And LProduct.Count > 0 Then
                Zag("Product", Sw)
                For Each R In LProduct
                    WriteRUpdate(Sw, R, LKey.Find(Function(P) R.ClassGuid <> "" And P.ClassGuid.ToUpper = R.ClassGuid.ToUpper))
                Next
            End If
            If EnableGrConf("[Update") And LUpdate.Count > 0 Then
                Zag("Update", Sw)
                For Each R In LUpdate
                    WriteRUpdate(Sw, R, Nothing)
                Next
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The AntiVirus section: each antivirus product that Security Center lists, with Name, the
    ''' Version and Vendor of its installed product, State of its service and StateUpdate (True
    ''' when its signatures are out of date). No antivirus, no section.
    ''' </summary>
    Public Sub DRegistryAntiVirus(ByRef LAntiVirus As List(Of RUpdate), ByRef Sw As StreamWriter, ByVal SystemType As String, ByVal RegistryScope As Management.ManagementScope)
        Try
            Dim registry_class As New Management.ManagementClass(RegistryScope, New Management.ManagementPath("DEFAULT:StdRegProv"), New Management.ObjectGetOptions)
            Dim method_invoke_params As Management.ManagementBaseObject = registry_class.GetMethodParameters("GetStringValue")

            method_invoke_params("hDefKey") = &H80000002L
            Dim s As String = "SOFTWARE\Microsoft\Security Center\Provider\Av\"
            Dim b As Boolean = False

            For Each Av As String In RegKeys(registry_class, method_invoke_params("hDefKey"), s)
                Dim AvName As String = RegText(registry_class, method_invoke_params, "GetStringValue", s + Av + "\", "DISPLAYNAME")
                If AvName <> "" Then
                    If Not b Then
                        Zag("AntiVirus", Sw)
                        b = True
                    End If
                    Sw.WriteLine("Name" + Add_S + AvName)
                    ' Windows Defender has no Uninstall entry: only its name and signature state.
                    Dim R As RUpdate = FindAntiVirus(LAntiVirus, AvName)
                    If R IsNot Nothing Then
                        WritePar(Sw, "Version", R.Version)
                        WritePar(Sw, "Vendor", R.Vendor)
                        WritePar(Sw, "State", R.ServiceState)
                    End If
                    ' The low byte of STATE is 0x00 when the signatures are up to date, 0x10 when not.
                    Dim State As Object = RegValue(registry_class, method_invoke_params, "GetDWORDValue", s + Av + "\", "STATE")
                    If State Is Nothing = False Then
                        Sw.WriteLine("StateUpdate" + Add_S + ((State And &HFF) <> 0).ToString)
                    End If
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Sections Environment (the system variables) and UserEnvironment (the variables of each
    ''' user account whose hive is loaded under HKEY_USERS), Name and Value pairs; a section only
    ''' when it has variables.
    ''' </summary>
    Public Sub DRegistryEnvironment(ByVal RegistryScope As Management.ManagementScope, ByRef Sw As StreamWriter)
        Try
            Dim registry_class As New Management.ManagementClass(RegistryScope, New Management.ManagementPath("DEFAULT:StdRegProv"), New Management.ObjectGetOptions)
            Dim method_invoke_params As Management.ManagementBaseObject = registry_class.GetMethodParameters("GetStringValue")

            method_invoke_params("hDefKey") = &H80000002L
            WriteVariables(registry_class, method_invoke_params, Sw, "Environment", "SYSTEM\CurrentControlSet\Control\Session Manager\Environment\")

            ' HKEY_USERS: the same parameters with the other hive.
            method_invoke_params("hDefKey") = &H80000003L
            Dim b As Boolean = False
            For Each Sid As String In RegKeys(registry_class, method_invoke_params("hDefKey"), "")
                ' Local and domain user accounts are S-1-5-21-…; .DEFAULT and the service accounts
                ' are left out, and so are the …_Classes hives.
                If Sid.StartsWith("S-1-5-21-") And Not Sid.EndsWith("_Classes") Then
                    b = WriteVariables(registry_class, method_invoke_params, Sw, IIf(b, "", "UserEnvironment"), Sid + "\Environment\") Or b
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The DataBase section: Name and Version of each SQL Server instance; no instance, no section.
    ''' </summary>
    Public Sub DRegistryDataBase(ByVal RegistryScope As Management.ManagementScope, ByRef Sw As StreamWriter)
        Try
            Dim registry_class As New Management.ManagementClass(RegistryScope, New Management.ManagementPath("DEFAULT:StdRegProv"), New Management.ObjectGetOptions)
            Dim method_invoke_params As Management.ManagementBaseObject = registry_class.GetMethodParameters("GetStringValue")

            method_invoke_params("hDefKey") = &H80000002L
            Dim s As String = "SOFTWARE\Microsoft\Microsoft SQL Server\"
            Dim b As Boolean = False

            ' Each value names an instance ("SQLEXPRESS") and holds its key ("MSSQL15.SQLEXPRESS").
            For Each N As String In RegValues(registry_class, method_invoke_params("hDefKey"), s + "Instance Names\SQL\")
                Dim Id As String = RegText(registry_class, method_invoke_params, "GetStringValue", s + "Instance Names\SQL\", N)
                If Not b Then
                    Zag("DataBase", Sw)
                    b = True
                End If
                Sw.WriteLine("Name" + Add_S + N)
                WritePar(Sw, "Version", RegText(registry_class, method_invoke_params, "GetStringValue", s + Id + "\Setup\", "Version"))
            Next
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The ODBCDriver section: Name, Driver (its file) and Version (the ODBC version it supports)
    ''' of each driver listed under ODBC Drivers; no driver, no section.
    ''' </summary>
    Public Sub DRegistryODBCDriver(ByVal RegistryScope As Management.ManagementScope, ByRef Sw As StreamWriter)
        Try
            Dim registry_class As New Management.ManagementClass(RegistryScope, New Management.ManagementPath("DEFAULT:StdRegProv"), New Management.ObjectGetOptions)
            Dim method_invoke_params As Management.ManagementBaseObject = registry_class.GetMethodParameters("GetStringValue")

            method_invoke_params("hDefKey") = &H80000002L
            Dim s As String = "SOFTWARE\ODBC\ODBCINST.INI\"
            Dim b As Boolean = False

            For Each N As String In RegValues(registry_class, method_invoke_params("hDefKey"), s + "ODBC Drivers\")
                If Not b Then
                    Zag("ODBCDriver", Sw)
                    b = True
                End If
                Sw.WriteLine("Name" + Add_S + N)
                WritePar(Sw, "Driver", RegText(registry_class, method_invoke_params, "GetStringValue", s + N + "\", "Driver"))
                WritePar(Sw, "Version", RegText(registry_class, method_invoke_params, "GetStringValue", s + N + "\", "DriverODBCVer"))
            Next
        Catch ex As Exception

        End Try
    End Sub

#Region " Registry helpers "

    ''' <summary>
    ''' A "Name = Value" line, only when the value is there.
    ''' </summary>
    Private Sub WritePar(ByRef Sw As StreamWriter, ByVal Name As String, ByVal Value As String)
        If Value <> "" Then
            Sw.WriteLine(Name + Add_S + Value)
        End If
    End Sub

    ''' <summary>
    ''' One value read with the StdRegProv method given (GetStringValue, GetExpandedStringValue,
    ''' GetBinaryValue, GetDWORDValue), in the hive the parameters hold; Nothing when it is missing.
    ''' </summary>
    Private Function RegValue(ByVal registry_class As Management.ManagementClass, ByVal method_invoke_params As Management.ManagementBaseObject, ByVal Method As String, ByVal SubKey As String, ByVal ValueName As String) As Object
        method_invoke_params("sSubKeyName") = SubKey
        method_invoke_params("sValueName") = ValueName

        Dim values_method As Management.ManagementBaseObject = registry_class.InvokeMethod(Method, method_invoke_params, Nothing)

        If Method = "GetBinaryValue" Or Method = "GetDWORDValue" Then
            Return values_method("uValue")
        End If
        Return values_method("sValue")
    End Function

    ''' <summary>
    ''' A string value, trimmed; "" when it is missing.
    ''' </summary>
    Private Function RegText(ByVal registry_class As Management.ManagementClass, ByVal method_invoke_params As Management.ManagementBaseObject, ByVal Method As String, ByVal SubKey As String, ByVal ValueName As String) As String
        Dim V As Object = RegValue(registry_class, method_invoke_params, Method, SubKey, ValueName)
        If V Is Nothing Then Return ""
        Return V.ToString.Trim
    End Function

    ''' <summary>
    ''' The names of the subkeys of SubKey; none when the key is missing.
    ''' </summary>
    Private Function RegKeys(ByVal registry_class As Management.ManagementClass, ByVal hDefKey As Object, ByVal SubKey As String) As String()
        Dim method_invoke_params As Management.ManagementBaseObject = registry_class.GetMethodParameters("EnumKey")
        method_invoke_params("hDefKey") = hDefKey
        method_invoke_params("sSubKeyName") = SubKey

        Dim values_method As Management.ManagementBaseObject = registry_class.InvokeMethod("EnumKey", method_invoke_params, Nothing)

        If values_method("sNames") Is Nothing Then Return New String() {}
        Return CType(values_method("sNames"), String())
    End Function

    ''' <summary>
    ''' The names of the values of SubKey; none when the key is missing or empty.
    ''' </summary>
    Private Function RegValues(ByVal registry_class As Management.ManagementClass, ByVal hDefKey As Object, ByVal SubKey As String) As String()
        Dim method_invoke_params As Management.ManagementBaseObject = registry_class.GetMethodParameters("EnumValues")
        method_invoke_params("hDefKey") = hDefKey
        method_invoke_params("sSubKeyName") = SubKey

        Dim values_method As Management.ManagementBaseObject = registry_class.InvokeMethod("EnumValues", method_invoke_params, Nothing)

        If values_method("sNames") Is Nothing Then Return New String() {}
        Return CType(values_method("sNames"), String())
    End Function

    ''' <summary>
    ''' Writes the string and expandable string values of SubKey as Name and Value pairs, after
    ''' the header Section when there is one and the key has values. True when it wrote any.
    ''' </summary>
    Private Function WriteVariables(ByVal registry_class As Management.ManagementClass, ByVal method_invoke_params As Management.ManagementBaseObject, ByRef Sw As StreamWriter, ByVal Section As String, ByVal SubKey As String) As Boolean
        Dim b As Boolean = False
        For Each N As String In RegValues(registry_class, method_invoke_params("hDefKey"), SubKey)
            ' A variable is a REG_SZ or a REG_EXPAND_SZ (Path, TEMP); the first method that finds
            ' it gives its value, expanded.
            Dim V As Object = RegValue(registry_class, method_invoke_params, "GetStringValue", SubKey, N)
            If V Is Nothing Then V = RegValue(registry_class, method_invoke_params, "GetExpandedStringValue", SubKey, N)
            If V Is Nothing = False Then
                If Not b And Section <> "" Then Zag(Section, Sw)
                b = True
                Sw.WriteLine("Name" + Add_S + N)
                WritePar(Sw, "Value", V.ToString)
            End If
        Next
        Return b
    End Function

    ''' <summary>
    ''' ProdKey of the key SubKey: the product key decoded from its DigitalProductId and its
    ''' ProductId, "" for what is missing.
    ''' </summary>
    Private Function GetProdKey(ByVal registry_class As Management.ManagementClass, ByVal method_invoke_params As Management.ManagementBaseObject, ByVal SubKey As String, ByVal ClassGuid As String) As ProdKey
        Dim Key As String = ""
        Dim Data As Object = RegValue(registry_class, method_invoke_params, "GetBinaryValue", SubKey, "DigitalProductId")
        If Data Is Nothing = False Then Key = DecodeProductKey(CType(Data, Byte()))
        Return New ProdKey(ClassGuid, Key, RegText(registry_class, method_invoke_params, "GetStringValue", SubKey, "ProductId"))
    End Function

    ''' <summary>
    ''' The product key held in bytes 52 to 66 of a DigitalProductId: a 15-byte little-endian
    ''' number whose 25 base-24 digits, most significant first, are letters of
    ''' BCDFGHJKMPQRTVWXY2346789, written in five groups of five.
    ''' </summary>
    Private Function DecodeProductKey(ByVal Id() As Byte) As String
        Const Digits As String = "BCDFGHJKMPQRTVWXY2346789"
        Dim B(14) As Byte
        Dim Key As String = ""
        Dim Cur As Integer
        Array.Copy(Id, 52, B, 0, 15)
        ' Each pass divides the number by 24; the remainder is the next digit from the right.
        For i As Integer = 24 To 0 Step -1
            Cur = 0
            For x As Integer = 14 To 0 Step -1
                Cur = Cur * 256 + B(x)
                B(x) = CByte(Cur \ 24)
                Cur = Cur Mod 24
            Next
            Key = Digits.Substring(Cur, 1) + Key
            If i Mod 5 = 0 And i > 0 Then Key = "-" + Key
        Next
        Return Key
    End Function

    ''' <summary>
    ''' The first entry of the list named as the antivirus (case ignored); Nothing when none is.
    ''' </summary>
    Private Function FindAntiVirus(ByVal LAntiVirus As List(Of RUpdate), ByVal AvName As String) As RUpdate
        If AvName = "" Then Return Nothing
        Return LAntiVirus.Find(Function(R) R.Name.ToUpper = AvName.ToUpper)
    End Function

    ''' <summary>
    ''' One Product or Update entry, starting with its Name; P gives ProductKey and ProductId.
    ''' </summary>
    Private Sub WriteRUpdate(ByRef Sw As StreamWriter, ByVal R As RUpdate, ByVal P As ProdKey)
        Sw.WriteLine("Name" + Add_S + R.Name)
        WritePar(Sw, "Version", R.Version)
        WritePar(Sw, "Vendor", R.Vendor)
        If R.InstallDate <> Nothing Then
            Sw.WriteLine("InstallDate" + Add_S + R.InstallDate.ToShortDateString)
        End If
        WritePar(Sw, "Help", R.Help)
        WritePar(Sw, "Location", R.Location)
        WritePar(Sw, "Source", R.Source)
        WritePar(Sw, "Uninstall", R.Uninstall)
        WritePar(Sw, "Size", R.Size)
        WritePar(Sw, "Update", R.Update)
        WritePar(Sw, "Language", R.Language)
        If P IsNot Nothing Then
            WritePar(Sw, "ProductKey", P.ProductKey)
            WritePar(Sw, "ProductId", P.ProductID)
        End If
        WritePar(Sw, "ClassGuid", R.ClassGuid)
    End Sub

    ''' <summary>
    ''' The monitor an EDID block describes (VESA E-EDID 1.3): vendor, product code and serial at
    ''' bytes 8-15, week and year 16-17, version 18-19, basic display parameters 20-24,
    ''' established timings 35-37, standard timings 38-53 and four 18-byte descriptors from 54,
    ''' each a detailed timing or, when its first two bytes are 0, a name, a serial number or the
    ''' range limits.
    ''' </summary>
    Private Function DecodeEdid(ByVal E() As Byte) As Monitor
        Dim M As New Monitor
        Dim L As New List(Of Timing)
        Dim T As Timing
        Dim i As Integer
        ' The established timings, one bit each from bit 7 of byte 35 to bit 7 of byte 37.
        Dim Est() As Integer = {720, 400, 70, 720, 400, 88, 640, 480, 60, 640, 480, 67, 640, 480, 72, 640, 480, 75, 800, 600, 56, 800, 600, 60, _
                                800, 600, 72, 800, 600, 75, 832, 624, 75, 1024, 768, 87, 1024, 768, 60, 1024, 768, 70, 1024, 768, 75, 1280, 1024, 75, 1152, 870, 75}

        ' Three letters of five bits each, 1 standing for "A".
        M.MonitorManufacturer = Chr(64 + (E(8) >> 2 And 31)) + Chr(64 + ((CInt(E(8)) And 3) << 3 Or E(9) >> 5)) + Chr(64 + (E(9) And 31))
        M.MonitorID = M.MonitorManufacturer + Hex(E(10) Or CInt(E(11)) << 8).PadLeft(4, "0"c)
        Dim Sn As Long = E(12) Or CLng(E(13)) << 8 Or CLng(E(14)) << 16 Or CLng(E(15)) << 24
        If Sn <> 0 Then M.SerialNumber = Sn.ToString
        ' The week is 0 when not given and 255 when the year is a model year.
        M.ManufactureDate = (1990 + E(17)).ToString + IIf(E(16) >= 1 And E(16) <= 53, ", week " + E(16).ToString, "")
        M.Version = E(18).ToString + "." + E(19).ToString
        M.VideoInput = IIf((E(20) And 128) <> 0, "Digital", "Analog")
        ' The size is in centimetres, 0 for a projector; the diagonal in inches follows it.
        M.ScreenWidth = E(21).ToString
        M.ScreenHeight = E(22).ToString
        If E(21) > 0 And E(22) > 0 Then
            M.ScreenSize = M.ScreenWidth + " x " + M.ScreenHeight + " cm (" + Math.Round(Math.Sqrt(CInt(E(21)) ^ 2 + CInt(E(22)) ^ 2) / 2.54).ToString + """)"
        End If
        ' 255 means the gamma is given elsewhere.
        If E(23) <> 255 Then M.Gamma = ((E(23) + 100) / 100).ToString
        M.FeatureSupport = ""
        If (E(24) And 128) <> 0 Then M.FeatureSupport += ", Standby"
        If (E(24) And 64) <> 0 Then M.FeatureSupport += ", Suspend"
        If (E(24) And 32) <> 0 Then M.FeatureSupport += ", Active Off"
        M.FeatureSupport = M.FeatureSupport.TrimStart(","c, " "c)

        For i = 0 To 16
            If (CInt(E(35 + i \ 8)) >> (7 - i Mod 8) And 1) = 1 Then
                T = New Timing
                T.HPixels = Est(i * 3)
                T.VPixels = Est(i * 3 + 1)
                T.RefreshRate = Est(i * 3 + 2)
                L.Add(T)
            End If
        Next

        ' A standard timing is two bytes: width / 8 - 31, then the aspect ratio in bits 7-6 and
        ' the refresh rate - 60 in bits 5-0; 01 01 marks an unused one.
        For i = 38 To 52 Step 2
            If E(i) > 1 Then
                T = New Timing
                T.HPixels = (CInt(E(i)) + 31) * 8
                Select Case E(i + 1) >> 6
                    Case 0
                        T.VPixels = T.HPixels * 10 \ 16
                    Case 1
                        T.VPixels = T.HPixels * 3 \ 4
                    Case 2
                        T.VPixels = T.HPixels * 4 \ 5
                    Case 3
                        T.VPixels = T.HPixels * 9 \ 16
                End Select
                T.RefreshRate = (E(i + 1) And 63) + 60
                L.Add(T)
            End If
        Next

        For i = 54 To 108 Step 18
            If E(i) <> 0 Or E(i + 1) <> 0 Then
                ' A detailed timing: pixel clock in 10 kHz, active and blanking pixels of each
                ' direction in 12 bits; the refresh rate is the clock over the total pixels.
                T = New Timing
                T.HPixels = E(i + 2) Or (CInt(E(i + 4)) >> 4) << 8
                T.VPixels = E(i + 5) Or (CInt(E(i + 7)) >> 4) << 8
                T.RefreshRate = Math.Round((E(i) Or CInt(E(i + 1)) << 8) * 10000.0 / ((T.HPixels + (E(i + 3) Or (CInt(E(i + 4)) And 15) << 8)) * (T.VPixels + (E(i + 6) Or (CInt(E(i + 7)) And 15) << 8))))
                L.Add(T)
            Else
                Select Case E(i + 3)
                    Case &HFC
                        M.Name = EdidText(E, i)
                    Case &HFF
                        M.ProductSerialNumber = EdidText(E, i)
                    Case &HFD
                        M.VerticalRate = E(i + 5).ToString + "-" + E(i + 6).ToString + " Hz"
                        M.HorizontalRate = E(i + 7).ToString + "-" + E(i + 8).ToString + " kHz"
                        M.MaxPixelClock = (CInt(E(i + 9)) * 10).ToString + " MHz"
                End Select
            End If
        Next
        If M.Name = "" Then M.Name = M.MonitorID

        Dim Max As Timing = Nothing
        For Each T In L
            T.AspectRatio = AspectRatio(T.HPixels, T.VPixels)
            If Max Is Nothing OrElse T.HPixels * T.VPixels > Max.HPixels * Max.VPixels Then Max = T
            ' A mode listed twice (as an established and a standard timing) is written once.
            Dim S As String = T.HPixels.ToString + "x" + T.VPixels.ToString + " " + T.AspectRatio + " " + T.RefreshRate.ToString + " Hz"
            If (", " + M.Timings + ",").IndexOf(", " + S + ",") < 0 Then M.Timings += IIf(M.Timings <> "", ", ", "") + S
        Next
        If Max IsNot Nothing Then
            M.MaxResolution = Max.HPixels.ToString + "x" + Max.VPixels.ToString
            M.AspectRatio = Max.AspectRatio
        End If
        Return M
    End Function

    ''' <summary>
    ''' The text of an EDID descriptor: up to 13 characters from its sixth byte, ended by a line feed.
    ''' </summary>
    Private Function EdidText(ByVal E() As Byte, ByVal i As Integer) As String
        Dim S As String = ""
        For j As Integer = i + 5 To i + 17
            If E(j) = 10 Then Exit For
            S += Chr(E(j))
        Next
        Return S.Trim
    End Function

    ''' <summary>
    ''' The usual aspect ratio nearest to width / height: 1920x1080 gives "16:9", 1280x1024 "5:4".
    ''' </summary>
    Private Function AspectRatio(ByVal H As Integer, ByVal V As Integer) As String
        Dim R As String = ""
        Dim D As Double = Double.MaxValue
        For Each A As String In New String() {"4:3", "5:4", "16:9", "16:10"}
            Dim P() As String = A.Split(":"c)
            If Math.Abs(H / V - CInt(P(0)) / CInt(P(1))) < D Then
                D = Math.Abs(H / V - CInt(P(0)) / CInt(P(1)))
                R = A
            End If
        Next
        Return R
    End Function

#End Region

End Module
