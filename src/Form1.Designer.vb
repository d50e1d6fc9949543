<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Form1
    Inherits System.Windows.Forms.Form

#Region " Windows 窗体设计器生成的代码 "

    '窗体重写 Dispose 以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    Private mainMenu1 As System.Windows.Forms.MainMenu
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.mainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.MenuItem10 = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuItem8 = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.Label1 = New System.Windows.Forms.Label
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.ComboBox2 = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.TextBox4 = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.ComboBox4 = New System.Windows.Forms.ComboBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.TextBox19 = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.TextBox20 = New System.Windows.Forms.TextBox
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.Label10 = New System.Windows.Forms.Label
        Me.TextBox6 = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.TextBox5 = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.TextBox21 = New System.Windows.Forms.TextBox
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.Label13 = New System.Windows.Forms.Label
        Me.TextBox7 = New System.Windows.Forms.TextBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.TextBox24 = New System.Windows.Forms.TextBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.ComboBox3 = New System.Windows.Forms.ComboBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.TextBox8 = New System.Windows.Forms.TextBox
        Me.Label24 = New System.Windows.Forms.Label
        Me.TextBox9 = New System.Windows.Forms.TextBox
        Me.Button2 = New System.Windows.Forms.Button
        Me.Label25 = New System.Windows.Forms.Label
        Me.TextBox12 = New System.Windows.Forms.TextBox
        Me.Label26 = New System.Windows.Forms.Label
        Me.TextBox13 = New System.Windows.Forms.TextBox
        Me.Label27 = New System.Windows.Forms.Label
        Me.TextBox11 = New System.Windows.Forms.TextBox
        Me.Label28 = New System.Windows.Forms.Label
        Me.TextBox10 = New System.Windows.Forms.TextBox
        Me.Label29 = New System.Windows.Forms.Label
        Me.TextBox23 = New System.Windows.Forms.TextBox
        Me.Label30 = New System.Windows.Forms.Label
        Me.TextBox14 = New System.Windows.Forms.TextBox
        Me.Label31 = New System.Windows.Forms.Label
        Me.TextBox22 = New System.Windows.Forms.TextBox
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.Label32 = New System.Windows.Forms.Label
        Me.TextBox15 = New System.Windows.Forms.TextBox
        Me.Label33 = New System.Windows.Forms.Label
        Me.TextBox16 = New System.Windows.Forms.TextBox
        Me.Button3 = New System.Windows.Forms.Button
        Me.Label34 = New System.Windows.Forms.Label
        Me.TextBox17 = New System.Windows.Forms.TextBox
        Me.Label35 = New System.Windows.Forms.Label
        Me.TextBox18 = New System.Windows.Forms.TextBox
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.Label36 = New System.Windows.Forms.Label
        Me.TextBox28 = New System.Windows.Forms.TextBox
        Me.Label37 = New System.Windows.Forms.Label
        Me.TextBox29 = New System.Windows.Forms.TextBox
        Me.Label38 = New System.Windows.Forms.Label
        Me.TextBox25 = New System.Windows.Forms.TextBox
        Me.Label39 = New System.Windows.Forms.Label
        Me.ComboBox5 = New System.Windows.Forms.ComboBox
        Me.Label40 = New System.Windows.Forms.Label
        Me.TextBox26 = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.TextBox27 = New System.Windows.Forms.TextBox
        Me.Button4 = New System.Windows.Forms.Button
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.SuspendLayout()
        '
        'mainMenu1
        '
        Me.mainMenu1.MenuItems.Add(Me.MenuItem1)
        Me.mainMenu1.MenuItems.Add(Me.MenuItem2)
        '
        'MenuItem1
        '
        Me.MenuItem1.MenuItems.Add(Me.MenuItem4)
        Me.MenuItem1.MenuItems.Add(Me.MenuItem5)
        Me.MenuItem1.MenuItems.Add(Me.MenuItem10)
        Me.MenuItem1.Text = "工程"
        '
        'MenuItem4
        '
        Me.MenuItem4.Text = "新建工程"
        '
        'MenuItem5
        '
        Me.MenuItem5.Text = "打开工程"
        '
        'MenuItem10
        '
        Me.MenuItem10.Text = "退出"
        '
        'MenuItem2
        '
        Me.MenuItem2.MenuItems.Add(Me.MenuItem8)
        Me.MenuItem2.MenuItems.Add(Me.MenuItem3)
        Me.MenuItem2.Text = "工具"
        '
        'MenuItem8
        '
        Me.MenuItem8.Text = "两点计算"
        '
        'MenuItem3
        '
        Me.MenuItem3.Text = "关于"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(240, 268)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.AutoScroll = True
        Me.TabPage1.BackColor = System.Drawing.Color.White
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.ComboBox1)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.TextBox1)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.TextBox2)
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Controls.Add(Me.ComboBox2)
        Me.TabPage1.Controls.Add(Me.Label5)
        Me.TabPage1.Controls.Add(Me.TextBox3)
        Me.TabPage1.Controls.Add(Me.Label6)
        Me.TabPage1.Controls.Add(Me.TextBox4)
        Me.TabPage1.Controls.Add(Me.Label7)
        Me.TabPage1.Controls.Add(Me.ComboBox4)
        Me.TabPage1.Controls.Add(Me.Label8)
        Me.TabPage1.Controls.Add(Me.TextBox19)
        Me.TabPage1.Controls.Add(Me.Label9)
        Me.TabPage1.Controls.Add(Me.TextBox20)
        Me.TabPage1.Controls.Add(Me.CheckBox1)
        Me.TabPage1.Controls.Add(Me.Button1)
        Me.TabPage1.Controls.Add(Me.Label10)
        Me.TabPage1.Controls.Add(Me.TextBox6)
        Me.TabPage1.Controls.Add(Me.Label11)
        Me.TabPage1.Controls.Add(Me.TextBox5)
        Me.TabPage1.Controls.Add(Me.Label12)
        Me.TabPage1.Controls.Add(Me.TextBox21)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(232, 242)
        Me.TabPage1.Text = "测站"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(4, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 18)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "测站点"
        '
        'ComboBox1
        '
        Me.ComboBox1.Location = New System.Drawing.Point(64, 4)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(160, 21)
        Me.ComboBox1.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(4, 29)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(20, 18)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "X"
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.Color.Silver
        Me.TextBox1.Location = New System.Drawing.Point(24, 27)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.Size = New System.Drawing.Size(90, 21)
        Me.TextBox1.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(118, 29)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(18, 18)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Y"
        '
        'TextBox2
        '
        Me.TextBox2.BackColor = System.Drawing.Color.Silver
        Me.TextBox2.Location = New System.Drawing.Point(136, 27)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.ReadOnly = True
        Me.TextBox2.Size = New System.Drawing.Size(90, 21)
        Me.TextBox2.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(4, 52)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(56, 18)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "后视点"
        '
        'ComboBox2
        '
        Me.ComboBox2.Location = New System.Drawing.Point(64, 50)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(160, 21)
        Me.ComboBox2.TabIndex = 7
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(4, 75)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(20, 18)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "X"
        '
        'TextBox3
        '
        Me.TextBox3.BackColor = System.Drawing.Color.Silver
        Me.TextBox3.Location = New System.Drawing.Point(24, 73)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.ReadOnly = True
        Me.TextBox3.Size = New System.Drawing.Size(90, 21)
        Me.TextBox3.TabIndex = 9
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(118, 75)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(18, 18)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "Y"
        '
        'TextBox4
        '
        Me.TextBox4.BackColor = System.Drawing.Color.Silver
        Me.TextBox4.Location = New System.Drawing.Point(136, 73)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.ReadOnly = True
        Me.TextBox4.Size = New System.Drawing.Size(90, 21)
        Me.TextBox4.TabIndex = 11
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(4, 98)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(56, 18)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "水准点"
        '
        'ComboBox4
        '
        Me.ComboBox4.Location = New System.Drawing.Point(64, 96)
        Me.ComboBox4.Name = "ComboBox4"
        Me.ComboBox4.Size = New System.Drawing.Size(160, 21)
        Me.ComboBox4.TabIndex = 13
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(4, 121)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(44, 18)
        Me.Label8.TabIndex = 14
        Me.Label8.Text = "仪器高"
        '
        'TextBox19
        '
        Me.TextBox19.Location = New System.Drawing.Point(48, 119)
        Me.TextBox19.Name = "TextBox19"
        Me.TextBox19.Size = New System.Drawing.Size(66, 21)
        Me.TextBox19.TabIndex = 15
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(118, 121)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(44, 18)
        Me.Label9.TabIndex = 16
        Me.Label9.Text = "结构层"
        '
        'TextBox20
        '
        Me.TextBox20.Location = New System.Drawing.Point(162, 119)
        Me.TextBox20.Name = "TextBox20"
        Me.TextBox20.Size = New System.Drawing.Size(64, 21)
        Me.TextBox20.TabIndex = 17
        '
        'CheckBox1
        '
        Me.CheckBox1.Location = New System.Drawing.Point(4, 143)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(100, 20)
        Me.CheckBox1.TabIndex = 18
        Me.CheckBox1.Text = "手工输入"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(140, 142)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(72, 22)
        Me.Button1.TabIndex = 19
        Me.Button1.Text = "计  算"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(4, 169)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(36, 18)
        Me.Label10.TabIndex = 20
        Me.Label10.Text = "距离"
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(40, 167)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(74, 21)
        Me.TextBox6.TabIndex = 21
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(118, 169)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(36, 18)
        Me.Label11.TabIndex = 22
        Me.Label11.Text = "方位"
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(154, 167)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(72, 21)
        Me.TextBox5.TabIndex = 23
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(4, 192)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(56, 18)
        Me.Label12.TabIndex = 24
        Me.Label12.Text = "视线高"
        '
        'TextBox21
        '
        Me.TextBox21.Location = New System.Drawing.Point(64, 190)
        Me.TextBox21.Name = "TextBox21"
        Me.TextBox21.Size = New System.Drawing.Size(90, 21)
        Me.TextBox21.TabIndex = 25
        '
        'TabPage2
        '
        Me.TabPage2.AutoScroll = True
        Me.TabPage2.BackColor = System.Drawing.Color.White
        Me.TabPage2.Controls.Add(Me.Label13)
        Me.TabPage2.Controls.Add(Me.TextBox7)
        Me.TabPage2.Controls.Add(Me.Label21)
        Me.TabPage2.Controls.Add(Me.TextBox24)
        Me.TabPage2.Controls.Add(Me.Label22)
        Me.TabPage2.Controls.Add(Me.ComboBox3)
        Me.TabPage2.Controls.Add(Me.Label23)
        Me.TabPage2.Controls.Add(Me.TextBox8)
        Me.TabPage2.Controls.Add(Me.Label24)
        Me.TabPage2.Controls.Add(Me.TextBox9)
        Me.TabPage2.Controls.Add(Me.Button2)
        Me.TabPage2.Controls.Add(Me.Label25)
        Me.TabPage2.Controls.Add(Me.TextBox12)
        Me.TabPage2.Controls.Add(Me.Label26)
        Me.TabPage2.Controls.Add(Me.TextBox13)
        Me.TabPage2.Controls.Add(Me.Label27)
        Me.TabPage2.Controls.Add(Me.TextBox11)
        Me.TabPage2.Controls.Add(Me.Label28)
        Me.TabPage2.Controls.Add(Me.TextBox10)
        Me.TabPage2.Controls.Add(Me.Label29)
        Me.TabPage2.Controls.Add(Me.TextBox23)
        Me.TabPage2.Controls.Add(Me.Label30)
        Me.TabPage2.Controls.Add(Me.TextBox14)
        Me.TabPage2.Controls.Add(Me.Label31)
        Me.TabPage2.Controls.Add(Me.TextBox22)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(232, 242)
        Me.TabPage2.Text = "放样"
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(4, 6)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(44, 18)
        Me.Label13.TabIndex = 0
        Me.Label13.Text = "桩号"
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(48, 4)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(66, 21)
        Me.TextBox7.TabIndex = 1
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(118, 6)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(44, 18)
        Me.Label21.TabIndex = 2
        Me.Label21.Text = "步长"
        '
        'TextBox24
        '
        Me.TextBox24.Location = New System.Drawing.Point(162, 4)
        Me.TextBox24.Name = "TextBox24"
        Me.TextBox24.Size = New System.Drawing.Size(64, 21)
        Me.TextBox24.TabIndex = 3
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(4, 29)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(44, 18)
        Me.Label22.TabIndex = 4
        Me.Label22.Text = "桩位"
        '
        'ComboBox3
        '
        Me.ComboBox3.Items.AddRange(New Object() {"中心桩", "左边桩", "右边桩"})
        Me.ComboBox3.Location = New System.Drawing.Point(48, 27)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.Size = New System.Drawing.Size(100, 21)
        Me.ComboBox3.TabIndex = 5
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(4, 52)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(44, 18)
        Me.Label23.TabIndex = 6
        Me.Label23.Text = "斜交角"
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(48, 50)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(66, 21)
        Me.TextBox8.TabIndex = 7
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(118, 52)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(44, 18)
        Me.Label24.TabIndex = 8
        Me.Label24.Text = "距离"
        '
        'TextBox9
        '
        Me.TextBox9.Location = New System.Drawing.Point(162, 50)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(64, 21)
        Me.TextBox9.TabIndex = 9
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(80, 73)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(72, 22)
        Me.Button2.TabIndex = 10
        Me.Button2.Text = "计  算"
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(4, 100)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(20, 18)
        Me.Label25.TabIndex = 11
        Me.Label25.Text = "X"
        '
        'TextBox12
        '
        Me.TextBox12.Location = New System.Drawing.Point(24, 98)
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New System.Drawing.Size(90, 21)
        Me.TextBox12.TabIndex = 12
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(118, 100)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(18, 18)
        Me.Label26.TabIndex = 13
        Me.Label26.Text = "Y"
        '
        'TextBox13
        '
        Me.TextBox13.Location = New System.Drawing.Point(136, 98)
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New System.Drawing.Size(90, 21)
        Me.TextBox13.TabIndex = 14
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(4, 123)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(36, 18)
        Me.Label27.TabIndex = 15
        Me.Label27.Text = "距离"
        '
        'TextBox11
        '
        Me.TextBox11.Location = New System.Drawing.Point(40, 121)
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(74, 21)
        Me.TextBox11.TabIndex = 16
        '
        'Label28
        '
        Me.Label28.Location = New System.Drawing.Point(118, 123)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(36, 18)
        Me.Label28.TabIndex = 17
        Me.Label28.Text = "方位"
        '
        'TextBox10
        '
        Me.TextBox10.Location = New System.Drawing.Point(154, 121)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(72, 21)
        Me.TextBox10.TabIndex = 18
        '
        'Label29
        '
        Me.Label29.Location = New System.Drawing.Point(4, 146)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(80, 18)
        Me.Label29.TabIndex = 19
        Me.Label29.Text = "切线方位角"
        '
        'TextBox23
        '
        Me.TextBox23.Location = New System.Drawing.Point(84, 144)
        Me.TextBox23.Name = "TextBox23"
        Me.TextBox23.Size = New System.Drawing.Size(120, 21)
        Me.TextBox23.TabIndex = 20
        '
        'Label30
        '
        Me.Label30.Location = New System.Drawing.Point(4, 169)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(80, 18)
        Me.Label30.TabIndex = 21
        Me.Label30.Text = "设计高程"
        '
        'TextBox14
        '
        Me.TextBox14.Location = New System.Drawing.Point(84, 167)
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.Size = New System.Drawing.Size(120, 21)
        Me.TextBox14.TabIndex = 22
        '
        'Label31
        '
        Me.Label31.Location = New System.Drawing.Point(4, 192)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(80, 18)
        Me.Label31.TabIndex = 23
        Me.Label31.Text = "应读数"
        '
        'TextBox22
        '
        Me.TextBox22.Location = New System.Drawing.Point(84, 190)
        Me.TextBox22.Name = "TextBox22"
        Me.TextBox22.Size = New System.Drawing.Size(120, 21)
        Me.TextBox22.TabIndex = 24
        '
        'TabPage3
        '
        Me.TabPage3.AutoScroll = True
        Me.TabPage3.BackColor = System.Drawing.Color.White
        Me.TabPage3.Controls.Add(Me.Label32)
        Me.TabPage3.Controls.Add(Me.TextBox15)
        Me.TabPage3.Controls.Add(Me.Label33)
        Me.TabPage3.Controls.Add(Me.TextBox16)
        Me.TabPage3.Controls.Add(Me.Button3)
        Me.TabPage3.Controls.Add(Me.Label34)
        Me.TabPage3.Controls.Add(Me.TextBox17)
        Me.TabPage3.Controls.Add(Me.Label35)
        Me.TabPage3.Controls.Add(Me.TextBox18)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(232, 242)
        Me.TabPage3.Text = "反算"
        '
        'Label32
        '
        Me.Label32.Location = New System.Drawing.Point(4, 6)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(36, 18)
        Me.Label32.TabIndex = 0
        Me.Label32.Text = "X"
        '
        'TextBox15
        '
        Me.TextBox15.Location = New System.Drawing.Point(40, 4)
        Me.TextBox15.Name = "TextBox15"
        Me.TextBox15.Size = New System.Drawing.Size(150, 21)
        Me.TextBox15.TabIndex = 1
        '
        'Label33
        '
        Me.Label33.Location = New System.Drawing.Point(4, 29)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(36, 18)
        Me.Label33.TabIndex = 2
        Me.Label33.Text = "Y"
        '
        'TextBox16
        '
        Me.TextBox16.Location = New System.Drawing.Point(40, 27)
        Me.TextBox16.Name = "TextBox16"
        Me.TextBox16.Size = New System.Drawing.Size(150, 21)
        Me.TextBox16.TabIndex = 3
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(80, 52)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(72, 22)
        Me.Button3.TabIndex = 4
        Me.Button3.Text = "计  算"
        '
        'Label34
        '
        Me.Label34.Location = New System.Drawing.Point(4, 83)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(36, 18)
        Me.Label34.TabIndex = 5
        Me.Label34.Text = "桩号"
        '
        'TextBox17
        '
        Me.TextBox17.Location = New System.Drawing.Point(40, 81)
        Me.TextBox17.Name = "TextBox17"
        Me.TextBox17.Size = New System.Drawing.Size(150, 21)
        Me.TextBox17.TabIndex = 6
        '
        'Label35
        '
        Me.Label35.Location = New System.Drawing.Point(4, 106)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(36, 18)
        Me.Label35.TabIndex = 7
        Me.Label35.Text = "偏距"
        '
        'TextBox18
        '
        Me.TextBox18.Location = New System.Drawing.Point(40, 104)
        Me.TextBox18.Name = "TextBox18"
        Me.TextBox18.Size = New System.Drawing.Size(180, 21)
        Me.TextBox18.TabIndex = 8
        '
        'TabPage4
        '
        Me.TabPage4.AutoScroll = True
        Me.TabPage4.BackColor = System.Drawing.Color.White
        Me.TabPage4.Controls.Add(Me.Label36)
        Me.TabPage4.Controls.Add(Me.TextBox28)
        Me.TabPage4.Controls.Add(Me.Label37)
        Me.TabPage4.Controls.Add(Me.TextBox29)
        Me.TabPage4.Controls.Add(Me.Label38)
        Me.TabPage4.Controls.Add(Me.TextBox25)
        Me.TabPage4.Controls.Add(Me.Label39)
        Me.TabPage4.Controls.Add(Me.ComboBox5)
        Me.TabPage4.Controls.Add(Me.Label40)
        Me.TabPage4.Controls.Add(Me.TextBox26)
        Me.TabPage4.Controls.Add(Me.Label14)
        Me.TabPage4.Controls.Add(Me.TextBox27)
        Me.TabPage4.Controls.Add(Me.Button4)
        Me.TabPage4.Controls.Add(Me.ProgressBar1)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(232, 242)
        Me.TabPage4.Text = "批量"
        '
        'Label36
        '
        Me.Label36.Location = New System.Drawing.Point(4, 6)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(64, 18)
        Me.Label36.TabIndex = 0
        Me.Label36.Text = "起始桩号"
        '
        'TextBox28
        '
        Me.TextBox28.Location = New System.Drawing.Point(68, 4)
        Me.TextBox28.Name = "TextBox28"
        Me.TextBox28.Size = New System.Drawing.Size(120, 21)
        Me.TextBox28.TabIndex = 1
        '
        'Label37
        '
        Me.Label37.Location = New System.Drawing.Point(4, 29)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(64, 18)
        Me.Label37.TabIndex = 2
        Me.Label37.Text = "终止桩号"
        '
        'TextBox29
        '
        Me.TextBox29.Location = New System.Drawing.Point(68, 27)
        Me.TextBox29.Name = "TextBox29"
        Me.TextBox29.Size = New System.Drawing.Size(120, 21)
        Me.TextBox29.TabIndex = 3
        '
        'Label38
        '
        Me.Label38.Location = New System.Drawing.Point(4, 52)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(64, 18)
        Me.Label38.TabIndex = 4
        Me.Label38.Text = "步长"
        '
        'TextBox25
        '
        Me.TextBox25.Location = New System.Drawing.Point(68, 50)
        Me.TextBox25.Name = "TextBox25"
        Me.TextBox25.Size = New System.Drawing.Size(120, 21)
        Me.TextBox25.TabIndex = 5
        '
        'Label39
        '
        Me.Label39.Location = New System.Drawing.Point(4, 75)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(64, 18)
        Me.Label39.TabIndex = 6
        Me.Label39.Text = "桩位"
        '
        'ComboBox5
        '
        Me.ComboBox5.Items.AddRange(New Object() {"中心桩", "中边桩"})
        Me.ComboBox5.Location = New System.Drawing.Point(68, 73)
        Me.ComboBox5.Name = "ComboBox5"
        Me.ComboBox5.Size = New System.Drawing.Size(100, 21)
        Me.ComboBox5.TabIndex = 7
        '
        'Label40
        '
        Me.Label40.Location = New System.Drawing.Point(4, 98)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(44, 18)
        Me.Label40.TabIndex = 8
        Me.Label40.Text = "斜交角"
        '
        'TextBox26
        '
        Me.TextBox26.Location = New System.Drawing.Point(48, 96)
        Me.TextBox26.Name = "TextBox26"
        Me.TextBox26.Size = New System.Drawing.Size(66, 21)
        Me.TextBox26.TabIndex = 9
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(118, 98)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(44, 18)
        Me.Label14.TabIndex = 10
        Me.Label14.Text = "距离"
        '
        'TextBox27
        '
        Me.TextBox27.Location = New System.Drawing.Point(162, 96)
        Me.TextBox27.Name = "TextBox27"
        Me.TextBox27.Size = New System.Drawing.Size(64, 21)
        Me.TextBox27.TabIndex = 11
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(64, 121)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(100, 22)
        Me.Button4.TabIndex = 12
        Me.Button4.Text = "计算并保存"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(4, 150)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(220, 16)
        Me.ProgressBar1.TabIndex = 13
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.Controls.Add(Me.TabControl1)
        Me.Menu = Me.mainMenu1
        Me.Name = "Form1"
        Me.Text = "手测精灵"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
End Class
