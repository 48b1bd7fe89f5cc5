' Shows the serial-link state in the status bar and keeps six DataGridViews, dgView(0) to
' dgView(5), in step with LoadData.Command, where each command's Format picks the grid it appears
' in. An edit in a grid arms tmViewChange. Its Tick writes combo selections back into the commands
' through SetGridData, rebuilds every grid through UpdateDataGridView and DataGridViewChange, then
' raises Data_Change. ComboCheck, Change_Flag, Model_Flag, DegFlag and selectDgv are shared
' between the grid handlers and that timer. Choosing a model in Cmb_1, or switching family with
' the radio buttons, reloads the device file, rebuilds the grids and copies chosen command values
' into Header fields.
Imports System.Threading
Imports ComCommandCheck
Partial Public Class MainDisp
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' When both bits of mask 6 are set in ComStat, the labels show the port settings; otherwise
    ''' each field shows msg016. While connected, a loaded model (TypeName2) that differs from the
    ''' selection can move Cmb_1 to the family part of TypeName1. Labels 2 to 7 get alternating
    ''' colours in both cases.
    ''' </summary>
    Public Sub Status1Check()
        'ステータスの表示
        If (Header.ComStat And 6) = 6 Then
            StatusLabel1.Text = "OK"
            StatusLabel2.Text = Nothing
            StatusLabel3.Text = My.Resources.CommTxt000 & " : " & Header.Port
            ' strAdr is read as hexadecimal and shown in decimal: "1F" becomes Val("&H1F") = 31
            ' and is shown as "31".
            Dim strAddr As String = Format(Val("&H" & Header.strAdr), "")
            StatusLabel4.Text = My.Resources.CommTxt004 & " : " & strAddr
            StatusLabel5.Text = My.Resources.CommTxt001 & " : " & Header.Speed
            ' Parity code "0" shows EVEN and "1" shows ODD. Any other value, including an empty
            ' one, shows NONE.
            Select Case Header.Parity
                Case "0"
                    StatusLabel6.Text = My.Resources.CommTxt002 & " : " & Header.Databit & ", " & "EVEN"
                Case "1"
                    StatusLabel6.Text = My.Resources.CommTxt002 & " : " & Header.Databit & ", " & "ODD"
                Case Else
                    StatusLabel6.Text = My.Resources.CommTxt002 & " : " & Header.Databit & ", " & "NONE"
            End Select
            StatusLabel7.Text = My.Resources.CommTxt003 & " : " & Header.Stopbit
            StatusLabel8.Text = Nothing
            If Header.TypeName2 <> Cmb_1.SelectedItem Then
                Dim strArray() As String
                Try
                    'モデル(ＳＧＭ・ＳＧＢより小さい)が異なっていればグリッドビュー再描画
                    If Cmb_1.SelectedItem <> Header.TypeName1 Then
                        ' Only the first "-" separated part of TypeName1 is used, since the loop
                        ' exits after one pass: "SGB-X" selects "SGB". Setting Text can raise
                        ' SelectedIndexChanged and reload the model through Cmb_1_SelectedIndexChanged.
                        strArray = Header.TypeName1.Split("-")
                        For Each temp As String In strArray
                            Cmb_1.Text = temp
                            ' Grids 4 and 5 are shown only for the SGL family.
                            If Cmb_1.Text = "SGL" Then
                                dgView(4).Visible = True
                                dgView(5).Visible = True
                            Else
                                dgView(4).Visible = False
                                dgView(5).Visible = False
                            End If
                            Exit For
                        Next
                    End If
                Catch
                    ' Any exception while looking up the family, for example Split on a Nothing
                    ' TypeName1, falls back to selecting "SGU".
                    Cmb_1.Text = "SGU"
                End Try
            End If
        Else        '異常
            StatusLabel1.Text = "NG"
            StatusLabel2.Text = Nothing
            StatusLabel3.Text = My.Resources.CommTxt000 & " : " & My.Resources.msg016
            StatusLabel4.Text = My.Resources.CommTxt004 & " : " & My.Resources.msg016
            StatusLabel5.Text = My.Resources.CommTxt001 & " : " & My.Resources.msg016
            StatusLabel6.Text = My.Resources.CommTxt002 & " : " & My.Resources.msg016
            StatusLabel7.Text = My.Resources.CommTxt003 & " : " & My.Resources.msg016
            StatusLabel8.Text = Nothing

        End If
        ' The colours do not depend on the link state, so labels 2 to 7 look the same in the OK
        ' and NG cases.
        StatusLabel2.BackColor = Color.LightBlue
        StatusLabel3.BackColor = Color.LightGreen
        StatusLabel4.BackColor = Color.LightBlue
        StatusLabel5.BackColor = Color.LightGreen
        StatusLabel6.BackColor = Color.LightBlue
        StatusLabel7.BackColor = Color.LightGreen

    End Sub


