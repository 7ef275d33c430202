<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UC_CodsSeting
    Inherits System.Windows.Forms.UserControl

    'UserControl 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Tab1 = New System.Windows.Forms.TabControl
        Me.Host = New System.Windows.Forms.TabPage
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.comReSet = New System.Windows.Forms.ComboBox
        Me.radFwq = New System.Windows.Forms.RadioButton
        Me.radHtToFwq = New System.Windows.Forms.RadioButton
        Me.radQtToFwq = New System.Windows.Forms.RadioButton
        Me.radQtToHt = New System.Windows.Forms.RadioButton
        Me.Gcon = New System.Windows.Forms.GroupBox
        Me.textGateway = New System.Windows.Forms.ComboBox
        Me.Label34 = New System.Windows.Forms.Label
        Me.textdbtype = New System.Windows.Forms.ComboBox
        Me.Label33 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.TextEndIp = New System.Windows.Forms.ComboBox
        Me.cheAutoTcpip = New System.Windows.Forms.CheckBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.TextWcfMode = New System.Windows.Forms.ComboBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.TextServerIp = New System.Windows.Forms.TextBox
        Me.GWcf = New System.Windows.Forms.GroupBox
        Me.Label32 = New System.Windows.Forms.Label
        Me.TextEn = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.TextWcfPort = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.textPMarkeId = New System.Windows.Forms.TextBox
        Me.textbz = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.textno1 = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.TextWcfId = New System.Windows.Forms.TextBox
        Me.TextWcfName = New System.Windows.Forms.TextBox
        Me.tabTime = New System.Windows.Forms.TabPage
        Me.Gtimeout = New System.Windows.Forms.GroupBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.TextCheckTime = New System.Windows.Forms.TextBox
        Me.TextVerCheckTime = New System.Windows.Forms.TextBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.TextHostTime = New System.Windows.Forms.TextBox
        Me.TextXsTime = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.TextLoginTime = New System.Windows.Forms.TextBox
        Me.TextDataTime = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.TextHeartTime = New System.Windows.Forms.TextBox
        Me.TextClientShutDownTime = New System.Windows.Forms.TextBox
        Me.File = New System.Windows.Forms.TabPage
        Me.Gsfile = New System.Windows.Forms.GroupBox
        Me.Label27 = New System.Windows.Forms.Label
        Me.TextXsSharedPath = New System.Windows.Forms.TextBox
        Me.Label28 = New System.Windows.Forms.Label
        Me.TextXsBackPath = New System.Windows.Forms.TextBox
        Me.Label29 = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.TextEndXsSharedPath = New System.Windows.Forms.TextBox
        Me.TextEndXsBackPath = New System.Windows.Forms.TextBox
        Me.Gfile = New System.Windows.Forms.GroupBox
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.TextGDSDataPath = New System.Windows.Forms.TextBox
        Me.TextChgDataPath = New System.Windows.Forms.TextBox
        Me.TextChgBackDataPath = New System.Windows.Forms.TextBox
        Me.TextLogPath = New System.Windows.Forms.TextBox
        Me.TextDownLoadPath = New System.Windows.Forms.TextBox
        Me.TextMessagePath = New System.Windows.Forms.TextBox
        Me.TextDataPath = New System.Windows.Forms.TextBox
        Me.TextDataBackPath = New System.Windows.Forms.TextBox
        Me.TextBox20 = New System.Windows.Forms.TextBox
        Me.TextBox21 = New System.Windows.Forms.TextBox
        Me.TextBox22 = New System.Windows.Forms.TextBox
        Me.TextBox23 = New System.Windows.Forms.TextBox
        Me.Tab1.SuspendLayout()
        Me.Host.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Gcon.SuspendLayout()
        Me.GWcf.SuspendLayout()
        Me.tabTime.SuspendLayout()
        Me.Gtimeout.SuspendLayout()
        Me.File.SuspendLayout()
        Me.Gsfile.SuspendLayout()
        Me.Gfile.SuspendLayout()
        Me.SuspendLayout()
        '
        'Tab1
        '
        Me.Tab1.Controls.Add(Me.Host)
        Me.Tab1.Controls.Add(Me.tabTime)
        Me.Tab1.Controls.Add(Me.File)
        Me.Tab1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Tab1.Location = New System.Drawing.Point(0, 0)
        Me.Tab1.Name = "Tab1"
        Me.Tab1.SelectedIndex = 0
        Me.Tab1.Size = New System.Drawing.Size(430, 426)
        Me.Tab1.TabIndex = 21
        Me.Tab1.TabStop = False
        '
        'Host
        '
        Me.Host.Controls.Add(Me.GroupBox1)
        Me.Host.Controls.Add(Me.Gcon)
        Me.Host.Controls.Add(Me.GWcf)
        Me.Host.Location = New System.Drawing.Point(4, 22)
        Me.Host.Name = "Host"
        Me.Host.Padding = New System.Windows.Forms.Padding(3)
        Me.Host.Size = New System.Drawing.Size(422, 400)
        Me.Host.TabIndex = 0
        Me.Host.Text = "基本信息"
        Me.Host.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.comReSet)
        Me.GroupBox1.Controls.Add(Me.radFwq)
        Me.GroupBox1.Controls.Add(Me.radHtToFwq)
        Me.GroupBox1.Controls.Add(Me.radQtToFwq)
        Me.GroupBox1.Controls.Add(Me.radQtToHt)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 305)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(416, 57)
        Me.GroupBox1.TabIndex = 9
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "快速设置"
        '
        'comReSet
        '
        Me.comReSet.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comReSet.Font = New System.Drawing.Font("宋体", 10.5!)
        Me.comReSet.FormattingEnabled = True
        Me.comReSet.Items.AddRange(New Object() {"【前台】-->后台-->服务端", "【前台】-->服务端", "前台-->【后台】-->服务端", "前台-->后台-->【服务端】", "【前台】-->服务端(单店版)"})
        Me.comReSet.Location = New System.Drawing.Point(8, 26)
        Me.comReSet.Name = "comReSet"
        Me.comReSet.Size = New System.Drawing.Size(394, 22)
        Me.comReSet.TabIndex = 18
        '
        'radFwq
        '
        Me.radFwq.AutoSize = True
        Me.radFwq.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.radFwq.Font = New System.Drawing.Font("宋体", 10.5!)
        Me.radFwq.Location = New System.Drawing.Point(344, 27)
        Me.radFwq.Name = "radFwq"
        Me.radFwq.Size = New System.Drawing.Size(66, 18)
        Me.radFwq.TabIndex = 17
        Me.radFwq.TabStop = True
        Me.radFwq.Text = "服务器"
        Me.radFwq.UseVisualStyleBackColor = True
        Me.radFwq.Visible = False
        '
        'radHtToFwq
        '
        Me.radHtToFwq.AutoSize = True
        Me.radHtToFwq.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.radHtToFwq.Font = New System.Drawing.Font("宋体", 10.5!)
        Me.radHtToFwq.Location = New System.Drawing.Point(254, 27)
        Me.radHtToFwq.Name = "radHtToFwq"
        Me.radHtToFwq.Size = New System.Drawing.Size(80, 18)
        Me.radHtToFwq.TabIndex = 16
        Me.radHtToFwq.TabStop = True
        Me.radHtToFwq.Text = "门店后台"
        Me.radHtToFwq.UseVisualStyleBackColor = True
        Me.radHtToFwq.Visible = False
        '
        'radQtToFwq
        '
        Me.radQtToFwq.AutoSize = True
        Me.radQtToFwq.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.radQtToFwq.Font = New System.Drawing.Font("宋体", 10.5!)
        Me.radQtToFwq.Location = New System.Drawing.Point(124, 27)
        Me.radQtToFwq.Name = "radQtToFwq"
        Me.radQtToFwq.Size = New System.Drawing.Size(122, 18)
        Me.radQtToFwq.TabIndex = 15
        Me.radQtToFwq.TabStop = True
        Me.radQtToFwq.Text = "前台直连服务端"
        Me.radQtToFwq.UseVisualStyleBackColor = True
        Me.radQtToFwq.Visible = False
        '
        'radQtToHt
        '
        Me.radQtToHt.AutoSize = True
        Me.radQtToHt.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.radQtToHt.Font = New System.Drawing.Font("宋体", 10.5!)
        Me.radQtToHt.Location = New System.Drawing.Point(8, 27)
        Me.radQtToHt.Name = "radQtToHt"
        Me.radQtToHt.Size = New System.Drawing.Size(108, 18)
        Me.radQtToHt.TabIndex = 14
        Me.radQtToHt.TabStop = True
        Me.radQtToHt.Text = "前台跳转后台"
        Me.radQtToHt.UseVisualStyleBackColor = True
        Me.radQtToHt.Visible = False
        '
        'Gcon
        '
        Me.Gcon.Controls.Add(Me.textGateway)
        Me.Gcon.Controls.Add(Me.Label34)
        Me.Gcon.Controls.Add(Me.textdbtype)
        Me.Gcon.Controls.Add(Me.Label33)
        Me.Gcon.Controls.Add(Me.Label11)
        Me.Gcon.Controls.Add(Me.TextEndIp)
        Me.Gcon.Controls.Add(Me.cheAutoTcpip)
        Me.Gcon.Controls.Add(Me.Label12)
        Me.Gcon.Controls.Add(Me.TextWcfMode)
        Me.Gcon.Controls.Add(Me.Label7)
        Me.Gcon.Controls.Add(Me.Label8)
        Me.Gcon.Controls.Add(Me.TextServerIp)
        Me.Gcon.Dock = System.Windows.Forms.DockStyle.Top
        Me.Gcon.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Gcon.Location = New System.Drawing.Point(3, 155)
        Me.Gcon.Name = "Gcon"
        Me.Gcon.Size = New System.Drawing.Size(416, 141)
        Me.Gcon.TabIndex = 8
        Me.Gcon.TabStop = False
        Me.Gcon.Text = "连接设置"
        '
        'textGateway
        '
        Me.textGateway.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.textGateway.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.textGateway.FormattingEnabled = True
        Me.textGateway.Items.AddRange(New Object() {"Local", "LanEnd", "End"})
        Me.textGateway.Location = New System.Drawing.Point(83, 53)
        Me.textGateway.Name = "textGateway"
        Me.textGateway.Size = New System.Drawing.Size(96, 22)
        Me.textGateway.TabIndex = 10
        '
        'Label34
        '
        Me.Label34.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label34.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label34.Location = New System.Drawing.Point(6, 53)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(71, 22)
        Me.Label34.TabIndex = 13
        Me.Label34.Text = "跳转模式:"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'textdbtype
        '
        Me.textdbtype.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.textdbtype.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.textdbtype.FormattingEnabled = True
        Me.textdbtype.Items.AddRange(New Object() {"Acc", "Sqlite"})
        Me.textdbtype.Location = New System.Drawing.Point(262, 82)
        Me.textdbtype.MaxDropDownItems = 3
        Me.textdbtype.Name = "textdbtype"
        Me.textdbtype.Size = New System.Drawing.Size(140, 22)
        Me.textdbtype.TabIndex = 13
        '
        'Label33
        '
        Me.Label33.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label33.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label33.Location = New System.Drawing.Point(185, 84)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(71, 22)
        Me.Label33.TabIndex = 5
        Me.Label33.Text = "DB模式:"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label11
        '
        Me.Label11.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label11.ForeColor = System.Drawing.Color.Silver
        Me.Label11.Location = New System.Drawing.Point(13, 115)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(377, 12)
        Me.Label11.TabIndex = 3
        Me.Label11.Text = "End模式Ip地址(Wan为外网Ip,Lan为局域网Ip)"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextEndIp
        '
        Me.TextEndIp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TextEndIp.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.TextEndIp.FormattingEnabled = True
        Me.TextEndIp.Items.AddRange(New Object() {"WAN", "LAN"})
        Me.TextEndIp.Location = New System.Drawing.Point(83, 84)
        Me.TextEndIp.Name = "TextEndIp"
        Me.TextEndIp.Size = New System.Drawing.Size(96, 22)
        Me.TextEndIp.TabIndex = 12
        '
        'cheAutoTcpip
        '
        Me.cheAutoTcpip.AutoSize = True
        Me.cheAutoTcpip.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cheAutoTcpip.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.cheAutoTcpip.Location = New System.Drawing.Point(188, 21)
        Me.cheAutoTcpip.Name = "cheAutoTcpip"
        Me.cheAutoTcpip.Size = New System.Drawing.Size(163, 18)
        Me.cheAutoTcpip.TabIndex = 9
        Me.cheAutoTcpip.Text = "使用动态Ip登陆服务器"
        Me.cheAutoTcpip.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label12.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label12.Location = New System.Drawing.Point(6, 84)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(71, 22)
        Me.Label12.TabIndex = 2
        Me.Label12.Text = "连接模式:"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextWcfMode
        '
        Me.TextWcfMode.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TextWcfMode.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.TextWcfMode.FormattingEnabled = True
        Me.TextWcfMode.Items.AddRange(New Object() {"Local", "LanEnd", "End"})
        Me.TextWcfMode.Location = New System.Drawing.Point(83, 20)
        Me.TextWcfMode.Name = "TextWcfMode"
        Me.TextWcfMode.Size = New System.Drawing.Size(96, 22)
        Me.TextWcfMode.TabIndex = 8
        '
        'Label7
        '
        Me.Label7.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label7.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label7.Location = New System.Drawing.Point(6, 23)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(71, 22)
        Me.Label7.TabIndex = 3
        Me.Label7.Text = "本地模式:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label8.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label8.Location = New System.Drawing.Point(185, 53)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(71, 22)
        Me.Label8.TabIndex = 2
        Me.Label8.Text = "跳转地址:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextServerIp
        '
        Me.TextServerIp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextServerIp.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.TextServerIp.Location = New System.Drawing.Point(262, 53)
        Me.TextServerIp.Name = "TextServerIp"
        Me.TextServerIp.Size = New System.Drawing.Size(140, 23)
        Me.TextServerIp.TabIndex = 11
        '
        'GWcf
        '
        Me.GWcf.Controls.Add(Me.Label32)
        Me.GWcf.Controls.Add(Me.TextEn)
        Me.GWcf.Controls.Add(Me.Label6)
        Me.GWcf.Controls.Add(Me.TextWcfPort)
        Me.GWcf.Controls.Add(Me.Label5)
        Me.GWcf.Controls.Add(Me.textPMarkeId)
        Me.GWcf.Controls.Add(Me.textbz)
        Me.GWcf.Controls.Add(Me.Label2)
        Me.GWcf.Controls.Add(Me.Label1)
        Me.GWcf.Controls.Add(Me.Label3)
        Me.GWcf.Controls.Add(Me.textno1)
        Me.GWcf.Controls.Add(Me.Label4)
        Me.GWcf.Controls.Add(Me.TextWcfId)
        Me.GWcf.Controls.Add(Me.TextWcfName)
        Me.GWcf.Dock = System.Windows.Forms.DockStyle.Top
        Me.GWcf.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GWcf.Location = New System.Drawing.Point(3, 3)
        Me.GWcf.Name = "GWcf"
        Me.GWcf.Size = New System.Drawing.Size(416, 152)
        Me.GWcf.TabIndex = 0
        Me.GWcf.TabStop = False
        Me.GWcf.Text = "基本信息"
        '
        'Label32
        '
        Me.Label32.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label32.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label32.Location = New System.Drawing.Point(185, 116)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(71, 22)
        Me.Label32.TabIndex = 10
        Me.Label32.Text = "登陆密码:"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextEn
        '
        Me.TextEn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextEn.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.TextEn.Location = New System.Drawing.Point(262, 116)
        Me.TextEn.Name = "TextEn"
        Me.TextEn.PasswordChar = Global.Microsoft.VisualBasic.ChrW(9679)
        Me.TextEn.Size = New System.Drawing.Size(140, 23)
        Me.TextEn.TabIndex = 7
        '
        'Label6
        '
        Me.Label6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label6.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label6.Location = New System.Drawing.Point(6, 116)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(71, 22)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "服务端口:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextWcfPort
        '
        Me.TextWcfPort.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextWcfPort.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.TextWcfPort.Location = New System.Drawing.Point(83, 113)
        Me.TextWcfPort.Name = "TextWcfPort"
        Me.TextWcfPort.Size = New System.Drawing.Size(96, 23)
        Me.TextWcfPort.TabIndex = 6
        '
        'Label5
        '
        Me.Label5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label5.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label5.Location = New System.Drawing.Point(6, 18)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(71, 22)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "企业ID:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'textPMarkeId
        '
        Me.textPMarkeId.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.textPMarkeId.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.textPMarkeId.Location = New System.Drawing.Point(83, 15)
        Me.textPMarkeId.Name = "textPMarkeId"
        Me.textPMarkeId.PasswordChar = Global.Microsoft.VisualBasic.ChrW(9679)
        Me.textPMarkeId.Size = New System.Drawing.Size(319, 23)
        Me.textPMarkeId.TabIndex = 1
        '
        'textbz
        '
        Me.textbz.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.textbz.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.textbz.FormattingEnabled = True
        Me.textbz.Items.AddRange(New Object() {"SC"})
        Me.textbz.Location = New System.Drawing.Point(83, 47)
        Me.textbz.MaxDropDownItems = 3
        Me.textbz.Name = "textbz"
        Me.textbz.Size = New System.Drawing.Size(96, 22)
        Me.textbz.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label2.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label2.Location = New System.Drawing.Point(185, 49)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(71, 22)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "编号:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label1.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label1.Location = New System.Drawing.Point(6, 49)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(71, 22)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "类型:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label3.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label3.Location = New System.Drawing.Point(185, 84)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(71, 22)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "服务名称:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'textno1
        '
        Me.textno1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.textno1.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.textno1.Location = New System.Drawing.Point(262, 47)
        Me.textno1.Name = "textno1"
        Me.textno1.Size = New System.Drawing.Size(140, 23)
        Me.textno1.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label4.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label4.Location = New System.Drawing.Point(6, 84)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(71, 22)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "服务编号:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextWcfId
        '
        Me.TextWcfId.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextWcfId.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.TextWcfId.Location = New System.Drawing.Point(83, 81)
        Me.TextWcfId.Name = "TextWcfId"
        Me.TextWcfId.Size = New System.Drawing.Size(96, 23)
        Me.TextWcfId.TabIndex = 4
        '
        'TextWcfName
        '
        Me.TextWcfName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextWcfName.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.TextWcfName.Location = New System.Drawing.Point(262, 84)
        Me.TextWcfName.Name = "TextWcfName"
        Me.TextWcfName.Size = New System.Drawing.Size(140, 23)
        Me.TextWcfName.TabIndex = 5
        '
        'tabTime
        '
        Me.tabTime.Controls.Add(Me.Gtimeout)
        Me.tabTime.Location = New System.Drawing.Point(4, 22)
        Me.tabTime.Name = "tabTime"
        Me.tabTime.Padding = New System.Windows.Forms.Padding(3)
        Me.tabTime.Size = New System.Drawing.Size(422, 400)
        Me.tabTime.TabIndex = 3
        Me.tabTime.Text = "超时设置"
        Me.tabTime.UseVisualStyleBackColor = True
        '
        'Gtimeout
        '
        Me.Gtimeout.Controls.Add(Me.Label17)
        Me.Gtimeout.Controls.Add(Me.Label18)
        Me.Gtimeout.Controls.Add(Me.TextCheckTime)
        Me.Gtimeout.Controls.Add(Me.TextVerCheckTime)
        Me.Gtimeout.Controls.Add(Me.Label15)
        Me.Gtimeout.Controls.Add(Me.Label16)
        Me.Gtimeout.Controls.Add(Me.TextHostTime)
        Me.Gtimeout.Controls.Add(Me.TextXsTime)
        Me.Gtimeout.Controls.Add(Me.Label13)
        Me.Gtimeout.Controls.Add(Me.Label14)
        Me.Gtimeout.Controls.Add(Me.TextLoginTime)
        Me.Gtimeout.Controls.Add(Me.TextDataTime)
        Me.Gtimeout.Controls.Add(Me.Label9)
        Me.Gtimeout.Controls.Add(Me.Label10)
        Me.Gtimeout.Controls.Add(Me.TextHeartTime)
        Me.Gtimeout.Controls.Add(Me.TextClientShutDownTime)
        Me.Gtimeout.Dock = System.Windows.Forms.DockStyle.Top
        Me.Gtimeout.Location = New System.Drawing.Point(3, 3)
        Me.Gtimeout.Name = "Gtimeout"
        Me.Gtimeout.Size = New System.Drawing.Size(416, 123)
        Me.Gtimeout.TabIndex = 6
        Me.Gtimeout.TabStop = False
        Me.Gtimeout.Text = "超时设置"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(188, 101)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(107, 12)
        Me.Label17.TabIndex = 15
        Me.Label17.Text = "系统升级检测频率:"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(10, 104)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(83, 12)
        Me.Label18.TabIndex = 14
        Me.Label18.Text = "监测本地频率:"
        '
        'TextCheckTime
        '
        Me.TextCheckTime.Location = New System.Drawing.Point(98, 98)
        Me.TextCheckTime.Name = "TextCheckTime"
        Me.TextCheckTime.Size = New System.Drawing.Size(69, 21)
        Me.TextCheckTime.TabIndex = 12
        '
        'TextVerCheckTime
        '
        Me.TextVerCheckTime.Location = New System.Drawing.Point(301, 95)
        Me.TextVerCheckTime.Name = "TextVerCheckTime"
        Me.TextVerCheckTime.Size = New System.Drawing.Size(73, 21)
        Me.TextVerCheckTime.TabIndex = 13
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(187, 73)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(107, 12)
        Me.Label15.TabIndex = 11
        Me.Label15.Text = "销售引擎同步频率:"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(10, 76)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(83, 12)
        Me.Label16.TabIndex = 10
        Me.Label16.Text = "宿主启动频率:"
        '
        'TextHostTime
        '
        Me.TextHostTime.Location = New System.Drawing.Point(98, 70)
        Me.TextHostTime.Name = "TextHostTime"
        Me.TextHostTime.Size = New System.Drawing.Size(69, 21)
        Me.TextHostTime.TabIndex = 8
        '
        'TextXsTime
        '
        Me.TextXsTime.Location = New System.Drawing.Point(301, 68)
        Me.TextXsTime.Name = "TextXsTime"
        Me.TextXsTime.Size = New System.Drawing.Size(73, 21)
        Me.TextXsTime.TabIndex = 9
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(187, 43)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(107, 12)
        Me.Label13.TabIndex = 7
        Me.Label13.Text = "数据引擎启动频率:"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(34, 44)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(59, 12)
        Me.Label14.TabIndex = 6
        Me.Label14.Text = "登录频率:"
        '
        'TextLoginTime
        '
        Me.TextLoginTime.Location = New System.Drawing.Point(98, 39)
        Me.TextLoginTime.Name = "TextLoginTime"
        Me.TextLoginTime.Size = New System.Drawing.Size(69, 21)
        Me.TextLoginTime.TabIndex = 4
        '
        'TextDataTime
        '
        Me.TextDataTime.Location = New System.Drawing.Point(301, 38)
        Me.TextDataTime.Name = "TextDataTime"
        Me.TextDataTime.Size = New System.Drawing.Size(73, 21)
        Me.TextDataTime.TabIndex = 5
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(187, 19)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(107, 12)
        Me.Label9.TabIndex = 3
        Me.Label9.Text = "断线关闭通道时间:"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(34, 20)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(59, 12)
        Me.Label10.TabIndex = 2
        Me.Label10.Text = "心跳频率:"
        '
        'TextHeartTime
        '
        Me.TextHeartTime.Location = New System.Drawing.Point(98, 14)
        Me.TextHeartTime.Name = "TextHeartTime"
        Me.TextHeartTime.Size = New System.Drawing.Size(69, 21)
        Me.TextHeartTime.TabIndex = 1
        '
        'TextClientShutDownTime
        '
        Me.TextClientShutDownTime.Location = New System.Drawing.Point(301, 14)
        Me.TextClientShutDownTime.Name = "TextClientShutDownTime"
        Me.TextClientShutDownTime.Size = New System.Drawing.Size(73, 21)
        Me.TextClientShutDownTime.TabIndex = 1
        '
        'File
        '
        Me.File.Controls.Add(Me.Gsfile)
        Me.File.Controls.Add(Me.Gfile)
        Me.File.Controls.Add(Me.TextBox20)
        Me.File.Controls.Add(Me.TextBox21)
        Me.File.Controls.Add(Me.TextBox22)
        Me.File.Controls.Add(Me.TextBox23)
        Me.File.Location = New System.Drawing.Point(4, 22)
        Me.File.Name = "File"
        Me.File.Padding = New System.Windows.Forms.Padding(3)
        Me.File.Size = New System.Drawing.Size(422, 400)
        Me.File.TabIndex = 2
        Me.File.Text = "传输路径"
        Me.File.UseVisualStyleBackColor = True
        '
        'Gsfile
        '
        Me.Gsfile.Controls.Add(Me.Label27)
        Me.Gsfile.Controls.Add(Me.TextXsSharedPath)
        Me.Gsfile.Controls.Add(Me.Label28)
        Me.Gsfile.Controls.Add(Me.TextXsBackPath)
        Me.Gsfile.Controls.Add(Me.Label29)
        Me.Gsfile.Controls.Add(Me.Label30)
        Me.Gsfile.Controls.Add(Me.TextEndXsSharedPath)
        Me.Gsfile.Controls.Add(Me.TextEndXsBackPath)
        Me.Gsfile.Dock = System.Windows.Forms.DockStyle.Top
        Me.Gsfile.Location = New System.Drawing.Point(3, 240)
        Me.Gsfile.Name = "Gsfile"
        Me.Gsfile.Size = New System.Drawing.Size(416, 129)
        Me.Gsfile.TabIndex = 27
        Me.Gsfile.TabStop = False
        Me.Gsfile.Text = "销售传输"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(15, 104)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(119, 12)
        Me.Label27.TabIndex = 25
        Me.Label27.Text = "销售服务端备份路径:"
        '
        'TextXsSharedPath
        '
        Me.TextXsSharedPath.Location = New System.Drawing.Point(153, 20)
        Me.TextXsSharedPath.Name = "TextXsSharedPath"
        Me.TextXsSharedPath.Size = New System.Drawing.Size(257, 21)
        Me.TextXsSharedPath.TabIndex = 11
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(15, 77)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(119, 12)
        Me.Label28.TabIndex = 24
        Me.Label28.Text = "销售服务端接收路径:"
        '
        'TextXsBackPath
        '
        Me.TextXsBackPath.Location = New System.Drawing.Point(153, 47)
        Me.TextXsBackPath.Name = "TextXsBackPath"
        Me.TextXsBackPath.Size = New System.Drawing.Size(257, 21)
        Me.TextXsBackPath.TabIndex = 13
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(15, 50)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(107, 12)
        Me.Label29.TabIndex = 23
        Me.Label29.Text = "销售文件备份路径:"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(15, 23)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(119, 12)
        Me.Label30.TabIndex = 22
        Me.Label30.Text = "销售上传源文件路径:"
        '
        'TextEndXsSharedPath
        '
        Me.TextEndXsSharedPath.Location = New System.Drawing.Point(153, 74)
        Me.TextEndXsSharedPath.Name = "TextEndXsSharedPath"
        Me.TextEndXsSharedPath.Size = New System.Drawing.Size(257, 21)
        Me.TextEndXsSharedPath.TabIndex = 12
        '
        'TextEndXsBackPath
        '
        Me.TextEndXsBackPath.Location = New System.Drawing.Point(153, 101)
        Me.TextEndXsBackPath.Name = "TextEndXsBackPath"
        Me.TextEndXsBackPath.Size = New System.Drawing.Size(257, 21)
        Me.TextEndXsBackPath.TabIndex = 10
        '
        'Gfile
        '
        Me.Gfile.Controls.Add(Me.Label26)
        Me.Gfile.Controls.Add(Me.Label25)
        Me.Gfile.Controls.Add(Me.Label24)
        Me.Gfile.Controls.Add(Me.Label23)
        Me.Gfile.Controls.Add(Me.Label22)
        Me.Gfile.Controls.Add(Me.Label21)
        Me.Gfile.Controls.Add(Me.Label20)
        Me.Gfile.Controls.Add(Me.Label19)
        Me.Gfile.Controls.Add(Me.TextGDSDataPath)
        Me.Gfile.Controls.Add(Me.TextChgDataPath)
        Me.Gfile.Controls.Add(Me.TextChgBackDataPath)
        Me.Gfile.Controls.Add(Me.TextLogPath)
        Me.Gfile.Controls.Add(Me.TextDownLoadPath)
        Me.Gfile.Controls.Add(Me.TextMessagePath)
        Me.Gfile.Controls.Add(Me.TextDataPath)
        Me.Gfile.Controls.Add(Me.TextDataBackPath)
        Me.Gfile.Dock = System.Windows.Forms.DockStyle.Top
        Me.Gfile.Location = New System.Drawing.Point(3, 3)
        Me.Gfile.Name = "Gfile"
        Me.Gfile.Size = New System.Drawing.Size(416, 237)
        Me.Gfile.TabIndex = 26
        Me.Gfile.TabStop = False
        Me.Gfile.Text = "客户端配置"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(17, 213)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(83, 12)
        Me.Label26.TabIndex = 21
        Me.Label26.Text = "日志文件路径:"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(17, 186)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(131, 12)
        Me.Label25.TabIndex = 20
        Me.Label25.Text = "更新数据文件备份路径:"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(17, 159)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(107, 12)
        Me.Label24.TabIndex = 19
        Me.Label24.Text = "更新数据文件路径:"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(17, 132)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(137, 12)
        Me.Label23.TabIndex = 18
        Me.Label23.Text = "客户端WCF数据引擎路径:"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(17, 105)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(107, 12)
        Me.Label22.TabIndex = 17
        Me.Label22.Text = "数据备份文件路径:"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(17, 78)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(83, 12)
        Me.Label21.TabIndex = 16
        Me.Label21.Text = "数据文件路径:"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(17, 51)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(107, 12)
        Me.Label20.TabIndex = 15
        Me.Label20.Text = "回调消息保存路径:"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(17, 24)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(59, 12)
        Me.Label19.TabIndex = 14
        Me.Label19.Text = "下载路径:"
        '
        'TextGDSDataPath
        '
        Me.TextGDSDataPath.Location = New System.Drawing.Point(155, 123)
        Me.TextGDSDataPath.Name = "TextGDSDataPath"
        Me.TextGDSDataPath.Size = New System.Drawing.Size(255, 21)
        Me.TextGDSDataPath.TabIndex = 11
        '
        'TextChgDataPath
        '
        Me.TextChgDataPath.Location = New System.Drawing.Point(155, 150)
        Me.TextChgDataPath.Name = "TextChgDataPath"
        Me.TextChgDataPath.Size = New System.Drawing.Size(255, 21)
        Me.TextChgDataPath.TabIndex = 13
        '
        'TextChgBackDataPath
        '
        Me.TextChgBackDataPath.Location = New System.Drawing.Point(155, 177)
        Me.TextChgBackDataPath.Name = "TextChgBackDataPath"
        Me.TextChgBackDataPath.Size = New System.Drawing.Size(255, 21)
        Me.TextChgBackDataPath.TabIndex = 12
        '
        'TextLogPath
        '
        Me.TextLogPath.Location = New System.Drawing.Point(155, 204)
        Me.TextLogPath.Name = "TextLogPath"
        Me.TextLogPath.Size = New System.Drawing.Size(255, 21)
        Me.TextLogPath.TabIndex = 10
        '
        'TextDownLoadPath
        '
        Me.TextDownLoadPath.Location = New System.Drawing.Point(155, 15)
        Me.TextDownLoadPath.Name = "TextDownLoadPath"
        Me.TextDownLoadPath.Size = New System.Drawing.Size(255, 21)
        Me.TextDownLoadPath.TabIndex = 7
        '
        'TextMessagePath
        '
        Me.TextMessagePath.Location = New System.Drawing.Point(155, 42)
        Me.TextMessagePath.Name = "TextMessagePath"
        Me.TextMessagePath.Size = New System.Drawing.Size(255, 21)
        Me.TextMessagePath.TabIndex = 9
        '
        'TextDataPath
        '
        Me.TextDataPath.Location = New System.Drawing.Point(155, 69)
        Me.TextDataPath.Name = "TextDataPath"
        Me.TextDataPath.Size = New System.Drawing.Size(255, 21)
        Me.TextDataPath.TabIndex = 8
        '
        'TextDataBackPath
        '
        Me.TextDataBackPath.Location = New System.Drawing.Point(155, 96)
        Me.TextDataBackPath.Name = "TextDataBackPath"
        Me.TextDataBackPath.Size = New System.Drawing.Size(255, 21)
        Me.TextDataBackPath.TabIndex = 6
        '
        'TextBox20
        '
        Me.TextBox20.Location = New System.Drawing.Point(492, 101)
        Me.TextBox20.Name = "TextBox20"
        Me.TextBox20.Size = New System.Drawing.Size(159, 21)
        Me.TextBox20.TabIndex = 22
        '
        'TextBox21
        '
        Me.TextBox21.Location = New System.Drawing.Point(492, 74)
        Me.TextBox21.Name = "TextBox21"
        Me.TextBox21.Size = New System.Drawing.Size(159, 21)
        Me.TextBox21.TabIndex = 24
        '
        'TextBox22
        '
        Me.TextBox22.Location = New System.Drawing.Point(492, 47)
        Me.TextBox22.Name = "TextBox22"
        Me.TextBox22.Size = New System.Drawing.Size(159, 21)
        Me.TextBox22.TabIndex = 25
        '
        'TextBox23
        '
        Me.TextBox23.Location = New System.Drawing.Point(492, 20)
        Me.TextBox23.Name = "TextBox23"
        Me.TextBox23.Size = New System.Drawing.Size(159, 21)
        Me.TextBox23.TabIndex = 23
        '
        'UC_CodsSeting
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Tab1)
        Me.Name = "UC_CodsSeting"
        Me.Size = New System.Drawing.Size(430, 426)
        Me.Tab1.ResumeLayout(False)
        Me.Host.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Gcon.ResumeLayout(False)
        Me.Gcon.PerformLayout()
        Me.GWcf.ResumeLayout(False)
        Me.GWcf.PerformLayout()
        Me.tabTime.ResumeLayout(False)
        Me.Gtimeout.ResumeLayout(False)
        Me.Gtimeout.PerformLayout()
        Me.File.ResumeLayout(False)
        Me.File.PerformLayout()
        Me.Gsfile.ResumeLayout(False)
        Me.Gsfile.PerformLayout()
        Me.Gfile.ResumeLayout(False)
        Me.Gfile.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Tab1 As System.Windows.Forms.TabControl
    Friend WithEvents Host As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents radFwq As System.Windows.Forms.RadioButton
    Friend WithEvents radHtToFwq As System.Windows.Forms.RadioButton
    Friend WithEvents radQtToFwq As System.Windows.Forms.RadioButton
    Friend WithEvents radQtToHt As System.Windows.Forms.RadioButton
    Friend WithEvents Gcon As System.Windows.Forms.GroupBox
    Friend WithEvents textGateway As System.Windows.Forms.ComboBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents textdbtype As System.Windows.Forms.ComboBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TextEndIp As System.Windows.Forms.ComboBox
    Friend WithEvents cheAutoTcpip As System.Windows.Forms.CheckBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TextWcfMode As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TextServerIp As System.Windows.Forms.TextBox
    Friend WithEvents GWcf As System.Windows.Forms.GroupBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents TextEn As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TextWcfPort As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents textPMarkeId As System.Windows.Forms.TextBox
    Friend WithEvents textbz As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents textno1 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextWcfId As System.Windows.Forms.TextBox
    Friend WithEvents TextWcfName As System.Windows.Forms.TextBox
    Friend WithEvents tabTime As System.Windows.Forms.TabPage
    Friend WithEvents Gtimeout As System.Windows.Forms.GroupBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TextCheckTime As System.Windows.Forms.TextBox
    Friend WithEvents TextVerCheckTime As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents TextHostTime As System.Windows.Forms.TextBox
    Friend WithEvents TextXsTime As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents TextLoginTime As System.Windows.Forms.TextBox
    Friend WithEvents TextDataTime As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TextHeartTime As System.Windows.Forms.TextBox
    Friend WithEvents TextClientShutDownTime As System.Windows.Forms.TextBox
    Friend WithEvents File As System.Windows.Forms.TabPage
    Friend WithEvents Gsfile As System.Windows.Forms.GroupBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents TextXsSharedPath As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents TextXsBackPath As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents TextEndXsSharedPath As System.Windows.Forms.TextBox
    Friend WithEvents TextEndXsBackPath As System.Windows.Forms.TextBox
    Friend WithEvents Gfile As System.Windows.Forms.GroupBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents TextGDSDataPath As System.Windows.Forms.TextBox
    Friend WithEvents TextChgDataPath As System.Windows.Forms.TextBox
    Friend WithEvents TextChgBackDataPath As System.Windows.Forms.TextBox
    Friend WithEvents TextLogPath As System.Windows.Forms.TextBox
    Friend WithEvents TextDownLoadPath As System.Windows.Forms.TextBox
    Friend WithEvents TextMessagePath As System.Windows.Forms.TextBox
    Friend WithEvents TextDataPath As System.Windows.Forms.TextBox
    Friend WithEvents TextDataBackPath As System.Windows.Forms.TextBox
    Friend WithEvents TextBox20 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox21 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox22 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox
    Friend WithEvents comReSet As System.Windows.Forms.ComboBox

End Class
