<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cbSerialPort = New System.Windows.Forms.ComboBox()
        Me.btnSerialPortConnect = New MWGUIControl.MyButton()
        Me.btnReadSettings = New MWGUIControl.MyButton()
        Me.btnWriteSettings = New MWGUIControl.MyButton()
        Me.btnLoadDefault = New MWGUIControl.MyButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnCalibration = New MWGUIControl.MyButton()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.labPacketSend = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.labPacketReceiv = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel5 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.labPacketCrc = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.nudMIN_VBAT = New System.Windows.Forms.NumericUpDown()
        Me.labBat = New System.Windows.Forms.Label()
        Me.LampBat = New MWGUIControl.Lamp()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.LampCal = New MWGUIControl.Lamp()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.nudID2 = New System.Windows.Forms.NumericUpDown()
        Me.nudID1 = New System.Windows.Forms.NumericUpDown()
        Me.nudID0 = New System.Windows.Forms.NumericUpDown()
        Me.TimerRefresh = New System.Windows.Forms.Timer(Me.components)
        Me.bkgWorker = New System.ComponentModel.BackgroundWorker()
        Me.StatusStrip1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.nudMIN_VBAT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudID2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudID1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudID0, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "ComPort"
        '
        'cbSerialPort
        '
        Me.cbSerialPort.BackColor = System.Drawing.Color.FromArgb(CType(CType(20, Byte), Integer), CType(CType(20, Byte), Integer), CType(CType(20, Byte), Integer))
        Me.cbSerialPort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbSerialPort.ForeColor = System.Drawing.Color.White
        Me.cbSerialPort.FormattingEnabled = True
        Me.cbSerialPort.Location = New System.Drawing.Point(69, 12)
        Me.cbSerialPort.Name = "cbSerialPort"
        Me.cbSerialPort.Size = New System.Drawing.Size(95, 21)
        Me.cbSerialPort.TabIndex = 1
        '
        'btnSerialPortConnect
        '
        Me.btnSerialPortConnect.Location = New System.Drawing.Point(170, 12)
        Me.btnSerialPortConnect.Name = "btnSerialPortConnect"
        Me.btnSerialPortConnect.Size = New System.Drawing.Size(90, 23)
        Me.btnSerialPortConnect.TabIndex = 2
        Me.btnSerialPortConnect.Text = "Connect"
        Me.btnSerialPortConnect.UseVisualStyleBackColor = True
        '
        'btnReadSettings
        '
        Me.btnReadSettings.Enabled = False
        Me.btnReadSettings.Location = New System.Drawing.Point(266, 12)
        Me.btnReadSettings.Name = "btnReadSettings"
        Me.btnReadSettings.Size = New System.Drawing.Size(90, 23)
        Me.btnReadSettings.TabIndex = 3
        Me.btnReadSettings.Text = "Read Settings"
        Me.btnReadSettings.UseVisualStyleBackColor = True
        '
        'btnWriteSettings
        '
        Me.btnWriteSettings.Enabled = False
        Me.btnWriteSettings.Location = New System.Drawing.Point(362, 12)
        Me.btnWriteSettings.Name = "btnWriteSettings"
        Me.btnWriteSettings.Size = New System.Drawing.Size(90, 23)
        Me.btnWriteSettings.TabIndex = 4
        Me.btnWriteSettings.Text = " Write Settings"
        Me.btnWriteSettings.UseVisualStyleBackColor = True
        '
        'btnLoadDefault
        '
        Me.btnLoadDefault.Enabled = False
        Me.btnLoadDefault.Location = New System.Drawing.Point(458, 12)
        Me.btnLoadDefault.Name = "btnLoadDefault"
        Me.btnLoadDefault.Size = New System.Drawing.Size(90, 23)
        Me.btnLoadDefault.TabIndex = 5
        Me.btnLoadDefault.Text = "Load Defaults"
        Me.btnLoadDefault.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackgroundImage = My.Resources.Resources.bgdark
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Location = New System.Drawing.Point(15, 41)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(629, 143)
        Me.Panel1.TabIndex = 6
        '
        'btnCalibration
        '
        Me.btnCalibration.Enabled = False
        Me.btnCalibration.Location = New System.Drawing.Point(554, 12)
        Me.btnCalibration.Name = "btnCalibration"
        Me.btnCalibration.Size = New System.Drawing.Size(90, 23)
        Me.btnCalibration.TabIndex = 7
        Me.btnCalibration.Text = "Calibration"
        Me.btnCalibration.UseVisualStyleBackColor = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.BackgroundImage = My.Resources.Resources.bg
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.labPacketSend, Me.ToolStripStatusLabel3, Me.labPacketReceiv, Me.ToolStripStatusLabel5, Me.labPacketCrc, Me.ToolStripStatusLabel2})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 262)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(658, 22)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 8
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.BackColor = System.Drawing.Color.Transparent
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(84, 17)
        Me.ToolStripStatusLabel1.Text = "Packet's sent : "
        '
        'labPacketSend
        '
        Me.labPacketSend.AutoSize = False
        Me.labPacketSend.BackColor = System.Drawing.Color.Transparent
        Me.labPacketSend.Name = "labPacketSend"
        Me.labPacketSend.Size = New System.Drawing.Size(70, 17)
        Me.labPacketSend.Text = "0"
        Me.labPacketSend.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStripStatusLabel3
        '
        Me.ToolStripStatusLabel3.BackColor = System.Drawing.Color.Transparent
        Me.ToolStripStatusLabel3.Name = "ToolStripStatusLabel3"
        Me.ToolStripStatusLabel3.Size = New System.Drawing.Size(106, 17)
        Me.ToolStripStatusLabel3.Text = "Packet's received : "
        '
        'labPacketReceiv
        '
        Me.labPacketReceiv.AutoSize = False
        Me.labPacketReceiv.BackColor = System.Drawing.Color.Transparent
        Me.labPacketReceiv.Name = "labPacketReceiv"
        Me.labPacketReceiv.Size = New System.Drawing.Size(70, 17)
        Me.labPacketReceiv.Text = "0"
        Me.labPacketReceiv.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStripStatusLabel5
        '
        Me.ToolStripStatusLabel5.BackColor = System.Drawing.Color.Transparent
        Me.ToolStripStatusLabel5.Name = "ToolStripStatusLabel5"
        Me.ToolStripStatusLabel5.Size = New System.Drawing.Size(105, 17)
        Me.ToolStripStatusLabel5.Text = "Packet CRC error : "
        '
        'labPacketCrc
        '
        Me.labPacketCrc.AutoSize = False
        Me.labPacketCrc.BackColor = System.Drawing.Color.Transparent
        Me.labPacketCrc.Name = "labPacketCrc"
        Me.labPacketCrc.Size = New System.Drawing.Size(70, 17)
        Me.labPacketCrc.Text = "0"
        Me.labPacketCrc.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.BackColor = System.Drawing.Color.Transparent
        Me.ToolStripStatusLabel2.IsLink = True
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(112, 17)
        Me.ToolStripStatusLabel2.Text = "Welnodor"
        '
        'Panel2
        '
        Me.Panel2.BackgroundImage = My.Resources.Resources.bgdark
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.Label7)
        Me.Panel2.Controls.Add(Me.nudMIN_VBAT)
        Me.Panel2.Controls.Add(Me.labBat)
        Me.Panel2.Controls.Add(Me.LampBat)
        Me.Panel2.Controls.Add(Me.Label6)
        Me.Panel2.Controls.Add(Me.LampCal)
        Me.Panel2.Controls.Add(Me.Label5)
        Me.Panel2.Controls.Add(Me.Label4)
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Controls.Add(Me.nudID2)
        Me.Panel2.Controls.Add(Me.nudID1)
        Me.Panel2.Controls.Add(Me.nudID0)
        Me.Panel2.Location = New System.Drawing.Point(15, 190)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(629, 59)
        Me.Panel2.TabIndex = 9
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.White
        Me.Label7.Location = New System.Drawing.Point(249, 2)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(63, 15)
        Me.Label7.TabIndex = 15
        Me.Label7.Text = "MIN VBAT"
        '
        'nudMIN_VBAT
        '
        Me.nudMIN_VBAT.BackColor = System.Drawing.Color.FromArgb(CType(CType(20, Byte), Integer), CType(CType(20, Byte), Integer), CType(CType(20, Byte), Integer))
        Me.nudMIN_VBAT.DecimalPlaces = 1
        Me.nudMIN_VBAT.ForeColor = System.Drawing.Color.White
        Me.nudMIN_VBAT.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudMIN_VBAT.Location = New System.Drawing.Point(250, 20)
        Me.nudMIN_VBAT.Maximum = New Decimal(New Integer() {112, 0, 0, 65536})
        Me.nudMIN_VBAT.Minimum = New Decimal(New Integer() {60, 0, 0, 65536})
        Me.nudMIN_VBAT.Name = "nudMIN_VBAT"
        Me.nudMIN_VBAT.Size = New System.Drawing.Size(60, 20)
        Me.nudMIN_VBAT.TabIndex = 14
        Me.nudMIN_VBAT.Value = New Decimal(New Integer() {60, 0, 0, 65536})
        '
        'labBat
        '
        Me.labBat.AutoSize = True
        Me.labBat.BackColor = System.Drawing.Color.Transparent
        Me.labBat.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labBat.ForeColor = System.Drawing.Color.White
        Me.labBat.Location = New System.Drawing.Point(445, 21)
        Me.labBat.Name = "labBat"
        Me.labBat.Size = New System.Drawing.Size(70, 15)
        Me.labBat.TabIndex = 13
        Me.labBat.Text = "0.0 volts"
        '
        'LampBat
        '
        Me.LampBat.IndicatorColor = True
        Me.LampBat.Location = New System.Drawing.Point(559, 14)
        Me.LampBat.Name = "LampBat"
        Me.LampBat.Size = New System.Drawing.Size(65, 17)
        Me.LampBat.status = True
        Me.LampBat.TabIndex = 12
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.White
        Me.Label6.Location = New System.Drawing.Point(322, 21)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(133, 15)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Battery Voltage : "
        '
        'LampCal
        '
        Me.LampCal.IndicatorColor = True
        Me.LampCal.Location = New System.Drawing.Point(559, 37)
        Me.LampCal.Name = "LampCal"
        Me.LampCal.Size = New System.Drawing.Size(65, 17)
        Me.LampCal.status = True
        Me.LampCal.TabIndex = 10
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.White
        Me.Label5.Location = New System.Drawing.Point(172, 2)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(35, 15)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "ID 2"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(114, 2)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(35, 15)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "ID 1"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(56, 2)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(35, 15)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "ID 0"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(5, 21)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(42, 15)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "ID TX"
        '
        'nudID2
        '
        Me.nudID2.BackColor = System.Drawing.Color.FromArgb(CType(CType(20, Byte), Integer), CType(CType(20, Byte), Integer), CType(CType(20, Byte), Integer))
        Me.nudID2.ForeColor = System.Drawing.Color.White
        Me.nudID2.Location = New System.Drawing.Point(169, 20)
        Me.nudID2.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.nudID2.Name = "nudID2"
        Me.nudID2.Size = New System.Drawing.Size(52, 20)
        Me.nudID2.TabIndex = 2
        '
        'nudID1
        '
        Me.nudID1.BackColor = System.Drawing.Color.FromArgb(CType(CType(20, Byte), Integer), CType(CType(20, Byte), Integer), CType(CType(20, Byte), Integer))
        Me.nudID1.ForeColor = System.Drawing.Color.White
        Me.nudID1.Location = New System.Drawing.Point(111, 20)
        Me.nudID1.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.nudID1.Name = "nudID1"
        Me.nudID1.Size = New System.Drawing.Size(52, 20)
        Me.nudID1.TabIndex = 1
        '
        'nudID0
        '
        Me.nudID0.BackColor = System.Drawing.Color.FromArgb(CType(CType(20, Byte), Integer), CType(CType(20, Byte), Integer), CType(CType(20, Byte), Integer))
        Me.nudID0.ForeColor = System.Drawing.Color.White
        Me.nudID0.Location = New System.Drawing.Point(53, 20)
        Me.nudID0.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.nudID0.Name = "nudID0"
        Me.nudID0.Size = New System.Drawing.Size(52, 20)
        Me.nudID0.TabIndex = 0
        '
        'bkgWorker
        '
        Me.bkgWorker.WorkerSupportsCancellation = True
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(20, Byte), Integer), CType(CType(20, Byte), Integer), CType(CType(20, Byte), Integer))
        Me.BackgroundImage = My.Resources.Resources.bgdark
        Me.ClientSize = New System.Drawing.Size(658, 284)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.cbSerialPort)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btnCalibration)
        Me.Controls.Add(Me.btnSerialPortConnect)
        Me.Controls.Add(Me.btnLoadDefault)
        Me.Controls.Add(Me.btnReadSettings)
        Me.Controls.Add(Me.btnWriteSettings)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FalconRC 4X"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.nudMIN_VBAT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudID2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudID1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudID0, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cbSerialPort As System.Windows.Forms.ComboBox
    Friend WithEvents btnSerialPortConnect As MWGUIControl.MyButton
    Friend WithEvents btnReadSettings As MWGUIControl.MyButton
    Friend WithEvents btnWriteSettings As MWGUIControl.MyButton
    Friend WithEvents btnLoadDefault As MWGUIControl.MyButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnCalibration As MWGUIControl.MyButton
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents nudID0 As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudID2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudID1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents LampCal As MWGUIControl.Lamp
    Friend WithEvents labPacketSend As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents labPacketReceiv As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel5 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents labPacketCrc As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents LampBat As MWGUIControl.Lamp
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents labBat As System.Windows.Forms.Label
    Friend WithEvents TimerRefresh As System.Windows.Forms.Timer
    Friend WithEvents bkgWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents nudMIN_VBAT As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel

End Class