#Region "プロパティ"
    ''' <summary>
    ''' Follows ActiveControl down through nested ContainerControls. It returns the first active
    ''' control that is not a container, or a container that has no active child. For example, a
    ''' form whose active control is a UserControl holding a focused TextBox returns the TextBox.
    ''' </summary>
    Public Shared Function GetRealActiveControl(ByVal parentControl As ContainerControl) As Control
        Dim activeChildControl As Control = parentControl.ActiveControl

        If activeChildControl Is Nothing Then
            Return parentControl
        End If

        If TypeOf activeChildControl Is ContainerControl Then
            ' The TypeOf test above ensures the implicit narrowing to ContainerControl for the
            ' recursive call succeeds.
            Return GetRealActiveControl(activeChildControl)
        Else
            Return activeChildControl
        End If
    End Function
#End Region

    '*****************************************************************************************************
    Private Sub DataGridViewCurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' Each grid's Tag holds its index into dgView. Only column 1, the value or combo column,
        ' is committed at once. This makes CellValueChanged, and so DataGridComboEdit, fire as
        ' soon as a combo item is picked rather than when the cell is left.
        Dim catchTag As Integer = Convert.ToInt32(CType(sender, DataGridView).Tag)
        'ComboBoxセルの場合
        If Me.dgView(catchTag).CurrentCellAddress.X = 1 AndAlso Me.dgView(catchTag).IsCurrentCellDirty Then
            'コミットを行う
            Me.dgView(catchTag).CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub
    '*****************************************************************************************************
    Private Sub DataGridComboEdit(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
        '選択されたタグ番号
        Dim catchTag As Integer = Convert.ToInt32(CType(sender, DataGridView).Tag)
        ' Looks in ComboAddress for the entry of this grid whose row is the edited row. Entries of
        ' lower grids are skipped. The search ends at the first entry of a higher grid, or at any
        ' entry of this grid once ComboCheck is already set. A match arms the timer, sets
        ' ComboCheck and records the grid in selectDgv.
        For Each temp As CmbAddr In ComboAddress
            If catchTag <= temp.dgv Then
                If catchTag < temp.dgv Then
                    Exit For
                ElseIf ComboCheck = False Then
                    If e.RowIndex = temp.addr Then

                        tmViewChange.Enabled = True
                        ComboCheck = True

                        Dim cls As DataGridView = sender
                        selectDgv = cls.Tag
                        Exit For
                    End If
                Else
                    Exit For
                End If
            End If
        Next
    End Sub
    '*****************************************************************************************************
    Private Sub DataGridEdit(ByVal sender As Object, ByVal e As EventArgs)

        If ComboCheck = False Then
            tmViewChange.Enabled = True
            Dim cls As DataGridView = sender
            selectDgv = cls.Tag
        End If
        ComboCheck = False

    End Sub
    '*****************************************************************************************************
    Private Sub tmViewChange_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmViewChange.Tick
        ' The timer is one-shot: it is disabled first, so each group of edits leads to a single
        ' rebuild.
        tmViewChange.Enabled = False
        Dim xNo1 As Integer
        For xNo1 = 0 To 5
            ' CellValueChanged is detached while SetGridData writes into cells, so those writes do
            ' not re-enter DataGridComboEdit and re-arm the timer.
            RemoveHandler dgView(xNo1).CellValueChanged, AddressOf Me.DataGridComboEdit
            SetGridData(xNo1)
        Next
        ' Grids are scanned 0 to 5, and Change_Flag stops every later grid from taking a second
        ' change. Both flags are cleared before the rebuild so the next tick starts fresh.
        DegFlag = False
        Change_Flag = False
        UpdateDataGridView()
        For xNo1 = 0 To 5
            AddHandler dgView(xNo1).CellValueChanged, AddressOf Me.DataGridComboEdit
            ' Every grid except the one that was edited loses its current cell, so only that grid
            ' keeps a visible selection.
            If selectDgv <> xNo1 Then
                dgView(xNo1).CurrentCell = Nothing
            End If
        Next

        If ComboClickFlag = True Then
            ComboClickFlag = False
        End If

        LoadData.DataLimitCheck()
        RaiseEvent Data_Change(Me, New System.EventArgs())
    End Sub

    '*****************************************************************************************************
    Private Sub SetGridData(ByVal format As Integer)
        Dim Com_Comp As Integer = 0
        Dim seldata As Integer
        Dim combocell0 As List(Of Integer) = New List(Of Integer) 'コンボボックスセルの行位置
        Dim nonAddr As List(Of Integer) = New List(Of Integer)
        Dim dgvcomlist As Integer      '行位置カウンター
        If format >= 6 Then
            Exit Sub
        End If
        ' combocell0 collects this grid's combo rows in ComboAddress order, and Com_Comp walks
        ' through them in the row loop below.
        For Each temp As CmbAddr In ComboAddress
            If temp.dgv = format Then
                combocell0.Add(temp.addr)
            End If
        Next
        dgvcomlist = 0
        ' dgvcomlist counts every command, so it is the index into LoadData.Command, and nonAddr
        ' collects the indexes of the commands shown in this grid.
        For Each Com In LoadData.Command
            If Com.Format = format Then
                ' With Model_Flag set, every command of this format is taken. Otherwise a command
                ' that fails one of the checks is taken only when its Format is above 0 and its
                ' old_Alarm_Flag entry is set.
                If (DegreeCommandCheck(Com) = False Or
                RatioCommandCheck(Com) = False Or
                AlarmCheck(Com, True) = False) And Model_Flag = False Then
                    If Com.Format > 0 Then
                        Try
                            ' The Address is parsed as decimal here: "0065" gives 65 \ 10 - 2 = 4.
                            ' A non-numeric address or an index out of range is caught, and the
                            ' command is left out.
                            If old_Alarm_Flag(CInt(CLng(Com.Address) \ 10 - 2)) = True Then
                                nonAddr.Add(dgvcomlist)
                            End If
                        Catch ex As Exception
                        End Try

                    End If
                    dgvcomlist += 1
                    Continue For
                Else
                    nonAddr.Add(dgvcomlist)
                End If
            End If
            dgvcomlist += 1
        Next
        For xNo = 0 To Me.dgView(format).RowCount - 1
            If combocell0.Count > Com_Comp Then
                If xNo = combocell0(Com_Comp) Then
                    '行とコマンドのフォーマットが同じ場合のコンボボックスの番号を取得
                    seldata = GetComboIndex(xNo, 1, LoadData.Command(nonAddr(xNo)).Format)

                    ' Lists of Combo_Format 20 are numbered from 1, so the second item, at
                    ' position 1, is stored as 2.
                    If LoadData.Command(nonAddr(xNo)).Combo_Format = 20 Then
                        'IO設定
                        'シミュレーション"NO."は1から始まる
                        seldata += 1
                    End If
                    If LoadData.Command(nonAddr(xNo)).Data <> seldata And Change_Flag = False Then    '同じ数値なら抜ける

                        Change_Flag = True
                        ' A Setting 1 change sets Model_Flag, which makes the later SetGridData
                        ' calls of this tick take every command of their format. A Setting 2 value
                        ' is not stored while Model_Flag is already set. UpdateDataGridView clears
                        ' Model_Flag after the rebuild.
                        If LoadData.Command(nonAddr(xNo)).Setting = 1 Then  'Setting=1 0～65535？        'd_movingとModel_Flagに影響
                            LoadData.Command(nonAddr(xNo)).Data = seldata
                            '機種によっては、I/Oを可変にする
                            Model_Flag = True
                        ElseIf LoadData.Command(nonAddr(xNo)).Setting = 2 And Model_Flag = True Then
                            'SETTING=2 0-n ?デフォルト(DEG=C)は0 入力タイプ
                        ElseIf LoadData.Command(nonAddr(xNo)).Address = "0065" Then       'モデル・レシオ
                            'ON/OFFの変化のみ影響されるもの
                            Model_Flag = True
                            LoadData.Command(nonAddr(xNo)).Data = seldata
                        ElseIf LoadData.Command(nonAddr(xNo)).Address = "0013" Or
                                LoadData.Command(nonAddr(xNo)).Address = "0021" Or
                                LoadData.Command(nonAddr(xNo)).Address = "0041" Then
                            LoadData.Command(nonAddr(xNo)).Data = seldata
                            'アドレス14,22,42でd_movingに影響
                            DegFlag = True
                        Else
                            '上記以外のコマンドの変更時の処理
                            LoadData.Command(nonAddr(xNo)).Data = seldata
                        End If
                        'ComBox左へのデータセット
                        GetGridData(format)
                    End If
                    Com_Comp += 1
                ElseIf Change_Flag = False Then
                    ' Rows without a combo are refreshed from their command through ViewDataSet
                    ' only while no command has changed in this tick.
                    ViewDataSet(LoadData.Command(nonAddr(xNo)), xNo, nonAddr(xNo))
                End If
            Else
                If Change_Flag = False Then
                    ViewDataSet(LoadData.Command(nonAddr(xNo)), xNo, nonAddr(xNo))
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Redraws the non-combo rows of one grid through ViewDataCreate and leaves the combo rows as
    ''' they are. The row-to-command mapping works as in SetGridData, but it calls AlarmCheck with
    ''' False and has no Model_Flag bypass. A failing command is taken only when its Format is above
    ''' 0 and its old_Alarm_Flag entry is set.
    ''' </summary>
    Private Sub GetGridData(ByVal format As Integer)
        Dim Com_Comp As Integer = 0
        Dim combocell0 As List(Of Integer) = New List(Of Integer) 'コンボボックスセルの行位置
        Dim nonAddr As List(Of Integer) = New List(Of Integer)
        Dim dgvcomlist As Integer      '行位置カウンター
        If format >= 6 Then
            Exit Sub
        End If
        For Each temp As CmbAddr In ComboAddress
            If temp.dgv = format Then
                combocell0.Add(temp.addr)
            End If
        Next
        dgvcomlist = 0
        For Each Com In LoadData.Command
            If Com.Format = format Then

                If DegreeCommandCheck(Com) = False Or
                    RatioCommandCheck(Com) = False Or
                    AlarmCheck(Com, False) = False Then
                    Try
                        If Com.Format > 0 Then
                            If old_Alarm_Flag(CInt(CLng(Com.Address) \ 10 - 2)) = True Then
                                nonAddr.Add(dgvcomlist)
                            End If
                        End If
                    Catch ex As Exception
                    End Try

                    dgvcomlist += 1
                    Continue For
                Else
                    nonAddr.Add(dgvcomlist)
                End If
            End If
            dgvcomlist += 1
        Next
        For xNo = 0 To Me.dgView(format).RowCount - 1
            If combocell0.Count > Com_Comp Then
                If xNo = combocell0(Com_Comp) Then
                    Com_Comp += 1
                Else
                    ViewDataCreate(LoadData.Command(nonAddr(xNo)), xNo)
                End If
            Else
                ViewDataCreate(LoadData.Command(nonAddr(xNo)), xNo)
            End If
        Next
    End Sub

    '*****************************************************************************************************
    Private Sub UpdateDataGridView()
        Dim xNo1 As Integer
        Dim point(6) As Integer     'CurrentCellの再設定用
        Dim Point2(6) As Integer
        For xNo1 = 0 To 5
            point(xNo1) = dgView(xNo1).CurrentCellAddress.X
            Point2(xNo1) = dgView(xNo1).CurrentCellAddress.Y
        Next

        DataGridViewChange()
        Model_Flag = False
        'dgView(x).CurrentCellの再設定
        For xNo1 = 0 To 5
            If point(xNo1) >= 0 And Point2(xNo1) >= 0 Then
                Try
                    dgView(xNo1).CurrentCell = dgView(xNo1).Rows(Point2(xNo1)).Cells(point(xNo1))
                Catch err As Exception
                    dgView(xNo1).CurrentCell = dgView(xNo1).Rows(0).Cells(0)
                End Try
            End If
        Next
    End Sub

    '*****************************************************************************************************
    '入力なし:=それ以外 :=該当行位置を返す
    '*****************************************************************************************************
    Private Function GetComboIndex(ByVal x As Integer, ByVal y As Integer, ByVal format As Integer) As Integer
        Dim i As Integer = Nothing
        Dim jj As Integer = 0
        Dim combocell As DataGridViewComboBoxCell = Me.dgView(format).Rows(x).Cells(y)    '該当座標のコンボダウン用変数の宣言
        Try
            For Each temp As String In combocell.Items          'コマンドと同じフォーマットのコンボボックス
                If temp = dgView(format).Rows(x).Cells(y).Value Then                   '各セルの値とコマンドのテキストが同じ場合
                    Exit For
                End If
                jj = jj + 1
            Next
            i = jj                                              '該当行の位置を返す
        Catch
            i = 0
        End Try
        Return i
    End Function

    '***PRIVATE***
    Private Sub Cmb_1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim xNo As Integer
        If (Header.MonStat And &H10) <> &H10 Then
            'TU-2000変更信号受信時フラグOFF
            If (Header.MonStat And &H4) = &H4 Then
                ' Picking the model already loaded does nothing. Restoring TypeName2 below
                ' re-enters this handler through SelectedIndexChanged and ends here.
                If Cmb_1.SelectedItem = Header.TypeName2 Then
                    Exit Sub
                End If
                Dim result As String = MsgBox(My.Resources.Resources.msgbox020, MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Resources.msg003)
                Select Case result
                    Case vbYes
                        result = MsgBox(My.Resources.Resources.msgbox021, MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Resources.msg003)
                        Select Case result
                            Case vbYes
                            Case Else
                                Cmb_1.SelectedItem = Header.TypeName2
                                Exit Sub
                        End Select
                    Case Else
                        Cmb_1.SelectedItem = Header.TypeName2
                        Exit Sub
                End Select
            End If
        End If
        TabControl1.SelectedIndex = 0
        If Header.LinearDispflg Then
            Header.Linear.Close()
        End If
        dgView(1).Focus()
        If Cmb_1.Text <> "SGL" Then
            TabPage2.Text = ""
            Btn_02.Visible = False
        Else
            TabPage2.Text = My.Resources.msg018 '"Type"
            Btn_02.Visible = True
        End If
        ' DataGridViewChange is what reads the new model's device file, so the grids rebuilt here
        ' already belong to the new selection.
        DataGridViewChange()
        For xNo = 0 To 5
            If dgView(xNo).Tag <> selectDgv Then
                dgView(xNo).CurrentCell = Nothing
            Else
                dgView(xNo).CurrentCell = dgView(xNo).Rows(0).Cells(1)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Fills Cmb_1 with the device names of the family that the radio buttons choose: those
    ''' starting "SG" for RdB_1, the others for RdB_2. The callers select an item.
    ''' </summary>
    Private Sub Cmb1DataChange()
        Cmb_1.Items.Clear()
        For Each DeviceName As String In DeviceNames
            If DeviceName.StartsWith("SG") = RdB_1.Checked Then
                Cmb_1.Items.Add(DeviceName)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Runs when RdB_1 is checked or unchecked, so it covers RdB_2 too: refills Cmb_1 for the other
    ''' family without asking, then selects its first model, which Cmb_1_SelectedIndexChanged
    ''' confirms and loads. It is called with its event detached, so that putting back TypeName2,
    ''' which the new list lacks, does not ask again. When the model is not taken, the loaded
    ''' model's family is put back as Fileload does.
    ''' </summary>
    Private Sub RdB_1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        RemoveHandler Cmb_1.SelectedIndexChanged, AddressOf Cmb_1_SelectedIndexChanged
        Cmb1DataChange()
        If Cmb_1.Items.Count > 0 Then
            Cmb_1.SelectedIndex = 0
            Cmb_1_SelectedIndexChanged(sender, e)
        End If
        If Cmb_1.SelectedItem <> Header.TypeName2 Then
            ' The handler detaches its own event here, so the Checked changes that restore the
            ' family do not run this method again and ask a second time.
            RemoveHandler RdB_1.CheckedChanged, AddressOf RdB_1_CheckedChanged
            RdB_1.Checked = Header.TypeName2.StartsWith("SG")
            RdB_2.Checked = Not RdB_1.Checked
            Cmb1DataChange()
            Cmb_1.SelectedItem = Header.TypeName2
            AddHandler RdB_1.CheckedChanged, AddressOf RdB_1_CheckedChanged
        End If
        AddHandler Cmb_1.SelectedIndexChanged, AddressOf Cmb_1_SelectedIndexChanged
    End Sub

