' One test for each thing the program does, then the checks each rests on, through a real Form1 with the
' WMI stand-in, in a working folder of its own. The tests of one class run one at a time.
Public Class Form1Tests
    Implements IDisposable

    ''' <summary>
    ''' Adapter entries as Form1 lists them: the adapter's index, a dash, then its description.
    ''' </summary>
    Const Intel As String = "1-Intel(R) PRO/1000 MT Network Connection"
    Const Realtek As String = "7-Realtek PCIe GbE Family Controller - Port 2"
    Const RealtekGuid As String = "{8C2B4D9F-1E3A-47B6-A5C8-9F0E2D7B3C44}"
    ' Adapter 7 as the sample state holds it, in the order of Fields.
    Shared ReadOnly Live7() As String = {RealtekGuid, "False", "10.20.30.40", "255.255.0.0", "10.20.0.1", "10.20.0.53", "10.20.0.54", "office.example", "10.20.0.5", "10.20.0.6", "True", "proxy.office.example", "8080", "<local>"}
    ''' <summary>
    ''' A profile as Form1 saves one, a value per line: NIC entry, GUID, DHCP or NODHCP, IP, mask,
    ''' gateway, two DNS, domain, two WINS, PROXY or NOPROXY, proxy host, port, override list, hosts
    ''' file name.
    ''' </summary>
    Shared ReadOnly Lab() As String = {Realtek, RealtekGuid, "NODHCP", "10.20.30.99", "255.255.255.0", "10.20.30.1", "10.20.30.53", "", "lab.example", "10.20.30.5", "", "PROXY", "proxy.lab.example", "3128", "*.lab.example", "lab.hosts"}
    Shared ReadOnly Home() As String = {Realtek, RealtekGuid, "DHCP", "", "", "", "", "", "home.example", "", "", "NOPROXY", "", "", "", ""}

    ''' <summary>
    ''' Field initialisers run before the constructor body, so this holds the folder from before the
    ''' constructor moves into the temporary one.
    ''' </summary>
    ReadOnly startFolder As String = Environment.CurrentDirectory
    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test gets its own random folder and a
    ''' fresh copy of the sample state.
    ''' </summary>
    ReadOnly folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    ''' <summary>
    ''' Collects the caption of every box Answer closes during one test, so a test can check that
    ''' exactly one captioned box was shown.
    ''' </summary>
    ReadOnly captions As New List(Of String)

    Public Sub New()
        ' The etc folder under a temporary windir gives Load a place to copy the hosts file, which
        ' LoadAppliesTheProfileToItsNic reads back from there.
        Directory.CreateDirectory(Path.Combine(folder, "windows/system32/drivers/etc"))
        Environment.SetEnvironmentVariable("windir", Path.Combine(folder, "windows"))
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "wmistate.txt"), Path.Combine(folder, "wmistate.txt"))
        ' Must come before the append below and before any Form1, since wmistate.txt, netconf.txt
        ' and the profile files are all named relative to the current folder.
        Environment.CurrentDirectory = folder
        ' A disabled adapter, one that shares adapter 7's description, and one DNS server for adapter 1.
        File.AppendAllLines("wmistate.txt", {"[Win32_NetworkAdapterConfiguration.Index=3]", "Description=Disabled Adapter", "IPEnabled=False",
            "[Win32_NetworkAdapterConfiguration.Index=9]", "Description=" & Realtek.Substring(2), "IPEnabled=True", "IPAddress=10.99.0.9",
            "[HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Services\Tcpip\Parameters\Interfaces\{3A1F6C2E-5B7D-4E8A-9C01-2D4F6B8E0A11}]", "NameServer=192.168.10.1"})
    End Sub

    ''' <summary>
    ''' The current folder is restored first so the temporary folder is no longer in use when it is
    ''' deleted with everything in it.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Environment.CurrentDirectory = startFolder
        Directory.Delete(folder, True)
    End Sub

    ' Runs action, closing each message box it shows; returns their texts, and keeps their captions.
    Function Answer(ByVal action As Action) As List(Of String)
        Dim texts As New List(Of String)
        ' A Windows Forms timer ticks on the UI thread; while action waits inside a modal box,
        ' that box's message loop keeps dispatching the ticks.
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   ' OpenForms is copied first because closing a box removes it
                                   ' from the collection; forms without a msgbox_text field, such
                                   ' as Form1, stay open.
                                   For Each box As Form In Application.OpenForms.Cast(Of Form).ToList()
                                       Dim text = box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                       If text IsNot Nothing Then
                                           texts.Add(CStr(text.GetValue(box)))
                                           captions.Add(box.Text)
                                           box.Close()
                                       End If
                                   Next
                               End Sub
        timer.Start()
        ' Each box blocks action until a tick closes it, so boxes shown one after another are
        ' collected in order; with none shown the list stays empty.
        action()
        timer.Dispose()
        Return texts
    End Function

    ' Raises the button's Click event, as a click on it does.
    Shared Sub Click(ByVal button As Button)
        ' OnClick is called directly so Click is raised even on a hidden button, as Button1 and
        ' Button4 are in user mode.
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(button, New Object() {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' Reads the fields in the one order shared by Live7 and the expected arrays below; check boxes
    ''' become "True" or "False".
    ''' </summary>
    Shared Function Fields(ByVal form As Form1) As String()
        Return {form.GUID.Text, form.CheckBox1.Checked.ToString(), form.TextIP.Text, form.Textmask.Text, form.Textgw.Text, form.Textdns1.Text, form.Textdns2.Text,
            form.Textdom.Text, form.Textwins1.Text, form.Textwins2.Text, form.proxyEN.Checked.ToString(), form.Proxy.Text, form.Port.Text, form.ProxyOvr.Text}
    End Function

    <Fact>
    Sub StartOpensInUserMode()
        Dim form As New Form1
        form.Show()
        Assert.Equal("IP Switcher ", form.Text)
        For Each field As Control In {form.ComboBox1, form.CheckBox1, form.TextIP, form.Textmask, form.Textgw, form.Textdns1, form.Textdns2, form.Textdom,
                                       form.Textwins1, form.Textwins2, form.proxyEN, form.Proxy, form.Port, form.ProxyOvr, form.hostfile}
            Assert.False(field.Enabled, field.Name)
        Next
        ' In user mode only View and Load are shown; the Save button, the profile name box and
        ' Delete are hidden.
        Assert.Equal({False, False, False, True, True}, {form.Button1.Visible, form.textconf.Visible, form.Button4.Visible, form.ViewBT.Visible, form.LoadBT.Visible})
        form.Close()
    End Sub

    <Fact>
    Sub ListAdaptersShowsEachIPEnabledOne()
        ' Adapter 3 is left out because IPEnabled is False, and adapter 9, which shares adapter
        ' 7's description, is told apart by its index prefix.
        Assert.Equal({Intel, Realtek, "9" & Realtek.Substring(1)}, New Form1().ComboBox1.Items.Cast(Of String))
    End Sub

    <Fact>
    Sub ListLocationsReadsNetconf()
        Assert.Empty(New Form1().ComboBox2.Items)
        File.WriteAllLines("netconf.txt", {"office", "home"})
        Assert.Equal({"office", "home"}, New Form1().ComboBox2.Items.Cast(Of String))
    End Sub

    <Fact>
    Sub PickingANicShowsItsLiveSettings()
        Dim form As New Form1
        form.ComboBox1.SelectedIndex = 1
        Assert.Equal(Live7, Fields(form))
        form.ComboBox1.SelectedIndex = 0
        Assert.Equal({"{3A1F6C2E-5B7D-4E8A-9C01-2D4F6B8E0A11}", "True", "192.168.10.57", "255.255.255.0", "192.168.10.1", "192.168.10.1", "", "", "", "", "True", "proxy.office.example", "8080", "<local>"}, Fields(form))
        ' A proxy server set without a port is all host.
        File.WriteAllText("wmistate.txt", File.ReadAllText("wmistate.txt").Replace(":8080", ""))
        ' Selecting again rereads the state, so the edit above is seen; the form then takes the
        ' whole ProxyServer value as host and leaves the port empty.
        form.ComboBox1.SelectedIndex = 1
        Assert.Equal({"proxy.office.example", ""}, {form.Proxy.Text, form.Port.Text})
    End Sub

    <Fact>
    Sub PickingALocationSelectsItsNic()
        File.WriteAllLines("netconf.txt", {"lab", "short", "gone"})
        File.WriteAllLines("lab", Lab)
        File.WriteAllLines("short", {"7-Realtek"})
        Dim form As New Form1
        ' A profile whose first line equals an adapter entry selects that adapter with no box;
        ' short's 7-Realtek matches no entry, and gone is listed but has no file.
        Assert.Empty(Answer(Sub() form.ComboBox2.SelectedIndex = 0))
        Assert.Equal(Realtek, form.ComboBox1.Text)
        Assert.Equal({"NIC does not match!!!"}, Answer(Sub() form.ComboBox2.SelectedIndex = 1))
        Assert.Equal({"File error or not found!"}, Answer(Sub() form.ComboBox2.SelectedIndex = 2))
    End Sub

    <Fact>
    Sub SaveToWritesTheProfileAndListsItOnce()
        File.WriteAllLines("netconf.txt", {"office2"})
        Dim form As New Form1
        form.ComboBox1.SelectedIndex = 1
        form.hostfile.Text = "office.hosts"
        form.textconf.Text = "office"
        Assert.Equal({"File Saved!"}, Answer(Sub() Click(form.Button1)))
        Answer(Sub() Click(form.Button1))
        Assert.Equal({Realtek, RealtekGuid, "NODHCP", "10.20.30.40", "255.255.0.0", "10.20.0.1", "10.20.0.53", "10.20.0.54", "office.example", "10.20.0.5", "10.20.0.6",
                      "PROXY", "proxy.office.example", "8080", "<local>", "office.hosts"}, File.ReadAllLines("office"))
        ' office2 was listed already and begins with office, so the check for an existing name
        ' compares whole lines, not prefixes.
        Assert.Equal({"office2", "office"}, File.ReadAllLines("netconf.txt"))
        Assert.Equal({"office2", "office"}, form.ComboBox2.Items.Cast(Of String))
    End Sub

    <Fact>
    Sub SaveToChecksNicNamesAndFile()
        Dim form As New Form1
        form.textconf.Text = "office"
        ' The checks run in this order: a NIC must be picked, the hosts file name must differ from
        ' the profile name, and the file must be creatable, which fails as nofolder does not
        ' exist.
        Assert.Equal({"Please Select NIC"}, Answer(Sub() Click(form.Button1)))
        form.ComboBox1.SelectedIndex = 1
        form.hostfile.Text = "office"
        Assert.Equal({"Host File Name Cannot Be The Same As Config Save File Name."}, Answer(Sub() Click(form.Button1)))
        form.textconf.Text = "nofolder/office"
        Assert.Equal({"Cannot Create File!!!"}, Answer(Sub() Click(form.Button1)))
    End Sub

    <Fact>
    Sub DeleteRemovesTheNameFromNetconf()
        File.WriteAllLines("netconf.txt", {"lab", "home", "LAB"})
        File.WriteAllLines("lab", Lab)
        Dim form As New Form1
        Answer(Sub() form.ComboBox2.SelectedIndex = 0)
        Answer(Sub() Click(form.Button4))
        ' The file loses LAB as well as lab while the list keeps LAB, and the profile file itself
        ' stays on disk.
        Assert.Equal({"home"}, File.ReadAllLines("netconf.txt"))
        Assert.Equal({"home", "LAB"}, form.ComboBox2.Items.Cast(Of String))
        Assert.True(File.Exists("lab"))
    End Sub

    <Fact>
    Sub ViewShowsTheProfile()
        File.WriteAllLines("netconf.txt", {"lab", "home"})
        File.WriteAllLines("lab", Lab)
        File.WriteAllLines("home", Home)
        Dim form As New Form1
        Answer(Sub() form.ComboBox2.SelectedIndex = 0)
        ' Message lines are joined with vbCr; an empty second DNS or WINS server still leaves its
        ' comma behind.
        Assert.Equal({"Setting For NIC:" & Realtek & vbCr & "GUID: " & RealtekGuid & vbCr & "IP: 10.20.30.99" & vbCr & "MASK: 255.255.255.0" & vbCr & "GWay: 10.20.30.1" & vbCr &
                      "DNS: 10.20.30.53," & vbCr & "Domain: lab.example" & vbCr & "Wins: 10.20.30.5," & vbCr & "Proxy: proxy.lab.example:3128" & vbCr & "Proxy Overide For" & vbCr &
                      "*.lab.example" & vbCr & "Host File: lab.hosts"}, Answer(Sub() Click(form.ViewBT)))
        Assert.Equal({"Config File Settings"}, captions)
        ' After a location is picked and viewed, the fields hold only the profile NIC's GUID, with
        ' everything else empty and both boxes unchecked.
        Assert.Equal({RealtekGuid, "False", "", "", "", "", "", "", "", "", "False", "", "", ""}, Fields(form))
        Answer(Sub() form.ComboBox2.SelectedIndex = 1)
        ' A DHCP profile skips the address lines and a NOPROXY one prints a single proxy line;
        ' Wins keeps its comma even with both servers empty.
        Assert.Equal({"Setting For NIC:" & Realtek & vbCr & "GUID: " & RealtekGuid & vbCr & "DHCP" & vbCr & "Domain: home.example" & vbCr & "Wins: ," & vbCr &
                      "No Proxy Settings" & vbCr & "No changes to Host File"}, Answer(Sub() Click(form.ViewBT)))
    End Sub

    <Fact>
    Sub ViewChecksLocationAndFile()
        File.WriteAllLines("netconf.txt", {"gone"})
        Dim form As New Form1
        Assert.Equal({"No Location selected!"}, Answer(Sub() Click(form.ViewBT)))
        Answer(Sub() form.ComboBox2.SelectedIndex = 0)
        Assert.Equal({"File not Found!"}, Answer(Sub() Click(form.ViewBT)))
    End Sub

    <Fact>
    Sub LoadAppliesTheProfileToItsNic()
        File.WriteAllLines("netconf.txt", {"lab", "home"})
        File.WriteAllLines("lab", Lab)
        File.WriteAllLines("home", Home)
        File.WriteAllText("lab.hosts", "10.20.30.9 intranet.lab.example")
        Dim form As New Form1
        Answer(Sub() form.ComboBox2.SelectedIndex = 0)
        Assert.Equal({"Finished Setting IP"}, Answer(Sub() Click(form.LoadBT)))
        Assert.Equal({RealtekGuid, "False", "10.20.30.99", "255.255.255.0", "10.20.30.1", "10.20.30.53", "", "lab.example", "10.20.30.5", "", "True", "proxy.lab.example", "3128", "*.lab.example"}, Fields(form))
        ' The hosts file named in the profile is copied over the one under the temporary windir.
        Assert.Equal("10.20.30.9 intranet.lab.example", File.ReadAllText(Path.Combine(folder, "windows/system32/drivers/etc/hosts")))
        Answer(Sub() form.ComboBox2.SelectedIndex = 1)
        Assert.Equal({"Finished Setting IP"}, Answer(Sub() Click(form.LoadBT)))
        Assert.Equal({RealtekGuid, "True", "10.20.30.99", "255.255.255.0", "10.20.30.1", "", "", "home.example", "", "", "False", "proxy.lab.example", "3128", "*.lab.example"}, Fields(form))
    End Sub

    <Fact>
    Sub LoadChecksLocationFileNicAndHostsFile()
        File.WriteAllLines("netconf.txt", {"gone", "elsewhere", "nohosts"})
        File.WriteAllLines("elsewhere", {"5-Gone Adapter"})
        ' nohosts keeps Lab's first fifteen lines and names a hosts file that does not exist.
        File.WriteAllLines("nohosts", Lab.Take(15).Concat({"missing.hosts"}))
        Dim form As New Form1
        Assert.Equal({"No Location selected!"}, Answer(Sub() Click(form.LoadBT)))
        Answer(Sub() form.ComboBox2.SelectedIndex = 0)
        Assert.Equal({"File not Found!"}, Answer(Sub() Click(form.LoadBT)))
        Answer(Sub() form.ComboBox2.SelectedIndex = 1)
        Assert.Equal({"NIC Not Found"}, Answer(Sub() Click(form.LoadBT)))
        Answer(Sub() form.ComboBox2.SelectedIndex = 2)
        ' A missing hosts file only warns; the rest of the profile is still applied, so two boxes
        ' follow in order.
        Assert.Equal({"File missing.hosts does not exist, hosts file not replaced", "Finished Setting IP"}, Answer(Sub() Click(form.LoadBT)))
    End Sub

    <Fact>
    Sub AboutShowsVersionAndLicence()
        Dim form As New Form1
        Dim texts = Answer(Sub() form.MenuItem2.PerformClick())
        Assert.StartsWith("IP Switcher Version 2.0a.0010", texts.Single())
        Assert.Contains("This software is freeware!", texts.Single())
        Assert.Equal({"About IP Switcher"}, captions)
    End Sub
End Class
