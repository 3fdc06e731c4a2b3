' Stand-in for Windows Management Instrumentation, built into the program off Windows, where
' GetObject has no COM monikers. It answers the three monikers Form1 uses: root\cimv2 (network
' adapters), root\default:StdRegProv (registry) and root\cimv2\Applications\MicrosoftIE (browser
' LAN settings). Adapters and registry values live in wmistate.txt in the working folder, read at
' each call and written after each change: a [section] line per adapter or registry key, then its
' name=value lines, lists comma-separated. stubs/wmistate.txt is a sample to seed it.

Public Module WMI
    Const StateFile As String = "wmistate.txt"

    ' Takes precedence over Interaction.GetObject for Form1's unqualified calls.
    Public Function GetObject(ByVal PathName As String) As Object
        If PathName.EndsWith(":StdRegProv") Then
            Return New StdRegProv
        End If
        Return New SWbemServices
    End Function

    Function ReadState() As Dictionary(Of String, Dictionary(Of String, String))
        Dim state As New Dictionary(Of String, Dictionary(Of String, String))(StringComparer.OrdinalIgnoreCase)
        Dim values As Dictionary(Of String, String) = Nothing
        If System.IO.File.Exists(StateFile) Then
            For Each line As String In System.IO.File.ReadAllLines(StateFile)
                If line.StartsWith("[") And line.EndsWith("]") Then
                    values = New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
                    state(line.Substring(1, line.Length - 2)) = values
                ElseIf InStr(line, "=") > 0 And Not values Is Nothing Then
                    values(Left(line, InStr(line, "=") - 1)) = Mid(line, InStr(line, "=") + 1)
                End If
            Next
        End If
        Return state
    End Function

    Function ReadValue(ByVal section As String, ByVal name As String) As String
        Dim state = ReadState()
        If state.ContainsKey(section) AndAlso state(section).ContainsKey(name) Then
            Return state(section)(name)
        End If
        Return ""
    End Function

    ' Sets a value, or removes it when value is Nothing, and writes the whole state back.
    Sub WriteValue(ByVal section As String, ByVal name As String, ByVal value As String)
        Dim state = ReadState()
        If Not state.ContainsKey(section) Then
            state(section) = New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        End If
        If value Is Nothing Then
            state(section).Remove(name)
        Else
            state(section)(name) = value.Replace(vbCr, "").Replace(vbLf, "")
        End If
        Dim sw As New System.IO.StreamWriter(StateFile, False)
        For Each entry In state
            sw.WriteLine("[" & entry.Key & "]")
            For Each pair In entry.Value
                sw.WriteLine(pair.Key & "=" & pair.Value)
            Next
        Next
        sw.Close()
    End Sub

    ' WMI hands unset properties back as DBNull, and lists as arrays.
    Function ReadList(ByVal section As String, ByVal name As String) As Object
        Dim value As String = ReadValue(section, name)
        If value = "" Then
            Return DBNull.Value
        End If
        Return value.Split(","c)
    End Function

    Function ReadString(ByVal section As String, ByVal name As String) As Object
        Dim value As String = ReadValue(section, name)
        If value = "" Then
            Return DBNull.Value
        End If
        Return value
    End Function

    ''' <summary>
    ''' Only LocalMachine gets its own hive name; every other hive, such as ClassesRoot or Users, is
    ''' filed under HKEY_CURRENT_USER, whereas StdRegProv keeps each hive apart.
    ''' </summary>
    Function HiveName(ByVal hive As Integer) As String
        If hive = RegistryHive.LocalMachine Then
            Return "HKEY_LOCAL_MACHINE"
        End If
        Return "HKEY_CURRENT_USER"
    End Function

    Public Class SWbemServices
        ' Answers "SELECT * FROM Class [WHERE Property = Value]" with the instances of Class.
        Public Function ExecQuery(ByVal wql As String) As Object
            ' A WHERE value that is quoted or more than one word fails the optional group, so the
            ' filter is dropped and every instance of the class comes back, whereas WMI applies
            ' the condition.
            Dim query = System.Text.RegularExpressions.Regex.Match(wql, "FROM\s+(\w+)(?:\s+WHERE\s+(\w+)\s*=\s*(\w+))?", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            Dim found As New List(Of Object)
            If query.Groups(1).Value.ToLower = "microsoftie_lansettings" Then
                found.Add(New MicrosoftIE_LANSettings)
            End If
            For Each entry In ReadState()
                If entry.Key.ToLower.StartsWith(query.Groups(1).Value.ToLower & ".index=") Then
                    Dim value As String = ""
                    If Not query.Groups(2).Success OrElse entry.Value.TryGetValue(query.Groups(2).Value, value) AndAlso value.ToLower = query.Groups(3).Value.ToLower Then
                        found.Add(New Win32_NetworkAdapterConfiguration(entry.Key))
                    End If
                End If
            Next
            Return found
        End Function

        ' The class object of Win32_NetworkAdapterConfiguration.
        Public Function [Get](ByVal path As String) As Object
            Return New Win32_NetworkAdapterConfiguration(path)
        End Function
    End Class

    Public Class Win32_NetworkAdapterConfiguration
        Private section As String

        Public Sub New(ByVal section As String)
            Me.section = section
        End Sub

        Private ReadOnly Property InterfaceKey() As String
            Get
                Return "HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Services\Tcpip\Parameters\Interfaces\" & SettingID
            End Get
        End Property

        Public ReadOnly Property Index() As Integer
            Get
                Return CInt(Mid(section, InStr(section, "=") + 1))
            End Get
        End Property

        Public ReadOnly Property Description() As String
            Get
                Return ReadValue(section, "Description")
            End Get
        End Property

        Public ReadOnly Property SettingID() As String
            Get
                Return ReadValue(section, "SettingID")
            End Get
        End Property

        Public ReadOnly Property DHCPEnabled() As Boolean
            Get
                Return ReadValue(section, "DHCPEnabled").ToLower = "true"
            End Get
        End Property

        Public ReadOnly Property IPAddress() As Object
            Get
                Return ReadList(section, "IPAddress")
            End Get
        End Property

        Public ReadOnly Property IPSubnet() As Object
            Get
                Return ReadList(section, "IPSubnet")
            End Get
        End Property

        Public ReadOnly Property DefaultIPGateway() As Object
            Get
                Return ReadList(section, "DefaultIPGateway")
            End Get
        End Property

        Public ReadOnly Property DNSServerSearchOrder() As Object
            Get
                Return ReadList(InterfaceKey, "NameServer")
            End Get
        End Property

        Public ReadOnly Property DNSDomain() As Object
            Get
                Return ReadString(section, "DNSDomain")
            End Get
        End Property

        Public ReadOnly Property WINSPrimaryServer() As Object
            Get
                Return ReadString(section, "WINSPrimaryServer")
            End Get
        End Property

        Public ReadOnly Property WINSSecondaryServer() As Object
            Get
                Return ReadString(section, "WINSSecondaryServer")
            End Get
        End Property

        ''' <summary>
        ''' Always returns 0 without checking the addresses, whereas WMI's EnableStatic can return
        ''' other codes, such as 1 when a reboot is needed or an error code for bad input; the other
        ''' setters here likewise always return 0.
        ''' </summary>
        Public Function EnableStatic(ByVal ips As Object, ByVal masks As Object) As Integer
            WriteValue(section, "IPAddress", Join(ips, ","))
            WriteValue(section, "IPSubnet", Join(masks, ","))
            WriteValue(section, "DHCPEnabled", "False")
            Return 0
        End Function

        ''' <summary>
        ''' The metrics argument is ignored, unlike WMI's SetGateways, which stores a metric for
        ''' each gateway.
        ''' </summary>
        Public Function SetGateways(ByVal gateways As Object, ByVal metrics As Object) As Integer
            WriteValue(section, "DefaultIPGateway", Join(gateways, ","))
            Return 0
        End Function

        ''' <summary>
        ''' Stores nothing, whereas WMI's EnableDNS changes the adapter's DNS settings.
        ''' </summary>
        Public Function EnableDNS() As Integer
            Return 0
        End Function

        Public Function SetDNSServerSearchOrder(ByVal servers As Object) As Integer
            WriteValue(InterfaceKey, "NameServer", Join(servers, ","))
            Return 0
        End Function

        Public Function SetDNSDomain(ByVal name As Object) As Integer
            WriteValue(section, "DNSDomain", CStr(name))
            Return 0
        End Function

        Public Function SetWINSServer(ByVal primary As Object, ByVal secondary As Object) As Integer
            WriteValue(section, "WINSPrimaryServer", CStr(primary))
            WriteValue(section, "WINSSecondaryServer", CStr(secondary))
            Return 0
        End Function

        Public Function EnableDHCP() As Integer
            WriteValue(section, "DHCPEnabled", "True")
            Return 0
        End Function
    End Class

    Public Class StdRegProv
        ''' <summary>
        ''' Returns 0 even when the value is absent, where StdRegProv returns a nonzero code.
        ''' </summary>
        Public Function DeleteValue(ByVal hive As Integer, ByVal key As String, ByVal name As String) As Integer
            WriteValue(HiveName(hive) & "\" & key, name, Nothing)
            Return 0
        End Function

        Public Function SetDWORDValue(ByVal hive As Integer, ByVal key As String, ByVal name As String, ByVal value As Integer) As Integer
            WriteValue(HiveName(hive) & "\" & key, name, CStr(value))
            Return 0
        End Function

        Public Function SetStringValue(ByVal hive As Integer, ByVal key As String, ByVal name As String, ByVal value As Object) As Integer
            WriteValue(HiveName(hive) & "\" & key, name, CStr(value))
            Return 0
        End Function
    End Class

    Public Class MicrosoftIE_LANSettings
        Const InternetSettings As String = "HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Internet Settings"

        Public ReadOnly Property Proxy() As String
            Get
                If ReadValue(InternetSettings, "ProxyEnable") = "1" Then
                    Return "Enabled"
                End If
                Return "Disabled"
            End Get
        End Property

        Public ReadOnly Property ProxyServer() As String
            Get
                Return ReadValue(InternetSettings, "ProxyServer")
            End Get
        End Property

        Public ReadOnly Property ProxyOverride() As String
            Get
                Return ReadValue(InternetSettings, "ProxyOverride")
            End Get
        End Property
    End Class
End Module
