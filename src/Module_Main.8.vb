Imports System.IO

Partial Module Module_Main

    Public Sub DRegistryProductKey(ByVal RegistryScope As Management.ManagementScope, ByRef Sw As StreamWriter, ByVal SubKey As String)
    End Sub

    Public Sub SaveFramework(ByVal RegistryScope As Management.ManagementScope, ByRef Sw As StreamWriter)
    End Sub

    Public Sub GetInternetExplorer(ByVal RegistryScope As Management.ManagementScope, ByRef Sw As StreamWriter)
    End Sub

    Public Sub GetDirectX(ByVal RegistryScope As Management.ManagementScope, ByRef Sw As StreamWriter, ByVal WinVer As String)
    End Sub

    Public Sub DRegistryMonitor(ByVal RegistryScope As Management.ManagementScope, ByRef Sw As StreamWriter)
    End Sub

    Public Sub DRegistry(ByVal RegistryScope As Management.ManagementScope, ByRef Sw As StreamWriter, ByVal SystemType As String, ByRef LAntiVirus As List(Of RUpdate))
    End Sub

    Public Sub DRegistryAntiVirus(ByRef LAntiVirus As List(Of RUpdate), ByRef Sw As StreamWriter, ByVal SystemType As String, ByVal RegistryScope As Management.ManagementScope)
    End Sub

    Public Sub DRegistryEnvironment(ByVal RegistryScope As Management.ManagementScope, ByRef Sw As StreamWriter)
    End Sub

    Public Sub DRegistryDataBase(ByVal RegistryScope As Management.ManagementScope, ByRef Sw As StreamWriter)
    End Sub

    Public Sub DRegistryODBCDriver(ByVal RegistryScope As Management.ManagementScope, ByRef Sw As StreamWriter)
    End Sub

End Module
