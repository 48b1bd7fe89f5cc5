Imports System.Threading
Imports System.IO.Ports
Imports System.Type
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Threading.Timer
Imports System.Data.SqlClient
Imports System.Runtime.CompilerServices
Imports Microsoft.Reporting.WinForms
Imports ShinkoComm_V203.ShinkoCLS
Imports ComCommandCheck

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MainDisp
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Both events use delegates with the same sender and EventArgs shape as System.EventHandler,
    ''' so a handler written for EventHandler can be attached to either of them.
    ''' </summary>
    Public Event Upload_Event As Upload_EventEventHandler
    Public Event Data_Change As Data_ChangeEventHandler
    ''' <summary>
    ''' Visual Basic resolves declarations regardless of order, so the events above can use these
    ''' delegate types before they appear in the file.
    ''' </summary>
    Public Delegate Sub Upload_EventEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub Data_ChangeEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)

    ''' <summary>
    ''' A combo row: its row in grid dgv (the command's Format).
    ''' </summary>
    Public Structure CmbAddr
        ''' <summary>
        ''' The grids' Tags are the strings "0" to "5", so comparing dgv with a grid's Tag needs a
        ''' conversion between string and Integer.
        ''' </summary>
        Public addr As Integer
        Public dgv As Integer
    End Structure



    ''' <summary>
    ''' This field has no initializer, so it stays Nothing until other code assigns it. Using its
    ''' members before then throws NullReferenceException.
    ''' </summary>
    Private CmbData As CmbData
    ''' <summary>
    ''' Like CmbData, LoadData starts as Nothing. The type is written with its namespace even though
    ''' ComCommandCheck is imported at the top of the file.
    ''' </summary>
    Private LoadData As ComCommandCheck.ComCommand




#Region " Windows フォーム デザイナで生成されたコード "

    ' フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes sure the base form is disposed even if disposing the components throws.
        Try
            ' Components are released only on an explicit Dispose; on the finalizer path disposing
            ' is False and managed objects are left alone.
            If disposing Then
                ' components stays Nothing if InitializeComponent never ran, so the check avoids a
                ' null reference.
                If Not (components Is Nothing) Then
                    ' Disposing the container also disposes tmViewChange, because
                    ' InitializeComponent created that timer with Me.components. Once disposed,
                    ' the timer stops raising Tick.
                    components.Dispose()
                End If
            End If
        Finally
            ' The base form's Dispose runs after the components, so the child controls and the
            ' window handle are released last.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    ' Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    ' メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    ' Windows フォーム デザイナを使用して変更できます。  
    ' コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainDisp))
        Me.tmViewChange = New System.Windows.Forms.Timer(Me.components)
        Me.Cmb_1 = New System.Windows.Forms.ComboBox
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.FileMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.UploadMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DownloadMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.FileLoadMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FileSaveMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.AllDataMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.ExitMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SetMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ComMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.MultiMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.InfoMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.VerMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.VerMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.StatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.StatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel
        Me.StatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel
        Me.StatusLabel4 = New System.Windows.Forms.ToolStripStatusLabel
        Me.StatusLabel5 = New System.Windows.Forms.ToolStripStatusLabel
        Me.StatusLabel6 = New System.Windows.Forms.ToolStripStatusLabel
        Me.StatusLabel7 = New System.Windows.Forms.ToolStripStatusLabel
        Me.StatusLabel8 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.ToolStripUpload = New System.Windows.Forms.ToolStripButton
        Me.ToolStripDownload = New System.Windows.Forms.ToolStripButton
        Me.ToolStripFileload = New System.Windows.Forms.ToolStripButton
        Me.ToolStripFilesave = New System.Windows.Forms.ToolStripButton
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.DG_data4 = New System.Windows.Forms.DataGridView
        Me.DG_data3 = New System.Windows.Forms.DataGridView
        Me.DG_data2 = New System.Windows.Forms.DataGridView
        Me.DG_data1 = New System.Windows.Forms.DataGridView
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.DG_data6 = New System.Windows.Forms.DataGridView
        Me.DG_data5 = New System.Windows.Forms.DataGridView
        Me.Lbl_Type = New System.Windows.Forms.Label
        Me.RdB_1 = New System.Windows.Forms.RadioButton
        Me.RdB_2 = New System.Windows.Forms.RadioButton
        Me.Btn_01 = New System.Windows.Forms.Button
        Me.Btn_Monitor = New System.Windows.Forms.Button
        Me.Btn_02 = New System.Windows.Forms.Button
        Me.lbName1 = New System.Windows.Forms.Label
        Me.MenuStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.DG_data4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DG_data3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DG_data2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DG_data1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        CType(Me.DG_data6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DG_data5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tmViewChange
        '
        Me.tmViewChange.Interval = 1
        '
        'Cmb_1
        '
        Me.Cmb_1.DropDownHeight = 1024
        Me.Cmb_1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.Cmb_1, "Cmb_1")
        Me.Cmb_1.FormattingEnabled = True
        Me.Cmb_1.Name = "Cmb_1"
        '
        'MenuStrip1
        '
        resources.ApplyResources(Me.MenuStrip1, "MenuStrip1")
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileMenuItem, Me.SetMenuItem, Me.InfoMenuItem})
        Me.MenuStrip1.Name = "MenuStrip1"
        '
        'FileMenuItem
        '
        Me.FileMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UploadMenuItem, Me.DownloadMenuItem, Me.ToolStripSeparator1, Me.FileLoadMenuItem, Me.FileSaveMenuItem, Me.ToolStripSeparator2, Me.AllDataMenuItem, Me.ToolStripSeparator4, Me.ExitMenuItem})
        Me.FileMenuItem.Name = "FileMenuItem"
        resources.ApplyResources(Me.FileMenuItem, "FileMenuItem")
        '
        'UploadMenuItem
        '
        resources.ApplyResources(Me.UploadMenuItem, "UploadMenuItem")
        Me.UploadMenuItem.Name = "UploadMenuItem"
        '
        'DownloadMenuItem
        '
        resources.ApplyResources(Me.DownloadMenuItem, "DownloadMenuItem")
        Me.DownloadMenuItem.Name = "DownloadMenuItem"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'FileLoadMenuItem
        '
        resources.ApplyResources(Me.FileLoadMenuItem, "FileLoadMenuItem")
        Me.FileLoadMenuItem.Name = "FileLoadMenuItem"
        '
        'FileSaveMenuItem
        '
        resources.ApplyResources(Me.FileSaveMenuItem, "FileSaveMenuItem")
        Me.FileSaveMenuItem.Name = "FileSaveMenuItem"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        '
        'AllDataMenuItem
        '
        Me.AllDataMenuItem.Name = "AllDataMenuItem"
        resources.ApplyResources(Me.AllDataMenuItem, "AllDataMenuItem")
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        resources.ApplyResources(Me.ToolStripSeparator4, "ToolStripSeparator4")
        '
        'ExitMenuItem
        '
        Me.ExitMenuItem.Name = "ExitMenuItem"
        resources.ApplyResources(Me.ExitMenuItem, "ExitMenuItem")
        '
        'SetMenuItem
        '
        Me.SetMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ComMenuItem, Me.ToolStripSeparator3, Me.MultiMenuItem})
        Me.SetMenuItem.Name = "SetMenuItem"
        resources.ApplyResources(Me.SetMenuItem, "SetMenuItem")
        '
        'ComMenuItem
        '
        Me.ComMenuItem.Name = "ComMenuItem"
        resources.ApplyResources(Me.ComMenuItem, "ComMenuItem")
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        resources.ApplyResources(Me.ToolStripSeparator3, "ToolStripSeparator3")
        '
        'MultiMenuItem
        '
        Me.MultiMenuItem.Name = "MultiMenuItem"
        resources.ApplyResources(Me.MultiMenuItem, "MultiMenuItem")
        '
        'InfoMenuItem
        '
        Me.InfoMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HelpMenuItem, Me.VerMenuItem, Me.VerMenuItem1})
        Me.InfoMenuItem.Name = "InfoMenuItem"
        resources.ApplyResources(Me.InfoMenuItem, "InfoMenuItem")
        '
        'HelpMenuItem
        '
        Me.HelpMenuItem.Name = "HelpMenuItem"
        resources.ApplyResources(Me.HelpMenuItem, "HelpMenuItem")
        '
        'VerMenuItem
        '
        Me.VerMenuItem.Name = "VerMenuItem"
        resources.ApplyResources(Me.VerMenuItem, "VerMenuItem")
        '
        'VerMenuItem1
        '
        Me.VerMenuItem1.Name = "VerMenuItem1"
        resources.ApplyResources(Me.VerMenuItem1, "VerMenuItem1")
        '
        'StatusStrip1
        '
        resources.ApplyResources(Me.StatusStrip1, "StatusStrip1")
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusLabel1, Me.StatusLabel2, Me.StatusLabel3, Me.StatusLabel4, Me.StatusLabel5, Me.StatusLabel6, Me.StatusLabel7, Me.StatusLabel8})
        Me.StatusStrip1.Name = "StatusStrip1"
        '
        'StatusLabel1
        '
        resources.ApplyResources(Me.StatusLabel1, "StatusLabel1")
        Me.StatusLabel1.Name = "StatusLabel1"
        '
        'StatusLabel2
        '
        Me.StatusLabel2.Name = "StatusLabel2"
        resources.ApplyResources(Me.StatusLabel2, "StatusLabel2")
        '
        'StatusLabel3
        '
        Me.StatusLabel3.Name = "StatusLabel3"
        resources.ApplyResources(Me.StatusLabel3, "StatusLabel3")
        '
        'StatusLabel4
        '
        Me.StatusLabel4.Name = "StatusLabel4"
        resources.ApplyResources(Me.StatusLabel4, "StatusLabel4")
        '
        'StatusLabel5
        '
        Me.StatusLabel5.Name = "StatusLabel5"
        resources.ApplyResources(Me.StatusLabel5, "StatusLabel5")
        '
        'StatusLabel6
        '
        Me.StatusLabel6.Name = "StatusLabel6"
        resources.ApplyResources(Me.StatusLabel6, "StatusLabel6")
        '
        'StatusLabel7
        '
        Me.StatusLabel7.Name = "StatusLabel7"
        resources.ApplyResources(Me.StatusLabel7, "StatusLabel7")
        '
        'StatusLabel8
        '
        Me.StatusLabel8.Name = "StatusLabel8"
        resources.ApplyResources(Me.StatusLabel8, "StatusLabel8")
        '
        'ToolStrip1
        '
        resources.ApplyResources(Me.ToolStrip1, "ToolStrip1")
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripUpload, Me.ToolStripDownload, Me.ToolStripFileload, Me.ToolStripFilesave})
        Me.ToolStrip1.Name = "ToolStrip1"
        '
        'ToolStripUpload
        '
        Me.ToolStripUpload.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolStripUpload, "ToolStripUpload")
        Me.ToolStripUpload.Name = "ToolStripUpload"
        '
        'ToolStripDownload
        '
        Me.ToolStripDownload.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolStripDownload, "ToolStripDownload")
        Me.ToolStripDownload.Name = "ToolStripDownload"
        '
        'ToolStripFileload
        '
        Me.ToolStripFileload.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolStripFileload, "ToolStripFileload")
        Me.ToolStripFileload.Name = "ToolStripFileload"
        '
        'ToolStripFilesave
        '
        Me.ToolStripFilesave.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolStripFilesave, "ToolStripFilesave")
        Me.ToolStripFilesave.Name = "ToolStripFilesave"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        resources.ApplyResources(Me.TabControl1, "TabControl1")
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage1.Controls.Add(Me.DG_data4)
        Me.TabPage1.Controls.Add(Me.DG_data3)
        Me.TabPage1.Controls.Add(Me.DG_data2)
        Me.TabPage1.Controls.Add(Me.DG_data1)
        resources.ApplyResources(Me.TabPage1, "TabPage1")
        Me.TabPage1.Name = "TabPage1"
        '
        'DG_data4
        '
        Me.DG_data4.AllowUserToAddRows = False
        Me.DG_data4.AllowUserToDeleteRows = False
        Me.DG_data4.AllowUserToResizeColumns = False
        Me.DG_data4.AllowUserToResizeRows = False
        Me.DG_data4.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        resources.ApplyResources(Me.DG_data4, "DG_data4")
        Me.DG_data4.Name = "DG_data4"
        Me.DG_data4.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DG_data4.RowTemplate.Height = 21
        Me.DG_data4.Tag = "3"
        '
        'DG_data3
        '
        Me.DG_data3.AllowUserToAddRows = False
        Me.DG_data3.AllowUserToDeleteRows = False
        Me.DG_data3.AllowUserToResizeColumns = False
        Me.DG_data3.AllowUserToResizeRows = False
        Me.DG_data3.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        resources.ApplyResources(Me.DG_data3, "DG_data3")
        Me.DG_data3.Name = "DG_data3"
        Me.DG_data3.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DG_data3.RowTemplate.Height = 21
        Me.DG_data3.Tag = "2"
        '
        'DG_data2
        '
        Me.DG_data2.AllowUserToAddRows = False
        Me.DG_data2.AllowUserToDeleteRows = False
        Me.DG_data2.AllowUserToResizeColumns = False
        Me.DG_data2.AllowUserToResizeRows = False
        Me.DG_data2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        resources.ApplyResources(Me.DG_data2, "DG_data2")
        Me.DG_data2.Name = "DG_data2"
        Me.DG_data2.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DG_data2.RowTemplate.Height = 21
        Me.DG_data2.Tag = "1"
        '
        'DG_data1
        '
        Me.DG_data1.AllowUserToAddRows = False
        Me.DG_data1.AllowUserToDeleteRows = False
        Me.DG_data1.AllowUserToResizeColumns = False
        Me.DG_data1.AllowUserToResizeRows = False
        Me.DG_data1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        resources.ApplyResources(Me.DG_data1, "DG_data1")
        Me.DG_data1.Name = "DG_data1"
        Me.DG_data1.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DG_data1.RowTemplate.Height = 21
        Me.DG_data1.Tag = "0"
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage2.Controls.Add(Me.DG_data6)
        Me.TabPage2.Controls.Add(Me.DG_data5)
        resources.ApplyResources(Me.TabPage2, "TabPage2")
        Me.TabPage2.Name = "TabPage2"
        '
        'DG_data6
        '
        Me.DG_data6.AllowUserToAddRows = False
        Me.DG_data6.AllowUserToDeleteRows = False
        Me.DG_data6.AllowUserToResizeColumns = False
        Me.DG_data6.AllowUserToResizeRows = False
        Me.DG_data6.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        resources.ApplyResources(Me.DG_data6, "DG_data6")
        Me.DG_data6.Name = "DG_data6"
        Me.DG_data6.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DG_data6.RowTemplate.Height = 21
        Me.DG_data6.Tag = "5"
        '
        'DG_data5
        '
        Me.DG_data5.AllowUserToAddRows = False
        Me.DG_data5.AllowUserToDeleteRows = False
        Me.DG_data5.AllowUserToResizeColumns = False
        Me.DG_data5.AllowUserToResizeRows = False
        Me.DG_data5.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        resources.ApplyResources(Me.DG_data5, "DG_data5")
        Me.DG_data5.Name = "DG_data5"
        Me.DG_data5.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DG_data5.RowTemplate.Height = 21
        Me.DG_data5.Tag = "4"
        '
        'Lbl_Type
        '
        Me.Lbl_Type.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.Lbl_Type, "Lbl_Type")
        Me.Lbl_Type.Name = "Lbl_Type"
        '
        'RdB_1
        '
        Me.RdB_1.Checked = True
        resources.ApplyResources(Me.RdB_1, "RdB_1")
        Me.RdB_1.Name = "RdB_1"
        Me.RdB_1.TabStop = True
        Me.RdB_1.UseVisualStyleBackColor = True
        '
        'RdB_2
        '
        resources.ApplyResources(Me.RdB_2, "RdB_2")
        Me.RdB_2.Name = "RdB_2"
        Me.RdB_2.UseVisualStyleBackColor = True
        '
        'Btn_01
        '
        resources.ApplyResources(Me.Btn_01, "Btn_01")
        Me.Btn_01.Name = "Btn_01"
        Me.Btn_01.UseVisualStyleBackColor = True
        '
        'Btn_Monitor
        '
        resources.ApplyResources(Me.Btn_Monitor, "Btn_Monitor")
        Me.Btn_Monitor.Name = "Btn_Monitor"
        Me.Btn_Monitor.UseVisualStyleBackColor = True
        '
        'Btn_02
        '
        resources.ApplyResources(Me.Btn_02, "Btn_02")
        Me.Btn_02.Name = "Btn_02"
        Me.Btn_02.UseVisualStyleBackColor = True
        '
        'lbName1
        '
        Me.lbName1.BackColor = System.Drawing.Color.White
        Me.lbName1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.lbName1, "lbName1")
        Me.lbName1.Name = "lbName1"
        '
        'MainDisp
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.Btn_02)
        Me.Controls.Add(Me.Btn_Monitor)
        Me.Controls.Add(Me.Btn_01)
        Me.Controls.Add(Me.RdB_2)
        Me.Controls.Add(Me.RdB_1)
        Me.Controls.Add(Me.Lbl_Type)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.lbName1)
        Me.Controls.Add(Me.Cmb_1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Name = "MainDisp"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        CType(Me.DG_data4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DG_data3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DG_data2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DG_data1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        CType(Me.DG_data6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DG_data5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region

    ''' <summary>
    ''' InitializeComponent sets Interval to 1 ms, so while enabled this timer ticks as fast as the
    ''' UI message loop and timer resolution allow, always on the UI thread.
    ''' </summary>
    Friend WithEvents tmViewChange As System.Windows.Forms.Timer
    ''' <summary>
    ''' DropDownList lets the user pick only items already in the list, and typed text is not
    ''' accepted. The drop-down may grow to 1024 pixels before it scrolls.
    ''' </summary>
    Friend WithEvents Cmb_1 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' The top-level menus are File, Set and Info in that order, because that is the order passed
    ''' to Items.AddRange.
    ''' </summary>
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    ''' <summary>
    ''' The drop-down order is Upload, Download, a separator, FileLoad, FileSave, a separator,
    ''' AllData, a separator and Exit. It follows the AddRange call, not the order of these field
    ''' declarations.
    ''' </summary>
    Friend WithEvents FileMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UploadMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DownloadMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents FileLoadMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FileSaveMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExitMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Set holds ComMenuItem and MultiMenuItem, with ToolStripSeparator3 between them.
    ''' </summary>
    Friend WithEvents SetMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ComMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Info holds HelpMenuItem, VerMenuItem and VerMenuItem1 in that order.
    ''' </summary>
    Friend WithEvents InfoMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VerMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' StatusLabel1 to StatusLabel8 are added in numeric order, so each label's index in
    ''' StatusStrip1.Items is its number minus one.
    ''' </summary>
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents StatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusLabel4 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusLabel5 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusLabel6 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusLabel7 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusLabel8 As System.Windows.Forms.ToolStripStatusLabel
    ''' <summary>
    ''' The four buttons use DisplayStyle Image, so only their images are drawn on the strip and no
    ''' text is shown on them.
    ''' </summary>
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripUpload As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripDownload As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripFileload As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripFilesave As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' TabPage1 holds DG_data1 to DG_data4 and TabPage2 holds DG_data5 and DG_data6, so the tab
    ''' index alone does not give a grid's Tag.
    ''' </summary>
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    ''' <summary>
    ''' SelectedIndex 0 makes TabPage1 and its four grids the page shown when the form opens.
    ''' </summary>
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    ''' <summary>
    ''' The six grids carry string Tags "0" to "5", one below the digit in their names, so DG_data4
    ''' has Tag "3". Renaming or re-tagging a grid breaks that pairing.
    ''' </summary>
    Friend WithEvents DG_data4 As System.Windows.Forms.DataGridView
    Friend WithEvents DG_data3 As System.Windows.Forms.DataGridView
    Friend WithEvents DG_data2 As System.Windows.Forms.DataGridView
    ''' <summary>
    ''' All grids stop the user from adding, deleting or resizing rows and columns, so the grid
    ''' layout changes only through code.
    ''' </summary>
    Friend WithEvents DG_data1 As System.Windows.Forms.DataGridView
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    ''' <summary>
    ''' On each tab page the grids are added to Controls in descending name order, so DG_data6 is
    ''' added before DG_data5. This add order does not match the Tag order.
    ''' </summary>
    Friend WithEvents DG_data6 As System.Windows.Forms.DataGridView
    Friend WithEvents DG_data5 As System.Windows.Forms.DataGridView
    ''' <summary>
    ''' Lbl_Type uses the system Control background. lbName1 uses a white background with a Fixed3D
    ''' border.
    ''' </summary>
    Friend WithEvents Lbl_Type As System.Windows.Forms.Label
    ''' <summary>
    ''' These fields are declared out of menu order. Menu layout comes only from the AddRange calls
    ''' in InitializeComponent, so the order of these declarations has no effect.
    ''' </summary>
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MultiMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AllDataMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' RdB_1 is checked at design time and RdB_2 starts unchecked.
    ''' </summary>
    Friend WithEvents RdB_1 As System.Windows.Forms.RadioButton
    Friend WithEvents RdB_2 As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' The three buttons get their text, size and position entirely from ApplyResources. Changing
    ''' how they look means editing the resource file, not this code.
    ''' </summary>
    Friend WithEvents Btn_01 As System.Windows.Forms.Button
    Friend WithEvents Btn_Monitor As System.Windows.Forms.Button
    Friend WithEvents Btn_02 As System.Windows.Forms.Button
    Friend WithEvents VerMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lbName1 As System.Windows.Forms.Label


End Class
