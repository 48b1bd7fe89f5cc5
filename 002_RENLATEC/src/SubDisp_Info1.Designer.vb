<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SubDisp_Info1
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SubDisp_Info1))
        Me.Lbl_01 = New System.Windows.Forms.Label()
        Me.Lbl_02 = New System.Windows.Forms.Label()
        Me.Lbl_03 = New System.Windows.Forms.Label()
        Me.Lbl_04 = New System.Windows.Forms.Label()
        Me.Lbl_05 = New System.Windows.Forms.Label()
        Me.Lbl_06 = New System.Windows.Forms.Label()
        Me.OKButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Lbl_01
        '
        Me.Lbl_01.Font = New System.Drawing.Font("MS UI Gothic", 12.0!)
        Me.Lbl_01.Location = New System.Drawing.Point(11, 14)
        Me.Lbl_01.Name = "Lbl_01"
        Me.Lbl_01.Size = New System.Drawing.Size(143, 23)
        Me.Lbl_01.TabIndex = 0
        Me.Lbl_01.Text = "Company"
        Me.Lbl_01.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Lbl_02
        '
        Me.Lbl_02.Font = New System.Drawing.Font("MS UI Gothic", 12.0!)
        Me.Lbl_02.Location = New System.Drawing.Point(11, 37)
        Me.Lbl_02.Name = "Lbl_02"
        Me.Lbl_02.Size = New System.Drawing.Size(143, 23)
        Me.Lbl_02.TabIndex = 1
        Me.Lbl_02.Text = "Model"
        Me.Lbl_02.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Lbl_03
        '
        Me.Lbl_03.Font = New System.Drawing.Font("MS UI Gothic", 12.0!)
        Me.Lbl_03.Location = New System.Drawing.Point(11, 60)
        Me.Lbl_03.Name = "Lbl_03"
        Me.Lbl_03.Size = New System.Drawing.Size(143, 23)
        Me.Lbl_03.TabIndex = 2
        Me.Lbl_03.Text = "Model information"
        Me.Lbl_03.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Lbl_04
        '
        Me.Lbl_04.Font = New System.Drawing.Font("MS UI Gothic", 12.0!)
        Me.Lbl_04.Location = New System.Drawing.Point(160, 14)
        Me.Lbl_04.Name = "Lbl_04"
        Me.Lbl_04.Size = New System.Drawing.Size(312, 23)
        Me.Lbl_04.TabIndex = 3
        Me.Lbl_04.Text = "Lbl_04"
        Me.Lbl_04.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Lbl_05
        '
        Me.Lbl_05.Font = New System.Drawing.Font("MS UI Gothic", 12.0!)
        Me.Lbl_05.Location = New System.Drawing.Point(160, 37)
        Me.Lbl_05.Name = "Lbl_05"
        Me.Lbl_05.Size = New System.Drawing.Size(312, 23)
        Me.Lbl_05.TabIndex = 4
        Me.Lbl_05.Text = "Lbl_05"
        Me.Lbl_05.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Lbl_06
        '
        Me.Lbl_06.Font = New System.Drawing.Font("MS UI Gothic", 12.0!)
        Me.Lbl_06.Location = New System.Drawing.Point(160, 60)
        Me.Lbl_06.Name = "Lbl_06"
        Me.Lbl_06.Size = New System.Drawing.Size(312, 23)
        Me.Lbl_06.TabIndex = 5
        Me.Lbl_06.Text = "Lbl_06"
        Me.Lbl_06.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'OKButton
        '
        Me.OKButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.OKButton.Location = New System.Drawing.Point(174, 107)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(136, 27)
        Me.OKButton.TabIndex = 6
        Me.OKButton.Text = "OK"
        Me.OKButton.UseVisualStyleBackColor = True
        '
        'SubDisp_Info1
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(484, 143)
        Me.Controls.Add(Me.OKButton)
        Me.Controls.Add(Me.Lbl_06)
        Me.Controls.Add(Me.Lbl_05)
        Me.Controls.Add(Me.Lbl_04)
        Me.Controls.Add(Me.Lbl_03)
        Me.Controls.Add(Me.Lbl_02)
        Me.Controls.Add(Me.Lbl_01)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SubDisp_Info1"
        Me.Text = "SubDisp_Info1"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Lbl_01 As System.Windows.Forms.Label
    Friend WithEvents Lbl_02 As System.Windows.Forms.Label
    Friend WithEvents Lbl_03 As System.Windows.Forms.Label
    Friend WithEvents Lbl_04 As System.Windows.Forms.Label
    Friend WithEvents Lbl_05 As System.Windows.Forms.Label
    Friend WithEvents Lbl_06 As System.Windows.Forms.Label
    Friend WithEvents OKButton As System.Windows.Forms.Button
End Class
