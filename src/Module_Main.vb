Imports System.Security
Imports System.Security.Cryptography
Imports System.IO

Partial Module Module_Main
    ''' <summary>
    ''' Shared, module-level state for the whole program; none of these fields is read by the
    ''' registry routines below except Add_S.
    ''' </summary>
    Public ArrChanges(,) As String
    Public user_fio As String
    Public PDateAct As String

    Public N_Ver As String = "2.2.00"
    Public N_VerAct As String = "220"
    Public Lang As String = ""

    ''' <summary>
    ''' Fixed at 15 unless other code reassigns it; nothing in this module reads it.
    ''' </summary>
    Public qc As Integer = 15

    Public sAttention As String = "Внимание ..."

    Public SM_Err_NotFoundHost As String = "Компьютер не найден"
    Public SM_OK_FoundHost As String = "Компьютер найден"
    Public SM_Wait As String = "Подождите, идёт определение конфигурации"
    Public SM_Err_Scan As String = "Произошла ошибка при сканировании"
    Public SM_OK_Scan As String = "Успешно определена конфигурация"

    Public SM_Err_FailedToAut As String = "Failed to authenticate: "
    Public SM_Err_UnableRPC As String = "Unable to connect to RPC service: "
    Public SM_Err_UnautAccess As String = "Unauthorized access: "

    Public MyName As String = "KeeperConf"
    Public MySection As String = "Startup"
    Public MySectionPar As String = "Parameters"

    Public Manufacturer As String = "CybeVio"
    Public Product As String = "Configuration Keeper 2.2"
    Public sTrial As String = " - Trial"
    Public sName As String = "Определение конфигурации компьютера"

    Public sHyphen As String = " - "

    Public agree_file As String = "\rus\"

    Public bCurrent As Boolean = False
    Public tUserName As String = ""
    Public tPassword As String = ""
    Public nameUsName As String = "UsName"
    Public nameUsPass As String = "UsPass"
    Public nameCurUser As String = "CurUser"

    Public RCfk As String = ".cfk"
    ''' <summary>
    ''' Separator between key and value in every report line written below, so a line comes out as
    ''' "FirewallState = On" when FirewallState holds "On".
    ''' </summary>
    Public Add_S As String = " = "
    Public ProgID As String = "---------------[Configuration Keeper]-------------------------------------------"
    ''' <summary>
    ''' The current year is read once, when the module is first initialised, so a process running
    ''' across a year boundary keeps the starting year.
    ''' </summary>
    Public Author As String = "Copyright (C) Ivan Petrov, 2002-" + Today.Year.ToString + " http://configkeeper.example"

    Public CfkVer As String = "2.2"

    Public Txt_Ver As String = "Version"
    Public Txt_Date As String = "Date"
    Public Txt_Time As String = "Time"

    Public Add_S1 As String = "["
    Public Add_S2 As String = "]"
    Public Add_B As String = "---------------"
    Public add_B1 As String = "-"

    Public RecLen As Integer = 80

    Public ChangesSection As String = "[Changes"
    ''' <summary>
    ''' App_Dir, StartDir and Setup_Dir are all evaluated once at module initialisation; a later
    ''' change of the process's current directory does not update them.
    ''' </summary>
    Public App_Dir As String = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
    Public StartDir As String = Directory.GetCurrentDirectory()
    ''' <summary>
    ''' Starts equal to StartDir's value, but is a separate field, so reassigning one does not
    ''' change the other.
    ''' </summary>
    Public PCfkDir As String = StartDir

    Public Setup_Dir As String = Directory.GetCurrentDirectory()

    Public sNum As String = "0123456789"

    Public s_n1 As String = ""
    Public s_n2 As String = ""
    Public Err_User As String = "DOMAIN\USER"

    Public OkOperation As Boolean = False
    Public bool_reg As Boolean = False

    Public POwnerAct As String = ""
    Public nComp As String = ""

    ''' <summary>
    ''' Ignores GrName and returns True for every group name, so any caller gating a group on this
    ''' result will always proceed.
    ''' </summary>
    Public Function EnableGrConf(ByVal GrName As String) As Boolean
        EnableGrConf = True
    End Function

    ''' <summary>
    ''' Lists every instance of the WMI class named by MPath in Scope and hands each one, with all
    ''' the report state, to WriteValue; the ByRef state strings and lists are forwarded so
    ''' WriteValue can fill them for the registry routines that follow.
    ''' </summary>
    Public Sub D(ByVal IPComp As String, ByVal Scope As Management.ManagementScope, ByVal MPath As String, ByVal Arr() As String, ByRef Sw As StreamWriter, ByRef FValue As Boolean, ByVal F As FileInfo, ByVal RegistryScope As Management.ManagementScope, ByRef SystemType As String, ByRef WinVer As String, ByRef AutoUpdateState As String, ByRef FirewallState As String, ByRef WinDefendState As String, ByRef DefenderWorking As String, ByRef LAntiVirus As List(Of RUpdate), ByRef LstCDDVD As List(Of String), ByRef LstFloppy As List(Of String), ByRef LstModem As List(Of String))
        ' One flag is created per call and passed to WriteValue for every instance of this class,
        ' so it can carry information from one instance to the next.
        Dim r As Boolean = False
        ' Any WMI failure, such as a missing class, refused access or an unreachable host, is
        ' swallowed: instances already passed to WriteValue keep their output and the remaining
        ' instances are skipped without notice.
        Try
            Dim Management_Drivers As New Management.ManagementClass(Scope, New Management.ManagementPath(MPath), Nothing)

            Dim S As Management.ManagementObject

            For Each S In Management_Drivers.GetInstances
                WriteValue(Arr, S, IPComp, MPath, r, Sw, FValue, F, RegistryScope, SystemType, WinVer, AutoUpdateState, FirewallState, WinDefendState, DefenderWorking, LAntiVirus, LstCDDVD, LstFloppy, LstModem)

            Next
        Catch ex As Exception
        End Try
    End Sub

    Public Sub DRegistryDefender(ByVal RegistryScope As Management.ManagementScope, ByRef Sw As StreamWriter, ByRef WinDefendState As String, ByRef DefenderWorking As String)
        Try
            ' An empty state means no Defender information was collected, so no section is started
            ' at all.
            If WinDefendState = "" Then Exit Sub

            ' Zag is given the section name before any key lines, so the section's heading
            ' precedes its values in the report.
            Zag("WindowsDefender", Sw)
            Sw.WriteLine("DefenderState" + Add_S + WinDefendState)

            ' StdRegProv is reached through RegistryScope, so the values read are those of the
            ' machine that scope is connected to.
            Dim registry_class As New Management.ManagementClass(RegistryScope, New Management.ManagementPath("DEFAULT:StdRegProv"), New Management.ObjectGetOptions)
            ' The parameter object is built for GetDWORDValue but is reused below for
            ' GetStringValue, which takes the same hDefKey, sSubKeyName and sValueName inputs;
            ' only the key and value names are swapped between calls.
            Dim method_invoke_params As Management.ManagementBaseObject = registry_class.GetMethodParameters("GetDWORDValue")

            ' The L suffix makes &H80000002 a positive Long (2147483650), not the Integer
            ' -2147483646: the unsigned HKEY_LOCAL_MACHINE value StdRegProv expects in hDefKey.
            method_invoke_params("hDefKey") = &H80000002L
            Dim s As String = "SOFTWARE\Microsoft\Windows Defender\"

            method_invoke_params("sSubKeyName") = s
            method_invoke_params("sValueName") = "ProductUpdateAvailable"

            Dim values_method As Management.ManagementBaseObject = registry_class.InvokeMethod("GetDWORDValue", method_invoke_params, Nothing)

            ' An absent registry value leaves the output parameter empty, so its line is omitted
            ' rather than written blank.
            If values_method("uValue") Is Nothing = False Then
                Sw.WriteLine("AvailableUpdate" + Add_S + values_method("uValue").ToString)
            End If

            ' The sub-key changes here, and both string values read next come from this Signature
            ' Updates key.
            s = "SOFTWARE\Microsoft\Windows Defender\Signature Updates\"

            method_invoke_params("sSubKeyName") = s
            method_invoke_params("sValueName") = "ASSignatureVersion"

            values_method = registry_class.InvokeMethod("GetStringValue", method_invoke_params, Nothing)

            If values_method("sValue") Is Nothing = False Then
                Sw.WriteLine("VersionSignature" + Add_S + values_method("sValue").ToString)
            End If

            method_invoke_params("sValueName") = "EngineVersion"

            values_method = registry_class.InvokeMethod("GetStringValue", method_invoke_params, Nothing)

            If values_method("sValue") Is Nothing = False Then
                Sw.WriteLine("VersionEngine" + Add_S + values_method("sValue").ToString)
            End If

            ' Written after the registry reads, so if any InvokeMethod above throws, this line is
            ' lost together with the rest of the section.
            If DefenderWorking <> "" Then
                Sw.WriteLine("DefenderWorking" + Add_S + DefenderWorking)
            End If
        Catch ex As Exception

        End Try
    End Sub
    Public Sub DRegistryFirewall(ByVal RegistryScope As Management.ManagementScope, ByRef Sw As StreamWriter, ByRef FirewallState As String)
        Try
            ' The same guard as for Defender: no state, no Firewall section.
            If FirewallState = "" Then Exit Sub

            Zag("Firewall", Sw)

            Sw.WriteLine("FirewallState" + Add_S + FirewallState)

            Dim registry_class As New Management.ManagementClass(RegistryScope, New Management.ManagementPath("DEFAULT:StdRegProv"), New Management.ObjectGetOptions)
            Dim method_invoke_params As Management.ManagementBaseObject = registry_class.GetMethodParameters("GetDWORDValue")

            method_invoke_params("hDefKey") = &H80000002L
            ' Only the PublicProfile policy key is read; the three values below all come from it.
            Dim s As String = "SYSTEM\CurrentControlSet\Services\SharedAccess\Parameters\FirewallPolicy\PublicProfile\"

            method_invoke_params("sSubKeyName") = s
            method_invoke_params("sValueName") = "EnableFirewall"

            Dim values_method As Management.ManagementBaseObject = registry_class.InvokeMethod("GetDWORDValue", method_invoke_params, Nothing)

            If values_method("uValue") Is Nothing = False Then
                Sw.WriteLine("FirewallEnable" + Add_S + values_method("uValue").ToString)
            End If

            method_invoke_params("sValueName") = "DisableNotifications"

            values_method = registry_class.InvokeMethod("GetDWORDValue", method_invoke_params, Nothing)

            If values_method("uValue") Is Nothing = False Then
                Sw.WriteLine("NotificationsDisable" + Add_S + values_method("uValue").ToString)
            End If

            method_invoke_params("sValueName") = "DoNotAllowExceptions"

            values_method = registry_class.InvokeMethod("GetDWORDValue", method_invoke_params, Nothing)

            If values_method("uValue") Is Nothing = False Then
                Sw.WriteLine("DoNotExceptions" + Add_S + values_method("uValue").ToString)
            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Unlike the Defender and Firewall routines there is no empty-state guard, so this section and
    ''' its AutoUpdateState line are always attempted, even when AutoUpdateState is empty.
    ''' </summary>
    Public Sub DRegistryAutoUpdate(ByVal RegistryScope As Management.ManagementScope, ByRef Sw As StreamWriter, ByRef AutoUpdateState As String)
        Try
            Zag("AutomaticUpdate", Sw)

            Sw.WriteLine("AutoUpdateState" + Add_S + AutoUpdateState)

            Dim registry_class As New Management.ManagementClass(RegistryScope, New Management.ManagementPath("DEFAULT:StdRegProv"), New Management.ObjectGetOptions)
            Dim method_invoke_params As Management.ManagementBaseObject = registry_class.GetMethodParameters("GetDWORDValue")

            method_invoke_params("hDefKey") = &H80000002L
            ' The first four values are read from the Auto Update key; the later ones from the
            ' policy key set further down.
            Dim s As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\WindowsUpdate\Auto Update\"

            method_invoke_params("sSubKeyName") = s
            method_invoke_params("sValueName") = "ScheduledInstallDay"

            Dim values_method As Management.ManagementBaseObject = registry_class.InvokeMethod("GetDWORDValue", method_invoke_params, Nothing)
            Dim s1 As String

            If values_method("uValue") Is Nothing = False Then
                ' The DWORD is turned into text first, and that text is what gets written.
                s1 = values_method("uValue").ToString

                ' s1 is a String compared with the number 0 through late-bound conversion, so a
                ' stored 0 is written as "InstallDay = Every day" while, for example, 3 is written
                ' as "InstallDay = 3".
                If s1 = 0 Then s1 = "Every day"
                Sw.WriteLine("InstallDay" + Add_S + s1)
            End If

            method_invoke_params("sValueName") = "ScheduledInstallTime"

            values_method = registry_class.InvokeMethod("GetDWORDValue", method_invoke_params, Nothing)

            If values_method("uValue") Is Nothing = False Then
                Sw.WriteLine("InstallTime" + Add_S + values_method("uValue").ToString)
            End If

            method_invoke_params("sValueName") = "NextDetectionTime"

            ' NextDetectionTime and ScheduledInstallDate are fetched with GetStringValue, so they
            ' appear only when stored as string values.
            values_method = registry_class.InvokeMethod("GetStringValue", method_invoke_params, Nothing)

            If values_method("sValue") Is Nothing = False Then
                Sw.WriteLine("DetectionTime" + Add_S + values_method("sValue").ToString)
            End If

            method_invoke_params("sValueName") = "ScheduledInstallDate"

            values_method = registry_class.InvokeMethod("GetStringValue", method_invoke_params, Nothing)

            If values_method("sValue") Is Nothing = False Then
                Sw.WriteLine("InstallDate" + Add_S + values_method("sValue").ToString)
            End If

            ' From here on every read uses this policy key, because s is not reset for the values
            ' that follow.
            s = "SOFTWARE\Policies\Microsoft\Windows\WindowsUpdate\AU\"

            method_invoke_params("sSubKeyName") = s
            method_invoke_params("sValueName") = "AUOptions"

            values_method = registry_class.InvokeMethod("GetDWORDValue", method_invoke_params, Nothing)

            If values_method("uValue") Is Nothing = False Then
                ' The late-bound object is compared with each Case value: a stored 4 writes
                ' "UpdateOptions = Auto update", while any value outside 1 to 4 matches no Case
                ' and writes no UpdateOptions line.
                Select Case values_method("uValue")
                    Case 1
                        Sw.WriteLine("UpdateOptions" + Add_S + "Don't find update")

                    Case 2
                        Sw.WriteLine("UpdateOptions" + Add_S + "Find update, not install")

                    Case 3
                        Sw.WriteLine("UpdateOptions" + Add_S + "Find update, manual install")

                    Case 4
                        Sw.WriteLine("UpdateOptions" + Add_S + "Auto update")

                End Select

            End If

            ' NoAutoUpdate is written as its raw number, with no text mapping like the one used
            ' for AUOptions.
            method_invoke_params("sValueName") = "NoAutoUpdate"

            values_method = registry_class.InvokeMethod("GetDWORDValue", method_invoke_params, Nothing)

            If values_method("uValue") Is Nothing = False Then
                Sw.WriteLine("NoUpdate" + Add_S + values_method("uValue").ToString)
            End If

            method_invoke_params("sValueName") = "DetectionFrequencyEnabled"

            values_method = registry_class.InvokeMethod("GetDWORDValue", method_invoke_params, Nothing)

            If values_method("uValue") Is Nothing = False Then
                Sw.WriteLine("DetectionEnabled" + Add_S + values_method("uValue").ToString)
            End If

            ' DetectionFrequencyEnabled and DetectionFrequency are written as separate lines; the
            ' frequency line appears whenever its value exists, whatever the enabled flag holds.
            method_invoke_params("sValueName") = "DetectionFrequency"

            values_method = registry_class.InvokeMethod("GetDWORDValue", method_invoke_params, Nothing)

            If values_method("uValue") Is Nothing = False Then
                Sw.WriteLine("FrequencyDetection" + Add_S + values_method("uValue").ToString)
            End If


        Catch ex As Exception

        End Try
    End Sub

End Module
