<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SubDisp_Linear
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SubDisp_Linear))
        Me.pbLinear = New System.Windows.Forms.PictureBox()
        Me.nmX = New System.Windows.Forms.NumericUpDown()
        Me.nmY = New System.Windows.Forms.NumericUpDown()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Btn_End = New System.Windows.Forms.Button()
        Me.Btn_Print = New System.Windows.Forms.Button()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.PrintDialog = New System.Windows.Forms.PrintDialog()
        Me.pbPrint = New System.Windows.Forms.PictureBox()
        CType(Me.pbLinear, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nmX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nmY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbPrint, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pbLinear
        '
        Me.pbLinear.BackColor = System.Drawing.Color.White
        Me.pbLinear.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbLinear.Location = New System.Drawing.Point(12, 12)
        Me.pbLinear.Name = "pbLinear"
        Me.pbLinear.Size = New System.Drawing.Size(984, 656)
        Me.pbLinear.TabIndex = 0
        Me.pbLinear.TabStop = False
        '
        'nmX
        '
        Me.nmX.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.nmX.Font = New System.Drawing.Font("MS UI Gothic", 24.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.nmX.ForeColor = System.Drawing.Color.Green
        Me.nmX.Location = New System.Drawing.Point(218, 674)
        Me.nmX.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nmX.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nmX.Name = "nmX"
        Me.nmX.Size = New System.Drawing.Size(75, 40)
        Me.nmX.TabIndex = 2
        Me.nmX.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nmX.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'nmY
        '
        Me.nmY.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.nmY.Font = New System.Drawing.Font("MS UI Gothic", 24.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.nmY.ForeColor = System.Drawing.Color.Blue
        Me.nmY.Location = New System.Drawing.Point(12, 674)
        Me.nmY.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nmY.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nmY.Name = "nmY"
        Me.nmY.Size = New System.Drawing.Size(75, 40)
        Me.nmY.TabIndex = 1
        Me.nmY.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nmY.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 24.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Green
        Me.Label2.Location = New System.Drawing.Point(297, 672)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(110, 44)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "X axis"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 24.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(94, 672)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(110, 44)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Y axis"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Btn_End
        '
        Me.Btn_End.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Btn_End.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Btn_End.Font = New System.Drawing.Font("MS UI Gothic", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Btn_End.Location = New System.Drawing.Point(880, 671)
        Me.Btn_End.Name = "Btn_End"
        Me.Btn_End.Size = New System.Drawing.Size(116, 47)
        Me.Btn_End.TabIndex = 5
        Me.Btn_End.Text = "Exit"
        Me.Btn_End.UseVisualStyleBackColor = True
        '
        'Btn_Print
        '
        Me.Btn_Print.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Btn_Print.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Btn_Print.Font = New System.Drawing.Font("MS UI Gothic", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Btn_Print.Location = New System.Drawing.Point(758, 671)
        Me.Btn_Print.Name = "Btn_Print"
        Me.Btn_Print.Size = New System.Drawing.Size(116, 47)
        Me.Btn_Print.TabIndex = 4
        Me.Btn_Print.Text = "Print"
        Me.Btn_Print.UseVisualStyleBackColor = True
        '
        'PrintDocument1
        '
        '
        'PrintDialog
        '
        Me.PrintDialog.UseEXDialog = True
        '
        'pbPrint
        '
        Me.pbPrint.Location = New System.Drawing.Point(69, 146)
        Me.pbPrint.Name = "pbPrint"
        Me.pbPrint.Size = New System.Drawing.Size(47, 34)
        Me.pbPrint.TabIndex = 7
        Me.pbPrint.TabStop = False
        '
        'SubDisp_Linear
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1008, 730)
        Me.Controls.Add(Me.Btn_Print)
        Me.Controls.Add(Me.Btn_End)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.nmY)
        Me.Controls.Add(Me.nmX)
        Me.Controls.Add(Me.pbLinear)
        Me.Controls.Add(Me.pbPrint)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(800, 600)
        Me.Name = "SubDisp_Linear"
        Me.Text = "Output display"
        CType(Me.pbLinear, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nmX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nmY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbPrint, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pbLinear As System.Windows.Forms.PictureBox
    Friend WithEvents nmX As System.Windows.Forms.NumericUpDown
    Friend WithEvents nmY As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Btn_End As System.Windows.Forms.Button
    Friend WithEvents Btn_Print As System.Windows.Forms.Button
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDialog As System.Windows.Forms.PrintDialog
    Friend WithEvents pbPrint As System.Windows.Forms.PictureBox
End Class