#Region "表示コンボボックス加工"
    '*****************************************************************************************************
    '選択された表示コンボボックスのテーブルを設定する
    '*****************************************************************************************************
    Private Sub DataGridViewChange()
        Dim dtxNo(5) As Integer
        For xNo = 0 To 5
            '表示エリアのデータを全削除
            If dgView(xNo).Rows.Count >= 1 Then
                ' The upper bound is evaluated once, so RemoveAt(0) runs once per original row and
                ' leaves the grid empty.
                For xNo1 = 0 To dgView(xNo).Rows.Count - 1
                    dgView(xNo).Rows.RemoveAt(0)
                Next
            End If
        Next
        '再描画
        ViewDataAddress.Clear()
        ComboAddress.Clear()
        Dim count As Integer = 0            'LoadData.Command内行位置指定用カウンター
        Dim comAddress As Integer = 0
        Dim deviceFile As String
        ' A new model reloads its file from "Device\<name>.dt" under the application folder. With
        ' MonStat bit &H10 set the selection is first put back to TypeName2, with SelectedIndexChanged
        ' detached so the handler is not re-entered, and that model's file is read again.
        If Cmb_1.SelectedItem <> Header.TypeName2 Then
            deviceFile = My.Application.Info.DirectoryPath
            If (Header.MonStat And &H10) = &H10 Then
                RemoveHandler Me.Cmb_1.SelectedIndexChanged, AddressOf Me.Cmb_1_SelectedIndexChanged
                Cmb_1.SelectedItem = Header.TypeName2
                AddHandler Me.Cmb_1.SelectedIndexChanged, AddressOf Me.Cmb_1_SelectedIndexChanged
            End If
            deviceFile &= "\Device\" & Cmb_1.SelectedItem & ".dt"
            Header.TypeName2 = Cmb_1.SelectedItem
            DataFileRead(deviceFile)

        End If

        ' Multi_StartNo indexes the eighth command from the end: with 120 commands it is 112.
        Header.Multi_StartNo = LoadData.Command.Count - 8
        For Each Com In LoadData.Command
            If Com.Format >= 6 Then
                Continue For
            End If
            If DegreeCommandCheck(Com) = False Or
                RatioCommandCheck(Com) = False Or
                AlarmCheck(Com, True) = False Then
                ' Skipped commands get no row, no Header copy and no ViewDataAddress entry, but
                ' count still advances so it stays equal to the command's index.
                GoTo L_Nxt
            End If
            dgView(Com.Format).Rows.Add()                   'タイトルを記憶する
            If Header.JE_flg Then
                dgView(Com.Format).Rows(dtxNo(Com.Format)).Cells(0).Value = Com.Name
            Else
                dgView(Com.Format).Rows(dtxNo(Com.Format)).Cells(0).Value = Com.JP_Name 'JP_Name
            End If

            Select Case Com.Button_Format
                Case 0
                    ViewDataCreate(Com, dtxNo(Com.Format))       'データ・リミット表示
                    ViewLimitCreate(Com, dtxNo(Com.Format), count)
                Case 1
                    MakeComboBox(dtxNo(Com.Format), Com)        'コンボボックス読み込み 
                    ' LoadData.Command(count) is the same command as Com, since count follows the
                    ' loop's position.
                    If LoadData.Command(count).Combo_Format <> 0 Then      'データリスト
                        'IO設定
                        'シミュレーション"NO."は1から始まる
                        If LoadData.Command(count).Combo_Format = 20 Then
                            If Header.JE_flg Then
                                ' Data 3 shows the list item at position 2 here, while the other
                                ' lists below use Data as the position directly.
                                dgView(Com.Format).Rows(dtxNo(Com.Format)).Cells(1).Value = CmbData.ComboItem(LoadData.Command(count).Combo_Format)(Com.Data - 1).EN_Data
                            Else
                                dgView(Com.Format).Rows(dtxNo(Com.Format)).Cells(1).Value = CmbData.ComboItem(LoadData.Command(count).Combo_Format)(Com.Data - 1).JP_Data
                            End If
                        Else
                            If Header.JE_flg Then
                                dgView(Com.Format).Rows(dtxNo(Com.Format)).Cells(1).Value = CmbData.ComboItem(LoadData.Command(count).Combo_Format)(Com.Data).EN_Data
                            Else
                                dgView(Com.Format).Rows(dtxNo(Com.Format)).Cells(1).Value = CmbData.ComboItem(LoadData.Command(count).Combo_Format)(Com.Data).JP_Data
                            End If
                        End If
                    Else
                        ' A combo cell with Combo_Format 0 takes no list from CmbData;
                        ' ChangeInputRange gets the row and Data instead.
                        ChangeInputRange(dtxNo(Com.Format), Com.Data)
                    End If
                    'コンボボックスの作成
                    Dim catchVal As CmbAddr
                    catchVal.addr = dtxNo(Com.Format)
                    catchVal.dgv = Com.Format
                    ComboAddress.Add(catchVal)
            End Select

            ' Here the Address is read as hexadecimal: "0014" gives 20, which sets LinearSize_Min.
            ' The second set of output, ratio, bias and alarm fields sits 32 above the first, for
            ' example 34 and 66 for outView1.
            comAddress = Convert.ToInt32(Com.Address, 16)
            If comAddress = 20 Then
                Header.LinearSize_Min = Com.Data
            ElseIf comAddress = 19 Then
                Header.LinearDeg = Com.Data
            ElseIf comAddress = 21 Then
                Header.LinearSize_Max = Com.Data

            ElseIf comAddress = 22 Then
                Header.UnitItem = Com.Data
            ElseIf comAddress = 34 Then
                Header.outView1(0) = Com.Data
            ElseIf comAddress = 35 Then
                Header.outView2(0) = Com.Data
            ElseIf comAddress = 36 Then
                Header.outUnder(0) = Com.Data
            ElseIf comAddress = 37 Then
                Header.outUpper(0) = Com.Data
            ElseIf comAddress = 42 Then
                ' Any Data other than 0 counts as reverse.
                If Com.Data = 0 Then
                    Header.nomalReverseFlag(0) = False
                Else
                    Header.nomalReverseFlag(0) = True
                End If
            ElseIf comAddress = 43 Then
                Header.Ratio(0) = Com.Data
            ElseIf comAddress = 44 Then
                Header.Bias(0) = Com.Data
            ElseIf comAddress = 66 Then
                Header.outView1(1) = Com.Data
            ElseIf comAddress = 67 Then
                Header.outView2(1) = Com.Data
            ElseIf comAddress = 68 Then
                Header.outUnder(1) = Com.Data
            ElseIf comAddress = 69 Then
                Header.outUpper(1) = Com.Data
            ElseIf comAddress = 74 Then
                If Com.Data = 0 Then
                    Header.nomalReverseFlag(1) = False
                Else
                    Header.nomalReverseFlag(1) = True
                End If
            ElseIf comAddress = 75 Then
                Header.Ratio(1) = Com.Data
            ElseIf comAddress = 76 Then
                Header.Bias(1) = Com.Data
                ''偏差アラーム
            ElseIf comAddress = 45 Then
                Header.Inposi1(0) = Com.Data
            ElseIf comAddress = 47 Then
                Header.Inposi2(0) = Com.Data
            ElseIf comAddress = 77 Then
                Header.Inposi1(1) = Com.Data
            ElseIf comAddress = 79 Then
                Header.Inposi2(1) = Com.Data
                ''偏差アラーム状態レジスタ
            ElseIf comAddress = 46 Then
                Header.outVal1(0) = Com.Data
            ElseIf comAddress = 48 Then
                Header.outVal2(0) = Com.Data
            ElseIf comAddress = 78 Then
                Header.outVal1(1) = Com.Data
            ElseIf comAddress = 80 Then
                Header.outVal2(1) = Com.Data

                ''テーブルデータ登録 X軸
            ElseIf comAddress >= 256 And comAddress <= 280 Then                        '100Hに変更
                ' Addresses 100h to 118h fill LinearX_Data at indexes 0 to 24, and 120h to 138h
                ' fill LinearY_Data the same way.
                Header.LinearX_Data(comAddress - 256) = Com.Data
                ''テーブルデータ登録 Y軸/
            ElseIf comAddress >= 288 And comAddress <= 312 Then                        '120Hに変更
                Header.LinearY_Data(comAddress - 288) = Com.Data

            End If

            ViewDataAddress.Add(count)
            dtxNo(Com.Format) += 1
