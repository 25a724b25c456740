<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FalconControl
    Inherits System.Windows.Forms.UserControl

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.labName = New System.Windows.Forms.Label()
        Me.nudDUAL = New System.Windows.Forms.NumericUpDown()
        Me.nudEXPO = New System.Windows.Forms.NumericUpDown()
        Me.nudEPL = New System.Windows.Forms.NumericUpDown()
        Me.nudEPH = New System.Windows.Forms.NumericUpDown()
        Me.nudTRIM = New System.Windows.Forms.NumericUpDown()
        Me.barVal = New System.Windows.Forms.ProgressBar()
        Me.cbeREV = New System.Windows.Forms.CheckBox()
        CType(Me.nudDUAL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudEXPO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudEPL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudEPH, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudTRIM, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'labName
        '
        Me.labName.AutoSize = True
        Me.labName.BackColor = System.Drawing.Color.Transparent
        Me.labName.ForeColor = System.Drawing.Color.White
        Me.labName.Location = New System.Drawing.Point(0, 5)
        Me.labName.Name = "labName"
        Me.labName.TabIndex = 0
        '
        'nudDUAL
        '
        Me.nudDUAL.BackColor = System.Drawing.Color.FromArgb(CType(CType(20, Byte), Integer), CType(CType(20, Byte), Integer), CType(CType(20, Byte), Integer))
        Me.nudDUAL.ForeColor = System.Drawing.Color.White
        Me.nudDUAL.Location = New System.Drawing.Point(65, 2)
        Me.nudDUAL.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.nudDUAL.Name = "nudDUAL"
        Me.nudDUAL.Size = New System.Drawing.Size(50, 20)
        Me.nudDUAL.TabIndex = 1
        '
        'nudEXPO
        '
        Me.nudEXPO.BackColor = System.Drawing.Color.FromArgb(CType(CType(20, Byte), Integer), CType(CType(20, Byte), Integer), CType(CType(20, Byte), Integer))
        Me.nudEXPO.ForeColor = System.Drawing.Color.White
        Me.nudEXPO.Location = New System.Drawing.Point(128, 2)
        Me.nudEXPO.Maximum = New Decimal(New Integer() {127, 0, 0, 0})
        Me.nudEXPO.Minimum = New Decimal(New Integer() {128, 0, 0, -2147483648})
        Me.nudEXPO.Name = "nudEXPO"
        Me.nudEXPO.Size = New System.Drawing.Size(50, 20)
        Me.nudEXPO.TabIndex = 2
        '
        'barVal
        '
        Me.barVal.Location = New System.Drawing.Point(190, 4)
        Me.barVal.Maximum = 1000
        Me.barVal.Name = "barVal"
        Me.barVal.Size = New System.Drawing.Size(190, 16)
        Me.barVal.TabIndex = 3
        '
        'nudEPL
        '
        Me.nudEPL.BackColor = System.Drawing.Color.FromArgb(CType(CType(20, Byte), Integer), CType(CType(20, Byte), Integer), CType(CType(20, Byte), Integer))
        Me.nudEPL.ForeColor = System.Drawing.Color.White
        Me.nudEPL.Location = New System.Drawing.Point(400, 2)
        Me.nudEPL.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.nudEPL.Name = "nudEPL"
        Me.nudEPL.Size = New System.Drawing.Size(50, 20)
        Me.nudEPL.TabIndex = 4
        '
        'nudEPH
        '
        Me.nudEPH.BackColor = System.Drawing.Color.FromArgb(CType(CType(20, Byte), Integer), CType(CType(20, Byte), Integer), CType(CType(20, Byte), Integer))
        Me.nudEPH.ForeColor = System.Drawing.Color.White
        Me.nudEPH.Location = New System.Drawing.Point(462, 2)
        Me.nudEPH.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.nudEPH.Name = "nudEPH"
        Me.nudEPH.Size = New System.Drawing.Size(50, 20)
        Me.nudEPH.TabIndex = 5
        '
        'nudTRIM
        '
        Me.nudTRIM.BackColor = System.Drawing.Color.FromArgb(CType(CType(20, Byte), Integer), CType(CType(20, Byte), Integer), CType(CType(20, Byte), Integer))
        Me.nudTRIM.ForeColor = System.Drawing.Color.White
        Me.nudTRIM.Location = New System.Drawing.Point(524, 2)
        Me.nudTRIM.Maximum = New Decimal(New Integer() {127, 0, 0, 0})
        Me.nudTRIM.Minimum = New Decimal(New Integer() {128, 0, 0, -2147483648})
        Me.nudTRIM.Name = "nudTRIM"
        Me.nudTRIM.Size = New System.Drawing.Size(50, 20)
        Me.nudTRIM.TabIndex = 6
        '
        'cbeREV
        '
        Me.cbeREV.AutoSize = True
        Me.cbeREV.BackColor = System.Drawing.Color.Transparent
        Me.cbeREV.Location = New System.Drawing.Point(582, 5)
        Me.cbeREV.Name = "cbeREV"
        Me.cbeREV.Size = New System.Drawing.Size(15, 14)
        Me.cbeREV.TabIndex = 7
        '
        'FalconControl
        '
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.labName)
        Me.Controls.Add(Me.nudDUAL)
        Me.Controls.Add(Me.nudEXPO)
        Me.Controls.Add(Me.barVal)
        Me.Controls.Add(Me.nudEPL)
        Me.Controls.Add(Me.nudEPH)
        Me.Controls.Add(Me.nudTRIM)
        Me.Controls.Add(Me.cbeREV)
        Me.Name = "FalconControl"
        Me.Size = New System.Drawing.Size(610, 25)
        CType(Me.nudDUAL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudEXPO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudEPL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudEPH, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudTRIM, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents labName As System.Windows.Forms.Label
    Friend WithEvents nudDUAL As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudEXPO As System.Windows.Forms.NumericUpDown
    Friend WithEvents barVal As System.Windows.Forms.ProgressBar
    Friend WithEvents nudEPL As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudEPH As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudTRIM As System.Windows.Forms.NumericUpDown
    Friend WithEvents cbeREV As System.Windows.Forms.CheckBox

End Class
