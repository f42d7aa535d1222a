' Stand-in for the framework's WMI client (System.Management), used where WMI cannot be had (not
' on Windows; Mono's own System.Management throws NotImplementedException). It holds only the
' members KeeperConf calls. Each computer is a plain repository file <machine>.wmi in the folder
' named by the environment variable KEEPERCONF_WMI_REPOSITORY, <machine> as the scope path names
' it (\\127.0.0.1\root\cimv2 -> 127.0.0.1.wmi). A file holds:
'   ; comment
'   [account]                  the one account that may connect with explicit credentials
'   User = DOMAIN\name
'   Password = secret
'   [Win32_Class]              one instance of a class; repeat the header for the next one
'   Name = "text"   Count = 42   Enabled = true   Names = {"a", "b"}   Codes = {21, 39}   X = null
'   [HKLM\SOFTWARE\Key]        a registry key (hives HKCR, HKCU, HKLM, HKU) for StdRegProv
'   Text = "a"   Path = expand:"%TEMP%\x"   List = {"a", "b"}   Flag = dword:1   Data = hex:0a,ff
' An unknown computer is refused as WMI refuses it (COMException: the RPC server is unavailable),
' and so are explicit credentials other than the account's (UnauthorizedAccessException).
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions

Namespace System.Management

    Public Class ManagementException
        Inherits SystemException
        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
    End Class

    Public Class ConnectionOptions
        Public Property Username As String
        Public Property Password As String
    End Class

    Public Class ObjectGetOptions
    End Class

    Public Class InvokeMethodOptions
    End Class

    Public Class ManagementPath
        Public Property Path As String
        Public Sub New(ByVal path As String)
            Me.Path = path
        End Sub

        ''' <summary>The class part of a path: "DEFAULT:StdRegProv" gives "StdRegProv".</summary>
        Friend ReadOnly Property ClassName As String
            Get
                Return Path.Substring(Path.LastIndexOf(":"c) + 1)
            End Get
        End Property
    End Class

    Public Class ObjectQuery
    End Class

    ''' <summary>SELECT * FROM className WHERE condition; the condition is one comparison
    ''' Property = value or Property &lt;&gt; value, or empty for every instance.</summary>
    Public Class SelectQuery
        Inherits ObjectQuery
        Public Property ClassName As String
        Public Property Condition As String
        Public Sub New(ByVal className As String, ByVal condition As String)
            Me.ClassName = className
            Me.Condition = condition
        End Sub
    End Class

    Public Class ManagementScope
        Public Property Path As ManagementPath
        Public Property Options As ConnectionOptions
        Private m_Repository As Repository

        Public Sub New(ByVal path As ManagementPath)
            Me.New(path, Nothing)
        End Sub

        Public Sub New(ByVal path As ManagementPath, ByVal options As ConnectionOptions)
            Me.Path = path
            Me.Options = options
        End Sub

        Public Sub Connect()
            Dim p As String = Path.Path.TrimStart("\"c)
            Dim machine As String = p.Substring(0, p.IndexOf("\"c))
            Dim file As String = IO.Path.Combine(If(Environment.GetEnvironmentVariable("KEEPERCONF_WMI_REPOSITORY"), ""), machine & ".wmi")
            If Not IO.File.Exists(file) Then
                Throw New COMException("The RPC server is unavailable. (Exception from HRESULT: 0x800706BA)", &H800706BA)
            End If
            Dim r As New Repository(file)
            If Options IsNot Nothing AndAlso Not String.IsNullOrEmpty(Options.Username) Then
                If Not (String.Equals(Options.Username, r.User, StringComparison.OrdinalIgnoreCase) AndAlso Options.Password = r.Password) Then
                    Throw New UnauthorizedAccessException("Access is denied. (Exception from HRESULT: 0x80070005 (E_ACCESSDENIED))")
                End If
            End If
            m_Repository = r
        End Sub

        Friend ReadOnly Property Repository As Repository
            Get
                If m_Repository Is Nothing Then Connect()
                Return m_Repository
            End Get
        End Property
    End Class

    ''' <summary>A set of named values: an instance, or the in- and out-parameters of a method.
    ''' Reading or setting a name it does not hold throws, as WMI does.</summary>
    Public Class ManagementBaseObject
        Friend ReadOnly Properties As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

        Default Public Property Item(ByVal propertyName As String) As Object
            Get
                If Not Properties.ContainsKey(propertyName) Then Throw New ManagementException("Not found")
                Return Properties(propertyName)
            End Get
            Set(ByVal value As Object)
                If Not Properties.ContainsKey(propertyName) Then Throw New ManagementException("Not found")
                Properties(propertyName) = value
            End Set
        End Property
    End Class

    Public Class ManagementObject
        Inherits ManagementBaseObject
    End Class

    Public Class ManagementObjectCollection
        Implements IEnumerable
        Private ReadOnly m_List As List(Of ManagementObject)
        Friend Sub New(ByVal list As List(Of ManagementObject))
            m_List = list
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return m_List.Count
            End Get
        End Property
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return m_List.GetEnumerator()
        End Function
    End Class

    Public Class ManagementObjectSearcher
        Private ReadOnly m_Scope As ManagementScope
        Private ReadOnly m_Query As SelectQuery
        Public Sub New(ByVal scope As ManagementScope, ByVal query As ObjectQuery)
            m_Scope = scope
            ' Any query that is not a SelectQuery fails this cast with an InvalidCastException,
            ' while the library's searcher accepts any ObjectQuery, WQL text included.
            m_Query = CType(query, SelectQuery)
        End Sub

        Public Function [Get]() As ManagementObjectCollection
            Dim c As String = If(m_Query.Condition, "").Trim()
            If c = "" Then Return New ManagementObjectCollection(m_Scope.Repository.Instances(m_Query.ClassName))
            Dim op As String = If(c.Contains("<>"), "<>", If(c.Contains("!="), "!=", "="))
            Dim name As String = c.Substring(0, c.IndexOf(op)).Trim()
            Dim literal As Object = Repository.ParseValue(c.Substring(c.IndexOf(op) + op.Length).Trim().Replace("'", """"))
            Dim found As New List(Of ManagementObject)
            For Each o As ManagementObject In m_Scope.Repository.Instances(m_Query.ClassName)
                Dim v As Object = o(name)
                ' A null property meets neither = nor <>, as in SQL.
                If v IsNot Nothing AndAlso (String.Equals(v.ToString(), literal.ToString(), StringComparison.OrdinalIgnoreCase) = (op = "=")) Then found.Add(o)
            Next
            Return New ManagementObjectCollection(found)
        End Function
    End Class

    ''' <summary>A class of the scope's computer: its instances, or, for StdRegProv, the
    ''' registry methods.</summary>
    Public Class ManagementClass
        Inherits ManagementObject
        Private ReadOnly m_Scope As ManagementScope
        Private ReadOnly m_Name As String

        ''' <summary>
        ''' The options argument is ignored in this stub; the library's ManagementClass uses
        ''' ObjectGetOptions when it retrieves the class.
        ''' </summary>
        Public Sub New(ByVal scope As ManagementScope, ByVal path As ManagementPath, ByVal options As ObjectGetOptions)
            m_Scope = scope
            m_Name = path.ClassName
        End Sub

        ''' <summary>
        ''' A class the computer does not have gives an empty collection here, whereas WMI reports
        ''' an error when asked for instances of an unknown class.
        ''' </summary>
        Public Function GetInstances() As ManagementObjectCollection
            Return New ManagementObjectCollection(m_Scope.Repository.Instances(m_Name))
        End Function

        ''' <summary>
        ''' Whatever the method name, and even on a class other than StdRegProv, this stub hands
        ''' back the StdRegProv registry parameters with hDefKey preset to HKEY_LOCAL_MACHINE; the
        ''' library builds the parameter object from the named method's own definition in the class.
        ''' </summary>
        Public Function GetMethodParameters(ByVal methodName As String) As ManagementBaseObject
            Dim p As New ManagementBaseObject
            p.Properties("hDefKey") = 2147483650L
            p.Properties("sSubKeyName") = Nothing
            If Not methodName.StartsWith("Enum", StringComparison.OrdinalIgnoreCase) Then p.Properties("sValueName") = Nothing
            Return p
        End Function

        ''' <summary>The StdRegProv methods: ReturnValue 0 and the value, or 2 (not found) and
        ''' null when the key or a value of the method's type is missing.</summary>
        Public Function InvokeMethod(ByVal methodName As String, ByVal inParameters As ManagementBaseObject, ByVal options As InvokeMethodOptions) As ManagementBaseObject
            ' The options argument is ignored here, unlike the library, which applies
            ' InvokeMethodOptions such as a timeout to the call.
            Dim r As Repository = m_Scope.Repository
            Dim key As String = Repository.KeyPath(inParameters("hDefKey"), CStr(inParameters("sSubKeyName")))
            Dim o As New ManagementBaseObject
            Dim result As Object = Nothing
            Select Case methodName
                Case "EnumKey"
                    Dim names As String() = r.SubKeys(key)
                    o.Properties("sNames") = names
                    result = names
                Case "EnumValues"
                    Dim values As Dictionary(Of String, RegistryValue) = r.Key(key)
                    Dim names As String() = Nothing
                    Dim types As Integer() = Nothing
                    If values IsNot Nothing AndAlso values.Count > 0 Then
                        names = values.Keys.ToArray()
                        types = values.Values.Select(Function(v) v.Type).ToArray()
                    End If
                    o.Properties("sNames") = names
                    o.Properties("Types") = types
                    result = values
                Case Else
                    Dim wanted As Integer, outName As String = "sValue"
                    Select Case methodName
                        Case "GetStringValue" : wanted = 1
                        Case "GetExpandedStringValue" : wanted = 2
                        Case "GetBinaryValue" : wanted = 3 : outName = "uValue"
                        Case "GetDWORDValue" : wanted = 4 : outName = "uValue"
                        Case "GetMultiStringValue" : wanted = 7
                        Case Else : Throw New ManagementException("Method not found: " & methodName)
                    End Select
                    Dim values As Dictionary(Of String, RegistryValue) = r.Key(key)
                    Dim v As RegistryValue = Nothing
                    If values IsNot Nothing AndAlso values.TryGetValue(CStr(inParameters("sValueName")), v) AndAlso v.Type = wanted Then
                        result = If(wanted = 2, r.Expand(CStr(v.Value)), v.Value)
                    End If
                    o.Properties(outName) = result
            End Select
            o.Properties("ReturnValue") = If(result Is Nothing, 2UI, 0UI)
            Return o
        End Function
    End Class

    Friend Class RegistryValue
        Public Type As Integer
        Public Value As Object
    End Class

    ''' <summary>One computer's repository file, read whole.</summary>
    Friend Class Repository
        Public User As String
        Public Password As String
        Private ReadOnly m_Classes As New Dictionary(Of String, List(Of ManagementObject))(StringComparer.OrdinalIgnoreCase)
        Private ReadOnly m_Keys As New Dictionary(Of String, Dictionary(Of String, RegistryValue))(StringComparer.OrdinalIgnoreCase)
        Private Shared ReadOnly Hives As String() = {"HKCR", "HKCU", "HKLM", "HKU", "", "HKCC"}

        Public Sub New(ByVal file As String)
            Dim instance As ManagementObject = Nothing
            Dim key As Dictionary(Of String, RegistryValue) = Nothing
            Dim account As Boolean = False
            For Each raw As String In IO.File.ReadAllLines(file)
                Dim line As String = raw.Trim()
                If line = "" OrElse line.StartsWith(";") OrElse line.StartsWith("#") Then Continue For
                If line.StartsWith("[") AndAlso line.EndsWith("]") Then
                    Dim name As String = line.Substring(1, line.Length - 2).Trim()
                    instance = Nothing : key = Nothing
                    account = name.Equals("account", StringComparison.OrdinalIgnoreCase)
                    If Array.IndexOf(Hives, name.Split("\"c)(0).ToUpper()) >= 0 Then
                        key = New Dictionary(Of String, RegistryValue)(StringComparer.OrdinalIgnoreCase)
                        m_Keys(name.TrimEnd("\"c)) = key
                    ElseIf Not account Then
                        instance = New ManagementObject
                        If Not m_Classes.ContainsKey(name) Then m_Classes(name) = New List(Of ManagementObject)
                        m_Classes(name).Add(instance)
                    End If
                    Continue For
                End If
                Dim eq As Integer = line.IndexOf("="c)
                If eq < 0 Then Throw New FormatException(file & ": " & raw)
                Dim prop As String = line.Substring(0, eq).Trim()
                Dim text As String = line.Substring(eq + 1).Trim()
                If account Then
                    If prop.Equals("User", StringComparison.OrdinalIgnoreCase) Then User = text Else Password = text
                ElseIf key IsNot Nothing Then
                    key(prop) = ParseRegistryValue(text)
                ElseIf instance IsNot Nothing Then
                    instance.Properties(prop) = ParseValue(text)
                End If
            Next
        End Sub

        ''' <summary>The instances of a class; none for a class the computer does not have.</summary>
        Public Function Instances(ByVal className As String) As List(Of ManagementObject)
            Dim list As List(Of ManagementObject) = Nothing
            If m_Classes.TryGetValue(className, list) Then Return list
            Return New List(Of ManagementObject)
        End Function

        Public Function Key(ByVal path As String) As Dictionary(Of String, RegistryValue)
            Dim values As Dictionary(Of String, RegistryValue) = Nothing
            m_Keys.TryGetValue(path, values)
            Return values
        End Function

        ''' <summary>The names of the direct subkeys; Nothing when the key does not exist.</summary>
        Public Function SubKeys(ByVal path As String) As String()
            Dim names As New List(Of String)
            Dim exists As Boolean = False
            For Each k As String In m_Keys.Keys
                If k.Equals(path, StringComparison.OrdinalIgnoreCase) Then exists = True
                If k.StartsWith(path & "\", StringComparison.OrdinalIgnoreCase) Then
                    exists = True
                    Dim child As String = k.Substring(path.Length + 1).Split("\"c)(0)
                    If Not names.Contains(child, StringComparer.OrdinalIgnoreCase) Then names.Add(child)
                End If
            Next
            If Not exists Then Return Nothing
            Return names.ToArray()
        End Function

        ''' <summary>Expands %NAME% from the computer's system environment key; an unknown
        ''' name stays as written.</summary>
        Public Function Expand(ByVal s As String) As String
            Dim env As Dictionary(Of String, RegistryValue) = Key("HKLM\SYSTEM\CurrentControlSet\Control\Session Manager\Environment")
            If env Is Nothing Then Return s
            Return Regex.Replace(s, "%([^%]+)%", Function(m) If(env.ContainsKey(m.Groups(1).Value), CStr(env(m.Groups(1).Value).Value), m.Value))
        End Function

        ''' <summary>hDefKey (HKEY_LOCAL_MACHINE is 2147483650, however it is typed) and the
        ''' subkey give "HKLM\subkey".</summary>
        Public Shared Function KeyPath(ByVal hDefKey As Object, ByVal subKey As String) As String
            Dim hive As String = Hives(CInt(CLng(hDefKey) And &H7FFFFFFFL))
            Return (hive & "\" & If(subKey, "").Trim("\"c)).TrimEnd("\"c)
        End Function

        Public Shared Function ParseValue(ByVal text As String) As Object
            If text.Equals("null", StringComparison.OrdinalIgnoreCase) Then Return Nothing
            If text.Equals("true", StringComparison.OrdinalIgnoreCase) Then Return True
            If text.Equals("false", StringComparison.OrdinalIgnoreCase) Then Return False
            If text.StartsWith("""") Then Return text.Substring(1, text.LastIndexOf(""""c) - 1)
            If text.StartsWith("{") Then
                Dim inner As String = text.Trim("{"c, "}"c).Trim()
                If inner.StartsWith("""") Then Return Regex.Matches(inner, """([^""]*)""").Cast(Of Match).Select(Function(m) m.Groups(1).Value).ToArray()
                Return inner.Split(","c).Where(Function(x) x.Trim() <> "").Select(Function(x) UShort.Parse(x.Trim())).ToArray()
            End If
            Return Long.Parse(text, Globalization.CultureInfo.InvariantCulture)
        End Function

        Private Shared Function ParseRegistryValue(ByVal text As String) As RegistryValue
            Dim v As New RegistryValue
            If text.StartsWith("expand:") Then
                v.Type = 2 : v.Value = ParseValue(text.Substring(7))
            ElseIf text.StartsWith("hex:") Then
                v.Type = 3 : v.Value = text.Substring(4).Split(","c).Where(Function(x) x.Trim() <> "").Select(Function(x) Convert.ToByte(x.Trim(), 16)).ToArray()
            ElseIf text.StartsWith("dword:") Then
                v.Type = 4 : v.Value = UInteger.Parse(text.Substring(6))
            ElseIf text.StartsWith("{") Then
                v.Type = 7 : v.Value = ParseValue(text)
            Else
                v.Type = 1 : v.Value = ParseValue(text)
            End If
            Return v
        End Function
    End Class

End Namespace
