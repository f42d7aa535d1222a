Imports System.IO

Partial Module Module_Main

    ''' <summary>
    ''' Writes, as D does, the instances of the class at MPath that meet the WQL Condition (all of
    ''' them when it is empty), all sharing one r flag that starts False; any error is swallowed.
    ''' </summary>
    Public Sub DSelect(ByVal IPComp As String, ByVal Scope As Management.ManagementScope, ByVal MPath As String, ByVal Arr() As String, ByRef Sw As StreamWriter, ByVal Condition As String, ByRef FValue As Boolean, ByVal F As FileInfo, ByVal RegistryScope As Management.ManagementScope, ByRef SystemType As String, ByRef WinVer As String, ByRef AutoUpdateState As String, ByRef FirewallState As String, ByRef WinDefendState As String, ByRef DefenderWorking As String, ByRef LAntiVirus As List(Of RUpdate), ByRef LstCDDVD As List(Of String), ByRef LstFloppy As List(Of String), ByRef LstModem As List(Of String))
        Dim r As Boolean = False
        Try
            Dim Searcher As New Management.ManagementObjectSearcher(Scope, New Management.SelectQuery(MPath, Condition))

            Dim S As Management.ManagementObject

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
        Dim str As String = ""
        If Arr Is Nothing = False Then
            For Each buff As Object In Arr
                str = str + IIf(str <> "", ", ", "") + buff.ToString
            Next
        End If
        Return str
    End Function

    Private Sub Convert_Win32_ComputerSystem(ByVal MPath As String, ByVal S As String, ByRef S1 As String)
    End Sub

    Private Sub Convert_Win32_Processor(ByVal MPath As String, ByVal S As String, ByRef S1 As String)
    End Sub

    Private Sub Convert_Win32_SystemSlot(ByVal MPath As String, ByVal S As String, ByRef S1 As String)
    End Sub

    Private Sub Convert_Win32_PortConnector(ByVal MPath As String, ByVal S As String, ByRef S1 As String)
    End Sub

End Module
