<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.grpRecv = New System.Windows.Forms.GroupBox()
        Me.CheckView = New System.Windows.Forms.CheckBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LabelDiv = New System.Windows.Forms.Label()
        Me.LabelHighF = New System.Windows.Forms.Label()
        Me.LabelCenterF = New System.Windows.Forms.Label()
        Me.LabelLowF = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.RcvTextBox = New System.Windows.Forms.TextBox()
        Me.SerialPort1 = New System.IO.Ports.SerialPort(Me.components)
        Me.Label14 = New System.Windows.Forms.Label()
        Me.cmbPortName = New System.Windows.Forms.ComboBox()
        Me.cmbBaudRate = New System.Windows.Forms.ComboBox()
        Me.CmbFreqWidth = New System.Windows.Forms.ComboBox()
        Me.CenterFreqBox = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.SndButton = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ContAdr = New System.Windows.Forms.TextBox()
        Me.ContCmd = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ConnectButton = New System.Windows.Forms.Button()
        Me.ExitButton = New System.Windows.Forms.Button()
        Me.ButtonSearch = New System.Windows.Forms.Button()
        Me.ButtonPoff = New System.Windows.Forms.Button()
        Me.CheckAutoF = New System.Windows.Forms.CheckBox()
        Me.RadioAdr = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.CheckBreak = New System.Windows.Forms.CheckBox()
        Me.MyAdr = New System.Windows.Forms.TextBox()
        Me.OpenButton = New System.Windows.Forms.Button()
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.CmbDivNumb = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.grpSetting = New System.Windows.Forms.GroupBox()
        Me.SmCmd = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.SmAdr = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.SmNowPosiBtn = New System.Windows.Forms.Button()
        Me.SmPosiBox = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.SmPoffBtn = New System.Windows.Forms.Button()
        Me.SmHomeBtn = New System.Windows.Forms.Button()
        Me.Sm1upBtn = New System.Windows.Forms.Button()
        Me.Sm1dwBtn = New System.Windows.Forms.Button()
        Me.SmMoveBox = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.SmMoveBtn = New System.Windows.Forms.Button()
        Me.Sm10upBtn = New System.Windows.Forms.Button()
        Me.Sm10dwBtn = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.grpRecv.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSetting.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpRecv
        '
        Me.grpRecv.BackColor = System.Drawing.SystemColors.Control
        Me.grpRecv.Controls.Add(Me.CheckView)
        Me.grpRecv.Controls.Add(Me.Label10)
        Me.grpRecv.Controls.Add(Me.Label9)
        Me.grpRecv.Controls.Add(Me.Label8)
        Me.grpRecv.Controls.Add(Me.Label7)
        Me.grpRecv.Controls.Add(Me.Label6)
        Me.grpRecv.Controls.Add(Me.Label1)
        Me.grpRecv.Controls.Add(Me.LabelDiv)
        Me.grpRecv.Controls.Add(Me.LabelHighF)
        Me.grpRecv.Controls.Add(Me.LabelCenterF)
        Me.grpRecv.Controls.Add(Me.LabelLowF)
        Me.grpRecv.Controls.Add(Me.PictureBox1)
        Me.grpRecv.Controls.Add(Me.RcvTextBox)
        Me.grpRecv.Location = New System.Drawing.Point(8, 238)
        Me.grpRecv.Name = "grpRecv"
        Me.grpRecv.Size = New System.Drawing.Size(562, 508)
        Me.grpRecv.TabIndex = 1
        Me.grpRecv.TabStop = False
        Me.grpRecv.Text = "SWR Return value"
        '
        'CheckView
        '
        Me.CheckView.AutoSize = True
        Me.CheckView.Location = New System.Drawing.Point(6, 21)
        Me.CheckView.Name = "CheckView"
        Me.CheckView.Size = New System.Drawing.Size(49, 16)
        Me.CheckView.TabIndex = 18
        Me.CheckView.Text = "View"
        Me.CheckView.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label10.Location = New System.Drawing.Point(53, 57)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(164, 12)
        Me.Label10.TabIndex = 17
        Me.Label10.Text = "Mouse ON in the graphics area"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label9.Location = New System.Drawing.Point(24, 108)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(25, 15)
        Me.Label9.TabIndex = 16
        Me.Label9.Text = "5.0"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label8.Location = New System.Drawing.Point(24, 140)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(25, 15)
        Me.Label8.TabIndex = 15
        Me.Label8.Text = "3.0"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label7.Location = New System.Drawing.Point(24, 184)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(25, 15)
        Me.Label7.TabIndex = 14
        Me.Label7.Text = "2.0"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label6.Location = New System.Drawing.Point(24, 241)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(25, 15)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "1.5"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(24, 396)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(25, 15)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "1.1"
        '
        'LabelDiv
        '
        Me.LabelDiv.AutoSize = True
        Me.LabelDiv.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelDiv.Location = New System.Drawing.Point(163, 477)
        Me.LabelDiv.Name = "LabelDiv"
        Me.LabelDiv.Size = New System.Drawing.Size(54, 17)
        Me.LabelDiv.TabIndex = 11
        Me.LabelDiv.Text = "(  /Div)"
        '
        'LabelHighF
        '
        Me.LabelHighF.AutoSize = True
        Me.LabelHighF.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelHighF.Location = New System.Drawing.Point(486, 477)
        Me.LabelHighF.Name = "LabelHighF"
        Me.LabelHighF.Size = New System.Drawing.Size(44, 17)
        Me.LabelHighF.TabIndex = 10
        Me.LabelHighF.Text = "HighF"
        '
        'LabelCenterF
        '
        Me.LabelCenterF.AutoSize = True
        Me.LabelCenterF.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelCenterF.Location = New System.Drawing.Point(279, 477)
        Me.LabelCenterF.Name = "LabelCenterF"
        Me.LabelCenterF.Size = New System.Drawing.Size(58, 17)
        Me.LabelCenterF.TabIndex = 9
        Me.LabelCenterF.Text = "CenterF"
        '
        'LabelLowF
        '
        Me.LabelLowF.AutoSize = True
        Me.LabelLowF.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelLowF.Location = New System.Drawing.Point(53, 477)
        Me.LabelLowF.Name = "LabelLowF"
        Me.LabelLowF.Size = New System.Drawing.Size(41, 17)
        Me.LabelLowF.TabIndex = 8
        Me.LabelLowF.Text = "LowF"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.SystemColors.Window
        Me.PictureBox1.Location = New System.Drawing.Point(55, 72)
        Me.PictureBox1.MinimumSize = New System.Drawing.Size(500, 400)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(500, 400)
        Me.PictureBox1.TabIndex = 7
        Me.PictureBox1.TabStop = False
        '
        'RcvTextBox
        '
        Me.RcvTextBox.AcceptsReturn = True
        Me.RcvTextBox.BackColor = System.Drawing.SystemColors.Window
        Me.RcvTextBox.Location = New System.Drawing.Point(55, 18)
        Me.RcvTextBox.Multiline = True
        Me.RcvTextBox.Name = "RcvTextBox"
        Me.RcvTextBox.ReadOnly = True
        Me.RcvTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.RcvTextBox.Size = New System.Drawing.Size(500, 33)
        Me.RcvTextBox.TabIndex = 6
        '
        'SerialPort1
        '
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label14.Location = New System.Drawing.Point(376, 3)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(192, 12)
        Me.Label14.TabIndex = 4
        Me.Label14.Text = "Antenna Controller (c) 2016 LANREDOR"
        '
        'cmbPortName
        '
        Me.cmbPortName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPortName.FormattingEnabled = True
        Me.cmbPortName.Location = New System.Drawing.Point(16, 18)
        Me.cmbPortName.Name = "cmbPortName"
        Me.cmbPortName.Size = New System.Drawing.Size(77, 20)
        Me.cmbPortName.TabIndex = 0
        '
        'cmbBaudRate
        '
        Me.cmbBaudRate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBaudRate.FormattingEnabled = True
        Me.cmbBaudRate.Location = New System.Drawing.Point(101, 18)
        Me.cmbBaudRate.Name = "cmbBaudRate"
        Me.cmbBaudRate.Size = New System.Drawing.Size(80, 20)
        Me.cmbBaudRate.TabIndex = 1
        '
        'CmbFreqWidth
        '
        Me.CmbFreqWidth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbFreqWidth.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CmbFreqWidth.FormattingEnabled = True
        Me.CmbFreqWidth.Location = New System.Drawing.Point(117, 70)
        Me.CmbFreqWidth.Name = "CmbFreqWidth"
        Me.CmbFreqWidth.Size = New System.Drawing.Size(96, 21)
        Me.CmbFreqWidth.TabIndex = 7
        '
        'CenterFreqBox
        '
        Me.CenterFreqBox.AcceptsReturn = True
        Me.CenterFreqBox.Font = New System.Drawing.Font("Meiryo UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CenterFreqBox.Location = New System.Drawing.Point(15, 68)
        Me.CenterFreqBox.Multiline = True
        Me.CenterFreqBox.Name = "CenterFreqBox"
        Me.CenterFreqBox.Size = New System.Drawing.Size(96, 24)
        Me.CenterFreqBox.TabIndex = 6
        Me.CenterFreqBox.Text = "7030"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(28, 50)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(67, 12)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Center(KHz)"
        '
        'SndButton
        '
        Me.SndButton.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.SndButton.Location = New System.Drawing.Point(345, 69)
        Me.SndButton.Name = "SndButton"
        Me.SndButton.Size = New System.Drawing.Size(139, 24)
        Me.SndButton.TabIndex = 5
        Me.SndButton.Text = "Start"
        Me.SndButton.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(168, 50)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(33, 12)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Width"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(165, 108)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(53, 12)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "ContAdr="
        '
        'ContAdr
        '
        Me.ContAdr.Location = New System.Drawing.Point(218, 106)
        Me.ContAdr.Name = "ContAdr"
        Me.ContAdr.Size = New System.Drawing.Size(26, 19)
        Me.ContAdr.TabIndex = 10
        Me.ContAdr.Text = "E1"
        '
        'ContCmd
        '
        Me.ContCmd.Location = New System.Drawing.Point(287, 106)
        Me.ContCmd.Name = "ContCmd"
        Me.ContCmd.Size = New System.Drawing.Size(26, 19)
        Me.ContCmd.TabIndex = 13
        Me.ContCmd.Text = "AA"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(250, 108)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(34, 12)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = "Cmd="
        '
        'ConnectButton
        '
        Me.ConnectButton.BackColor = System.Drawing.Color.Aqua
        Me.ConnectButton.Location = New System.Drawing.Point(188, 15)
        Me.ConnectButton.Name = "ConnectButton"
        Me.ConnectButton.Size = New System.Drawing.Size(143, 24)
        Me.ConnectButton.TabIndex = 3
        Me.ConnectButton.Text = "Connect"
        Me.ConnectButton.UseVisualStyleBackColor = False
        '
        'ExitButton
        '
        Me.ExitButton.Location = New System.Drawing.Point(424, 15)
        Me.ExitButton.Name = "ExitButton"
        Me.ExitButton.Size = New System.Drawing.Size(120, 23)
        Me.ExitButton.TabIndex = 7
        Me.ExitButton.Text = "END"
        Me.ExitButton.UseVisualStyleBackColor = True
        '
        'ButtonSearch
        '
        Me.ButtonSearch.BackColor = System.Drawing.SystemColors.ControlDark
        Me.ButtonSearch.Location = New System.Drawing.Point(490, 41)
        Me.ButtonSearch.Name = "ButtonSearch"
        Me.ButtonSearch.Size = New System.Drawing.Size(54, 24)
        Me.ButtonSearch.TabIndex = 15
        Me.ButtonSearch.Text = "Search"
        Me.ButtonSearch.UseVisualStyleBackColor = False
        '
        'ButtonPoff
        '
        Me.ButtonPoff.BackColor = System.Drawing.SystemColors.ControlDark
        Me.ButtonPoff.Location = New System.Drawing.Point(490, 71)
        Me.ButtonPoff.Name = "ButtonPoff"
        Me.ButtonPoff.Size = New System.Drawing.Size(54, 24)
        Me.ButtonPoff.TabIndex = 16
        Me.ButtonPoff.Text = "P.off"
        Me.ButtonPoff.UseVisualStyleBackColor = False
        '
        'CheckAutoF
        '
        Me.CheckAutoF.AutoSize = True
        Me.CheckAutoF.Location = New System.Drawing.Point(105, 48)
        Me.CheckAutoF.Name = "CheckAutoF"
        Me.CheckAutoF.Size = New System.Drawing.Size(55, 16)
        Me.CheckAutoF.TabIndex = 17
        Me.CheckAutoF.Text = "AutoF"
        Me.CheckAutoF.UseVisualStyleBackColor = True
        '
        'RadioAdr
        '
        Me.RadioAdr.Location = New System.Drawing.Point(53, 106)
        Me.RadioAdr.Name = "RadioAdr"
        Me.RadioAdr.Size = New System.Drawing.Size(26, 19)
        Me.RadioAdr.TabIndex = 18
        Me.RadioAdr.Text = "7A"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(13, 108)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(40, 12)
        Me.Label11.TabIndex = 19
        Me.Label11.Text = "Radio="
        '
        'CheckBreak
        '
        Me.CheckBreak.AutoSize = True
        Me.CheckBreak.ForeColor = System.Drawing.Color.Red
        Me.CheckBreak.Location = New System.Drawing.Point(287, 47)
        Me.CheckBreak.Name = "CheckBreak"
        Me.CheckBreak.Size = New System.Drawing.Size(54, 16)
        Me.CheckBreak.TabIndex = 20
        Me.CheckBreak.Text = "Break"
        Me.CheckBreak.UseVisualStyleBackColor = True
        '
        'MyAdr
        '
        Me.MyAdr.Location = New System.Drawing.Point(130, 105)
        Me.MyAdr.Name = "MyAdr"
        Me.MyAdr.Size = New System.Drawing.Size(26, 19)
        Me.MyAdr.TabIndex = 21
        Me.MyAdr.Text = "E2"
        '
        'OpenButton
        '
        Me.OpenButton.ForeColor = System.Drawing.Color.Red
        Me.OpenButton.Location = New System.Drawing.Point(345, 44)
        Me.OpenButton.Name = "OpenButton"
        Me.OpenButton.Size = New System.Drawing.Size(66, 21)
        Me.OpenButton.TabIndex = 6
        Me.OpenButton.Text = "EXT.Open"
        Me.OpenButton.UseVisualStyleBackColor = True
        '
        'CloseButton
        '
        Me.CloseButton.ForeColor = System.Drawing.Color.Red
        Me.CloseButton.Location = New System.Drawing.Point(418, 44)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Size = New System.Drawing.Size(66, 21)
        Me.CloseButton.TabIndex = 7
        Me.CloseButton.Text = "EXT.Close"
        Me.CloseButton.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(85, 108)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(44, 12)
        Me.Label12.TabIndex = 22
        Me.Label12.Text = "MyAdr="
        '
        'CmbDivNumb
        '
        Me.CmbDivNumb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbDivNumb.FormattingEnabled = True
        Me.CmbDivNumb.Location = New System.Drawing.Point(219, 71)
        Me.CmbDivNumb.Name = "CmbDivNumb"
        Me.CmbDivNumb.Size = New System.Drawing.Size(60, 20)
        Me.CmbDivNumb.TabIndex = 23
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(217, 50)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(46, 12)
        Me.Label13.TabIndex = 4
        Me.Label13.Text = "Division"
        '
        'grpSetting
        '
        Me.grpSetting.Controls.Add(Me.Label13)
        Me.grpSetting.Controls.Add(Me.CmbDivNumb)
        Me.grpSetting.Controls.Add(Me.Label12)
        Me.grpSetting.Controls.Add(Me.CloseButton)
        Me.grpSetting.Controls.Add(Me.OpenButton)
        Me.grpSetting.Controls.Add(Me.MyAdr)
        Me.grpSetting.Controls.Add(Me.CheckBreak)
        Me.grpSetting.Controls.Add(Me.Label11)
        Me.grpSetting.Controls.Add(Me.RadioAdr)
        Me.grpSetting.Controls.Add(Me.CheckAutoF)
        Me.grpSetting.Controls.Add(Me.ButtonPoff)
        Me.grpSetting.Controls.Add(Me.ButtonSearch)
        Me.grpSetting.Controls.Add(Me.ExitButton)
        Me.grpSetting.Controls.Add(Me.ConnectButton)
        Me.grpSetting.Controls.Add(Me.Label5)
        Me.grpSetting.Controls.Add(Me.ContCmd)
        Me.grpSetting.Controls.Add(Me.ContAdr)
        Me.grpSetting.Controls.Add(Me.Label4)
        Me.grpSetting.Controls.Add(Me.Label3)
        Me.grpSetting.Controls.Add(Me.SndButton)
        Me.grpSetting.Controls.Add(Me.Label2)
        Me.grpSetting.Controls.Add(Me.CenterFreqBox)
        Me.grpSetting.Controls.Add(Me.CmbFreqWidth)
        Me.grpSetting.Controls.Add(Me.cmbBaudRate)
        Me.grpSetting.Controls.Add(Me.cmbPortName)
        Me.grpSetting.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.grpSetting.Location = New System.Drawing.Point(8, 18)
        Me.grpSetting.Name = "grpSetting"
        Me.grpSetting.Size = New System.Drawing.Size(562, 134)
        Me.grpSetting.TabIndex = 3
        Me.grpSetting.TabStop = False
        Me.grpSetting.Text = "Serial port settings and SWR operations"
        '
        'SmCmd
        '
        Me.SmCmd.Location = New System.Drawing.Point(515, 16)
        Me.SmCmd.Name = "SmCmd"
        Me.SmCmd.Size = New System.Drawing.Size(26, 19)
        Me.SmCmd.TabIndex = 14
        Me.SmCmd.Text = "AB"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.ForeColor = System.Drawing.Color.Blue
        Me.Label15.Location = New System.Drawing.Point(459, 19)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(50, 12)
        Me.Label15.TabIndex = 24
        Me.Label15.Text = "SmCmd="
        '
        'SmAdr
        '
        Me.SmAdr.Location = New System.Drawing.Point(415, 16)
        Me.SmAdr.Name = "SmAdr"
        Me.SmAdr.Size = New System.Drawing.Size(26, 19)
        Me.SmAdr.TabIndex = 25
        Me.SmAdr.Text = "E3"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.ForeColor = System.Drawing.Color.Blue
        Me.Label16.Location = New System.Drawing.Point(364, 19)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(45, 12)
        Me.Label16.TabIndex = 26
        Me.Label16.Text = "SmAdr="
        '
        'SmNowPosiBtn
        '
        Me.SmNowPosiBtn.BackColor = System.Drawing.Color.Gainsboro
        Me.SmNowPosiBtn.ForeColor = System.Drawing.Color.Blue
        Me.SmNowPosiBtn.Location = New System.Drawing.Point(12, 15)
        Me.SmNowPosiBtn.Name = "SmNowPosiBtn"
        Me.SmNowPosiBtn.Size = New System.Drawing.Size(96, 24)
        Me.SmNowPosiBtn.TabIndex = 27
        Me.SmNowPosiBtn.Text = "SmPosiGET"
        Me.SmNowPosiBtn.UseVisualStyleBackColor = False
        '
        'SmPosiBox
        '
        Me.SmPosiBox.Font = New System.Drawing.Font("Meiryo UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SmPosiBox.Location = New System.Drawing.Point(39, 45)
        Me.SmPosiBox.Multiline = True
        Me.SmPosiBox.Name = "SmPosiBox"
        Me.SmPosiBox.Size = New System.Drawing.Size(69, 24)
        Me.SmPosiBox.TabIndex = 28
        Me.SmPosiBox.Text = "218"
        Me.SmPosiBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.ForeColor = System.Drawing.Color.Blue
        Me.Label17.Location = New System.Drawing.Point(10, 54)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(27, 12)
        Me.Label17.TabIndex = 29
        Me.Label17.Text = "Posi"
        '
        'SmPoffBtn
        '
        Me.SmPoffBtn.Location = New System.Drawing.Point(445, 45)
        Me.SmPoffBtn.Name = "SmPoffBtn"
        Me.SmPoffBtn.Size = New System.Drawing.Size(96, 24)
        Me.SmPoffBtn.TabIndex = 30
        Me.SmPoffBtn.Text = "SM PowerOFF"
        Me.SmPoffBtn.UseVisualStyleBackColor = True
        '
        'SmHomeBtn
        '
        Me.SmHomeBtn.Location = New System.Drawing.Point(342, 45)
        Me.SmHomeBtn.Name = "SmHomeBtn"
        Me.SmHomeBtn.Size = New System.Drawing.Size(96, 24)
        Me.SmHomeBtn.TabIndex = 31
        Me.SmHomeBtn.Text = "SM Home0"
        Me.SmHomeBtn.UseVisualStyleBackColor = True
        '
        'Sm1upBtn
        '
        Me.Sm1upBtn.Location = New System.Drawing.Point(284, 15)
        Me.Sm1upBtn.Name = "Sm1upBtn"
        Me.Sm1upBtn.Size = New System.Drawing.Size(50, 24)
        Me.Sm1upBtn.TabIndex = 32
        Me.Sm1upBtn.Text = "1up"
        Me.Sm1upBtn.UseVisualStyleBackColor = True
        '
        'Sm1dwBtn
        '
        Me.Sm1dwBtn.Location = New System.Drawing.Point(284, 45)
        Me.Sm1dwBtn.Name = "Sm1dwBtn"
        Me.Sm1dwBtn.Size = New System.Drawing.Size(50, 24)
        Me.Sm1dwBtn.TabIndex = 33
        Me.Sm1dwBtn.Text = "1dw"
        Me.Sm1dwBtn.UseVisualStyleBackColor = True
        '
        'SmMoveBox
        '
        Me.SmMoveBox.Font = New System.Drawing.Font("Meiryo UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SmMoveBox.Location = New System.Drawing.Point(148, 45)
        Me.SmMoveBox.Multiline = True
        Me.SmMoveBox.Name = "SmMoveBox"
        Me.SmMoveBox.Size = New System.Drawing.Size(69, 24)
        Me.SmMoveBox.TabIndex = 34
        Me.SmMoveBox.Text = "218"
        Me.SmMoveBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.ForeColor = System.Drawing.Color.Blue
        Me.Label18.Location = New System.Drawing.Point(115, 54)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(32, 12)
        Me.Label18.TabIndex = 35
        Me.Label18.Text = "Move"
        '
        'SmMoveBtn
        '
        Me.SmMoveBtn.BackColor = System.Drawing.Color.Gainsboro
        Me.SmMoveBtn.ForeColor = System.Drawing.Color.Blue
        Me.SmMoveBtn.Location = New System.Drawing.Point(121, 15)
        Me.SmMoveBtn.Name = "SmMoveBtn"
        Me.SmMoveBtn.Size = New System.Drawing.Size(96, 24)
        Me.SmMoveBtn.TabIndex = 28
        Me.SmMoveBtn.Text = "SmMoveGO"
        Me.SmMoveBtn.UseVisualStyleBackColor = False
        '
        'Sm10upBtn
        '
        Me.Sm10upBtn.Location = New System.Drawing.Point(226, 15)
        Me.Sm10upBtn.Name = "Sm10upBtn"
        Me.Sm10upBtn.Size = New System.Drawing.Size(50, 24)
        Me.Sm10upBtn.TabIndex = 36
        Me.Sm10upBtn.Text = "10up"
        Me.Sm10upBtn.UseVisualStyleBackColor = True
        '
        'Sm10dwBtn
        '
        Me.Sm10dwBtn.Location = New System.Drawing.Point(226, 45)
        Me.Sm10dwBtn.Name = "Sm10dwBtn"
        Me.Sm10dwBtn.Size = New System.Drawing.Size(50, 24)
        Me.Sm10dwBtn.TabIndex = 37
        Me.Sm10dwBtn.Text = "10dw"
        Me.Sm10dwBtn.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupBox1.Controls.Add(Me.Sm10dwBtn)
        Me.GroupBox1.Controls.Add(Me.Sm10upBtn)
        Me.GroupBox1.Controls.Add(Me.SmMoveBtn)
        Me.GroupBox1.Controls.Add(Me.Label18)
        Me.GroupBox1.Controls.Add(Me.SmMoveBox)
        Me.GroupBox1.Controls.Add(Me.Sm1dwBtn)
        Me.GroupBox1.Controls.Add(Me.Sm1upBtn)
        Me.GroupBox1.Controls.Add(Me.SmHomeBtn)
        Me.GroupBox1.Controls.Add(Me.SmPoffBtn)
        Me.GroupBox1.Controls.Add(Me.Label17)
        Me.GroupBox1.Controls.Add(Me.SmPosiBox)
        Me.GroupBox1.Controls.Add(Me.SmNowPosiBtn)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Controls.Add(Me.SmAdr)
        Me.GroupBox1.Controls.Add(Me.SmCmd)
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 158)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(562, 80)
        Me.GroupBox1.TabIndex = 38
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "SMControl"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(574, 749)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.grpRecv)
        Me.Controls.Add(Me.grpSetting)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(590, 788)
        Me.Name = "Form1"
        Me.Text = "ANTcont (Ver. 0.97)"
        Me.grpRecv.ResumeLayout(False)
        Me.grpRecv.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSetting.ResumeLayout(False)
        Me.grpSetting.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grpRecv As System.Windows.Forms.GroupBox
    Friend WithEvents RcvTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SerialPort1 As System.IO.Ports.SerialPort
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents LabelHighF As System.Windows.Forms.Label
    Friend WithEvents LabelCenterF As System.Windows.Forms.Label
    Friend WithEvents LabelLowF As System.Windows.Forms.Label
    Friend WithEvents LabelDiv As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents CheckView As System.Windows.Forms.CheckBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents cmbPortName As System.Windows.Forms.ComboBox
    Friend WithEvents cmbBaudRate As System.Windows.Forms.ComboBox
    Friend WithEvents CmbFreqWidth As System.Windows.Forms.ComboBox
    Friend WithEvents CenterFreqBox As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents SndButton As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ContAdr As System.Windows.Forms.TextBox
    Friend WithEvents ContCmd As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ConnectButton As System.Windows.Forms.Button
    Friend WithEvents ExitButton As System.Windows.Forms.Button
    Friend WithEvents ButtonSearch As System.Windows.Forms.Button
    Friend WithEvents ButtonPoff As System.Windows.Forms.Button
    Friend WithEvents CheckAutoF As System.Windows.Forms.CheckBox
    Friend WithEvents RadioAdr As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents CheckBreak As System.Windows.Forms.CheckBox
    Friend WithEvents MyAdr As System.Windows.Forms.TextBox
    Friend WithEvents OpenButton As System.Windows.Forms.Button
    Friend WithEvents CloseButton As System.Windows.Forms.Button
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents CmbDivNumb As System.Windows.Forms.ComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents grpSetting As System.Windows.Forms.GroupBox
    Friend WithEvents SmCmd As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents SmAdr As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents SmNowPosiBtn As System.Windows.Forms.Button
    Friend WithEvents SmPosiBox As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents SmPoffBtn As System.Windows.Forms.Button
    Friend WithEvents SmHomeBtn As System.Windows.Forms.Button
    Friend WithEvents Sm1upBtn As System.Windows.Forms.Button
    Friend WithEvents Sm1dwBtn As System.Windows.Forms.Button
    Friend WithEvents SmMoveBox As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents SmMoveBtn As System.Windows.Forms.Button
    Friend WithEvents Sm10upBtn As System.Windows.Forms.Button
    Friend WithEvents Sm10dwBtn As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox

End Class
