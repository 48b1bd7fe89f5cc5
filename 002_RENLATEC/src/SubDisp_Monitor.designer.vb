<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SubDisp_Monitor
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SubDisp_Monitor))
        Me.Lbl_PV1 = New System.Windows.Forms.Label()
        Me.Lbl_PV2 = New System.Windows.Forms.Label()
        Me.Lbl_IN1 = New System.Windows.Forms.Label()
        Me.Lbl_IN2 = New System.Windows.Forms.Label()
        Me.Btn_ONOFF = New System.Windows.Forms.Button()
        Me.Lbl_Type2 = New System.Windows.Forms.Label()
        Me.Lbl_Type1 = New System.Windows.Forms.Label()
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.OS_A2 = New Microsoft.VisualBasic.PowerPacks.OvalShape()
        Me.OS_A1 = New Microsoft.VisualBasic.PowerPacks.OvalShape()
        Me.OS1 = New Microsoft.VisualBasic.PowerPacks.OvalShape()
        Me.Btn_OK = New System.Windows.Forms.Button()
        Me.Timer_Koshin = New System.Windows.Forms.Timer(Me.components)
        Me.Lbl_ALM2_1 = New System.Windows.Forms.Label()
        Me.Lbl_ALM1_1 = New System.Windows.Forms.Label()
        Me.Btn_Manual = New System.Windows.Forms.Button()
        Me.Lbl_MV1 = New System.Windows.Forms.Label()
        Me.Lbl_MV2 = New System.Windows.Forms.Label()
        Me.Lbl_OUT1 = New System.Windows.Forms.Label()
        Me.Lbl_OUT2 = New System.Windows.Forms.Label()
        Me.nudMV2 = New System.Windows.Forms.NumericUpDown()
        Me.nudMV1 = New System.Windows.Forms.NumericUpDown()
        Me.pnl_MV1 = New System.Windows.Forms.Panel()
        Me.rb_MV1_001 = New System.Windows.Forms.RadioButton()
        Me.rb_MB1_010 = New System.Windows.Forms.RadioButton()
        Me.rb_MV1_100 = New System.Windows.Forms.RadioButton()
        Me.pnlMV2 = New System.Windows.Forms.Panel()
        Me.rb_MV2_001 = New System.Windows.Forms.RadioButton()
        Me.rb_MV2_010 = New System.Windows.Forms.RadioButton()
        Me.rb_MV2_100 = New System.Windows.Forms.RadioButton()
        Me.plOutput = New System.Windows.Forms.Panel()
        Me.plAlarm = New System.Windows.Forms.Panel()
        Me.lbl_A2 = New System.Windows.Forms.Label()
        Me.lbl_A1 = New System.Windows.Forms.Label()
        Me.pl_A3_A4 = New System.Windows.Forms.Panel()
        Me.lbl_A4 = New System.Windows.Forms.Label()
        Me.lbl_A3 = New System.Windows.Forms.Label()
        Me.ShapeContainer3 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.OS_Alm4 = New Microsoft.VisualBasic.PowerPacks.OvalShape()
        Me.OS_Alm3 = New Microsoft.VisualBasic.PowerPacks.OvalShape()
        Me.ShapeContainer2 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.OS_Alm2 = New Microsoft.VisualBasic.PowerPacks.OvalShape()
        Me.OS_Alm1 = New Microsoft.VisualBasic.PowerPacks.OvalShape()
        Me.plPalse = New System.Windows.Forms.Panel()
        Me.BtPalse15 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.BtPalse17 = New System.Windows.Forms.Button()
        Me.BtPalse16 = New System.Windows.Forms.Button()
        Me.BtPalse14 = New System.Windows.Forms.Button()
        Me.BtPalse13 = New System.Windows.Forms.Button()
        Me.BtPalse12 = New System.Windows.Forms.Button()
        Me.BtPalse11 = New System.Windows.Forms.Button()
        Me.BtPalse10 = New System.Windows.Forms.Button()
        Me.BtPalse9 = New System.Windows.Forms.Button()
        Me.BtPalse8 = New System.Windows.Forms.Button()
        Me.BtPalse7 = New System.Windows.Forms.Button()
        Me.BtPalse6 = New System.Windows.Forms.Button()
        Me.BtPalse5 = New System.Windows.Forms.Button()
        Me.BtPalse4 = New System.Windows.Forms.Button()
        Me.BtPalse3 = New System.Windows.Forms.Button()
        Me.BtPalse2 = New System.Windows.Forms.Button()
        Me.BtPalse1 = New System.Windows.Forms.Button()
        Me.BtPalse0 = New System.Windows.Forms.Button()
        Me.mvTimer = New System.Windows.Forms.Timer(Me.components)
        CType(Me.nudMV2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudMV1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_MV1.SuspendLayout()
        Me.pnlMV2.SuspendLayout()
        Me.plOutput.SuspendLayout()
        Me.plAlarm.SuspendLayout()
        Me.pl_A3_A4.SuspendLayout()
        Me.plPalse.SuspendLayout()
        Me.SuspendLayout()
        '
        'Lbl_PV1
        '
        Me.Lbl_PV1.BackColor = System.Drawing.Color.White
        Me.Lbl_PV1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Lbl_PV1.Font = New System.Drawing.Font("MS UI Gothic", 27.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl_PV1.ForeColor = System.Drawing.Color.Fuchsia
        Me.Lbl_PV1.Location = New System.Drawing.Point(23, 27)
        Me.Lbl_PV1.Name = "Lbl_PV1"
        Me.Lbl_PV1.Size = New System.Drawing.Size(135, 54)
        Me.Lbl_PV1.TabIndex = 0
        Me.Lbl_PV1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Lbl_PV2
        '
        Me.Lbl_PV2.BackColor = System.Drawing.Color.White
        Me.Lbl_PV2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Lbl_PV2.Font = New System.Drawing.Font("MS UI Gothic", 27.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl_PV2.ForeColor = System.Drawing.Color.Fuchsia
        Me.Lbl_PV2.Location = New System.Drawing.Point(176, 27)
        Me.Lbl_PV2.Name = "Lbl_PV2"
        Me.Lbl_PV2.Size = New System.Drawing.Size(135, 54)
        Me.Lbl_PV2.TabIndex = 1
        Me.Lbl_PV2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Lbl_IN1
        '
        Me.Lbl_IN1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl_IN1.ForeColor = System.Drawing.Color.Fuchsia
        Me.Lbl_IN1.Location = New System.Drawing.Point(21, 8)
        Me.Lbl_IN1.Name = "Lbl_IN1"
        Me.Lbl_IN1.Size = New System.Drawing.Size(44, 19)
        Me.Lbl_IN1.TabIndex = 2
        Me.Lbl_IN1.Text = "IN1"
        Me.Lbl_IN1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Lbl_IN2
        '
        Me.Lbl_IN2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl_IN2.ForeColor = System.Drawing.Color.Fuchsia
        Me.Lbl_IN2.Location = New System.Drawing.Point(174, 8)
        Me.Lbl_IN2.Name = "Lbl_IN2"
        Me.Lbl_IN2.Size = New System.Drawing.Size(44, 19)
        Me.Lbl_IN2.TabIndex = 3
        Me.Lbl_IN2.Text = "IN2"
        Me.Lbl_IN2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Btn_ONOFF
        '
        Me.Btn_ONOFF.BackColor = System.Drawing.SystemColors.Control
        Me.Btn_ONOFF.Font = New System.Drawing.Font("MS UI Gothic", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Btn_ONOFF.Location = New System.Drawing.Point(358, 21)
        Me.Btn_ONOFF.Name = "Btn_ONOFF"
        Me.Btn_ONOFF.Size = New System.Drawing.Size(171, 54)
        Me.Btn_ONOFF.TabIndex = 10
        Me.Btn_ONOFF.Text = "Offline"
        Me.Btn_ONOFF.UseVisualStyleBackColor = False
        '
        'Lbl_Type2
        '
        Me.Lbl_Type2.BackColor = System.Drawing.Color.White
        Me.Lbl_Type2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Lbl_Type2.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl_Type2.ForeColor = System.Drawing.Color.Black
        Me.Lbl_Type2.Location = New System.Drawing.Point(317, 214)
        Me.Lbl_Type2.Name = "Lbl_Type2"
        Me.Lbl_Type2.Size = New System.Drawing.Size(255, 34)
        Me.Lbl_Type2.TabIndex = 11
        Me.Lbl_Type2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Lbl_Type1
        '
        Me.Lbl_Type1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl_Type1.Location = New System.Drawing.Point(317, 183)
        Me.Lbl_Type1.Name = "Lbl_Type1"
        Me.Lbl_Type1.Size = New System.Drawing.Size(264, 31)
        Me.Lbl_Type1.TabIndex = 12
        Me.Lbl_Type1.Text = "Connected model"
        Me.Lbl_Type1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.OS_A2, Me.OS_A1, Me.OS1})
        Me.ShapeContainer1.Size = New System.Drawing.Size(584, 262)
        Me.ShapeContainer1.TabIndex = 13
        Me.ShapeContainer1.TabStop = False
        '
        'OS_A2
        '
        Me.OS_A2.BackColor = System.Drawing.Color.White
        Me.OS_A2.BackStyle = Microsoft.VisualBasic.PowerPacks.BackStyle.Opaque
        Me.OS_A2.Location = New System.Drawing.Point(23, 214)
        Me.OS_A2.Name = "OS_A2"
        Me.OS_A2.Size = New System.Drawing.Size(18, 18)
        '
        'OS_A1
        '
        Me.OS_A1.BackColor = System.Drawing.Color.White
        Me.OS_A1.BackStyle = Microsoft.VisualBasic.PowerPacks.BackStyle.Opaque
        Me.OS_A1.Location = New System.Drawing.Point(23, 194)
        Me.OS_A1.Name = "OS_A1"
        Me.OS_A1.Size = New System.Drawing.Size(18, 18)
        '
        'OS1
        '
        Me.OS1.BackColor = System.Drawing.SystemColors.Control
        Me.OS1.BackStyle = Microsoft.VisualBasic.PowerPacks.BackStyle.Opaque
        Me.OS1.Location = New System.Drawing.Point(568, 1)
        Me.OS1.Name = "OS1"
        Me.OS1.Size = New System.Drawing.Size(14, 14)
        '
        'Btn_OK
        '
        Me.Btn_OK.BackColor = System.Drawing.SystemColors.Control
        Me.Btn_OK.Font = New System.Drawing.Font("MS UI Gothic", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Btn_OK.Location = New System.Drawing.Point(358, 130)
        Me.Btn_OK.Name = "Btn_OK"
        Me.Btn_OK.Size = New System.Drawing.Size(171, 54)
        Me.Btn_OK.TabIndex = 14
        Me.Btn_OK.Text = "Exit"
        Me.Btn_OK.UseVisualStyleBackColor = False
        '
        'Timer_Koshin
        '
        '
        'Lbl_ALM2_1
        '
        Me.Lbl_ALM2_1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl_ALM2_1.ForeColor = System.Drawing.Color.Red
        Me.Lbl_ALM2_1.Location = New System.Drawing.Point(49, 213)
        Me.Lbl_ALM2_1.Name = "Lbl_ALM2_1"
        Me.Lbl_ALM2_1.Size = New System.Drawing.Size(169, 20)
        Me.Lbl_ALM2_1.TabIndex = 16
        Me.Lbl_ALM2_1.Text = "ALARM2"
        Me.Lbl_ALM2_1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Lbl_ALM1_1
        '
        Me.Lbl_ALM1_1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl_ALM1_1.ForeColor = System.Drawing.Color.Red
        Me.Lbl_ALM1_1.Location = New System.Drawing.Point(49, 193)
        Me.Lbl_ALM1_1.Name = "Lbl_ALM1_1"
        Me.Lbl_ALM1_1.Size = New System.Drawing.Size(169, 20)
        Me.Lbl_ALM1_1.TabIndex = 15
        Me.Lbl_ALM1_1.Text = "ALARM1"
        Me.Lbl_ALM1_1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Btn_Manual
        '
        Me.Btn_Manual.BackColor = System.Drawing.SystemColors.Control
        Me.Btn_Manual.Font = New System.Drawing.Font("MS UI Gothic", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Btn_Manual.Location = New System.Drawing.Point(358, 76)
        Me.Btn_Manual.Name = "Btn_Manual"
        Me.Btn_Manual.Size = New System.Drawing.Size(171, 54)
        Me.Btn_Manual.TabIndex = 17
        Me.Btn_Manual.Text = "Auto"
        Me.Btn_Manual.UseVisualStyleBackColor = False
        Me.Btn_Manual.Visible = False
        '
        'Lbl_MV1
        '
        Me.Lbl_MV1.BackColor = System.Drawing.Color.White
        Me.Lbl_MV1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Lbl_MV1.Font = New System.Drawing.Font("MS UI Gothic", 27.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl_MV1.ForeColor = System.Drawing.Color.Green
        Me.Lbl_MV1.Location = New System.Drawing.Point(12, 22)
        Me.Lbl_MV1.Name = "Lbl_MV1"
        Me.Lbl_MV1.Size = New System.Drawing.Size(135, 54)
        Me.Lbl_MV1.TabIndex = 4
        Me.Lbl_MV1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Lbl_MV2
        '
        Me.Lbl_MV2.BackColor = System.Drawing.Color.White
        Me.Lbl_MV2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Lbl_MV2.Font = New System.Drawing.Font("MS UI Gothic", 27.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl_MV2.ForeColor = System.Drawing.Color.Green
        Me.Lbl_MV2.Location = New System.Drawing.Point(165, 22)
        Me.Lbl_MV2.Name = "Lbl_MV2"
        Me.Lbl_MV2.Size = New System.Drawing.Size(135, 54)
        Me.Lbl_MV2.TabIndex = 5
        Me.Lbl_MV2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Lbl_OUT1
        '
        Me.Lbl_OUT1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl_OUT1.ForeColor = System.Drawing.Color.Green
        Me.Lbl_OUT1.Location = New System.Drawing.Point(10, 3)
        Me.Lbl_OUT1.Name = "Lbl_OUT1"
        Me.Lbl_OUT1.Size = New System.Drawing.Size(44, 19)
        Me.Lbl_OUT1.TabIndex = 6
        Me.Lbl_OUT1.Text = "OUT1"
        Me.Lbl_OUT1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Lbl_OUT2
        '
        Me.Lbl_OUT2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl_OUT2.ForeColor = System.Drawing.Color.Green
        Me.Lbl_OUT2.Location = New System.Drawing.Point(163, 3)
        Me.Lbl_OUT2.Name = "Lbl_OUT2"
        Me.Lbl_OUT2.Size = New System.Drawing.Size(44, 19)
        Me.Lbl_OUT2.TabIndex = 7
        Me.Lbl_OUT2.Text = "OUT2"
        Me.Lbl_OUT2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'nudMV2
        '
        Me.nudMV2.DecimalPlaces = 1
        Me.nudMV2.Font = New System.Drawing.Font("MS UI Gothic", 27.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.nudMV2.ForeColor = System.Drawing.Color.Green
        Me.nudMV2.Location = New System.Drawing.Point(165, 43)
        Me.nudMV2.Maximum = New Decimal(New Integer() {110, 0, 0, 0})
        Me.nudMV2.Minimum = New Decimal(New Integer() {10, 0, 0, -2147483648})
        Me.nudMV2.Name = "nudMV2"
        Me.nudMV2.ReadOnly = True
        Me.nudMV2.Size = New System.Drawing.Size(135, 44)
        Me.nudMV2.TabIndex = 18
        Me.nudMV2.Tag = "0003"
        Me.nudMV2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudMV2.Visible = False
        '
        'nudMV1
        '
        Me.nudMV1.DecimalPlaces = 1
        Me.nudMV1.Font = New System.Drawing.Font("MS UI Gothic", 27.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.nudMV1.ForeColor = System.Drawing.Color.Green
        Me.nudMV1.Location = New System.Drawing.Point(12, 43)
        Me.nudMV1.Maximum = New Decimal(New Integer() {110, 0, 0, 0})
        Me.nudMV1.Minimum = New Decimal(New Integer() {10, 0, 0, -2147483648})
        Me.nudMV1.Name = "nudMV1"
        Me.nudMV1.ReadOnly = True
        Me.nudMV1.Size = New System.Drawing.Size(135, 44)
        Me.nudMV1.TabIndex = 19
        Me.nudMV1.Tag = "0002"
        Me.nudMV1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudMV1.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudMV1.Visible = False
        '
        'pnl_MV1
        '
        Me.pnl_MV1.Controls.Add(Me.rb_MV1_001)
        Me.pnl_MV1.Controls.Add(Me.rb_MB1_010)
        Me.pnl_MV1.Controls.Add(Me.rb_MV1_100)
        Me.pnl_MV1.Location = New System.Drawing.Point(13, 22)
        Me.pnl_MV1.Name = "pnl_MV1"
        Me.pnl_MV1.Size = New System.Drawing.Size(144, 21)
        Me.pnl_MV1.TabIndex = 20
        Me.pnl_MV1.Visible = False
        '
        'rb_MV1_001
        '
        Me.rb_MV1_001.AutoSize = True
        Me.rb_MV1_001.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rb_MV1_001.ForeColor = System.Drawing.Color.Green
        Me.rb_MV1_001.Location = New System.Drawing.Point(99, 2)
        Me.rb_MV1_001.Name = "rb_MV1_001"
        Me.rb_MV1_001.Size = New System.Drawing.Size(40, 16)
        Me.rb_MV1_001.TabIndex = 2
        Me.rb_MV1_001.Tag = "0.1"
        Me.rb_MV1_001.Text = "0.1"
        Me.rb_MV1_001.UseVisualStyleBackColor = True
        '
        'rb_MB1_010
        '
        Me.rb_MB1_010.AutoSize = True
        Me.rb_MB1_010.Checked = True
        Me.rb_MB1_010.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rb_MB1_010.ForeColor = System.Drawing.Color.Green
        Me.rb_MB1_010.Location = New System.Drawing.Point(53, 3)
        Me.rb_MB1_010.Name = "rb_MB1_010"
        Me.rb_MB1_010.Size = New System.Drawing.Size(40, 16)
        Me.rb_MB1_010.TabIndex = 1
        Me.rb_MB1_010.TabStop = True
        Me.rb_MB1_010.Tag = "1"
        Me.rb_MB1_010.Text = "1.0"
        Me.rb_MB1_010.UseVisualStyleBackColor = True
        '
        'rb_MV1_100
        '
        Me.rb_MV1_100.AutoSize = True
        Me.rb_MV1_100.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rb_MV1_100.ForeColor = System.Drawing.Color.Green
        Me.rb_MV1_100.Location = New System.Drawing.Point(0, 3)
        Me.rb_MV1_100.Name = "rb_MV1_100"
        Me.rb_MV1_100.Size = New System.Drawing.Size(47, 16)
        Me.rb_MV1_100.TabIndex = 0
        Me.rb_MV1_100.Tag = "10"
        Me.rb_MV1_100.Text = "10.0"
        Me.rb_MV1_100.UseVisualStyleBackColor = True
        '
        'pnlMV2
        '
        Me.pnlMV2.Controls.Add(Me.rb_MV2_001)
        Me.pnlMV2.Controls.Add(Me.rb_MV2_010)
        Me.pnlMV2.Controls.Add(Me.rb_MV2_100)
        Me.pnlMV2.Location = New System.Drawing.Point(165, 22)
        Me.pnlMV2.Name = "pnlMV2"
        Me.pnlMV2.Size = New System.Drawing.Size(135, 21)
        Me.pnlMV2.TabIndex = 21
        Me.pnlMV2.Visible = False
        '
        'rb_MV2_001
        '
        Me.rb_MV2_001.AutoSize = True
        Me.rb_MV2_001.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rb_MV2_001.ForeColor = System.Drawing.Color.Green
        Me.rb_MV2_001.Location = New System.Drawing.Point(99, 2)
        Me.rb_MV2_001.Name = "rb_MV2_001"
        Me.rb_MV2_001.Size = New System.Drawing.Size(40, 16)
        Me.rb_MV2_001.TabIndex = 2
        Me.rb_MV2_001.Tag = "0.1"
        Me.rb_MV2_001.Text = "0.1"
        Me.rb_MV2_001.UseVisualStyleBackColor = True
        '
        'rb_MV2_010
        '
        Me.rb_MV2_010.AutoSize = True
        Me.rb_MV2_010.Checked = True
        Me.rb_MV2_010.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rb_MV2_010.ForeColor = System.Drawing.Color.Green
        Me.rb_MV2_010.Location = New System.Drawing.Point(53, 3)
        Me.rb_MV2_010.Name = "rb_MV2_010"
        Me.rb_MV2_010.Size = New System.Drawing.Size(40, 16)
        Me.rb_MV2_010.TabIndex = 1
        Me.rb_MV2_010.TabStop = True
        Me.rb_MV2_010.Tag = "1"
        Me.rb_MV2_010.Text = "1.0"
        Me.rb_MV2_010.UseVisualStyleBackColor = True
        '
        'rb_MV2_100
        '
        Me.rb_MV2_100.AutoSize = True
        Me.rb_MV2_100.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rb_MV2_100.ForeColor = System.Drawing.Color.Green
        Me.rb_MV2_100.Location = New System.Drawing.Point(0, 3)
        Me.rb_MV2_100.Name = "rb_MV2_100"
        Me.rb_MV2_100.Size = New System.Drawing.Size(47, 16)
        Me.rb_MV2_100.TabIndex = 0
        Me.rb_MV2_100.Tag = "10"
        Me.rb_MV2_100.Text = "10.0"
        Me.rb_MV2_100.UseVisualStyleBackColor = True
        '
        'plOutput
        '
        Me.plOutput.Controls.Add(Me.pnlMV2)
        Me.plOutput.Controls.Add(Me.pnl_MV1)
        Me.plOutput.Controls.Add(Me.nudMV1)
        Me.plOutput.Controls.Add(Me.nudMV2)
        Me.plOutput.Controls.Add(Me.Lbl_OUT2)
        Me.plOutput.Controls.Add(Me.Lbl_OUT1)
        Me.plOutput.Controls.Add(Me.Lbl_MV2)
        Me.plOutput.Controls.Add(Me.Lbl_MV1)
        Me.plOutput.Location = New System.Drawing.Point(12, 93)
        Me.plOutput.Name = "plOutput"
        Me.plOutput.Size = New System.Drawing.Size(321, 95)
        Me.plOutput.TabIndex = 22
        '
        'plAlarm
        '
        Me.plAlarm.Controls.Add(Me.lbl_A2)
        Me.plAlarm.Controls.Add(Me.lbl_A1)
        Me.plAlarm.Controls.Add(Me.pl_A3_A4)
        Me.plAlarm.Controls.Add(Me.ShapeContainer2)
        Me.plAlarm.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.plAlarm.Location = New System.Drawing.Point(13, 93)
        Me.plAlarm.Name = "plAlarm"
        Me.plAlarm.Size = New System.Drawing.Size(320, 95)
        Me.plAlarm.TabIndex = 23
        '
        'lbl_A2
        '
        Me.lbl_A2.AutoSize = True
        Me.lbl_A2.ForeColor = System.Drawing.Color.Green
        Me.lbl_A2.Location = New System.Drawing.Point(102, 13)
        Me.lbl_A2.Name = "lbl_A2"
        Me.lbl_A2.Size = New System.Drawing.Size(37, 24)
        Me.lbl_A2.TabIndex = 2
        Me.lbl_A2.Text = "A2"
        '
        'lbl_A1
        '
        Me.lbl_A1.AutoSize = True
        Me.lbl_A1.ForeColor = System.Drawing.Color.Green
        Me.lbl_A1.Location = New System.Drawing.Point(22, 13)
        Me.lbl_A1.Name = "lbl_A1"
        Me.lbl_A1.Size = New System.Drawing.Size(37, 24)
        Me.lbl_A1.TabIndex = 1
        Me.lbl_A1.Text = "A1"
        '
        'pl_A3_A4
        '
        Me.pl_A3_A4.Controls.Add(Me.lbl_A4)
        Me.pl_A3_A4.Controls.Add(Me.lbl_A3)
        Me.pl_A3_A4.Controls.Add(Me.ShapeContainer3)
        Me.pl_A3_A4.Location = New System.Drawing.Point(163, 0)
        Me.pl_A3_A4.Name = "pl_A3_A4"
        Me.pl_A3_A4.Size = New System.Drawing.Size(157, 95)
        Me.pl_A3_A4.TabIndex = 0
        Me.pl_A3_A4.Visible = False
        '
        'lbl_A4
        '
        Me.lbl_A4.AutoSize = True
        Me.lbl_A4.ForeColor = System.Drawing.Color.Green
        Me.lbl_A4.Location = New System.Drawing.Point(99, 13)
        Me.lbl_A4.Name = "lbl_A4"
        Me.lbl_A4.Size = New System.Drawing.Size(37, 24)
        Me.lbl_A4.TabIndex = 4
        Me.lbl_A4.Text = "A4"
        '
        'lbl_A3
        '
        Me.lbl_A3.AutoSize = True
        Me.lbl_A3.ForeColor = System.Drawing.Color.Green
        Me.lbl_A3.Location = New System.Drawing.Point(24, 13)
        Me.lbl_A3.Name = "lbl_A3"
        Me.lbl_A3.Size = New System.Drawing.Size(37, 24)
        Me.lbl_A3.TabIndex = 3
        Me.lbl_A3.Text = "A3"
        '
        'ShapeContainer3
        '
        Me.ShapeContainer3.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer3.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer3.Name = "ShapeContainer3"
        Me.ShapeContainer3.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.OS_Alm4, Me.OS_Alm3})
        Me.ShapeContainer3.Size = New System.Drawing.Size(157, 95)
        Me.ShapeContainer3.TabIndex = 5
        Me.ShapeContainer3.TabStop = False
        '
        'OS_Alm4
        '
        Me.OS_Alm4.BackColor = System.Drawing.Color.White
        Me.OS_Alm4.BackStyle = Microsoft.VisualBasic.PowerPacks.BackStyle.Opaque
        Me.OS_Alm4.BorderColor = System.Drawing.Color.LightGray
        Me.OS_Alm4.Location = New System.Drawing.Point(99, 44)
        Me.OS_Alm4.Name = "OS_Alm4"
        Me.OS_Alm4.Size = New System.Drawing.Size(30, 31)
        Me.OS_Alm4.Tag = "3"
        '
        'OS_Alm3
        '
        Me.OS_Alm3.BackColor = System.Drawing.Color.White
        Me.OS_Alm3.BackStyle = Microsoft.VisualBasic.PowerPacks.BackStyle.Opaque
        Me.OS_Alm3.BorderColor = System.Drawing.Color.LightGray
        Me.OS_Alm3.Location = New System.Drawing.Point(24, 44)
        Me.OS_Alm3.Name = "OS_Alm3"
        Me.OS_Alm3.Size = New System.Drawing.Size(30, 31)
        Me.OS_Alm3.Tag = "2"
        '
        'ShapeContainer2
        '
        Me.ShapeContainer2.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer2.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer2.Name = "ShapeContainer2"
        Me.ShapeContainer2.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.OS_Alm2, Me.OS_Alm1})
        Me.ShapeContainer2.Size = New System.Drawing.Size(320, 95)
        Me.ShapeContainer2.TabIndex = 3
        Me.ShapeContainer2.TabStop = False
        '
        'OS_Alm2
        '
        Me.OS_Alm2.BackColor = System.Drawing.Color.White
        Me.OS_Alm2.BackStyle = Microsoft.VisualBasic.PowerPacks.BackStyle.Opaque
        Me.OS_Alm2.BorderColor = System.Drawing.Color.LightGray
        Me.OS_Alm2.Location = New System.Drawing.Point(102, 44)
        Me.OS_Alm2.Name = "OS_Alm2"
        Me.OS_Alm2.Size = New System.Drawing.Size(30, 31)
        Me.OS_Alm2.Tag = "1"
        '
        'OS_Alm1
        '
        Me.OS_Alm1.BackColor = System.Drawing.Color.White
        Me.OS_Alm1.BackStyle = Microsoft.VisualBasic.PowerPacks.BackStyle.Opaque
        Me.OS_Alm1.BorderColor = System.Drawing.Color.LightGray
        Me.OS_Alm1.FillGradientColor = System.Drawing.Color.Black
        Me.OS_Alm1.Location = New System.Drawing.Point(22, 44)
        Me.OS_Alm1.Name = "OS_Alm1"
        Me.OS_Alm1.Size = New System.Drawing.Size(30, 31)
        Me.OS_Alm1.Tag = "0"
        '
        'plPalse
        '
        Me.plPalse.Controls.Add(Me.BtPalse15)
        Me.plPalse.Controls.Add(Me.Label1)
        Me.plPalse.Controls.Add(Me.BtPalse17)
        Me.plPalse.Controls.Add(Me.BtPalse16)
        Me.plPalse.Controls.Add(Me.BtPalse14)
        Me.plPalse.Controls.Add(Me.BtPalse13)
        Me.plPalse.Controls.Add(Me.BtPalse12)
        Me.plPalse.Controls.Add(Me.BtPalse11)
        Me.plPalse.Controls.Add(Me.BtPalse10)
        Me.plPalse.Controls.Add(Me.BtPalse9)
        Me.plPalse.Controls.Add(Me.BtPalse8)
        Me.plPalse.Controls.Add(Me.BtPalse7)
        Me.plPalse.Controls.Add(Me.BtPalse6)
        Me.plPalse.Controls.Add(Me.BtPalse5)
        Me.plPalse.Controls.Add(Me.BtPalse4)
        Me.plPalse.Controls.Add(Me.BtPalse3)
        Me.plPalse.Controls.Add(Me.BtPalse2)
        Me.plPalse.Controls.Add(Me.BtPalse1)
        Me.plPalse.Controls.Add(Me.BtPalse0)
        Me.plPalse.Location = New System.Drawing.Point(13, 93)
        Me.plPalse.Name = "plPalse"
        Me.plPalse.Size = New System.Drawing.Size(320, 100)
        Me.plPalse.TabIndex = 24
        Me.plPalse.Visible = False
        '
        'BtPalse15
        '
        Me.BtPalse15.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtPalse15.Location = New System.Drawing.Point(204, 75)
        Me.BtPalse15.Name = "BtPalse15"
        Me.BtPalse15.Size = New System.Drawing.Size(50, 24)
        Me.BtPalse15.TabIndex = 15
        Me.BtPalse15.Tag = "15"
        Me.BtPalse15.Text = "4KHz"
        Me.BtPalse15.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Green
        Me.Label1.Location = New System.Drawing.Point(6, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(87, 13)
        Me.Label1.TabIndex = 18
        Me.Label1.Text = "Output Select"
        '
        'BtPalse17
        '
        Me.BtPalse17.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtPalse17.Location = New System.Drawing.Point(26, 61)
        Me.BtPalse17.Name = "BtPalse17"
        Me.BtPalse17.Size = New System.Drawing.Size(50, 24)
        Me.BtPalse17.TabIndex = 17
        Me.BtPalse17.Tag = "17"
        Me.BtPalse17.Text = "10KHz"
        Me.BtPalse17.UseVisualStyleBackColor = False
        '
        'BtPalse16
        '
        Me.BtPalse16.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtPalse16.Location = New System.Drawing.Point(254, 75)
        Me.BtPalse16.Name = "BtPalse16"
        Me.BtPalse16.Size = New System.Drawing.Size(50, 24)
        Me.BtPalse16.TabIndex = 16
        Me.BtPalse16.Tag = "16"
        Me.BtPalse16.Text = "8KHz"
        Me.BtPalse16.UseVisualStyleBackColor = False
        '
        'BtPalse14
        '
        Me.BtPalse14.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtPalse14.Location = New System.Drawing.Point(153, 75)
        Me.BtPalse14.Name = "BtPalse14"
        Me.BtPalse14.Size = New System.Drawing.Size(50, 24)
        Me.BtPalse14.TabIndex = 14
        Me.BtPalse14.Tag = "14"
        Me.BtPalse14.Text = "2KHz"
        Me.BtPalse14.UseVisualStyleBackColor = False
        '
        'BtPalse13
        '
        Me.BtPalse13.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtPalse13.Location = New System.Drawing.Point(102, 75)
        Me.BtPalse13.Name = "BtPalse13"
        Me.BtPalse13.Size = New System.Drawing.Size(50, 24)
        Me.BtPalse13.TabIndex = 13
        Me.BtPalse13.Tag = "13"
        Me.BtPalse13.Text = "1KHz"
        Me.BtPalse13.UseVisualStyleBackColor = False
        '
        'BtPalse12
        '
        Me.BtPalse12.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtPalse12.Location = New System.Drawing.Point(254, 50)
        Me.BtPalse12.Name = "BtPalse12"
        Me.BtPalse12.Size = New System.Drawing.Size(50, 24)
        Me.BtPalse12.TabIndex = 12
        Me.BtPalse12.Tag = "12"
        Me.BtPalse12.Text = "800Hz"
        Me.BtPalse12.UseVisualStyleBackColor = False
        '
        'BtPalse11
        '
        Me.BtPalse11.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtPalse11.Location = New System.Drawing.Point(204, 50)
        Me.BtPalse11.Name = "BtPalse11"
        Me.BtPalse11.Size = New System.Drawing.Size(50, 24)
        Me.BtPalse11.TabIndex = 11
        Me.BtPalse11.Tag = "11"
        Me.BtPalse11.Text = "400Hz"
        Me.BtPalse11.UseVisualStyleBackColor = False
        '
        'BtPalse10
        '
        Me.BtPalse10.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtPalse10.Location = New System.Drawing.Point(153, 50)
        Me.BtPalse10.Name = "BtPalse10"
        Me.BtPalse10.Size = New System.Drawing.Size(50, 24)
        Me.BtPalse10.TabIndex = 10
        Me.BtPalse10.Tag = "10"
        Me.BtPalse10.Text = "200Hz"
        Me.BtPalse10.UseVisualStyleBackColor = False
        '
        'BtPalse9
        '
        Me.BtPalse9.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtPalse9.Location = New System.Drawing.Point(102, 50)
        Me.BtPalse9.Name = "BtPalse9"
        Me.BtPalse9.Size = New System.Drawing.Size(50, 24)
        Me.BtPalse9.TabIndex = 9
        Me.BtPalse9.Tag = "9"
        Me.BtPalse9.Text = "100Hz"
        Me.BtPalse9.UseVisualStyleBackColor = False
        '
        'BtPalse8
        '
        Me.BtPalse8.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtPalse8.Location = New System.Drawing.Point(254, 25)
        Me.BtPalse8.Name = "BtPalse8"
        Me.BtPalse8.Size = New System.Drawing.Size(50, 24)
        Me.BtPalse8.TabIndex = 8
        Me.BtPalse8.Tag = "8"
        Me.BtPalse8.Text = "80Hz"
        Me.BtPalse8.UseVisualStyleBackColor = False
        '
        'BtPalse7
        '
        Me.BtPalse7.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtPalse7.Location = New System.Drawing.Point(204, 25)
        Me.BtPalse7.Name = "BtPalse7"
        Me.BtPalse7.Size = New System.Drawing.Size(50, 24)
        Me.BtPalse7.TabIndex = 7
        Me.BtPalse7.Tag = "7"
        Me.BtPalse7.Text = "40Hz"
        Me.BtPalse7.UseVisualStyleBackColor = False
        '
        'BtPalse6
        '
        Me.BtPalse6.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtPalse6.Location = New System.Drawing.Point(153, 25)
        Me.BtPalse6.Name = "BtPalse6"
        Me.BtPalse6.Size = New System.Drawing.Size(50, 24)
        Me.BtPalse6.TabIndex = 6
        Me.BtPalse6.Tag = "6"
        Me.BtPalse6.Text = "20Hz"
        Me.BtPalse6.UseVisualStyleBackColor = False
        '
        'BtPalse5
        '
        Me.BtPalse5.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtPalse5.Location = New System.Drawing.Point(102, 25)
        Me.BtPalse5.Name = "BtPalse5"
        Me.BtPalse5.Size = New System.Drawing.Size(50, 24)
        Me.BtPalse5.TabIndex = 5
        Me.BtPalse5.Tag = "5"
        Me.BtPalse5.Text = "10Hz"
        Me.BtPalse5.UseVisualStyleBackColor = False
        '
        'BtPalse4
        '
        Me.BtPalse4.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtPalse4.Location = New System.Drawing.Point(254, 1)
        Me.BtPalse4.Name = "BtPalse4"
        Me.BtPalse4.Size = New System.Drawing.Size(50, 24)
        Me.BtPalse4.TabIndex = 4
        Me.BtPalse4.Tag = "4"
        Me.BtPalse4.Text = "8Hz"
        Me.BtPalse4.UseVisualStyleBackColor = False
        '
        'BtPalse3
        '
        Me.BtPalse3.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtPalse3.Location = New System.Drawing.Point(204, 1)
        Me.BtPalse3.Name = "BtPalse3"
        Me.BtPalse3.Size = New System.Drawing.Size(50, 24)
        Me.BtPalse3.TabIndex = 3
        Me.BtPalse3.Tag = "3"
        Me.BtPalse3.Text = "4Hz"
        Me.BtPalse3.UseVisualStyleBackColor = False
        '
        'BtPalse2
        '
        Me.BtPalse2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtPalse2.Location = New System.Drawing.Point(153, 1)
        Me.BtPalse2.Name = "BtPalse2"
        Me.BtPalse2.Size = New System.Drawing.Size(50, 24)
        Me.BtPalse2.TabIndex = 2
        Me.BtPalse2.Tag = "2"
        Me.BtPalse2.Text = "2Hz"
        Me.BtPalse2.UseVisualStyleBackColor = False
        '
        'BtPalse1
        '
        Me.BtPalse1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtPalse1.Location = New System.Drawing.Point(102, 1)
        Me.BtPalse1.Name = "BtPalse1"
        Me.BtPalse1.Size = New System.Drawing.Size(50, 24)
        Me.BtPalse1.TabIndex = 1
        Me.BtPalse1.Tag = "1"
        Me.BtPalse1.Text = "1Hz"
        Me.BtPalse1.UseVisualStyleBackColor = False
        '
        'BtPalse0
        '
        Me.BtPalse0.BackColor = System.Drawing.Color.Cyan
        Me.BtPalse0.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtPalse0.Location = New System.Drawing.Point(26, 22)
        Me.BtPalse0.Name = "BtPalse0"
        Me.BtPalse0.Size = New System.Drawing.Size(50, 24)
        Me.BtPalse0.TabIndex = 0
        Me.BtPalse0.Tag = "0"
        Me.BtPalse0.Text = "0.1Hz"
        Me.BtPalse0.UseVisualStyleBackColor = False
        '
        'mvTimer
        '
        Me.mvTimer.Interval = 500
        '
        'SubDisp_Monitor
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(584, 262)
        Me.Controls.Add(Me.plPalse)
        Me.Controls.Add(Me.plAlarm)
        Me.Controls.Add(Me.plOutput)
        Me.Controls.Add(Me.Btn_Manual)
        Me.Controls.Add(Me.Lbl_ALM2_1)
        Me.Controls.Add(Me.Lbl_ALM1_1)
        Me.Controls.Add(Me.Btn_OK)
        Me.Controls.Add(Me.Lbl_Type1)
        Me.Controls.Add(Me.Lbl_Type2)
        Me.Controls.Add(Me.Btn_ONOFF)
        Me.Controls.Add(Me.Lbl_IN2)
        Me.Controls.Add(Me.Lbl_IN1)
        Me.Controls.Add(Me.Lbl_PV2)
        Me.Controls.Add(Me.Lbl_PV1)
        Me.Controls.Add(Me.ShapeContainer1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "SubDisp_Monitor"
        Me.Text = "Monitoring Display"
        CType(Me.nudMV2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudMV1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_MV1.ResumeLayout(False)
        Me.pnl_MV1.PerformLayout()
        Me.pnlMV2.ResumeLayout(False)
        Me.pnlMV2.PerformLayout()
        Me.plOutput.ResumeLayout(False)
        Me.plAlarm.ResumeLayout(False)
        Me.plAlarm.PerformLayout()
        Me.pl_A3_A4.ResumeLayout(False)
        Me.pl_A3_A4.PerformLayout()
        Me.plPalse.ResumeLayout(False)
        Me.plPalse.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Lbl_PV1 As System.Windows.Forms.Label
    Friend WithEvents Lbl_PV2 As System.Windows.Forms.Label
    Friend WithEvents Lbl_IN1 As System.Windows.Forms.Label
    Friend WithEvents Lbl_IN2 As System.Windows.Forms.Label
    Friend WithEvents Btn_ONOFF As System.Windows.Forms.Button
    Friend WithEvents Lbl_Type2 As System.Windows.Forms.Label
    Friend WithEvents Lbl_Type1 As System.Windows.Forms.Label
    Friend WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents OS1 As Microsoft.VisualBasic.PowerPacks.OvalShape
    Friend WithEvents Btn_OK As System.Windows.Forms.Button
    Friend WithEvents Timer_Koshin As System.Windows.Forms.Timer
    Friend WithEvents Lbl_ALM2_1 As System.Windows.Forms.Label
    Friend WithEvents Lbl_ALM1_1 As System.Windows.Forms.Label
    Friend WithEvents OS_A2 As Microsoft.VisualBasic.PowerPacks.OvalShape
    Friend WithEvents OS_A1 As Microsoft.VisualBasic.PowerPacks.OvalShape
    Friend WithEvents Btn_Manual As System.Windows.Forms.Button
    Friend WithEvents Lbl_MV1 As System.Windows.Forms.Label
    Friend WithEvents Lbl_MV2 As System.Windows.Forms.Label
    Friend WithEvents Lbl_OUT1 As System.Windows.Forms.Label
    Friend WithEvents Lbl_OUT2 As System.Windows.Forms.Label
    Friend WithEvents nudMV2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudMV1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents pnl_MV1 As System.Windows.Forms.Panel
    Friend WithEvents rb_MV1_001 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_MB1_010 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_MV1_100 As System.Windows.Forms.RadioButton
    Friend WithEvents pnlMV2 As System.Windows.Forms.Panel
    Friend WithEvents rb_MV2_001 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_MV2_010 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_MV2_100 As System.Windows.Forms.RadioButton
    Friend WithEvents plOutput As System.Windows.Forms.Panel
    Friend WithEvents plAlarm As System.Windows.Forms.Panel
    Friend WithEvents lbl_A2 As System.Windows.Forms.Label
    Friend WithEvents lbl_A1 As System.Windows.Forms.Label
    Friend WithEvents pl_A3_A4 As System.Windows.Forms.Panel
    Friend WithEvents lbl_A4 As System.Windows.Forms.Label
    Friend WithEvents lbl_A3 As System.Windows.Forms.Label
    Friend WithEvents ShapeContainer3 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents OS_Alm4 As Microsoft.VisualBasic.PowerPacks.OvalShape
    Friend WithEvents OS_Alm3 As Microsoft.VisualBasic.PowerPacks.OvalShape
    Friend WithEvents ShapeContainer2 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents OS_Alm2 As Microsoft.VisualBasic.PowerPacks.OvalShape
    Friend WithEvents OS_Alm1 As Microsoft.VisualBasic.PowerPacks.OvalShape
    Friend WithEvents mvTimer As System.Windows.Forms.Timer
    Friend WithEvents plPalse As System.Windows.Forms.Panel
    Friend WithEvents BtPalse17 As System.Windows.Forms.Button
    Friend WithEvents BtPalse16 As System.Windows.Forms.Button
    Friend WithEvents BtPalse15 As System.Windows.Forms.Button
    Friend WithEvents BtPalse14 As System.Windows.Forms.Button
    Friend WithEvents BtPalse13 As System.Windows.Forms.Button
    Friend WithEvents BtPalse12 As System.Windows.Forms.Button
    Friend WithEvents BtPalse11 As System.Windows.Forms.Button
    Friend WithEvents BtPalse10 As System.Windows.Forms.Button
    Friend WithEvents BtPalse9 As System.Windows.Forms.Button
    Friend WithEvents BtPalse8 As System.Windows.Forms.Button
    Friend WithEvents BtPalse7 As System.Windows.Forms.Button
    Friend WithEvents BtPalse6 As System.Windows.Forms.Button
    Friend WithEvents BtPalse5 As System.Windows.Forms.Button
    Friend WithEvents BtPalse4 As System.Windows.Forms.Button
    Friend WithEvents BtPalse3 As System.Windows.Forms.Button
    Friend WithEvents BtPalse2 As System.Windows.Forms.Button
    Friend WithEvents BtPalse1 As System.Windows.Forms.Button
    Friend WithEvents BtPalse0 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
