Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextIP As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Textmask As System.Windows.Forms.TextBox
    Friend WithEvents Textgw As System.Windows.Forms.TextBox
    Friend WithEvents Textdns1 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Textdns2 As System.Windows.Forms.TextBox
    Friend WithEvents Textwins1 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Textdom As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Textwins2 As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents textconf As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents LoadBT As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents GUID As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Proxy As System.Windows.Forms.TextBox
    Friend WithEvents Port As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents ProxyOvr As System.Windows.Forms.TextBox
    Friend WithEvents proxyEN As System.Windows.Forms.CheckBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents hostfile As System.Windows.Forms.TextBox
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents ViewBT As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.TextIP = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Textmask = New System.Windows.Forms.TextBox
        Me.Textgw = New System.Windows.Forms.TextBox
        Me.Textdns1 = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Textdns2 = New System.Windows.Forms.TextBox
        Me.Textwins1 = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Textdom = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Textwins2 = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.textconf = New System.Windows.Forms.TextBox
        Me.ComboBox2 = New System.Windows.Forms.ComboBox
        Me.LoadBT = New System.Windows.Forms.Button
        Me.Label9 = New System.Windows.Forms.Label
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.GUID = New System.Windows.Forms.TextBox
        Me.Proxy = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Port = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.ProxyOvr = New System.Windows.Forms.TextBox
        Me.proxyEN = New System.Windows.Forms.CheckBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.ViewBT = New System.Windows.Forms.Button
        Me.Label13 = New System.Windows.Forms.Label
        Me.hostfile = New System.Windows.Forms.TextBox
        Me.Button4 = New System.Windows.Forms.Button
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.SuspendLayout()
        '
        'ComboBox1
        '
        Me.ComboBox1.Location = New System.Drawing.Point(8, 8)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(128, 21)
        Me.ComboBox1.TabIndex = 0
        Me.ComboBox1.Text = "Select NIC"
        '
        'TextIP
        '
        Me.TextIP.Location = New System.Drawing.Point(56, 88)
        Me.TextIP.Name = "TextIP"
        Me.TextIP.Size = New System.Drawing.Size(136, 20)
        Me.TextIP.TabIndex = 3
        Me.TextIP.Text = ""
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 88)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(24, 16)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "IP :"
        '
        'Textmask
        '
        Me.Textmask.Location = New System.Drawing.Point(56, 112)
        Me.Textmask.Name = "Textmask"
        Me.Textmask.Size = New System.Drawing.Size(136, 20)
        Me.Textmask.TabIndex = 4
        Me.Textmask.Text = ""
        '
        'Textgw
        '
        Me.Textgw.Location = New System.Drawing.Point(56, 136)
        Me.Textgw.Name = "Textgw"
        Me.Textgw.Size = New System.Drawing.Size(136, 20)
        Me.Textgw.TabIndex = 5
        Me.Textgw.Text = ""
        '
        'Textdns1
        '
        Me.Textdns1.Location = New System.Drawing.Point(56, 160)
        Me.Textdns1.Name = "Textdns1"
        Me.Textdns1.Size = New System.Drawing.Size(136, 20)
        Me.Textdns1.TabIndex = 6
        Me.Textdns1.Text = ""
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 112)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(40, 16)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Mask :"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 136)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(24, 16)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "GW :"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 160)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(48, 16)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "DNS1 :"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 184)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(48, 16)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "DNS2 :"
        '
        'Textdns2
        '
        Me.Textdns2.Location = New System.Drawing.Point(56, 184)
        Me.Textdns2.Name = "Textdns2"
        Me.Textdns2.Size = New System.Drawing.Size(136, 20)
        Me.Textdns2.TabIndex = 7
        Me.Textdns2.Text = ""
        '
        'Textwins1
        '
        Me.Textwins1.Location = New System.Drawing.Point(56, 240)
        Me.Textwins1.Name = "Textwins1"
        Me.Textwins1.Size = New System.Drawing.Size(136, 20)
        Me.Textwins1.TabIndex = 9
        Me.Textwins1.Text = ""
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 240)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(48, 16)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "WINS1 :"
        '
        'Textdom
        '
        Me.Textdom.Location = New System.Drawing.Point(56, 208)
        Me.Textdom.Name = "Textdom"
        Me.Textdom.Size = New System.Drawing.Size(136, 20)
        Me.Textdom.TabIndex = 8
        Me.Textdom.Text = ""
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(8, 208)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(48, 16)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "DOM :"
        '
        'Textwins2
        '
        Me.Textwins2.Location = New System.Drawing.Point(56, 264)
        Me.Textwins2.Name = "Textwins2"
        Me.Textwins2.Size = New System.Drawing.Size(136, 20)
        Me.Textwins2.TabIndex = 10
        Me.Textwins2.Text = ""
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(8, 264)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(48, 16)
        Me.Label8.TabIndex = 2
        Me.Label8.Text = "WINS2 :"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(8, 296)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(56, 23)
        Me.Button1.TabIndex = 18
        Me.Button1.Text = "Save To"
        '
        'textconf
        '
        Me.textconf.Location = New System.Drawing.Point(72, 296)
        Me.textconf.Name = "textconf"
        Me.textconf.Size = New System.Drawing.Size(120, 20)
        Me.textconf.TabIndex = 17
        Me.textconf.Text = ""
        '
        'ComboBox2
        '
        Me.ComboBox2.Location = New System.Drawing.Point(232, 8)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(121, 21)
        Me.ComboBox2.TabIndex = 19
        Me.ComboBox2.Text = "Location"
        '
        'LoadBT
        '
        Me.LoadBT.Location = New System.Drawing.Point(232, 72)
        Me.LoadBT.Name = "LoadBT"
        Me.LoadBT.Size = New System.Drawing.Size(96, 23)
        Me.LoadBT.TabIndex = 21
        Me.LoadBT.Text = "Load Settings"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(80, 40)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(96, 16)
        Me.Label9.TabIndex = 2
        Me.Label9.Text = "Current Conf"
        '
        'CheckBox1
        '
        Me.CheckBox1.Location = New System.Drawing.Point(8, 56)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.TabIndex = 1
        Me.CheckBox1.Text = "DHCP Enabled"
        '
        'GUID
        '
        Me.GUID.Location = New System.Drawing.Point(112, 56)
        Me.GUID.Name = "GUID"
        Me.GUID.ReadOnly = True
        Me.GUID.TabIndex = 2
        Me.GUID.Text = "GUID"
        Me.GUID.Visible = False
        '
        'Proxy
        '
        Me.Proxy.Location = New System.Drawing.Point(208, 184)
        Me.Proxy.Name = "Proxy"
        Me.Proxy.TabIndex = 12
        Me.Proxy.Text = ""
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(208, 160)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(88, 23)
        Me.Label10.TabIndex = 9
        Me.Label10.Text = "Proxy Server"
        '
        'Port
        '
        Me.Port.Location = New System.Drawing.Point(320, 184)
        Me.Port.Name = "Port"
        Me.Port.Size = New System.Drawing.Size(32, 20)
        Me.Port.TabIndex = 13
        Me.Port.Text = ""
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(320, 160)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(32, 23)
        Me.Label11.TabIndex = 9
        Me.Label11.Text = "Port"
        '
        'ProxyOvr
        '
        Me.ProxyOvr.Location = New System.Drawing.Point(208, 232)
        Me.ProxyOvr.Name = "ProxyOvr"
        Me.ProxyOvr.Size = New System.Drawing.Size(144, 20)
        Me.ProxyOvr.TabIndex = 14
        Me.ProxyOvr.Text = ""
        '
        'proxyEN
        '
        Me.proxyEN.Location = New System.Drawing.Point(208, 128)
        Me.proxyEN.Name = "proxyEN"
        Me.proxyEN.TabIndex = 11
        Me.proxyEN.Text = "Proxy Enabled"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(208, 208)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(96, 23)
        Me.Label12.TabIndex = 12
        Me.Label12.Text = "Proxy Override"
        '
        'ViewBT
        '
        Me.ViewBT.Location = New System.Drawing.Point(232, 40)
        Me.ViewBT.Name = "ViewBT"
        Me.ViewBT.Size = New System.Drawing.Size(96, 23)
        Me.ViewBT.TabIndex = 20
        Me.ViewBT.Text = "View Settings"
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(208, 264)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(64, 23)
        Me.Label13.TabIndex = 20
        Me.Label13.Text = "Hosts File:"
        '
        'hostfile
        '
        Me.hostfile.Location = New System.Drawing.Point(266, 262)
        Me.hostfile.Name = "hostfile"
        Me.hostfile.Size = New System.Drawing.Size(86, 20)
        Me.hostfile.TabIndex = 15
        Me.hostfile.Text = ""
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(232, 104)
        Me.Button4.Name = "Button4"
        Me.Button4.TabIndex = 22
        Me.Button4.Text = "Delete "
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1})
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem2})
        Me.MenuItem1.Text = "Help"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 0
        Me.MenuItem2.Text = "About"
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(368, 326)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.hostfile)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.ViewBT)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.proxyEN)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Proxy)
        Me.Controls.Add(Me.GUID)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.LoadBT)
        Me.Controls.Add(Me.ComboBox2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TextIP)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.Textmask)
        Me.Controls.Add(Me.Textgw)
        Me.Controls.Add(Me.Textdns1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Textdns2)
        Me.Controls.Add(Me.Textwins1)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Textdom)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Textwins2)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.textconf)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Port)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.ProxyOvr)
        Me.Menu = Me.MainMenu1
        Me.Name = "Form1"
        Me.Text = "IP Switcher "
        Me.ResumeLayout(False)

    End Sub

End Class
