''' <summary>
''' Keeps named network profiles for a local adapter and applies them through WMI and the registry.
''' The constructor limits editing unless the program was started with "/adm", then fills the
''' adapter list from WMI as "Index-Description" entries and the location list from netconf.txt,
''' whose lines each name a profile file. Choosing an adapter fills the fields from its live
''' settings, and Button1 writes those fields to a profile file and registers its name in
''' netconf.txt. LoadBT applies a profile and ViewBT displays one, while choosing a location
''' preselects its adapter. The writer and every reader share one fixed sixteen-line profile layout,
''' so any change to it must be made in all of them together.
''' </summary>
Public Class Form1

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        Select Case Command()
            ' Command() returns the whole argument string, so only an exact "/adm" keeps
            ' everything editable. No arguments, or "/adm" with anything extra, takes the
            ' restricted branch.
            Case "/adm"
            Case Else
                ' Restricted mode disables every editing control and hides the save and delete
                ' buttons. The location list, ViewBT and LoadBT stay usable, so saved profiles can
                ' still be viewed and applied.
                ComboBox1.Enabled = False
                CheckBox1.Enabled = False
                TextIP.Enabled = False
                Textmask.Enabled = False
                Textgw.Enabled = False
                Textdns1.Enabled = False
                Textdns2.Enabled = False
                Textdom.Enabled = False
                Textwins1.Enabled = False
                Textwins2.Enabled = False
                textconf.Enabled = False
                textconf.Visible = False
                Button1.Enabled = False
                Button1.Visible = False
                proxyEN.Enabled = False
                Proxy.Enabled = False
                Port.Enabled = False
                ProxyOvr.Enabled = False
                hostfile.Enabled = False
                Button4.Enabled = False
                Button4.Visible = False
        End Select

        ' The adapter list is filled first. stcombo1 ends the program on 9x platforms before the
        ' location list is read, and stcombo2 adds items without selecting one, so neither call
        ' raises a selection handler.
        Call stcombo1()
        Call stcombo2()
    End Sub

    ''' <summary>
    ''' Applies the selected profile: it parses the file, finds the matching live adapter and sets
    ''' either a static or a DHCP configuration. It then writes the proxy settings, can replace the
    ''' hosts file, and finally refreshes the form from the new state.
    ''' </summary>
    Private Sub LoadBT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadBT.Click
        If ComboBox2.SelectedIndex <> -1 Then
            Dim tconf As String
            tconf = ComboBox2.Text
            ' The WMI methods EnableStatic and SetGateways take arrays, so each saved value is
            ' wrapped in a one-element array. The gateway metric is fixed at 1.
            Dim ipary() As Object = {""}
            Dim maskary() As Object = {""}
            Dim gway() As Object = {""}
            Dim gwmetric() As Object = {1}
            If System.IO.File.Exists(tconf) Then
                Dim sReader As System.IO.StreamReader
                Dim nicguid, nic, dhcp, tmpgw As Object
                Dim DNS As Object
                Dim tmpdns1, tmpdns2, tmpwins1, tmpwins2 As Object
                Dim domname, hostf, proxymode, proxyip, proxyport, proxyovr As Object

                ' Lines are read in the order Button1_Click writes them: adapter, GUID, mode, IP,
                ' mask, gateway, two DNS servers, domain, two WINS servers, proxy mode, proxy
                ' host, port, override list and hosts path. Lines missing from a short file come
                ' back as Nothing.
                sReader = New System.IO.StreamReader(tconf)
                nic = sReader.ReadLine()
                nicguid = sReader.ReadLine()
                dhcp = sReader.ReadLine()
                ipary(0) = sReader.ReadLine()
                maskary(0) = sReader.ReadLine()
                tmpgw = sReader.ReadLine()
                gway(0) = tmpgw
                tmpdns1 = sReader.ReadLine()
                tmpdns2 = sReader.ReadLine()
                If Len(tmpdns1) > 1 And Len(tmpdns2) > 1 Then
                    Dim tdns() As Object = {"", ""}
                    tdns(0) = tmpdns1
                    tdns(1) = tmpdns2
                    DNS = tdns
                Else
                    Dim tdns() As Object = {""}
                    tdns(0) = tmpdns1
                    DNS = tdns
                End If
                domname = sReader.ReadLine()
                tmpwins1 = sReader.ReadLine()
                tmpwins2 = sReader.ReadLine()
                proxymode = sReader.ReadLine()
                proxyip = sReader.ReadLine()
                proxyport = sReader.ReadLine()
                proxyovr = sReader.ReadLine()
                hostf = sReader.ReadLine()
                sReader.Close()

                Dim strComputer As String
                Dim objWMIService, objItems, objItem, objReq As Object

                strComputer = "."
                objWMIService = GetObject("winmgmts:{impersonationLevel=Impersonate}!\\" & strComputer & "\root\cimv2")
                objItems = objWMIService.ExecQuery("SELECT * FROM Win32_NetworkAdapterConfiguration WHERE IPEnabled = True")
                ' FindString matches by prefix and ignores case, so the saved adapter text selects
                ' the first entry that begins with it, or -1 if none does. A successful selection
                ' raises ComboBox1_SelectedIndexChanged, which reloads the fields from the
                ' adapter's current state.
                ComboBox1.SelectedIndex = ComboBox1.FindString(nic)
                ComboBox1.Refresh()
                Dim nictext As Object
                Dim nodelength As Object
                Dim nodeid As Object
                nictext = ComboBox1.Text
                nodelength = Len(ComboBox1.Text)

                If ComboBox1.SelectedIndex <> -1 Then
                    ' stcombo1 builds entries as "Index-Description", so the text before the first
                    ' hyphen is the adapter's WMI Index. For "7-Some Adapter", nodeid is "7".
                    nodeid = Mid(nictext, 1, InStr(nictext, "-") - 1)

                    For Each objItem In objItems
                        ' Both Description and Index must match. The description is everything
                        ' after the first hyphen, so hyphens inside it survive: for "7-A-B", InStr
                        ' gives 2, and Mid(text, 3, 5 - 2) gives "A-B".
                        If (objItem.Description = Mid(nictext, InStr(nictext, "-") + 1, nodelength - InStr(nictext, "-")) And CInt(objItem.Index) = CInt(nodeid)) Then
                            ' objReq is the class object itself, so EnableDNS below is called at
                            ' class level rather than on the matched adapter instance.
                            objReq = objWMIService.Get("Win32_NetworkAdapterConfiguration")
                            ' The mode line must be exactly "NODHCP" or "DHCP", as Button1_Click
                            ' writes it. Any other value skips both address branches, but the
                            ' proxy settings below are still applied.
                            If dhcp = "NODHCP" Then
                                objItem.EnableStatic(ipary, maskary)
                                objItem.SetGateways(gway, gwmetric)
                                objReq.EnableDNS()
                                objItem.SetDNSServerSearchOrder(DNS)
                                objItem.SetDNSDomain(domname)
                                ' In Visual Basic, Nothing compares equal to "", so missing lines
                                ' count as empty. The secondary WINS server is used only together
                                ' with a primary one; if the primary is empty, both are cleared.
                                If tmpwins1 <> "" And tmpwins2 <> "" Then
                                    objItem.SetWINSServer(tmpwins1, tmpwins2)
                                ElseIf tmpwins1 <> "" Then
                                    objItem.SetWINSServer(tmpwins1, "")
                                Else
                                    objItem.SetWINSServer("", "")
                                End If
                            End If
                            If dhcp = "DHCP" Then
                                Dim objWMIService4, strKeyPath, strValueName As Object
                                strComputer = "."
                                objWMIService4 = GetObject("winmgmts:{impersonationLevel=impersonate}!\\" & strComputer & "\root\default:StdRegProv")
                                strKeyPath = "SYSTEM\CurrentControlSet\Services\Tcpip\Parameters\Interfaces\" & nicguid
                                strValueName = "NameServer"

                                ' Deletes the NameServer value under the interface key named by
                                ' the saved GUID, removing any stored static DNS list before DHCP
                                ' is enabled. The domain and WINS values are set next, and
                                ' EnableDHCP comes last.
                                objWMIService4.DeleteValue(RegistryHive.LocalMachine, strKeyPath, strValueName)
                                objItem.SetDNSDomain(domname)
                                If tmpwins1 <> "" And tmpwins2 <> "" Then
                                    objItem.SetWINSServer(tmpwins1, tmpwins2)
                                ElseIf tmpwins1 <> "" Then
                                    objItem.SetWINSServer(tmpwins1, "")
                                Else
                                    objItem.SetWINSServer("", "")
                                End If

                                objItem.EnableDHCP()

                            End If

                            Dim objWMIService1, strKeyPath1 As Object
                            strComputer = "."
                            ' Proxy settings go to the current user's Internet Settings key
                            ' through StdRegProv, for the matched adapter in either address mode.
                            ' ProxyServer is stored as "host:port". Without "PROXY", only
                            ' ProxyEnable is set to 0 and the stored server and override values
                            ' stay as they were.
                            objWMIService1 = GetObject("winmgmts:{impersonationLevel=impersonate}!\\" & strComputer & "\root\default:StdRegProv")
                            strKeyPath1 = "Software\Microsoft\Windows\CurrentVersion\Internet Settings"
                            If proxymode = "PROXY" Then
                                objWMIService1.SetDWORDValue(RegistryHive.CurrentUser, strKeyPath1, "ProxyEnable", 1)
                                objWMIService1.SetStringValue(RegistryHive.CurrentUser, strKeyPath1, "ProxyServer", proxyip & ":" & proxyport)
                                objWMIService1.SetStringValue(RegistryHive.CurrentUser, strKeyPath1, "ProxyOverride", proxyovr)
                            Else
                                objWMIService1.SetDWORDValue(RegistryHive.CurrentUser, strKeyPath1, "ProxyEnable", 0)

                            End If
                        End If
                    Next

                    ' A hosts path longer than one character requests a replacement. It happens
                    ' once, after the adapter loop, and only when an adapter was selected. The
                    ' copy overwrites the system hosts file under %windir%; a failure only shows a
                    ' message, and the network changes already made stay in place.
                    If Len(hostf) > 1 Then
                        Dim destfile As Object
                        destfile = Environment.GetEnvironmentVariable("windir") & "\system32\drivers\etc\hosts"
                        If System.IO.File.Exists(hostf) Then
                            Try
                                System.IO.File.Copy(hostf, destfile, True)
                            Catch
                                MsgBox("error replacing hostfile, hosts file not replaced")
                            End Try
                        Else
                            MsgBox("File " & hostf & " does not exist, hosts file not replaced")
                        End If
                    End If

                    ' This reports success whenever an adapter was selected in the list, whether
                    ' or not a WMI instance actually matched inside the loop.
                    MsgBox("Finished Setting IP")

                Else 'Adding script if the checking of NIC name does not pass
                    MsgBox("NIC Not Found")
                End If
                ' Clearalltext sets the selection to -1 first, so selecting the adapter again is a
                ' real change. That raises the handler and shows the settings just applied.
                Clearalltext()
                ComboBox1.SelectedIndex = ComboBox1.FindString(nic)
                ComboBox1.Refresh()

            Else
                MsgBox("File not Found!")
            End If
        Else
            MsgBox("No Location selected!")
        End If
    End Sub

    ''' <summary>
    ''' Removes the selected location name from netconf.txt by copying every other line to tmp.txt
    ''' and copying that back. The comparison ignores case, so every matching line goes, duplicates
    ''' included. The profile file itself is left on disk.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' delete location button
        Dim netconf As String = "netconf.txt"
        Dim tmp As String = "tmp.txt"

        If ComboBox2.SelectedIndex <> -1 Then
            Try
                ' creating temp config file
                Dim sw As New System.IO.StreamWriter(tmp, False)

                If System.IO.File.Exists(netconf) Then ' if config file exists
                    Dim sr As System.IO.StreamReader
                    Dim textstr As String
                    sr = New System.IO.StreamReader(netconf)
                    textstr = sr.ReadLine
                    Do While Not textstr Is Nothing
                        ' check if it is the one selected. 
                        If textstr.ToLower <> ComboBox2.Text.ToLower Then
                            sw.WriteLine(textstr)
                        End If
                        textstr = sr.ReadLine
                    Loop
                    sr.Close()
                End If
                sw.Close()
                ' The copy happens even when netconf.txt did not exist, which leaves an empty list
                ' file. The list item is removed only after the file work succeeds; any exception
                ' shows a message instead.
                System.IO.File.Copy(tmp, netconf, True)
                System.IO.File.Delete(tmp)
                ComboBox2.Items.Remove(ComboBox2.SelectedItem)

            Catch
                MsgBox("Cannot remove!!!")
                Exit Sub
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Reads the selected profile in the same sixteen-line order and shows a summary without
    ''' changing any settings. A mode of exactly "DHCP" replaces the address lines, and any other
    ''' mode shows IP, mask, gateway and DNS.
    ''' </summary>
    Private Sub ViewBT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewBT.Click
        If ComboBox2.SelectedIndex <> -1 Then
            Dim tconf As String
            Dim nic, nicguid, dhcp, ipaddy, ipmask, gway, dns1, dns2, dname, wins1, wins2, proxymode, proxyip, proxyport, proxyover, hostf As Object
            tconf = ComboBox2.Text
            If System.IO.File.Exists(tconf) Then
                Dim sread As System.IO.StreamReader
                sread = New System.IO.StreamReader(tconf)
                nic = sread.ReadLine()
                nicguid = sread.ReadLine()
                dhcp = sread.ReadLine()
                ipaddy = sread.ReadLine()
                ipmask = sread.ReadLine()
                gway = sread.ReadLine()
                dns1 = sread.ReadLine()
                dns2 = sread.ReadLine()
                dname = sread.ReadLine()
                wins1 = sread.ReadLine()
                wins2 = sread.ReadLine()
                proxymode = sread.ReadLine()
                proxyip = sread.ReadLine()
                proxyport = sread.ReadLine()
                proxyover = sread.ReadLine()
                hostf = sread.ReadLine()
                sread.Close()

                Dim result As Object
                ' ControlChars.Cr separates the lines of the message box text.
                result = "Setting For NIC:" & nic & ControlChars.Cr & "GUID: " & nicguid & ControlChars.Cr
                If dhcp = "DHCP" Then
                    result = result & dhcp & ControlChars.Cr
                Else
                    result = result & "IP: " & ipaddy & ControlChars.Cr & "MASK: " & ipmask & ControlChars.Cr & "GWay: " & gway & ControlChars.Cr & "DNS: " & dns1 & "," & dns2 & ControlChars.Cr
                End If
                result = result & "Domain: " & dname & ControlChars.Cr & "Wins: " & wins1 & "," & wins2 & ControlChars.Cr
                If proxymode = "PROXY" Then
                    result = result & "Proxy: " & proxyip & ":" & proxyport & ControlChars.Cr & "Proxy Overide For" & ControlChars.Cr & proxyover & ControlChars.Cr
                Else
                    result = result & "No Proxy Settings" & ControlChars.Cr
                End If
                If Len(hostf) > 1 Then
                    result = result & "Host File: " & hostf
                Else
                    result = result & "No changes to Host File"
                End If
                MsgBox(result, MsgBoxStyle.OkOnly, "Config File Settings")
                Clearalltext()
            Else
                MsgBox("File not Found!")
            End If
        Else
            MsgBox("No Location selected!")
        End If
    End Sub

    ''' <summary>
    ''' The first profile line names the adapter. Selecting it through FindString raises
    ''' ComboBox1_SelectedIndexChanged, which loads that adapter's live settings into the fields.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        Dim tconf As String
        tconf = ComboBox2.Text
        If System.IO.File.Exists(tconf) Then

            Try
                Dim sread As System.IO.StreamReader
                Dim nics As String
                sread = New System.IO.StreamReader(tconf)
                nics = sread.ReadLine()
                ComboBox1.SelectedIndex = ComboBox1.FindString(nics)
                ' A warning appears when no entry starts with the saved text, since the selected
                ' text is then empty. It also appears when the prefix match lands on a longer
                ' entry than the one saved.
                If nics <> ComboBox1.Text Then
                    MsgBox("NIC does not match!!!") ' msg that user selects wrong config file
                End If
                sread.Close()
            Catch ex As Exception
                MsgBox("Cannot open file!")
            End Try

        Else
            MsgBox("File error or not found!")
        End If
    End Sub


    ''' <summary>
    ''' Saves the form as a profile at the path in textconf and adds that path to netconf.txt unless
    ''' it is already listed. The exact, case-sensitive check against the hosts path prevents saving
    ''' a profile that names its own file as the hosts replacement.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' adding settings background routines
        Dim config, netconf, tmp As String
        config = textconf.Text
        netconf = "netconf.txt"
        tmp = "tmp.txt"
        If hostfile.Text <> textconf.Text Then 'Comparing host file name vs the config file name.
            If ComboBox1.SelectedIndex <> -1 Then 'Check to see if NIC has been selected
                Dim sw As System.IO.StreamWriter = Nothing, sw1 As System.IO.StreamWriter = Nothing
                Dim sr As System.IO.StreamReader = Nothing
                Try
                    Dim itemindex As Integer
                    ' Passing False truncates the profile file. It is opened before netconf.txt is
                    ' touched, so a bad profile path fails before the list changes.
                    sw = New System.IO.StreamWriter(config, False)
                    sw1 = New System.IO.StreamWriter(tmp, False)
                    If System.IO.File.Exists(netconf) Then 'if config file exists
                        ' read the config file
                        Dim samename As Object, textstr As String
                        sr = New System.IO.StreamReader(netconf)
                        samename = 0
                        textstr = sr.ReadLine
                        Do While Not textstr Is Nothing
                            ' check if config file has same name
                            sw1.WriteLine(textstr)
                            ' Every existing line is copied to tmp.txt, and lines equal to the new
                            ' name, ignoring case, are counted. For example, with "Home.txt"
                            ' listed and "home.txt" typed, the count is 1 and nothing is appended.
                            If textstr.ToLower = textconf.Text.ToLower Then
                                samename = samename + 1 'count the entries with the same name
                            End If
                            textstr = sr.ReadLine
                        Loop
                        ' check if there is same name ,
                        If samename = 0 Then
                            sw1.WriteLine(textconf.Text)
                        End If
                        sr.Close()
                    Else
                        sw1.WriteLine(textconf.Text)
                    End If
                    sw1.Close()
                    System.IO.File.Copy(tmp, netconf, True)
                    System.IO.File.Delete(tmp)
                    ' end check for same filename configuration

                    ' save config file
                    sw.WriteLine(ComboBox1.Text)
                    ' These writes, from the adapter text above through the hosts path at the end,
                    ' form the profile layout that LoadBT_Click, ViewBT_Click and
                    ' ComboBox2_SelectedIndexChanged read by position.
                    sw.WriteLine(GUID.Text)
                    ' The mode words "DHCP" and "NODHCP" are matched exactly by LoadBT_Click, and
                    ' ViewBT_Click checks for "DHCP".
                    If CheckBox1.CheckState = CheckState.Checked Then
                        sw.WriteLine("DHCP")
                    Else
                        sw.WriteLine("NODHCP")
                    End If
                    sw.WriteLine(TextIP.Text)
                    sw.WriteLine(Textmask.Text)
                    sw.WriteLine(Textgw.Text)
                    sw.WriteLine(Textdns1.Text)
                    sw.WriteLine(Textdns2.Text)
                    sw.WriteLine(Textdom.Text)
                    sw.WriteLine(Textwins1.Text)
                    sw.WriteLine(Textwins2.Text)
                    If proxyEN.CheckState = CheckState.Checked Then
                        sw.WriteLine("PROXY")
                    Else
                        sw.WriteLine("NOPROXY")
                    End If
                    sw.WriteLine(Proxy.Text)
                    sw.WriteLine(Port.Text)
                    sw.WriteLine(ProxyOvr.Text)
                    sw.WriteLine(hostfile.Text)
                    sw.Close()
                    ' end conf file saving
                    itemindex = ComboBox2.FindStringExact(config)
                    If itemindex = -1 Then ' if there is still no location exist then add to combo.
                        ComboBox2.Items.AddRange(New Object() {config})
                    End If
                    MsgBox("File Saved!")
                Catch
                    ' Closing what is still open releases the profile file, so a later save can write it.
                    If Not sw Is Nothing Then sw.Close()
                    If Not sw1 Is Nothing Then sw1.Close()
                    If Not sr Is Nothing Then sr.Close()
                    MsgBox("Cannot Create File!!!")
                    Exit Sub
                End Try
            Else
                MsgBox("Please Select NIC")
            End If
        Else
            MsgBox("Host File Name Cannot Be The Same As Config Save File Name.")
        End If
    End Sub

    ''' <summary>
    ''' Fills the address fields from the WMI configuration of the selected adapter and the proxy
    ''' fields from the browser LAN settings. Fields for an adapter that matches no instance are
    ''' left unchanged.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' populating of text boxes with values
        If ComboBox1.SelectedIndex <> -1 Then
            Dim strComputer As String
            Dim objWMIService, objItem, objItems As Object
            strComputer = "."
            objWMIService = GetObject("winmgmts:{impersonationLevel=impersonate}!\\" & strComputer & "\root\cimv2")
            objItems = objWMIService.ExecQuery("SELECT * FROM Win32_NetworkAdapterConfiguration WHERE IPEnabled = True")
            Dim nictext As Object
            Dim nodelength As Object
            Dim nodeid As Object

            nictext = ComboBox1.Text
            nodelength = Len(ComboBox1.Text)
            ' Assumes the "Index-Description" text built by stcombo1, which has at least one
            ' hyphen.
            nodeid = Mid(nictext, 1, InStr(nictext, "-") - 1)

            For Each objItem In objItems
                If (objItem.Description = Mid(nictext, InStr(nictext, "-") + 1, nodelength - InStr(nictext, "-")) And CInt(objItem.Index) = CInt(nodeid)) Then
                    GUID.Text = objItem.SettingID
                    If objItem.DHCPEnabled = True Then
                        CheckBox1.Checked = True
                    Else
                        CheckBox1.Checked = False
                    End If
                    ' Unset WMI array properties come back as DBNull, so each one is checked
                    ' before indexing. Only the first IP, mask and gateway are shown, and at most
                    ' two DNS servers.
                    If Not IsDBNull(objItem.IPAddress) Then
                        TextIP.Text = objItem.IPAddress(0)
                    Else
                        TextIP.Text = ""
                    End If
                    If Not IsDBNull(objItem.IPSubnet) Then
                        Textmask.Text = objItem.IPSubnet(0)
                    Else
                        Textmask.Text = ""
                    End If
                    If Not IsDBNull(objItem.DefaultIPGateway) Then
                        Textgw.Text = objItem.DefaultIPGateway(0)
                    Else
                        Textgw.Text = ""
                    End If
                    If Not IsDBNull(objItem.DNSServerSearchOrder) Then
                        Textdns1.Text = objItem.DNSServerSearchOrder(0)
                        If objItem.DNSServerSearchOrder.Length > 1 Then
                            Textdns2.Text = objItem.DNSServerSearchOrder(1)
                        Else
                            Textdns2.Text = ""
                        End If
                    Else
                        Textdns1.Text = ""
                        Textdns2.Text = ""

                    End If
                    If Not IsDBNull(objItem.DNSDomain) Then
                        Textdom.Text = objItem.DNSDomain
                    Else
                        Textdom.Text = ""
                    End If
                    If Not IsDBNull(objItem.WINSPrimaryServer) Then
                        Textwins1.Text = objItem.WINSPrimaryServer()
                    Else
                        Textwins1.Text = ""
                    End If
                    If Not IsDBNull(objItem.WINSSecondaryServer) Then
                        Textwins2.Text = objItem.WINSSecondaryServer()
                    Else
                        Textwins2.Text = ""
                    End If
                End If
            Next

            Dim objItem2, objItems1 As Object

            ' The second query uses the browser's LAN settings class. Each instance returned
            ' overwrites the proxy fields, so the last one decides what is shown.
            objWMIService = GetObject("winmgmts:{impersonationLevel=impersonate}!\\" & strComputer & "\root\cimv2\Applications\MicrosoftIE")
            objItems1 = objWMIService.ExecQuery("Select * from MicrosoftIE_LANSettings")
            For Each objItem2 In objItems1
                If objItem2.Proxy = "Enabled" Then
                    proxyEN.Checked = True
                Else
                    proxyEN.Checked = False
                End If
                Dim proxyhost, proxyport, proxystr As Object
                ' A ProxyServer value of one character or less counts as no server and clears both
                ' the host and port fields.
                If Len(objItem2.ProxyServer) > 1 Then
                    proxystr = objItem2.ProxyServer
                    ' A server set without a port has no colon: it is all host, and the port is empty.
                    If InStr(proxystr, ":") = 0 Then
                        proxystr = proxystr & ":"
                    End If
                    ' Splits at the first colon: "proxy:8080" gives host "proxy" and port "8080",
                    ' and "proxy", padded to "proxy:", gives host "proxy" and an empty port.
                    proxyhost = Mid(proxystr, 1, InStr(proxystr, ":") - 1)
                    proxyport = Mid(proxystr, InStr(proxystr, ":") + 1, Len(proxystr) - InStr(proxystr, ":"))
                    Proxy.Text = proxyhost
                    Port.Text = proxyport
                Else
                    Proxy.Text = ""
                    Port.Text = ""
                End If
                ProxyOvr.Text = objItem2.ProxyOverride


            Next

        End If
    End Sub

    ''' <summary>
    ''' Fills the adapter list with "Index-Description" entries for IP-enabled adapters, the format
    ''' that the parsing in other methods depends on. On a 9x platform, End stops the program
    ''' immediately.
    ''' </summary>
    Sub stcombo1()
        ' combo box population

        Dim strComputer As String = "."
        Dim objWMIService, objItem, objItems, versionos As Object

        versionos = Environment.OSVersion.Platform
        If versionos = PlatformID.Win32Windows Then
            MsgBox("This Software Does Not Run On Windows 9x")
            End
        Else
            objWMIService = GetObject("winmgmts:{impersonationLevel=impersonate}!\\" & strComputer & "\root\cimv2")
            objItems = objWMIService.ExecQuery("SELECT * FROM Win32_NetworkAdapterConfiguration WHERE IPEnabled = True")

            For Each objItem In objItems
                ComboBox1.Items.AddRange(New Object() {objItem.Index & "-" & objItem.Description})
            Next
        End If
    End Sub

    ''' <summary>
    ''' Each line of netconf.txt is added as a location, with duplicates kept. netconf.txt is a
    ''' relative path, so it resolves against the current working directory.
    ''' </summary>
    Sub stcombo2()
        ' Sub to set default file location
        Dim conf As String
        conf = "netconf.txt"
        Dim reader As System.IO.StreamReader
        If System.IO.File.Exists(conf) Then
            Dim nicname As String
            reader = New System.IO.StreamReader(conf)
            nicname = reader.ReadLine()
            Do While Not nicname Is Nothing
                ComboBox2.Items.AddRange(New Object() {nicname})
                nicname = reader.ReadLine()
            Loop
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Resets every editable field. Setting SelectedIndex to -1 raises
    ''' ComboBox1_SelectedIndexChanged, which does nothing for -1. The GUID field and the location
    ''' list are left unchanged.
    ''' </summary>
    Sub Clearalltext()
        ComboBox1.Text = ""
        CheckBox1.Checked = False
        TextIP.Text = ""
        Textmask.Text = ""
        Textgw.Text = ""
        Textdns1.Text = ""
        Textdns2.Text = ""
        Textdom.Text = ""
        Textwins1.Text = ""
        Textwins2.Text = ""
        textconf.Text = ""
        proxyEN.Checked = False
        Proxy.Text = ""
        Port.Text = ""
        ProxyOvr.Text = ""
        hostfile.Text = ""
        ComboBox1.SelectedIndex = -1
        ComboBox1.Refresh()
    End Sub

    ''' <summary>
    ''' Shows the version and license text in a message box.
    ''' </summary>
    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        Dim Msg As String = "IP Switcher Version 2.0a.0010" _
         & ControlChars.Cr & "Author : Sam Example (switcher.author@mail.example)" _
         & ControlChars.Cr _
         & ControlChars.Cr & "License" _
         & ControlChars.Cr & "This software is freeware! but without any warranty, so use at your own risk!" _
         & ControlChars.Cr & "This software and accompanying written materials are provided 'as is', without warranty of any kind." _
         & ControlChars.Cr & "Further, the authors do not warrant, guarantee, or take any representations regarding the use, or" _
         & ControlChars.Cr & "the results of use, of the software or written materials in terms of correctness, accuracy," _
         & ControlChars.Cr & "reliability, currentness or otherwise. The entire risk as to the results and performance of the" _
         & ControlChars.Cr & "software and hardware is assumed by you. Neither the authors, nor anyone else who has been involved" _
         & ControlChars.Cr & "in the creation, production or delivery of this product, shall be liable for any direct, indirect, " _
         & ControlChars.Cr & "consequential or incidental damages (including damages for loss of business profits, business interruption," _
         & ControlChars.Cr & "loss of business information and/or other data, damaged hardware, etc.) arising out of the use or inability" _
         & ControlChars.Cr & "to use the product even if the authors have been advised of the possibility of such damages." _
         & ControlChars.Cr _
         & ControlChars.Cr & "The copyright remains with the author, Sam Example." _
         & ControlChars.Cr _
         & ControlChars.Cr & "You can make as many copies as you wish and distribute it to anyone, provided that all files are" _
         & ControlChars.Cr & "left intact and you do not charge any money for it. You may not sell it or make any other commercial" _
         & ControlChars.Cr & "profit with the software. One exception could be made if the software is been shipped with some other product;" _
         & ControlChars.Cr & "this may be allowed, if you have the written permission of the authors first. The condition remains" _
         & ControlChars.Cr & "that it is evident to the authors, that you do not make any profit from it, and it has to be obvious" _
         & ControlChars.Cr & "to the customers as well that the IP Switcher is freely available." _
         & ControlChars.Cr _
         & ControlChars.Cr & "Modifications of the software and/or the redistribution of modificated or incomplete packages is prohibited."
        MsgBox(Msg, MsgBoxStyle.OkOnly, "About IP Switcher")
    End Sub
End Class
