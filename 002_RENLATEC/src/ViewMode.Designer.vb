<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ViewMode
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ViewMode))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.tbUp0 = New System.Windows.Forms.TextBox()
        Me.tbUp1 = New System.Windows.Forms.TextBox()
        Me.tbUp2 = New System.Windows.Forms.TextBox()
        Me.tbUp3 = New System.Windows.Forms.TextBox()
        Me.plan1_Answer = New System.Windows.Forms.Label()
        Me.plan2_Answer = New System.Windows.Forms.Label()
        Me.tbDown0 = New System.Windows.Forms.TextBox()
        Me.tbDown1 = New System.Windows.Forms.TextBox()
        Me.tbDown2 = New System.Windows.Forms.TextBox()
        Me.tbDown3 = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(135, 40)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Upper section indication"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(12, 89)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(135, 40)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Lower berth indication"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tbUp0
        '
        Me.tbUp0.Font = New System.Drawing.Font("MS UI Gothic", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tbUp0.Location = New System.Drawing.Point(318, 22)
        Me.tbUp0.Multiline = True
        Me.tbUp0.Name = "tbUp0"
        Me.tbUp0.Size = New System.Drawing.Size(50, 40)
        Me.tbUp0.TabIndex = 7
        Me.tbUp0.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbUp1
        '
        Me.tbUp1.Font = New System.Drawing.Font("MS UI Gothic", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tbUp1.Location = New System.Drawing.Point(262, 22)
        Me.tbUp1.Multiline = True
        Me.tbUp1.Name = "tbUp1"
        Me.tbUp1.Size = New System.Drawing.Size(50, 40)
        Me.tbUp1.TabIndex = 6
        Me.tbUp1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbUp2
        '
        Me.tbUp2.Font = New System.Drawing.Font("MS UI Gothic", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tbUp2.Location = New System.Drawing.Point(206, 22)
        Me.tbUp2.Multiline = True
        Me.tbUp2.Name = "tbUp2"
        Me.tbUp2.Size = New System.Drawing.Size(50, 40)
        Me.tbUp2.TabIndex = 5
        Me.tbUp2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbUp3
        '
        Me.tbUp3.Font = New System.Drawing.Font("MS UI Gothic", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tbUp3.Location = New System.Drawing.Point(150, 22)
        Me.tbUp3.Multiline = True
        Me.tbUp3.Name = "tbUp3"
        Me.tbUp3.Size = New System.Drawing.Size(50, 40)
        Me.tbUp3.TabIndex = 4
        Me.tbUp3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'plan1_Answer
        '
        Me.plan1_Answer.AutoSize = True
        Me.plan1_Answer.Location = New System.Drawing.Point(169, 65)
        Me.plan1_Answer.Name = "plan1_Answer"
        Me.plan1_Answer.Size = New System.Drawing.Size(38, 12)
        Me.plan1_Answer.TabIndex = 8
        Me.plan1_Answer.Text = "Label5"
        Me.plan1_Answer.Visible = False
        '
        'plan2_Answer
        '
        Me.plan2_Answer.AutoSize = True
        Me.plan2_Answer.Location = New System.Drawing.Point(169, 132)
        Me.plan2_Answer.Name = "plan2_Answer"
        Me.plan2_Answer.Size = New System.Drawing.Size(38, 12)
        Me.plan2_Answer.TabIndex = 10
        Me.plan2_Answer.Text = "Label5"
        Me.plan2_Answer.Visible = False
        '
        'tbDown0
        '
        Me.tbDown0.Font = New System.Drawing.Font("MS UI Gothic", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tbDown0.Location = New System.Drawing.Point(318, 89)
        Me.tbDown0.Multiline = True
        Me.tbDown0.Name = "tbDown0"
        Me.tbDown0.Size = New System.Drawing.Size(50, 40)
        Me.tbDown0.TabIndex = 14
        Me.tbDown0.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbDown1
        '
        Me.tbDown1.Font = New System.Drawing.Font("MS UI Gothic", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tbDown1.Location = New System.Drawing.Point(262, 89)
        Me.tbDown1.Multiline = True
        Me.tbDown1.Name = "tbDown1"
        Me.tbDown1.Size = New System.Drawing.Size(50, 40)
        Me.tbDown1.TabIndex = 13
        Me.tbDown1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbDown2
        '
        Me.tbDown2.Font = New System.Drawing.Font("MS UI Gothic", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tbDown2.Location = New System.Drawing.Point(206, 89)
        Me.tbDown2.Multiline = True
        Me.tbDown2.Name = "tbDown2"
        Me.tbDown2.Size = New System.Drawing.Size(50, 40)
        Me.tbDown2.TabIndex = 12
        Me.tbDown2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbDown3
        '
        Me.tbDown3.Font = New System.Drawing.Font("MS UI Gothic", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tbDown3.Location = New System.Drawing.Point(150, 89)
        Me.tbDown3.Multiline = True
        Me.tbDown3.Name = "tbDown3"
        Me.tbDown3.Size = New System.Drawing.Size(50, 40)
        Me.tbDown3.TabIndex = 11
        Me.tbDown3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(263, 144)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(105, 39)
        Me.Button1.TabIndex = 15
        Me.Button1.Text = "OK"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'ViewMode
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(392, 195)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.tbDown3)
        Me.Controls.Add(Me.tbDown2)
        Me.Controls.Add(Me.tbDown1)
        Me.Controls.Add(Me.tbDown0)
        Me.Controls.Add(Me.plan2_Answer)
        Me.Controls.Add(Me.plan1_Answer)
        Me.Controls.Add(Me.tbUp3)
        Me.Controls.Add(Me.tbUp2)
        Me.Controls.Add(Me.tbUp1)
        Me.Controls.Add(Me.tbUp0)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ViewMode"
        Me.Text = "ViewMode"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents tbUp0 As System.Windows.Forms.TextBox
    Friend WithEvents tbUp1 As System.Windows.Forms.TextBox
    Friend WithEvents tbUp2 As System.Windows.Forms.TextBox
    Friend WithEvents tbUp3 As System.Windows.Forms.TextBox
    Friend WithEvents plan1_Answer As System.Windows.Forms.Label
    Friend WithEvents plan2_Answer As System.Windows.Forms.Label
    Friend WithEvents tbDown0 As System.Windows.Forms.TextBox
    Friend WithEvents tbDown1 As System.Windows.Forms.TextBox
    Friend WithEvents tbDown2 As System.Windows.Forms.TextBox
    Friend WithEvents tbDown3 As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
End Class