L_Nxt:
            count += 1
        Next

        '行（レコード）が無ければ表示なしにする
        For Each temp As DataGridView In dgView
            ' A grid that got no rows is hidden, and any other grid is shown.
            If temp.RowCount = 0 Then
                temp.Visible = False
            Else
                temp.Visible = True
            End If
        Next
        ' Outside SGL the second tab is removed. For SGL, the command at index 14 of
        ' LoadData.Command decides: Data 0 hides DG_data5, DG_data6 and Btn_02, closes the Linear
        ' window and removes the tab. Any other value adds TabPage2 back when only one tab is
        ' left, resizes, and sets LinearFlag.
        If Cmb_1.Text.Substring(0, 3) <> "SGL" Then
            TabPage2.Text = ""
            Btn_02.Visible = False
            If TabControl1.TabCount > 1 Then
                TabControl1.TabPages.RemoveAt(1)
            End If
        Else
            If LoadData.Command(14).Data = 0 Then
                DG_data5.Visible = False
                DG_data6.Visible = False
                Btn_02.Visible = False
                If Header.LinearDispflg Then
                    Header.Linear.Close()
                End If
                If TabControl1.TabCount > 1 Then
                    TabControl1.TabPages.RemoveAt(1)
                End If
            Else
                If TabControl1.TabCount = 1 Then
                    TabControl1.TabPages.Add(TabPage2)
                    Call MainDisp_Resize()
                End If
                Header.LinearFlag = True
                DG_data5.Visible = True
                DG_data6.Visible = True
                Btn_02.Visible = True
            End If
            TabPage2.Text = My.Resources.msg018 '"Type"
        End If
        ' For SGB and SGM, the command at address "0065" sets RatioFlag: 1 gives True and 0 gives
        ' False, while any other value leaves it unchanged. doubleFlag is set only for
        ' four-character names ending in W, for example "SGBW"; "SGB" or "SGBWX" clear it.
        Select Case Cmb_1.Text.Substring(0, 3)
            Case "SGB", "SGM"
                For Each Com In LoadData.Command
                    If Com.Address = "0065" Then
                        Select Case Com.Data
                            Case 1                  '0=モデル 1=レシオ    メインディスプレイ（ディスプレイレート）画面修正
                                Header.RatioFlag = True
                            Case 0
                                Header.RatioFlag = False
                        End Select
                        Exit For
                    End If
                Next
                Header.LinearFlag = False
                If Cmb_1.Text.Length = 4 Then
                    If Cmb_1.Text.Substring(3) = "W" Then
                        Header.doubleFlag = True
                    Else
                        Header.doubleFlag = False
                    End If
                Else
                    Header.doubleFlag = False
                End If
                Btn_02.Visible = True
        End Select
    End Sub
#End Region


End Class
