' Builds the main setup window: it holds the localized option lists for range, unit, decimal point
' and status choices, and its constructor wires up six three-column grids, the series combo box
' and the menu and button captions. Construction runs in a fixed order: shared setup through
' Header.Main, device names read from the Device folder, Cmb1DataChange, grid columns and
' handlers, the series choice from TypeName1, captions, then Header.MainWork and Status1Check.
' After that, the Shown, tab change, Enter and KeyDown handlers keep one grid current at a time,
' tracked in selectDgv. The arrow keys move the cursor between grids 0, 1, 2 and 3 as if the grids
' sat in two columns.
Imports System
Imports System.Collections.Generic
Imports System.IO
Imports RENLATEC.Header

Partial Public Class MainDisp
    Inherits System.Windows.Forms.Form

    Public Input_DC_Range() As String = {My.Resources.In_DC00, My.Resources.In_DC01, My.Resources.In_DC02, My.Resources.In_DC03, My.Resources.In_DC04, _
       My.Resources.In_DC05, My.Resources.In_DC06, My.Resources.In_DC07, My.Resources.In_DC08, My.Resources.In_DC09, _
       My.Resources.In_DC10, My.Resources.In_DC11, My.Resources.In_DC12, My.Resources.In_DC13, My.Resources.In_DC14, _
       My.Resources.In_DC15, My.Resources.In_DC16, My.Resources.In_DC17, My.Resources.In_DC18, My.Resources.In_DC19}
    Public Input_RTD_C_Range() As String = {My.Resources.In_RTD_C00, My.Resources.In_RTD_C01, My.Resources.In_RTD_C02, My.Resources.In_RTD_C03}
    ''' <summary>
    ''' Same four entries as Input_RTD_C_Range except positions 1 and 3, which use In_RTD_C04 and
    ''' In_RTD_C05; both lists have the same length, so an index is valid in either.
    ''' </summary>
    Public Input_RTD_C_Point_Range() As String = {My.Resources.In_RTD_C00, My.Resources.In_RTD_C04, My.Resources.In_RTD_C02, My.Resources.In_RTD_C05}
    Public Input_RTD_F_Range() As String = {My.Resources.In_RTD_F00, My.Resources.In_RTD_F01, My.Resources.In_RTD_F02, My.Resources.In_RTD_F03}
    Public Input_RTD_F_Point_Range() As String = {My.Resources.In_RTD_F00, My.Resources.In_RTD_F04, My.Resources.In_RTD_F02, My.Resources.In_RTD_F05}
    Public Input_TC_C_Range() As String = {My.Resources.In_TC_C00, My.Resources.In_TC_C01, My.Resources.In_TC_C02, My.Resources.In_TC_C03, My.Resources.In_TC_C04, My.Resources.In_TC_C05, My.Resources.In_TC_C06, _
        My.Resources.In_TC_C07, My.Resources.In_TC_C08, My.Resources.In_TC_C09, My.Resources.In_TC_C10, My.Resources.In_TC_C11, My.Resources.In_TC_C12, My.Resources.In_TC_C13, My.Resources.In_TC_C14, My.Resources.In_TC_C15}
    ''' <summary>
    ''' Point variant of Input_TC_C_Range: the same 16 entries except positions 1, 2, 4, 5 and 11,
    ''' which take In_TC_C16 through In_TC_C20 in that order.
    ''' </summary>
    Public Input_TC_C_Point_Range() As String = {My.Resources.In_TC_C00, My.Resources.In_TC_C16, My.Resources.In_TC_C17, My.Resources.In_TC_C03, My.Resources.In_TC_C18, My.Resources.In_TC_C19, My.Resources.In_TC_C06, My.Resources.In_TC_C07, My.Resources.In_TC_C08, My.Resources.In_TC_C09, _
        My.Resources.In_TC_C10, My.Resources.In_TC_C20, My.Resources.In_TC_C12, My.Resources.In_TC_C13, My.Resources.In_TC_C14, My.Resources.In_TC_C15}
    Public Input_TC_F_Range() As String = {My.Resources.In_TC_F00, My.Resources.In_TC_F01, My.Resources.In_TC_F02, My.Resources.In_TC_F03, My.Resources.In_TC_F04, My.Resources.In_TC_F05, My.Resources.In_TC_F06, My.Resources.In_TC_F07, My.Resources.In_TC_F08, _
        My.Resources.In_TC_F09, My.Resources.In_TC_F10, My.Resources.In_TC_F11, My.Resources.In_TC_F12, My.Resources.In_TC_F13, My.Resources.In_TC_F14, My.Resources.In_TC_F15}
    ''' <summary>
    ''' Point variant of Input_TC_F_Range, built the same way: positions 1, 2, 4, 5 and 11 take
    ''' In_TC_F16 through In_TC_F20.
    ''' </summary>
    Public Input_TC_F_Point_Range() As String = {My.Resources.In_TC_F00, My.Resources.In_TC_F16, My.Resources.In_TC_F17, My.Resources.In_TC_F03, My.Resources.In_TC_F18, My.Resources.In_TC_F19, My.Resources.In_TC_F06, My.Resources.In_TC_F07, My.Resources.In_TC_F08, _
        My.Resources.In_TC_F09, My.Resources.In_TC_F10, My.Resources.In_TC_F20, My.Resources.In_TC_F12, My.Resources.In_TC_F13, My.Resources.In_TC_F14, My.Resources.In_TC_F15}
    Public Output_DC_Range() As String = {My.Resources.Out_DC00, My.Resources.Out_DC01, My.Resources.Out_DC02, My.Resources.Out_DC03, My.Resources.Out_DC04, _
        My.Resources.Out_DC05, My.Resources.Out_DC06, My.Resources.Out_DC07, My.Resources.Out_DC08, My.Resources.Out_DC09, My.Resources.Out_DC10, My.Resources.Out_DC11}
    ''' <summary>
    ''' UnitCheck_C and UnitCheck_F differ only in their last entry, Tani_00 here and Tani_01 there,
    ''' which are also the two DegreeCheck entries.
    ''' </summary>
    Public UnitCheck_C() As String = {My.Resources.None00, "%", "mA", "V", My.Resources.Tani_00}
    Public UnitCheck_F() As String = {My.Resources.None00, "%", "mA", "V", My.Resources.Tani_01}
    ''' <summary>
    ''' Entry n shows n digits after the decimal point in a four-digit display, from 0 for XXXX up
    ''' to 3 for X. XXX.
    ''' </summary>
    Public PointCheck() As String = {"XXXX", "XXX. X", "XX. XX", "X. XXX"}
    Public StatusCheck() As String = {My.Resources.H_C00, My.Resources.H_C01}
    Public AutoManuCheck() As String = {My.Resources.A_M00, My.Resources.A_M01}
    Public ModelCheck() As String = {My.Resources.Model_Check00, My.Resources.Model_Check01, My.Resources.Model_Check02}
    Public DegreeCheck() As String = {My.Resources.Tani_00, My.Resources.Tani_01}
    Public HighLowCheck() As String = {My.Resources.Tani_02, My.Resources.Tani_03}
    Public DataUNFlag As Boolean = False

    Public ComboAddress As New List(Of CmbAddr)
    Public ComboCheck As Boolean = False
    Public ComboClickFlag As Boolean = False
    Public List_of_ComboBox As New List(Of String())
    Public ViewDataAddress As New List(Of Integer)
    Dim Model_Flag As Boolean = False
    Dim DegFlag As Boolean = False
    Public Change_Flag As Boolean = False
    ''' <summary>
    ''' Six grids indexed 0 to 5; the focus and key handlers compare each grid's Tag with these
    ''' indexes, so a grid's Tag must equal its position here.
    ''' </summary>
    Private dgView(5) As DataGridView
    ''' <summary>
    ''' Index of the grid that last got focus, or of the one the tab handler picked, which is 0 or
    ''' 4.
    ''' </summary>
    Private selectDgv As Integer = 0
    Public DeviceNames As New List(Of String)
    Public Alarm_Check_Flag(3) As Boolean
    Public old_Alarm_Flag(3) As Boolean

    Public Sub New()

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Call Header.Main()
        f = New ReportDisp

        LoadData = New ComCommandCheck.ComCommand
        CmbData = New CmbData
        ' Makes the application folder the current drive and directory, so relative paths used
        ' afterwards resolve against it.
        ChDrive(My.Application.Info.DirectoryPath)
        ChDir(My.Application.Info.DirectoryPath)
        Dim dirPath As String = My.Application.Info.DirectoryPath & "\Device"
        Dim directory As New DirectoryInfo(dirPath)
        SaveSizes(Me)
        junban = 0

        AddHandler Me.Resize, AddressOf Form_Resize
        Dim A_File As System.IO.FileInfo
        Dim FA() As String
        Dim B As String
        ' Each file in the Device folder adds the part of its name before the first dot, so
        ' A.B.cfg adds A. A name with no dot is added whole, and two files sharing that part add
        ' it twice. GetFiles throws if the folder is absent, which ends construction.
        For Each A_File In directory.GetFiles()
            FA = A_File.Name.Split(".")
            For Each B In FA
                DeviceNames.Add(B)
                Exit For
            Next
        Next

        Call Cmb1DataChange()
        dgView(0) = DG_data1
        dgView(1) = DG_data2
        dgView(2) = DG_data3
        dgView(3) = DG_data4
        dgView(4) = DG_data5
        dgView(5) = DG_data6
        Dim i As Integer
        ' Every grid gets the same three columns: a gray read-only item name, the editable value
        ' at index 1, and a gray read-only limit at index 2. The key handlers rely on this when
        ' they carry a column index from one grid into another.
        For i = 0 To 5
            dgView(i).RowHeadersWidth = 4
            dgView(i).ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomCenter
            dgView(i).Columns.Add("Item", My.Resources.msg007)
            dgView(i).Columns(0).ReadOnly = True
            dgView(i).Columns(0).Width = 200
            dgView(i).Columns(0).DefaultCellStyle.BackColor = Color.Gainsboro
            dgView(i).Columns.Add("inData", My.Resources.msg008)
            dgView(i).Columns(1).Width = 190
            dgView(i).Columns.Add("Limit", My.Resources.msg009)
            dgView(i).Columns(2).ReadOnly = True
            dgView(i).Columns(2).Width = 90
            dgView(i).Columns(2).DefaultCellStyle.BackColor = Color.Gainsboro
            Dim j As Integer
            ' With sorting off, a header click cannot reorder rows, so rows stay in the order they
            ' were added.
            For j = 0 To 2
                dgView(i).Columns(j).SortMode = DataGridViewColumnSortMode.NotSortable
            Next

            ' These handlers are shared by all six grids and tell them apart by sender.
            AddHandler dgView(i).CurrentCellDirtyStateChanged, AddressOf DataGridViewCurrentCellDirtyStateChanged
            AddHandler dgView(i).CellValueChanged, AddressOf DataGridComboEdit
            AddHandler dgView(i).CellEndEdit, AddressOf DataGridEdit
            AddHandler dgView(i).Enter, AddressOf DataGridView_FocusChange
            AddHandler dgView(i).KeyDown, AddressOf DataGridView_KeyDown
        Next
        'シリーズ選択
        Cmb_1.Text = Nothing
        ' The handler, on SelectedIndexChanged (Mono raises no TextChanged for a DropDownList), is
        ' attached after the text is cleared, so clearing doesn't fire it; the selections below do.
        AddHandler Cmb_1.SelectedIndexChanged, New System.EventHandler(AddressOf Cmb_1_SelectedIndexChanged)
        ' VB compares a String with Nothing as if Nothing were an empty string, so an empty
        ' TypeName1 also takes the Else branch and selects the first series.
        If TypeName1 <> Nothing Then
            Try
                ' Substring throws when TypeName1 is shorter than three characters, and the Catch
                ' then selects the first series. Any prefix other than SGL hides grids 2, 4 and 5.
                If TypeName1.Substring(0, 3) = "SGL" Then
                Else
                    dgView(2).Visible = False
                    dgView(4).Visible = False
                    dgView(5).Visible = False
                End If
                If lbName1.Text = TypeName1 Then
                Else
                    Dim C() As String
                    ' Only the text before the first hyphen becomes the series: TypeName1 ABC-12
                    ' sets Cmb_1.Text to ABC. This runs only when lbName1 does not already show
                    ' the whole TypeName1.
                    C = TypeName1.Split("-")
                    For Each B In C
                        Cmb_1.Text = B
                        Exit For
                    Next
                End If
            Catch ex As Exception
                Cmb_1.SelectedIndex = 0
                Cmb_1.Text = Cmb_1.SelectedItem
            End Try
        Else
            Cmb_1.SelectedIndex = 0
            Cmb_1.Text = Cmb_1.SelectedItem
        End If

        'メインフォーム
        Me.Text = My.Resources.msg003
        FileMenuItem.Text = My.Resources.msg020
        UploadMenuItem.Text = My.Resources.msg021
        DownloadMenuItem.Text = My.Resources.msg022
        FileLoadMenuItem.Text = My.Resources.msg024
        FileSaveMenuItem.Text = My.Resources.msg023
        AllDataMenuItem.Text = My.Resources.msg025
        ExitMenuItem.Text = My.Resources.msg027
        SetMenuItem.Text = My.Resources.msg030
        ComMenuItem.Text = My.Resources.msg031
        MultiMenuItem.Text = My.Resources.msg033
        InfoMenuItem.Text = My.Resources.msg034
        HelpMenuItem.Text = My.Resources.msg035
        VerMenuItem.Text = My.Resources.msg036
        VerMenuItem1.Text = My.Resources.msg051
        TabPage1.Text = My.Resources.msg017
        ' The second tab gets a caption only when the SGL series is selected; for any other series
        ' its caption is cleared.
        If Cmb_1.SelectedItem = "SGL" Then
            TabPage2.Text = My.Resources.msg018
        Else
            TabPage2.Text = Nothing
        End If
        ToolStripUpload.Text = My.Resources.btnmsg002
        ToolStripDownload.Text = My.Resources.btnmsg003
        ToolStripFileload.Text = My.Resources.btnmsg004
        ToolStripFilesave.Text = My.Resources.btnmsg005
        Lbl_Type.Text = My.Resources.msg019
        Btn_Monitor.Text = My.Resources.msg047
        Btn_01.Text = My.Resources.msg039
        Btn_02.Text = My.Resources.msg055
        CommState = DONONE
        Call Header.MainWork()
        Call Status1Check()
        ' Checked before the CheckedChanged handler is added below, so this initial state does not
        ' reach RdB_1_CheckedChanged through that handler.
        RdB_1.Checked = True
        ' Sets the bit with value 4 in MonStat and keeps its other bits.
        MonStat = MonStat Or &H4
        AddHandler RdB_1.CheckedChanged, New System.EventHandler(AddressOf RdB_1_CheckedChanged)

        For i = 0 To 5
            AddHandler dgView(i).CellValueChanged, AddressOf DataGridComboEdit
        Next

        'メッセージセット
        Msg_Txt(0) = My.Resources.msgbox040
        Msg_Txt(1) = My.Resources.msgbox041
        Msg_Txt(2) = My.Resources.msgbox042
    End Sub

    Public Sub FormShown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Puts the cursor on the value column of grid 0's first row and clears the current cell of
        ' the other five grids, so only one grid shows a cursor. Grid 0 needs at least one row by
        ' the time the form is shown, or Rows(0) throws.
        dgView(0).CurrentCell = dgView(0).Rows(0).Cells(1)
        dgView(0).Focus()
        For i As Integer = 1 To 5
            dgView(i).CurrentCell = Nothing
        Next
    End Sub

    ''' <summary>
    ''' A newly shown page gets what FormShown and MainDisp_Resize give the first page: the layout,
    ''' and the current cell in its first grid (grid 0 or 4) while its other grids have none.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        ' Page index 1 maps to grid 4, and any other page maps to grid 0.
        selectDgv = If(TabControl1.SelectedIndex = 1, 4, 0)
        MainDisp_Resize()
        ' The row check skips an empty grid, where Rows(0) would throw.
        If dgView(selectDgv).RowCount > 0 Then
            dgView(selectDgv).CurrentCell = dgView(selectDgv).Rows(0).Cells(1)
            dgView(selectDgv).Focus()
        End If
    End Sub

    Public Sub DataGridView_FocusChange(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim dgv As DataGridView
        Dim No As Integer
        Try

            'フォーカスの変わったDataGridViewを取得
            dgv = DirectCast(sender, DataGridView)
            ' Tag is converted to Integer. A Tag of Nothing becomes 0, and a Tag that cannot be
            ' converted throws, so the Catch also falls back to 0; either way that grid is handled
            ' as grid 0.
            No = dgv.Tag
        Catch ex As Exception
            No = 0
        End Try
        ' Clears the selection in every grid except the one just entered and records that grid in
        ' selectDgv. A Tag outside 0 to 5 clears all six grids and leaves selectDgv unchanged.
        For i As Integer = 0 To 5
            If No <> i Then
                dgView(i).ClearSelection()
            Else
                selectDgv = i
            End If

        Next

    End Sub
    Public Sub DataGridView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        ' DataGridView を取得
        Dim dv As DataGridView = CType(sender, DataGridView)
        Dim SelRowIndex As Integer
        ' The arrow keys treat the grids as two columns: grid 0 above grid 1 on the left, and grid
        ' 3 above grid 2 on the right. Each case acts only at an edge cell, and grids 4 and 5 take
        ' no part. e.Handled is never set, so the grid still handles the key itself.
        Select Case e.KeyCode
            Case Keys.Left
                ' Any exception, such as a missing CurrentCell or a target grid with no rows (row
                ' index -1), is swallowed, and focus stays wherever it had already moved.
                Try
                    If dv.CurrentCell.ColumnIndex = 0 Then
                        Select Case dv.Tag
                            Case 3
                                SelRowIndex = dv.CurrentCell.RowIndex
                                ' The row is clamped to the target's last row: from row 7 into a
                                ' grid of 5 rows, the cursor lands on row 4, in the limit column.
                                If SelRowIndex > dgView(0).RowCount - 1 Then SelRowIndex = dgView(0).RowCount - 1
                                dgView(0).Focus()
                                dgView(0).CurrentCell = dgView(0).Rows(SelRowIndex).Cells(2)
                            Case 2
                                SelRowIndex = dv.CurrentCell.RowIndex
                                ' The same move, from grid 2 into grid 1.
                                If SelRowIndex > dgView(1).RowCount - 1 Then SelRowIndex = dgView(1).RowCount - 1
                                dgView(1).Focus()
                                dgView(1).CurrentCell = dgView(1).Rows(SelRowIndex).Cells(2)
                        End Select
                    End If
                Catch ex As Exception
                End Try
            Case Keys.Right
                Try
                    ' Right leaves a grid only from the limit column (index 2) and lands in the
                    ' target's item column.
                    If dv.CurrentCell.ColumnIndex = 2 Then
                        Select Case dv.Tag
                            Case 0
                                SelRowIndex = dv.CurrentCell.RowIndex
                                If SelRowIndex > dgView(3).RowCount - 1 Then SelRowIndex = dgView(3).RowCount - 1
                                dgView(3).Focus()
                                ' The cell is set one row lower first (the last row stays the
                                ' last), then to the target row.
                                dgView(3).CurrentCell = dgView(3).Rows(Math.Min(SelRowIndex + 1, dgView(3).RowCount - 1)).Cells(0)
                                dgView(3).CurrentCell = dgView(3).Rows(SelRowIndex).Cells(0)
                            Case 1
                                SelRowIndex = dv.CurrentCell.RowIndex
                                ' When grid 2 is hidden, as the constructor does for a non-SGL
                                ' TypeName1, Right from grid 1 does nothing.
                                If dgView(2).Visible = True Then
                                    If SelRowIndex > dgView(2).RowCount - 1 Then SelRowIndex = dgView(2).RowCount - 1
                                    dgView(2).Focus()
                                    dgView(2).CurrentCell = dgView(2).Rows(SelRowIndex).Cells(0)
                                End If
                        End Select
                    End If
                Catch ex As Exception
                End Try
            Case Keys.Down
                Try
                    ' From the last row of grid 0, Down enters row 0 of grid 1 in the same column.
                    ' From the last row of grid 3, it enters grid 2 only if grid 2 is visible.
                    If dv.CurrentCell.RowIndex = dgView(0).RowCount - 1 And dv.Tag = 0 Then
                        dgView(1).Focus()
                        dgView(1).CurrentCell = dgView(1).Rows(0).Cells(dv.CurrentCell.ColumnIndex)
                    ElseIf dv.CurrentCell.RowIndex = dgView(3).RowCount - 1 And dv.Tag = 3 And dgView(2).Visible = True Then
                        dgView(2).Focus()
                        dgView(2).CurrentCell = dgView(2).Rows(0).Cells(dv.CurrentCell.ColumnIndex)
                    End If
                Catch ex As Exception
                End Try
            Case Keys.Up
                Try
                    ' From row 0, Up goes to the last row of the grid above, in the same column:
                    ' grid 1 goes to grid 0, and grid 2 goes to grid 3.
                    If dv.CurrentCell.RowIndex = 0 Then
                        Select Case dv.Tag
                            Case 1
                                dgView(0).Focus()
                                dgView(0).CurrentCell = dgView(0).Rows(dgView(0).RowCount - 1).Cells(dv.CurrentCell.ColumnIndex)
                            Case 2
                                dgView(3).Focus()
                                dgView(3).CurrentCell = dgView(3).Rows(dgView(3).RowCount - 1).Cells(dv.CurrentCell.ColumnIndex)
                        End Select
                    End If
                Catch ex As Exception
                End Try
        End Select
    End Sub
End Class
