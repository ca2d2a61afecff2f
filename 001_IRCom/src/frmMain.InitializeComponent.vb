Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer
        Me.btnOption = New System.Windows.Forms.Button
        Me.chkComError = New System.Windows.Forms.CheckBox
        Me.lblRevData = New System.Windows.Forms.Label
        Me.lampStart = New Led.Lamp
        Me.chkCRC = New System.Windows.Forms.CheckBox
        Me.Label27 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.chkReceveData = New System.Windows.Forms.CheckBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.btnStart = New System.Windows.Forms.Button
        Me.txtAdrStart = New System.Windows.Forms.TextBox
        Me.txtDevStart = New System.Windows.Forms.TextBox
        Me.Label30 = New System.Windows.Forms.Label
        Me.lblEndTime = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.lblStartTime = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.txtErrorTime = New System.Windows.Forms.TextBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.txtScanInterval = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.lv = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.クリアCToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.lblValErrorFlag = New System.Windows.Forms.Label
        Me.lblErrorFlag = New System.Windows.Forms.Label
        Me.lampConnect = New Led.Lamp
        Me.Address = New System.Windows.Forms.GroupBox
        Me.txtAdrConnect = New System.Windows.Forms.TextBox
        Me.txtAdrOptionData = New System.Windows.Forms.TextBox
        Me.txtAdrError = New System.Windows.Forms.TextBox
        Me.txtAdrWatchDog = New System.Windows.Forms.TextBox
        Me.txtAdrTemperature = New System.Windows.Forms.TextBox
        Me.txtAdrPressure = New System.Windows.Forms.TextBox
        Me.txtAdrFillCommand = New System.Windows.Forms.TextBox
        Me.txtAdrTankVolume = New System.Windows.Forms.TextBox
        Me.txtAdrReceptacleType = New System.Windows.Forms.TextBox
        Me.txtAdrSoftVer = New System.Windows.Forms.TextBox
        Me.txtAdrProtocolID = New System.Windows.Forms.TextBox
        Me.txtDevConnect = New System.Windows.Forms.TextBox
        Me.txtDevOptionData = New System.Windows.Forms.TextBox
        Me.txtDevError = New System.Windows.Forms.TextBox
        Me.txtDevWatchDog = New System.Windows.Forms.TextBox
        Me.txtDevTemperature = New System.Windows.Forms.TextBox
        Me.txtDevPressure = New System.Windows.Forms.TextBox
        Me.txtDevFillCommand = New System.Windows.Forms.TextBox
        Me.txtDevTankVolume = New System.Windows.Forms.TextBox
        Me.txtDevReceptacleType = New System.Windows.Forms.TextBox
        Me.txtDevSoftVer = New System.Windows.Forms.TextBox
        Me.txtDevProtocolID = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblValOptionData = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.lblValFillCommand = New System.Windows.Forms.Label
        Me.lblFillCommand = New System.Windows.Forms.Label
        Me.lblValTankVolume = New System.Windows.Forms.Label
        Me.lblTankVolume = New System.Windows.Forms.Label
        Me.lblValReceptacleType = New System.Windows.Forms.Label
        Me.lblReceptacleType = New System.Windows.Forms.Label
        Me.lblValSoftVer = New System.Windows.Forms.Label
        Me.lblSoftVer = New System.Windows.Forms.Label
        Me.lblValProtocolID = New System.Windows.Forms.Label
        Me.lblProtocolID = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.ViewTimer = New System.Windows.Forms.Timer(Me.components)
        Me.segWatchDog = New DmitryBrant.CustomControls.SevenSegmentArray
        Me.segMeasuredValue = New DmitryBrant.CustomControls.SevenSegmentArray
        Me.segLogCount = New DmitryBrant.CustomControls.SevenSegmentArray
        Me.SegPress = New DmitryBrant.CustomControls.SevenSegmentArray
        Me.SegTempK = New DmitryBrant.CustomControls.SevenSegmentArray
        Me.segTemp = New DmitryBrant.CustomControls.SevenSegmentArray
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Address.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.SplitContainer2)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.PictureBox3)
        Me.SplitContainer1.Panel2.Controls.Add(Me.PictureBox2)
        Me.SplitContainer1.Panel2.Controls.Add(Me.PictureBox1)
        Me.SplitContainer1.Panel2.Controls.Add(Me.lblValErrorFlag)
        Me.SplitContainer1.Panel2.Controls.Add(Me.lblErrorFlag)
        Me.SplitContainer1.Panel2.Controls.Add(Me.SegPress)
        Me.SplitContainer1.Panel2.Controls.Add(Me.SegTempK)
        Me.SplitContainer1.Panel2.Controls.Add(Me.segTemp)
        Me.SplitContainer1.Panel2.Controls.Add(Me.lampConnect)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Address)
        Me.SplitContainer1.Panel2.Controls.Add(Me.lblValOptionData)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label6)
        Me.SplitContainer1.Panel2.Controls.Add(Me.lblValFillCommand)
        Me.SplitContainer1.Panel2.Controls.Add(Me.lblFillCommand)
        Me.SplitContainer1.Panel2.Controls.Add(Me.lblValTankVolume)
        Me.SplitContainer1.Panel2.Controls.Add(Me.lblTankVolume)
        Me.SplitContainer1.Panel2.Controls.Add(Me.lblValReceptacleType)
        Me.SplitContainer1.Panel2.Controls.Add(Me.lblReceptacleType)
        Me.SplitContainer1.Panel2.Controls.Add(Me.lblValSoftVer)
        Me.SplitContainer1.Panel2.Controls.Add(Me.lblSoftVer)
        Me.SplitContainer1.Panel2.Controls.Add(Me.lblValProtocolID)
        Me.SplitContainer1.Panel2.Controls.Add(Me.lblProtocolID)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label24)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label19)
        Me.SplitContainer1.Size = New System.Drawing.Size(1008, 726)
        Me.SplitContainer1.SplitterDistance = 790
        Me.SplitContainer1.SplitterWidth = 6
        Me.SplitContainer1.TabIndex = 0
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.btnOption)
        Me.SplitContainer2.Panel1.Controls.Add(Me.chkComError)
        Me.SplitContainer2.Panel1.Controls.Add(Me.lblRevData)
        Me.SplitContainer2.Panel1.Controls.Add(Me.lampStart)
        Me.SplitContainer2.Panel1.Controls.Add(Me.chkCRC)
        Me.SplitContainer2.Panel1.Controls.Add(Me.segWatchDog)
        Me.SplitContainer2.Panel1.Controls.Add(Me.segMeasuredValue)
        Me.SplitContainer2.Panel1.Controls.Add(Me.segLogCount)
        Me.SplitContainer2.Panel1.Controls.Add(Me.Label27)
        Me.SplitContainer2.Panel1.Controls.Add(Me.Label25)
        Me.SplitContainer2.Panel1.Controls.Add(Me.chkReceveData)
        Me.SplitContainer2.Panel1.Controls.Add(Me.GroupBox1)
        Me.SplitContainer2.Panel1.Controls.Add(Me.lblEndTime)
        Me.SplitContainer2.Panel1.Controls.Add(Me.Label28)
        Me.SplitContainer2.Panel1.Controls.Add(Me.lblStartTime)
        Me.SplitContainer2.Panel1.Controls.Add(Me.Label20)
        Me.SplitContainer2.Panel1.Controls.Add(Me.Label26)
        Me.SplitContainer2.Panel1.Controls.Add(Me.txtErrorTime)
        Me.SplitContainer2.Panel1.Controls.Add(Me.Label23)
        Me.SplitContainer2.Panel1.Controls.Add(Me.Label18)
        Me.SplitContainer2.Panel1.Controls.Add(Me.Label16)
        Me.SplitContainer2.Panel1.Controls.Add(Me.Label15)
        Me.SplitContainer2.Panel1.Controls.Add(Me.txtScanInterval)
        Me.SplitContainer2.Panel1.Controls.Add(Me.Label14)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.lv)
        Me.SplitContainer2.Size = New System.Drawing.Size(786, 722)
        Me.SplitContainer2.SplitterDistance = 146
        Me.SplitContainer2.TabIndex = 0
        '
        'btnOption
        '
        Me.btnOption.BackColor = System.Drawing.Color.Gray
        Me.btnOption.ForeColor = System.Drawing.Color.White
        Me.btnOption.Location = New System.Drawing.Point(260, 73)
        Me.btnOption.Name = "btnOption"
        Me.btnOption.Size = New System.Drawing.Size(97, 30)
        Me.btnOption.TabIndex = 189
        Me.btnOption.Text = "Option"
        Me.btnOption.UseVisualStyleBackColor = False
        '
        'chkComError
        '
        Me.chkComError.AutoSize = True
        Me.chkComError.Checked = True
        Me.chkComError.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkComError.ForeColor = System.Drawing.Color.White
        Me.chkComError.Location = New System.Drawing.Point(137, 81)
        Me.chkComError.Name = "chkComError"
        Me.chkComError.Size = New System.Drawing.Size(49, 16)
        Me.chkComError.TabIndex = 188
        Me.chkComError.Text = "COM"
        Me.chkComError.UseVisualStyleBackColor = True
        '
        'lblRevData
        '
        Me.lblRevData.BackColor = System.Drawing.Color.Silver
        Me.lblRevData.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRevData.Location = New System.Drawing.Point(10, 109)
        Me.lblRevData.Name = "lblRevData"
        Me.lblRevData.Size = New System.Drawing.Size(759, 35)
        Me.lblRevData.TabIndex = 187
        Me.lblRevData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lampStart
        '
        Me.lampStart.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lampStart.Location = New System.Drawing.Point(749, 10)
        Me.lampStart.Name = "lampStart"
        Me.lampStart.Size = New System.Drawing.Size(20, 20)
        Me.lampStart.TabIndex = 186
        '
        'chkCRC
        '
        Me.chkCRC.AutoSize = True
        Me.chkCRC.Checked = True
        Me.chkCRC.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCRC.ForeColor = System.Drawing.Color.White
        Me.chkCRC.Location = New System.Drawing.Point(83, 81)
        Me.chkCRC.Name = "chkCRC"
        Me.chkCRC.Size = New System.Drawing.Size(48, 16)
        Me.chkCRC.TabIndex = 185
        Me.chkCRC.Text = "CRC"
        Me.chkCRC.UseVisualStyleBackColor = True
        '
        'Label27
        '
        Me.Label27.BackColor = System.Drawing.Color.DimGray
        Me.Label27.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label27.ForeColor = System.Drawing.Color.White
        Me.Label27.Location = New System.Drawing.Point(394, 61)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(84, 33)
        Me.Label27.TabIndex = 181
        Me.Label27.Text = "Logging Count"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label25
        '
        Me.Label25.BackColor = System.Drawing.Color.DimGray
        Me.Label25.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label25.ForeColor = System.Drawing.Color.White
        Me.Label25.Location = New System.Drawing.Point(191, 34)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(101, 33)
        Me.Label25.TabIndex = 179
        Me.Label25.Text = "Watch Dog"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkReceveData
        '
        Me.chkReceveData.AutoSize = True
        Me.chkReceveData.ForeColor = System.Drawing.Color.White
        Me.chkReceveData.Location = New System.Drawing.Point(11, 81)
        Me.chkReceveData.Name = "chkReceveData"
        Me.chkReceveData.Size = New System.Drawing.Size(68, 16)
        Me.chkReceveData.TabIndex = 3
        Me.chkReceveData.Text = "RevData"
        Me.chkReceveData.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnStart)
        Me.GroupBox1.Controls.Add(Me.txtAdrStart)
        Me.GroupBox1.Controls.Add(Me.txtDevStart)
        Me.GroupBox1.Controls.Add(Me.Label30)
        Me.GroupBox1.Location = New System.Drawing.Point(594, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(144, 94)
        Me.GroupBox1.TabIndex = 171
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "PLC Read Address"
        '
        'btnStart
        '
        Me.btnStart.ForeColor = System.Drawing.Color.White
        Me.btnStart.Location = New System.Drawing.Point(13, 50)
        Me.btnStart.Name = "btnStart"
        Me.btnStart.Size = New System.Drawing.Size(122, 30)
        Me.btnStart.TabIndex = 8
        Me.btnStart.Text = "Manual Start"
        Me.btnStart.UseVisualStyleBackColor = True
        '
        'txtAdrStart
        '
        Me.txtAdrStart.Location = New System.Drawing.Point(67, 24)
        Me.txtAdrStart.Name = "txtAdrStart"
        Me.txtAdrStart.Size = New System.Drawing.Size(68, 19)
        Me.txtAdrStart.TabIndex = 7
        Me.txtAdrStart.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtDevStart
        '
        Me.txtDevStart.Location = New System.Drawing.Point(73, 24)
        Me.txtDevStart.Name = "txtDevStart"
        Me.txtDevStart.Size = New System.Drawing.Size(25, 19)
        Me.txtDevStart.TabIndex = 6
        Me.txtDevStart.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtDevStart.Visible = False
        '
        'Label30
        '
        Me.Label30.BackColor = System.Drawing.Color.DimGray
        Me.Label30.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label30.ForeColor = System.Drawing.Color.White
        Me.Label30.Location = New System.Drawing.Point(13, 24)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(54, 19)
        Me.Label30.TabIndex = 163
        Me.Label30.Text = "Start"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblEndTime
        '
        Me.lblEndTime.BackColor = System.Drawing.Color.Silver
        Me.lblEndTime.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblEndTime.Location = New System.Drawing.Point(445, 34)
        Me.lblEndTime.Name = "lblEndTime"
        Me.lblEndTime.Size = New System.Drawing.Size(139, 19)
        Me.lblEndTime.TabIndex = 170
        Me.lblEndTime.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.Color.DimGray
        Me.Label28.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label28.ForeColor = System.Drawing.Color.White
        Me.Label28.Location = New System.Drawing.Point(394, 34)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(51, 19)
        Me.Label28.TabIndex = 169
        Me.Label28.Text = "End"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblStartTime
        '
        Me.lblStartTime.BackColor = System.Drawing.Color.Silver
        Me.lblStartTime.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblStartTime.Location = New System.Drawing.Point(445, 11)
        Me.lblStartTime.Name = "lblStartTime"
        Me.lblStartTime.Size = New System.Drawing.Size(139, 19)
        Me.lblStartTime.TabIndex = 138
        Me.lblStartTime.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.ForeColor = System.Drawing.Color.White
        Me.Label20.Location = New System.Drawing.Point(363, 18)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(20, 12)
        Me.Label20.TabIndex = 168
        Me.Label20.Text = "ms"
        '
        'Label26
        '
        Me.Label26.BackColor = System.Drawing.Color.DimGray
        Me.Label26.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label26.ForeColor = System.Drawing.Color.White
        Me.Label26.Location = New System.Drawing.Point(394, 11)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(51, 19)
        Me.Label26.TabIndex = 137
        Me.Label26.Text = "Start"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtErrorTime
        '
        Me.txtErrorTime.Location = New System.Drawing.Point(292, 11)
        Me.txtErrorTime.Name = "txtErrorTime"
        Me.txtErrorTime.Size = New System.Drawing.Size(65, 19)
        Me.txtErrorTime.TabIndex = 2
        Me.txtErrorTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.DimGray
        Me.Label23.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label23.ForeColor = System.Drawing.Color.White
        Me.Label23.Location = New System.Drawing.Point(191, 11)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(101, 19)
        Me.Label23.TabIndex = 166
        Me.Label23.Text = "Disconnect Time"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.ForeColor = System.Drawing.Color.White
        Me.Label18.Location = New System.Drawing.Point(165, 52)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(20, 12)
        Me.Label18.TabIndex = 165
        Me.Label18.Text = "ms"
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.DimGray
        Me.Label16.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label16.ForeColor = System.Drawing.Color.White
        Me.Label16.Location = New System.Drawing.Point(10, 35)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(84, 33)
        Me.Label16.TabIndex = 164
        Me.Label16.Text = "Measured"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.ForeColor = System.Drawing.Color.White
        Me.Label15.Location = New System.Drawing.Point(166, 18)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(20, 12)
        Me.Label15.TabIndex = 163
        Me.Label15.Text = "ms"
        '
        'txtScanInterval
        '
        Me.txtScanInterval.Location = New System.Drawing.Point(94, 12)
        Me.txtScanInterval.Name = "txtScanInterval"
        Me.txtScanInterval.Size = New System.Drawing.Size(65, 19)
        Me.txtScanInterval.TabIndex = 1
        Me.txtScanInterval.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.DimGray
        Me.Label14.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label14.ForeColor = System.Drawing.Color.White
        Me.Label14.Location = New System.Drawing.Point(10, 12)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(84, 19)
        Me.Label14.TabIndex = 152
        Me.Label14.Text = "Scan Time"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lv
        '
        Me.lv.BackColor = System.Drawing.Color.Black
        Me.lv.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader5})
        Me.lv.ContextMenuStrip = Me.ContextMenuStrip1
        Me.lv.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lv.ForeColor = System.Drawing.Color.White
        Me.lv.Location = New System.Drawing.Point(0, 0)
        Me.lv.Name = "lv"
        Me.lv.Size = New System.Drawing.Size(786, 572)
        Me.lv.TabIndex = 5
        Me.lv.UseCompatibleStateImageBehavior = False
        Me.lv.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Date"
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Time"
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Kind"
        Me.ColumnHeader3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader3.Width = 80
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Details"
        Me.ColumnHeader5.Width = 2000
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.クリアCToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(131, 26)
        '
        'クリアCToolStripMenuItem
        '
        Me.クリアCToolStripMenuItem.Name = "クリアCToolStripMenuItem"
        Me.クリアCToolStripMenuItem.Size = New System.Drawing.Size(130, 22)
        Me.クリアCToolStripMenuItem.Text = "クリア(&C)"
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(158, 185)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(27, 27)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox3.TabIndex = 196
        Me.PictureBox3.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(158, 132)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(24, 25)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox2.TabIndex = 195
        Me.PictureBox2.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(158, 53)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(44, 25)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 194
        Me.PictureBox1.TabStop = False
        '
        'lblValErrorFlag
        '
        Me.lblValErrorFlag.BackColor = System.Drawing.Color.Silver
        Me.lblValErrorFlag.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblValErrorFlag.Location = New System.Drawing.Point(116, 406)
        Me.lblValErrorFlag.Name = "lblValErrorFlag"
        Me.lblValErrorFlag.Size = New System.Drawing.Size(75, 20)
        Me.lblValErrorFlag.TabIndex = 193
        Me.lblValErrorFlag.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblErrorFlag
        '
        Me.lblErrorFlag.BackColor = System.Drawing.Color.DimGray
        Me.lblErrorFlag.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblErrorFlag.ForeColor = System.Drawing.Color.White
        Me.lblErrorFlag.Location = New System.Drawing.Point(20, 406)
        Me.lblErrorFlag.Name = "lblErrorFlag"
        Me.lblErrorFlag.Size = New System.Drawing.Size(96, 20)
        Me.lblErrorFlag.TabIndex = 192
        Me.lblErrorFlag.Text = "ErrorFlag"
        Me.lblErrorFlag.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lampConnect
        '
        Me.lampConnect.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lampConnect.Location = New System.Drawing.Point(163, 14)
        Me.lampConnect.Name = "lampConnect"
        Me.lampConnect.Size = New System.Drawing.Size(20, 20)
        Me.lampConnect.TabIndex = 146
        '
        'Address
        '
        Me.Address.Controls.Add(Me.txtAdrConnect)
        Me.Address.Controls.Add(Me.txtAdrOptionData)
        Me.Address.Controls.Add(Me.txtAdrError)
        Me.Address.Controls.Add(Me.txtAdrWatchDog)
        Me.Address.Controls.Add(Me.txtAdrTemperature)
        Me.Address.Controls.Add(Me.txtAdrPressure)
        Me.Address.Controls.Add(Me.txtAdrFillCommand)
        Me.Address.Controls.Add(Me.txtAdrTankVolume)
        Me.Address.Controls.Add(Me.txtAdrReceptacleType)
        Me.Address.Controls.Add(Me.txtAdrSoftVer)
        Me.Address.Controls.Add(Me.txtAdrProtocolID)
        Me.Address.Controls.Add(Me.txtDevConnect)
        Me.Address.Controls.Add(Me.txtDevOptionData)
        Me.Address.Controls.Add(Me.txtDevError)
        Me.Address.Controls.Add(Me.txtDevWatchDog)
        Me.Address.Controls.Add(Me.txtDevTemperature)
        Me.Address.Controls.Add(Me.txtDevPressure)
        Me.Address.Controls.Add(Me.txtDevFillCommand)
        Me.Address.Controls.Add(Me.txtDevTankVolume)
        Me.Address.Controls.Add(Me.txtDevReceptacleType)
        Me.Address.Controls.Add(Me.txtDevSoftVer)
        Me.Address.Controls.Add(Me.txtDevProtocolID)
        Me.Address.Controls.Add(Me.Label12)
        Me.Address.Controls.Add(Me.Label11)
        Me.Address.Controls.Add(Me.Label10)
        Me.Address.Controls.Add(Me.Label9)
        Me.Address.Controls.Add(Me.Label8)
        Me.Address.Controls.Add(Me.Label7)
        Me.Address.Controls.Add(Me.Label5)
        Me.Address.Controls.Add(Me.Label4)
        Me.Address.Controls.Add(Me.Label3)
        Me.Address.Controls.Add(Me.Label2)
        Me.Address.Controls.Add(Me.Label1)
        Me.Address.Location = New System.Drawing.Point(3, 444)
        Me.Address.Name = "Address"
        Me.Address.Size = New System.Drawing.Size(195, 261)
        Me.Address.TabIndex = 136
        Me.Address.TabStop = False
        Me.Address.Text = "PLC Write Address"
        '
        'txtAdrConnect
        '
        Me.txtAdrConnect.Location = New System.Drawing.Point(110, 224)
        Me.txtAdrConnect.Name = "txtAdrConnect"
        Me.txtAdrConnect.Size = New System.Drawing.Size(70, 19)
        Me.txtAdrConnect.TabIndex = 30
        Me.txtAdrConnect.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtAdrOptionData
        '
        Me.txtAdrOptionData.Location = New System.Drawing.Point(110, 204)
        Me.txtAdrOptionData.Name = "txtAdrOptionData"
        Me.txtAdrOptionData.Size = New System.Drawing.Size(70, 19)
        Me.txtAdrOptionData.TabIndex = 28
        Me.txtAdrOptionData.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtAdrError
        '
        Me.txtAdrError.Location = New System.Drawing.Point(110, 184)
        Me.txtAdrError.Name = "txtAdrError"
        Me.txtAdrError.Size = New System.Drawing.Size(70, 19)
        Me.txtAdrError.TabIndex = 26
        Me.txtAdrError.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtAdrWatchDog
        '
        Me.txtAdrWatchDog.Location = New System.Drawing.Point(110, 164)
        Me.txtAdrWatchDog.Name = "txtAdrWatchDog"
        Me.txtAdrWatchDog.Size = New System.Drawing.Size(70, 19)
        Me.txtAdrWatchDog.TabIndex = 24
        Me.txtAdrWatchDog.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtAdrTemperature
        '
        Me.txtAdrTemperature.Location = New System.Drawing.Point(110, 144)
        Me.txtAdrTemperature.Name = "txtAdrTemperature"
        Me.txtAdrTemperature.Size = New System.Drawing.Size(70, 19)
        Me.txtAdrTemperature.TabIndex = 22
        Me.txtAdrTemperature.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtAdrPressure
        '
        Me.txtAdrPressure.Location = New System.Drawing.Point(110, 124)
        Me.txtAdrPressure.Name = "txtAdrPressure"
        Me.txtAdrPressure.Size = New System.Drawing.Size(70, 19)
        Me.txtAdrPressure.TabIndex = 20
        Me.txtAdrPressure.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtAdrFillCommand
        '
        Me.txtAdrFillCommand.Location = New System.Drawing.Point(110, 104)
        Me.txtAdrFillCommand.Name = "txtAdrFillCommand"
        Me.txtAdrFillCommand.Size = New System.Drawing.Size(70, 19)
        Me.txtAdrFillCommand.TabIndex = 18
        Me.txtAdrFillCommand.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtAdrTankVolume
        '
        Me.txtAdrTankVolume.Location = New System.Drawing.Point(110, 84)
        Me.txtAdrTankVolume.Name = "txtAdrTankVolume"
        Me.txtAdrTankVolume.Size = New System.Drawing.Size(70, 19)
        Me.txtAdrTankVolume.TabIndex = 16
        Me.txtAdrTankVolume.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtAdrReceptacleType
        '
        Me.txtAdrReceptacleType.Location = New System.Drawing.Point(110, 64)
        Me.txtAdrReceptacleType.Name = "txtAdrReceptacleType"
        Me.txtAdrReceptacleType.Size = New System.Drawing.Size(70, 19)
        Me.txtAdrReceptacleType.TabIndex = 14
        Me.txtAdrReceptacleType.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtAdrSoftVer
        '
        Me.txtAdrSoftVer.Location = New System.Drawing.Point(110, 44)
        Me.txtAdrSoftVer.Name = "txtAdrSoftVer"
        Me.txtAdrSoftVer.Size = New System.Drawing.Size(70, 19)
        Me.txtAdrSoftVer.TabIndex = 12
        Me.txtAdrSoftVer.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtAdrProtocolID
        '
        Me.txtAdrProtocolID.Location = New System.Drawing.Point(110, 24)
        Me.txtAdrProtocolID.Name = "txtAdrProtocolID"
        Me.txtAdrProtocolID.Size = New System.Drawing.Size(70, 19)
        Me.txtAdrProtocolID.TabIndex = 10
        Me.txtAdrProtocolID.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtDevConnect
        '
        Me.txtDevConnect.Location = New System.Drawing.Point(114, 224)
        Me.txtDevConnect.Name = "txtDevConnect"
        Me.txtDevConnect.Size = New System.Drawing.Size(27, 19)
        Me.txtDevConnect.TabIndex = 29
        Me.txtDevConnect.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtDevConnect.Visible = False
        '
        'txtDevOptionData
        '
        Me.txtDevOptionData.Location = New System.Drawing.Point(114, 204)
        Me.txtDevOptionData.Name = "txtDevOptionData"
        Me.txtDevOptionData.Size = New System.Drawing.Size(27, 19)
        Me.txtDevOptionData.TabIndex = 27
        Me.txtDevOptionData.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtDevOptionData.Visible = False
        '
        'txtDevError
        '
        Me.txtDevError.Location = New System.Drawing.Point(114, 184)
        Me.txtDevError.Name = "txtDevError"
        Me.txtDevError.Size = New System.Drawing.Size(27, 19)
        Me.txtDevError.TabIndex = 25
        Me.txtDevError.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtDevError.Visible = False
        '
        'txtDevWatchDog
        '
        Me.txtDevWatchDog.Location = New System.Drawing.Point(114, 164)
        Me.txtDevWatchDog.Name = "txtDevWatchDog"
        Me.txtDevWatchDog.Size = New System.Drawing.Size(27, 19)
        Me.txtDevWatchDog.TabIndex = 23
        Me.txtDevWatchDog.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtDevWatchDog.Visible = False
        '
        'txtDevTemperature
        '
        Me.txtDevTemperature.Location = New System.Drawing.Point(114, 144)
        Me.txtDevTemperature.Name = "txtDevTemperature"
        Me.txtDevTemperature.Size = New System.Drawing.Size(27, 19)
        Me.txtDevTemperature.TabIndex = 21
        Me.txtDevTemperature.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtDevTemperature.Visible = False
        '
        'txtDevPressure
        '
        Me.txtDevPressure.Location = New System.Drawing.Point(114, 124)
        Me.txtDevPressure.Name = "txtDevPressure"
        Me.txtDevPressure.Size = New System.Drawing.Size(27, 19)
        Me.txtDevPressure.TabIndex = 19
        Me.txtDevPressure.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtDevPressure.Visible = False
        '
        'txtDevFillCommand
        '
        Me.txtDevFillCommand.Location = New System.Drawing.Point(114, 104)
        Me.txtDevFillCommand.Name = "txtDevFillCommand"
        Me.txtDevFillCommand.Size = New System.Drawing.Size(27, 19)
        Me.txtDevFillCommand.TabIndex = 17
        Me.txtDevFillCommand.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtDevFillCommand.Visible = False
        '
        'txtDevTankVolume
        '
        Me.txtDevTankVolume.Location = New System.Drawing.Point(114, 84)
        Me.txtDevTankVolume.Name = "txtDevTankVolume"
        Me.txtDevTankVolume.Size = New System.Drawing.Size(27, 19)
        Me.txtDevTankVolume.TabIndex = 15
        Me.txtDevTankVolume.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtDevTankVolume.Visible = False
        '
        'txtDevReceptacleType
        '
        Me.txtDevReceptacleType.Location = New System.Drawing.Point(114, 64)
        Me.txtDevReceptacleType.Name = "txtDevReceptacleType"
        Me.txtDevReceptacleType.Size = New System.Drawing.Size(27, 19)
        Me.txtDevReceptacleType.TabIndex = 13
        Me.txtDevReceptacleType.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtDevReceptacleType.Visible = False
        '
        'txtDevSoftVer
        '
        Me.txtDevSoftVer.Location = New System.Drawing.Point(114, 44)
        Me.txtDevSoftVer.Name = "txtDevSoftVer"
        Me.txtDevSoftVer.Size = New System.Drawing.Size(27, 19)
        Me.txtDevSoftVer.TabIndex = 11
        Me.txtDevSoftVer.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtDevSoftVer.Visible = False
        '
        'txtDevProtocolID
        '
        Me.txtDevProtocolID.Location = New System.Drawing.Point(114, 24)
        Me.txtDevProtocolID.Name = "txtDevProtocolID"
        Me.txtDevProtocolID.Size = New System.Drawing.Size(27, 19)
        Me.txtDevProtocolID.TabIndex = 9
        Me.txtDevProtocolID.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtDevProtocolID.Visible = False
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.DimGray
        Me.Label12.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label12.ForeColor = System.Drawing.Color.White
        Me.Label12.Location = New System.Drawing.Point(14, 224)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(96, 20)
        Me.Label12.TabIndex = 139
        Me.Label12.Text = "Connect"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.DimGray
        Me.Label11.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label11.ForeColor = System.Drawing.Color.White
        Me.Label11.Location = New System.Drawing.Point(14, 204)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(96, 20)
        Me.Label11.TabIndex = 138
        Me.Label11.Text = "OptionData"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.DimGray
        Me.Label10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label10.ForeColor = System.Drawing.Color.White
        Me.Label10.Location = New System.Drawing.Point(14, 184)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(96, 20)
        Me.Label10.TabIndex = 137
        Me.Label10.Text = "Error"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.DimGray
        Me.Label9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label9.ForeColor = System.Drawing.Color.White
        Me.Label9.Location = New System.Drawing.Point(14, 164)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(96, 20)
        Me.Label9.TabIndex = 136
        Me.Label9.Text = "WatchDog"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.DimGray
        Me.Label8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label8.ForeColor = System.Drawing.Color.White
        Me.Label8.Location = New System.Drawing.Point(14, 144)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(96, 20)
        Me.Label8.TabIndex = 135
        Me.Label8.Text = "Temperature"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.DimGray
        Me.Label7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label7.ForeColor = System.Drawing.Color.White
        Me.Label7.Location = New System.Drawing.Point(14, 124)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(96, 20)
        Me.Label7.TabIndex = 134
        Me.Label7.Text = "Pressure"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.DimGray
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label5.ForeColor = System.Drawing.Color.White
        Me.Label5.Location = New System.Drawing.Point(14, 104)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(96, 20)
        Me.Label5.TabIndex = 133
        Me.Label5.Text = "Fill Command"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.DimGray
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(14, 84)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(96, 20)
        Me.Label4.TabIndex = 131
        Me.Label4.Text = "Tank Volume"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.DimGray
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(14, 64)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(96, 20)
        Me.Label3.TabIndex = 129
        Me.Label3.Text = "Receptacle Type"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.DimGray
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(14, 44)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(96, 20)
        Me.Label2.TabIndex = 128
        Me.Label2.Text = "Soft Version"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.DimGray
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(14, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(96, 20)
        Me.Label1.TabIndex = 127
        Me.Label1.Text = "Protocol ID"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblValOptionData
        '
        Me.lblValOptionData.BackColor = System.Drawing.Color.Silver
        Me.lblValOptionData.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblValOptionData.Location = New System.Drawing.Point(20, 342)
        Me.lblValOptionData.Name = "lblValOptionData"
        Me.lblValOptionData.Size = New System.Drawing.Size(171, 64)
        Me.lblValOptionData.TabIndex = 135
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.DimGray
        Me.Label6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label6.ForeColor = System.Drawing.Color.White
        Me.Label6.Location = New System.Drawing.Point(20, 322)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(171, 20)
        Me.Label6.TabIndex = 134
        Me.Label6.Text = "Option Data"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblValFillCommand
        '
        Me.lblValFillCommand.BackColor = System.Drawing.Color.Silver
        Me.lblValFillCommand.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblValFillCommand.Location = New System.Drawing.Point(116, 302)
        Me.lblValFillCommand.Name = "lblValFillCommand"
        Me.lblValFillCommand.Size = New System.Drawing.Size(75, 20)
        Me.lblValFillCommand.TabIndex = 133
        Me.lblValFillCommand.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblFillCommand
        '
        Me.lblFillCommand.BackColor = System.Drawing.Color.DimGray
        Me.lblFillCommand.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFillCommand.ForeColor = System.Drawing.Color.White
        Me.lblFillCommand.Location = New System.Drawing.Point(20, 302)
        Me.lblFillCommand.Name = "lblFillCommand"
        Me.lblFillCommand.Size = New System.Drawing.Size(96, 20)
        Me.lblFillCommand.TabIndex = 132
        Me.lblFillCommand.Text = "Fill Command"
        Me.lblFillCommand.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblValTankVolume
        '
        Me.lblValTankVolume.BackColor = System.Drawing.Color.Silver
        Me.lblValTankVolume.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblValTankVolume.Location = New System.Drawing.Point(116, 282)
        Me.lblValTankVolume.Name = "lblValTankVolume"
        Me.lblValTankVolume.Size = New System.Drawing.Size(75, 20)
        Me.lblValTankVolume.TabIndex = 131
        Me.lblValTankVolume.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTankVolume
        '
        Me.lblTankVolume.BackColor = System.Drawing.Color.DimGray
        Me.lblTankVolume.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTankVolume.ForeColor = System.Drawing.Color.White
        Me.lblTankVolume.Location = New System.Drawing.Point(20, 282)
        Me.lblTankVolume.Name = "lblTankVolume"
        Me.lblTankVolume.Size = New System.Drawing.Size(96, 20)
        Me.lblTankVolume.TabIndex = 130
        Me.lblTankVolume.Text = "Tank Volume"
        Me.lblTankVolume.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblValReceptacleType
        '
        Me.lblValReceptacleType.BackColor = System.Drawing.Color.Silver
        Me.lblValReceptacleType.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblValReceptacleType.Location = New System.Drawing.Point(116, 262)
        Me.lblValReceptacleType.Name = "lblValReceptacleType"
        Me.lblValReceptacleType.Size = New System.Drawing.Size(75, 20)
        Me.lblValReceptacleType.TabIndex = 129
        Me.lblValReceptacleType.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblReceptacleType
        '
        Me.lblReceptacleType.BackColor = System.Drawing.Color.DimGray
        Me.lblReceptacleType.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblReceptacleType.ForeColor = System.Drawing.Color.White
        Me.lblReceptacleType.Location = New System.Drawing.Point(20, 262)
        Me.lblReceptacleType.Name = "lblReceptacleType"
        Me.lblReceptacleType.Size = New System.Drawing.Size(96, 20)
        Me.lblReceptacleType.TabIndex = 128
        Me.lblReceptacleType.Text = "Receptacle Type"
        Me.lblReceptacleType.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblValSoftVer
        '
        Me.lblValSoftVer.BackColor = System.Drawing.Color.Silver
        Me.lblValSoftVer.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblValSoftVer.Location = New System.Drawing.Point(116, 242)
        Me.lblValSoftVer.Name = "lblValSoftVer"
        Me.lblValSoftVer.Size = New System.Drawing.Size(75, 20)
        Me.lblValSoftVer.TabIndex = 127
        Me.lblValSoftVer.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSoftVer
        '
        Me.lblSoftVer.BackColor = System.Drawing.Color.DimGray
        Me.lblSoftVer.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSoftVer.ForeColor = System.Drawing.Color.White
        Me.lblSoftVer.Location = New System.Drawing.Point(20, 242)
        Me.lblSoftVer.Name = "lblSoftVer"
        Me.lblSoftVer.Size = New System.Drawing.Size(96, 20)
        Me.lblSoftVer.TabIndex = 126
        Me.lblSoftVer.Text = "Soft Version"
        Me.lblSoftVer.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblValProtocolID
        '
        Me.lblValProtocolID.BackColor = System.Drawing.Color.Silver
        Me.lblValProtocolID.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblValProtocolID.Location = New System.Drawing.Point(116, 222)
        Me.lblValProtocolID.Name = "lblValProtocolID"
        Me.lblValProtocolID.Size = New System.Drawing.Size(75, 20)
        Me.lblValProtocolID.TabIndex = 125
        Me.lblValProtocolID.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblProtocolID
        '
        Me.lblProtocolID.BackColor = System.Drawing.Color.DimGray
        Me.lblProtocolID.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblProtocolID.ForeColor = System.Drawing.Color.White
        Me.lblProtocolID.Location = New System.Drawing.Point(20, 222)
        Me.lblProtocolID.Name = "lblProtocolID"
        Me.lblProtocolID.Size = New System.Drawing.Size(96, 20)
        Me.lblProtocolID.TabIndex = 124
        Me.lblProtocolID.Text = "Protocol ID"
        Me.lblProtocolID.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label24
        '
        Me.Label24.BackColor = System.Drawing.Color.Fuchsia
        Me.Label24.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label24.ForeColor = System.Drawing.Color.White
        Me.Label24.Location = New System.Drawing.Point(20, 94)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(133, 20)
        Me.Label24.TabIndex = 109
        Me.Label24.Text = "Temperature"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.CornflowerBlue
        Me.Label19.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label19.ForeColor = System.Drawing.Color.White
        Me.Label19.Location = New System.Drawing.Point(20, 15)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(133, 20)
        Me.Label19.TabIndex = 106
        Me.Label19.Text = "Pressure"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ViewTimer
        '
        Me.ViewTimer.Interval = 500
        '
        'segWatchDog
        '
        Me.segWatchDog.ArrayCount = 4
        Me.segWatchDog.BackColor = System.Drawing.Color.Gray
        Me.segWatchDog.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.segWatchDog.ColorBackground = System.Drawing.Color.Black
        Me.segWatchDog.ColorDark = System.Drawing.Color.Black
        Me.segWatchDog.ColorLight = System.Drawing.Color.Yellow
        Me.segWatchDog.DecimalShow = True
        Me.segWatchDog.ElementPadding = New System.Windows.Forms.Padding(2, 2, 3, 2)
        Me.segWatchDog.ElementWidth = 10
        Me.segWatchDog.ItalicFactor = 0.0!
        Me.segWatchDog.Location = New System.Drawing.Point(292, 34)
        Me.segWatchDog.Name = "segWatchDog"
        Me.segWatchDog.Size = New System.Drawing.Size(65, 33)
        Me.segWatchDog.TabIndex = 184
        Me.segWatchDog.TabStop = False
        Me.segWatchDog.Value = Nothing
        '
        'segMeasuredValue
        '
        Me.segMeasuredValue.ArrayCount = 4
        Me.segMeasuredValue.BackColor = System.Drawing.Color.Gray
        Me.segMeasuredValue.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.segMeasuredValue.ColorBackground = System.Drawing.Color.Black
        Me.segMeasuredValue.ColorDark = System.Drawing.Color.Black
        Me.segMeasuredValue.ColorLight = System.Drawing.Color.Yellow
        Me.segMeasuredValue.DecimalShow = True
        Me.segMeasuredValue.ElementPadding = New System.Windows.Forms.Padding(2, 2, 3, 2)
        Me.segMeasuredValue.ElementWidth = 10
        Me.segMeasuredValue.ItalicFactor = 0.0!
        Me.segMeasuredValue.Location = New System.Drawing.Point(94, 35)
        Me.segMeasuredValue.Name = "segMeasuredValue"
        Me.segMeasuredValue.Size = New System.Drawing.Size(65, 33)
        Me.segMeasuredValue.TabIndex = 183
        Me.segMeasuredValue.TabStop = False
        Me.segMeasuredValue.Value = Nothing
        '
        'segLogCount
        '
        Me.segLogCount.ArrayCount = 5
        Me.segLogCount.BackColor = System.Drawing.Color.Gray
        Me.segLogCount.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.segLogCount.ColorBackground = System.Drawing.Color.Black
        Me.segLogCount.ColorDark = System.Drawing.Color.Black
        Me.segLogCount.ColorLight = System.Drawing.Color.Yellow
        Me.segLogCount.DecimalShow = True
        Me.segLogCount.ElementPadding = New System.Windows.Forms.Padding(3, 3, 4, 3)
        Me.segLogCount.ElementWidth = 10
        Me.segLogCount.ItalicFactor = 0.0!
        Me.segLogCount.Location = New System.Drawing.Point(478, 61)
        Me.segLogCount.Name = "segLogCount"
        Me.segLogCount.Size = New System.Drawing.Size(106, 33)
        Me.segLogCount.TabIndex = 182
        Me.segLogCount.TabStop = False
        Me.segLogCount.Value = Nothing
        '
        'SegPress
        '
        Me.SegPress.ArrayCount = 5
        Me.SegPress.BackColor = System.Drawing.Color.Gray
        Me.SegPress.ColorBackground = System.Drawing.Color.Black
        Me.SegPress.ColorDark = System.Drawing.Color.Black
        Me.SegPress.ColorLight = System.Drawing.Color.CornflowerBlue
        Me.SegPress.DecimalShow = True
        Me.SegPress.ElementPadding = New System.Windows.Forms.Padding(3, 3, 4, 3)
        Me.SegPress.ElementWidth = 10
        Me.SegPress.ItalicFactor = 0.0!
        Me.SegPress.Location = New System.Drawing.Point(20, 35)
        Me.SegPress.Name = "SegPress"
        Me.SegPress.Size = New System.Drawing.Size(133, 43)
        Me.SegPress.TabIndex = 191
        Me.SegPress.TabStop = False
        Me.SegPress.Value = "0.0"
        '
        'SegTempK
        '
        Me.SegTempK.ArrayCount = 5
        Me.SegTempK.BackColor = System.Drawing.Color.Gray
        Me.SegTempK.ColorBackground = System.Drawing.Color.Black
        Me.SegTempK.ColorDark = System.Drawing.Color.Black
        Me.SegTempK.ColorLight = System.Drawing.Color.Magenta
        Me.SegTempK.DecimalShow = True
        Me.SegTempK.ElementPadding = New System.Windows.Forms.Padding(3, 3, 4, 3)
        Me.SegTempK.ElementWidth = 10
        Me.SegTempK.ItalicFactor = 0.0!
        Me.SegTempK.Location = New System.Drawing.Point(20, 114)
        Me.SegTempK.Name = "SegTempK"
        Me.SegTempK.Size = New System.Drawing.Size(133, 43)
        Me.SegTempK.TabIndex = 190
        Me.SegTempK.TabStop = False
        Me.SegTempK.Value = "0.0"
        '
        'segTemp
        '
        Me.segTemp.ArrayCount = 5
        Me.segTemp.BackColor = System.Drawing.Color.Gray
        Me.segTemp.ColorBackground = System.Drawing.Color.Black
        Me.segTemp.ColorDark = System.Drawing.Color.Black
        Me.segTemp.ColorLight = System.Drawing.Color.Magenta
        Me.segTemp.DecimalShow = True
        Me.segTemp.ElementPadding = New System.Windows.Forms.Padding(3, 3, 4, 3)
        Me.segTemp.ElementWidth = 10
        Me.segTemp.ItalicFactor = 0.0!
        Me.segTemp.Location = New System.Drawing.Point(20, 167)
        Me.segTemp.Name = "segTemp"
        Me.segTemp.Size = New System.Drawing.Size(133, 43)
        Me.segTemp.TabIndex = 188
        Me.segTemp.TabStop = False
        Me.segTemp.Value = "0.0"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Gray
        Me.ClientSize = New System.Drawing.Size(1008, 726)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "車輌通信"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.PerformLayout()
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        Me.SplitContainer2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Address.ResumeLayout(False)
        Me.Address.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
