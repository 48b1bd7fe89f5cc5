' Handles the main window's menu and button actions. It loads and saves comma-separated parameter
' files, opens the communication, help, version, monitor, linearization and model windows, reads
' the model name from the device, converts character codes, and builds a printable parameter
' report. Fileload and Filesave share strMyPath, and they use the model name as the file
' extension, so a loaded file's extension selects the combo entry and radio button. The Multi
' handlers and Multi_Check convert between LoadData.Command Data codes and the Multi_Text and
' setdata arrays. The serial-reading handlers test ComStat bits to decide whether to open the port
' and run the DOCOMCHECK step before Sendcomm and ReadCom. ReportMake walks LoadData.Command twice
' to fill rows into the new report form's DataSet1, and DP_Set records decimal positions as it
' goes.
Imports System.IO
Imports System.Web
Imports System.Text
Imports Microsoft.Win32
Imports System.Globalization
Imports System.Resources

Imports Microsoft.Reporting.WinForms
Imports RENLATEC.DataSet1

Imports RENLATEC.Header

Partial Public Class MainDisp
    Inherits System.Windows.Forms.Form

    Private Sub FileLoadMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FileLoadMenuItem.Click
        ' Loading is refused while monitoring (STS_MON).
        If (ComStat And ComStatus.STS_MON) = ComStatus.STS_MON Then
            MsgBox(My.Resources.msgbox049, MsgBoxStyle.Exclamation, My.Resources.msg003) ' 受信中です
            Exit Sub   '受信中は実行不可
        End If

        ' Fileload asks its own question before any dialog, so both a refusal here and a No there
        ' leave the loaded data untouched.
        Fileload()

    End Sub

    Private Sub Fileload()

        Dim openFileDialog1 As New OpenFileDialog()

        ' Only a Yes answer goes on to the open dialog. No, or any other result, falls to Case
        ' Else and nothing is loaded.
        Dim YesNo As String = MsgBox(My.Resources.msgbox033, MsgBoxStyle.Critical + MsgBoxStyle.Question Or MsgBoxStyle.YesNo, My.Resources.msg003) '編集中のデータを保存しますか？
        Select Case YesNo

            Case MsgBoxResult.Yes

                With openFileDialog1

                    Try

                        ' strMyPath holds the last full file name accepted in either dialog, so
                        ' Fileload and Filesave both start from it.
                        openFileDialog1.InitialDirectory = strMyPath
                        .Filter = "AllFile (*.*) | *.*"
                        .DefaultExt = "*.*"
                        .FileName = ""

                        If .ShowDialog() = DialogResult.OK Then

                            strMyPath = .FileName

                            ' DataFileRead takes the chosen file before the combo and grids are
                            ' touched, so every step below works on the newly read data.
                            DataFileRead(.FileName)

                            Dim FileTypeName As String = Nothing
                            Dim List() As String = .FileName.Split(".")
                            For Each Str As String In List
                                FileTypeName = Str
                            Next
                            ' The combo's handler is detached so that selecting the loaded model
                            ' below does not run Cmb_1_SelectedIndexChanged. It is attached again
                            ' right after the selection.
                            RemoveHandler Cmb_1.SelectedIndexChanged, AddressOf Cmb_1_SelectedIndexChanged
                            ' Only the first two letters are compared. A file of the same
                            ' two-letter family keeps the radio buttons and skips Cmb1DataChange.
                            ' A different family sets the buttons to match the file.
                            If Cmb_1.Text.Substring(0, 2) <> FileTypeName.Substring(0, 2) Then

                                ' RdB_1's handler is detached so that setting Checked here does
                                ' not run it. It is reattached after Cmb1DataChange.
                                RemoveHandler RdB_1.CheckedChanged, AddressOf RdB_1_CheckedChanged
                                ' An SG prefix selects RdB_1, and any other prefix selects RdB_2.
                                If FileTypeName.Substring(0, 2) = "SG" Then
                                    RdB_1.Checked = True
                                    RdB_2.Checked = False
                                Else
                                    RdB_1.Checked = False
                                    RdB_2.Checked = True
                                End If

                                ' Cmb1DataChange runs with the new radio state and before
                                ' SelectedItem is set, so the selection below is made against
                                ' whatever it leaves in Cmb_1.
                                Cmb1DataChange()
                                AddHandler RdB_1.CheckedChanged, AddressOf RdB_1_CheckedChanged
                            End If
                            Cmb_1.SelectedItem = FileTypeName
                            AddHandler Cmb_1.SelectedIndexChanged, AddressOf Cmb_1_SelectedIndexChanged

                            ' Header.TypeName2 takes the combo's selection, the same value
                            ' ReportMake later passes to Set_Value.
                            Header.TypeName2 = Cmb_1.SelectedItem
                            TabControl1.SelectedIndex = 0


                            ' An open linearization graph, the one Btn_02_Click created and tracks
                            ' with LinearDispflg, is closed after a load.
                            If LinearDispflg = True Then
                                Linear.Close()

                            End If

                            DataGridViewChange()

                            ' Six grids, indices 0 to 5. Only the grid whose Tag equals selectDgv
                            ' gets a cursor, at row 0, column 1, when the loaded model gives it rows.
                            For i As Integer = 0 To 5
                                If dgView(i).Tag <> selectDgv Then
                                    dgView(i).CurrentCell = Nothing
                                ElseIf dgView(i).RowCount > 0 Then
                                    dgView(i).CurrentCell = dgView(i).Rows(0).Cells(1)       'Rows(カーソル行座標).Cells(カーソル列座標)
                                End If
                            Next

                        End If

                    Catch ex As Exception
                        ' A file that cannot be taken is reported, and the combo's handler detached
                        ' above is attached again.
                        RemoveHandler Cmb_1.SelectedIndexChanged, AddressOf Cmb_1_SelectedIndexChanged
                        ' RemoveHandler on a handler that is not attached does nothing in Visual
                        ' Basic. Removing before adding therefore leaves exactly one subscription,
                        ' whether or not the failure came after the detach above.
                        AddHandler Cmb_1.SelectedIndexChanged, AddressOf Cmb_1_SelectedIndexChanged
                        MsgBox(My.Resources.msgbox051, MsgBoxStyle.Critical, My.Resources.msg003)
                    End Try

                End With

            ' Answers other than Yes leave the current data and file name untouched.
            Case Else
        End Select
    End Sub


    Private Sub ToolStripFilesave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripFilesave.Click
        Filesave()
    End Sub
    Private Sub FileSaveMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FileSaveMenuItem.Click
        Filesave()
    End Sub

    ''' <summary>
    ''' Writes LoadData as Shift-JIS text to a file whose extension is the model name: one header
    ''' row, then one 14-field comma-separated row per command in LoadData.Command order.
    ''' </summary>
    Private Sub Filesave()

        Dim saveFileDialog1 As New SaveFileDialog()
        Dim sw As StreamWriter = Nothing

        Lbl_Type.Focus()

        With saveFileDialog1

            Try
                saveFileDialog1.InitialDirectory = strMyPath
                Dim TypeName As String = Cmb_1.SelectedItem
                ' The model name becomes the only extension offered. For example, SelectedItem SGH
                ' gives the filter "*.SGH(DataFile)|*.SGH" and default extension ".SGH", which
                ' Fileload later reads back as the type name.
                .Filter = "*." & TypeName & "(DataFile)|*." & TypeName
                .DefaultExt = "." & Cmb_1.SelectedItem
                If .ShowDialog() = DialogResult.OK Then
                    strMyPath = .FileName
                    ' File_Saveflg becomes False once a file name is accepted. It becomes True
                    ' only when the dialog is cancelled, because the success path returns before
                    ' that assignment.
                    File_Saveflg = False

                    ' The writer overwrites any existing file and encodes in Shift-JIS, so JP_Name
                    ' text is stored in that code page.
                    sw = New StreamWriter(.FileName, False, Encoding.GetEncoding("Shift-JIS"))
                    Dim outStr As New StringBuilder(LoadData.Command.Count - 1)

                    Dim msg As String = Nothing

                    ' The first row is the model name followed by twelve empty fields.
                    msg = TypeName & ",,,,,,,,,,,,"
                    sw.WriteLine(msg)

                    For i As Integer = 0 To LoadData.Command.Count - 1

                        msg = Nothing
                        msg = msg & LoadData.Command(i).Name & ","      'Name
                        msg = msg & LoadData.Command(i).JP_Name & ","     'JP_Name
                        ' Address gets an H suffix; for example, 0070 is written as 0070H.
                        msg = msg & LoadData.Command(i).Address & "H,"   'Address
                        msg = msg & LoadData.Command(i).Data & ","      'データ種類
                        ' Only column 0 of UnderLimit and UpperLimit is saved.
                        msg = msg & LoadData.UnderLimit(i, 0) & ","     'UnderLimit
                        msg = msg & LoadData.UpperLimit(i, 0) & ","     'UpperLimit
                        msg = msg & LoadData.Command(i).Limit & ","     '小数点
                        msg = msg & LoadData.Command(i).Setting & ","    'Setting
                        msg = msg & LoadData.Command(i).Format & ","      '書式
                        msg = msg & LoadData.Command(i).Button_Format & ","      'Button_Format
                        msg = msg & LoadData.Command(i).Combo_Format & ","     'Combo_Format
                        ' The read/write field is written as W for every row.
                        msg = msg & "W" & ","     '読み書き
                        msg = msg & LoadData.Command(i).Degree & ","     '単位温度
                        ' The last field repeats LoadData.Model on every row.
                        msg = msg & LoadData.Model     'タイプNo
                        sw.WriteLine(msg)

                    Next

                    ' Return skips the File_Saveflg = True step below, which is reached only when
                    ' the dialog is cancelled.
                    sw.Close()
                    Return
                End If

                File_Saveflg = True

            Catch ex As Exception
                ' sw is still Nothing when the failure came before the writer was created, such as
                ' in the dialog. Otherwise it is closed so the file is released before the message
                ' appears.
                If sw IsNot Nothing Then sw.Close()
                MsgBox(My.Resources.msgbox031 + vbCrLf + My.Resources.msgbox032, MsgBoxStyle.Critical, My.Resources.msg003) ' 書込みが失敗しました    書込禁止解除が必要です
                Exit Sub
            End Try

        End With
    End Sub


    Private Sub ExitMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitMenuItem.Click
        '現在のアプリケーションを終了する
        Me.Close()
    End Sub

    Private Sub ComMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComMenuItem.Click
        ' SubDisp_Com is a default form instance that is reused on every click. A minimized window
        ' is restored before Activate brings it forward.
        SubDisp_Com.Show()
        If SubDisp_Com.WindowState = FormWindowState.Minimized Then
            SubDisp_Com.WindowState = FormWindowState.Normal
        End If
        SubDisp_Com.Activate()
    End Sub

    Private Sub HelpMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpMenuItem.Click
        ' JE_flg False picks the _J help file and True the _E one. Both are looked up in the
        ' application's own directory.
        If JE_flg = False Then          '日本語
            HelpPath = My.Application.Info.DirectoryPath & "\TELRELOR-SGSH01M_J.chm"
        Else                            '英語
            HelpPath = My.Application.Info.DirectoryPath & "\TELRELOR-SGSH01M_E.chm"
        End If
        Help.ShowHelp(New Control(), HelpPath)
    End Sub

    Private Sub VerMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VerMenuItem.Click
        ' The same default instance of SubDisp_Info is shown and brought forward on each click.
        SubDisp_Info.Show()
        SubDisp_Info.Activate()
    End Sub

    ''' <summary>
    ''' Opens the monitor window, the default instance that upload and download pause and resume,
    ''' and marks it open in MonStat (&amp;H40), which MainDisp_FormClosing reads.
    ''' </summary>
    Private Sub Btn_Monitor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_Monitor.Click
        SubDisp_Monitor.Show()
        SubDisp_Monitor.Activate()
        MonStat = MonStat Or &H40
    End Sub

    ''' <summary>
    ''' Opens the linearization graph with this window's combo lists, kept in Header.Linear so that a
    ''' model change, an upload or a close can close it; while it is open it is brought forward.
    ''' </summary>
    Private Sub Btn_02_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_02.Click
        If Not LinearDispflg Then
            Linear = New SubDisp_Linear(CmbData)
            LinearDispflg = True
        End If
        Linear.Show()
        Linear.Activate()
    End Sub

    ''' <summary>
    ''' Opens the model information window and marks it open in MonStat (MON_INF), then reads the
    ''' model from the device with the 2B request, connecting first as Cmb_TypeRead_Click does, so
    ''' that datashori fills its labels. Its OK clears the bit.
    ''' </summary>
    Private Sub VerMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VerMenuItem1.Click
        SubDisp_Info1.Show()
        SubDisp_Info1.Activate()
        MonStat = MonStat Or MonitorStatus.MON_INF
        If (ComStat And ComStatus.STS_CTU) <> ComStatus.STS_CTU Then
            CommState = DOCOMCHECK
            MainWork()
        End If
        ' Dnum and Bnum are reset before Sendcomm, as in Cmb_TypeRead_Click. The reply goes
        ' straight to ReadCom with read number 0.
        Dnum = Nothing
        Bnum = Nothing
        ReadCom(Sendcomm(strAdr, "00", "2B", "0000", "0E0100", Retry, Dnum, Bnum), 0)
    End Sub

    ''' <summary>
    ''' Converts each command's Data code into one character of Multi_Text, then shows ViewMode.
    ''' Codes 0–25 map to A–Z (65 + Data), 26–35 to 0–9 (48 + Data − 26), 36 to "/", 37 to "-", 38
    ''' to "." and 39 to a space.
    ''' </summary>
    Private Sub MultiMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MultiMenuItem.Click
        Dim cnt As Short = 0

        ' Entries from Multi_StartNo onward fill Multi_Text from index 0, so Multi_Text(0) belongs
        ' to command Multi_StartNo.
        For i As Short = Multi_StartNo To LoadData.Command.Count - 1

            ' For example, Data 2 gives Convert.ToChar(67) = "C", and Data 27 gives
            ' Convert.ToChar(49) = "1".
            If LoadData.Command(i).Data <= 25 Then
                Multi_Text(cnt) = Convert.ToChar(65 + LoadData.Command(i).Data)
            ElseIf LoadData.Command(i).Data <= 35 Then
                Multi_Text(cnt) = Convert.ToChar(48 + LoadData.Command(i).Data - 26)
            ElseIf LoadData.Command(i).Data <= 36 Then
                Multi_Text(cnt) = "/"
            ElseIf LoadData.Command(i).Data <= 37 Then
                Multi_Text(cnt) = "-"
            ElseIf LoadData.Command(i).Data <= 38 Then
                Multi_Text(cnt) = "."
            ElseIf LoadData.Command(i).Data <= 39 Then
                ' A code above 39 matches no branch, so that Multi_Text entry keeps its earlier
                ' value while cnt still advances.
                Multi_Text(cnt) = " "
            End If
            cnt += 1

        Next

        ' Multi_Text is complete before ViewMode is shown and brought forward.
        ViewMode.Show()
        ViewMode.Activate()
    End Sub

    ''' <summary>
    ''' Does the same conversion as MultiMenuItem_Click, for the button. A change to the code table
    ''' must be made in both handlers and in the Format 6 branch of ReportMake.
    ''' </summary>
    Private Sub Btn_01_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_01.Click
        Dim cnt As Short = 0

        For i As Short = Multi_StartNo To LoadData.Command.Count - 1

            If LoadData.Command(i).Data <= 25 Then
                Multi_Text(cnt) = Convert.ToChar(65 + LoadData.Command(i).Data)
            ElseIf LoadData.Command(i).Data <= 35 Then
                Multi_Text(cnt) = Convert.ToChar(48 + LoadData.Command(i).Data - 26)
            ElseIf LoadData.Command(i).Data <= 36 Then
                Multi_Text(cnt) = "/"
            ElseIf LoadData.Command(i).Data <= 37 Then
                Multi_Text(cnt) = "-"
            ElseIf LoadData.Command(i).Data <= 38 Then
                Multi_Text(cnt) = "."
            ElseIf LoadData.Command(i).Data <= 39 Then
                Multi_Text(cnt) = " "
            End If
            cnt += 1

        Next

        ViewMode.Show()
        ViewMode.Activate()
    End Sub


    ''' <summary>
    ''' Copies codes back into the commands, overwriting Data in place. Command Multi_StartNo takes
    ''' setdata(112), the next takes setdata(113), and so on up to the last command.
    ''' </summary>
    Public Sub Multi_Check()
        Dim cnt As Short = 0

        For i As Integer = Multi_StartNo To LoadData.Command.Count - 1

            LoadData.Command(i).Data = setdata(112 + cnt)
            cnt += 1

        Next

    End Sub

    ''' <summary>
    ''' Reads the model name from the device with the 2B request and stores its short form in
    ''' Header.TypeName2, then refreshes the name label and status.
    ''' </summary>
    Private Sub Cmb_TypeRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' STS_COM marks the port as open. It is set before PortOpen and cleared only on the
        ' no-reply path below, so after a reply the port stays open.
        If (ComStat And ComStatus.STS_COM) <> ComStatus.STS_COM Then      ' 送受信中を表すフラグに 1 を追加
            ComStat = ComStat Or ComStatus.STS_COM
            Comopenflg = True             'PC通信中
            SGCom.PortOpen()
        End If

        ' When STS_CTU is not set, MainWork runs once with CommState set to DOCOMCHECK before the
        ' request is sent.
        If (ComStat And ComStatus.STS_CTU) <> ComStatus.STS_CTU Then
            CommState = DOCOMCHECK
            MainWork()
        End If

        Dnum = Nothing
        Bnum = Nothing
        ReadNo = 0
        Itemdata = "0000"

        Dim readcomm As String = Nothing
        ' This is the same 2B request, item 0000 with field 0E0100, that VerMenuItem1_Click sends.
        readcomm = Sendcomm(strAdr, "00", "2B", Itemdata, "0E0100", Retry, Dnum, Bnum)

        ' A Nothing result means no reply. STS_COM is then cleared and the port closed before
        ' leaving.
        If readcomm = Nothing Then
            MsgBox(My.Resources.msgbox006 + vbCrLf + My.Resources.msgbox007)
            ComStat = ComStat And (Not ComStatus.STS_COM)
            Comopenflg = False
            SGCom.PortClose()
            Exit Sub
        End If

        ' ReadCom handles the reply, and TypeName1 is read right after this call.
        ReadCom(readcomm, ReadNo)

        Dim TypeNameWk As String = Nothing
        ' The name is cut at the first "-" and then at the first space. For example, "SGHH 12-34"
        ' gives "SGHH 12", then "SGHH", which the next step turns into SGH.
        For Each c As Char In TypeName1.Split("-")(0)
            If c = " " Then Exit For

            TypeNameWk &= c
        Next
        Header.TypeName2 = TypeNameWk

        ' SGHH and SGHL both map to SGH, and any other name is kept as read.
        If Header.TypeName2 = "SGHH" Or Header.TypeName2 = "SGHL" Then
            Header.TypeName2 = "SGH"
        End If
        ' The label shows the full TypeName1, while Header.TypeName2 keeps the shortened form.
        lbName1.Text = TypeName1
        Status1Check()
    End Sub

    Private Sub AllDataMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AllDataMenuItem.Click

        ' A new report is built only when the report form that ReportMake last assigned to f is
        ' not visible.
        If Header.f.Visible = False Then


            ' All three branches leave Msg_Txt(3) equal to Cmb_1.SelectedItem, which becomes the
            ' report's SoName field.
            If Msg_Txt(3) = Nothing Then
                Msg_Txt(3) = Cmb_1.SelectedItem
            ElseIf Msg_Txt(3) = Cmb_1.SelectedItem Then
            ElseIf Msg_Txt(3) <> Cmb_1.SelectedItem Then
                Msg_Txt(3) = Cmb_1.SelectedItem
            End If

            ReportMake()
        End If

    End Sub

    ''' <summary>
    ''' Builds the parameter report in a new ReportDisp. One heading row goes into DataTable2.
    ''' DataTable1 gets one row per Format 0–3 command and one text row per group of Format 6
    ''' commands, then blank padding and the Format 4/5 rows in a second pass.
    ''' </summary>
    Sub ReportMake(Optional ByVal RptNo As Integer = 0)

        Dim ReportRow As Integer = 0
        ' KW records whether any Format 4 or 5 command exists, which decides if the second pass
        ' runs.
        Dim KW As Boolean = False

        Dim OpenFormCnt As Integer = My.Application.OpenForms.Count


        ' Input_Name is cleared so that only this report's commands can set it.
        Input_Name = Nothing

        Try
            '20161019
            If OpenFormCnt >= 4 Then
                ' With four or more open forms, the form at index 3 is closed first. At most that
                ' one form is closed per call.
                Dim tempFrm As Form = My.Application.OpenForms.Item(3)
                tempFrm.Close()
            End If
            '-----
            Dim ds As New DataSet1


            ' Rows go into f.DataSet1, which belongs to the new form, and also into the local ds,
            ' which is disposed once the form is shown.
            f = New ReportDisp
            f.Owner = Me

            Dim dr As DataSet1.DataTable2Row
            dr = DirectCast(ds.DataTable2.NewRow, DataSet1.DataTable2Row)

            With dr

                .BeginEdit()

                .Address = Msg_Txt(0)
                .Tel = Msg_Txt(1)
                .Header = Msg_Txt(2)
                .SoName = Msg_Txt(3)
                .Title = My.Resources.msgbox044 'title
                f.Text = .Title
                .Koumoku = My.Resources.msgbox045
                .SetData = My.Resources.msgbox046
                .TaniT = ""

                .Day = Date.Today.ToLongDateString

                ' AddDataTable2Row takes its values by position, so the argument order must match
                ' DataTable2's column order, with SoName last.
                f.DataSet1.DataTable2.AddDataTable2Row(.Address, .Tel, .Header, .Title, .Koumoku, .SetData, .TaniT, .Day, .SoName)
                .EndEdit()
            End With
            ds.DataTable2.Rows.Add(dr)
            '-------------------------------------------------

            Dim str As String = ""
            Dim sm As String = Chr(34)

            ' The first pass adds a row for each Format 0–3 command and builds text rows from
            ' Format 6 commands. Format 4 and 5 commands only set KW here and are added in the
            ' second pass.
            For Each Cmd As ComCommandCheck.ComCommand.CommandBox In LoadData.Command

                If KW = False Then
                    If Cmd.Format = 4 Or Cmd.Format = 5 Then
                        KW = True
                    End If
                End If

                ' Each such row takes its name from JE_flg (True picks Name, False picks JP_Name).
                ' Its value comes from a combo list, an input-range table or Set_Value.
                If Cmd.Format <= 3 Then ' 書式
                    Dim Dr1 As DataSet1.DataTable1Row
                    Dr1 = DirectCast(ds.DataTable1.NewRow, DataSet1.DataTable1Row)
                    With Dr1
                        .BeginEdit()

                        If JE_flg = True Then
                            .ParaName = Cmd.Name
                        Else
                            .ParaName = Cmd.JP_Name
                        End If

                        If Cmd.Button_Format = 1 Then
                            If Cmd.Combo_Format <> 0 Then
                                ' Combo list 20 is indexed by Data − 1, and every other list by
                                ' Data itself. For example, Data 3 picks item 2 of list 20 but
                                ' item 3 of any other list.
                                If Cmd.Combo_Format = 20 Then
                                    If JE_flg = True Then
                                        .ParaSet = CmbData.ComboItem(Cmd.Combo_Format)(Cmd.Data - 1).EN_Data
                                    Else
                                        .ParaSet = CmbData.ComboItem(Cmd.Combo_Format)(Cmd.Data - 1).JP_Data
                                    End If
                                Else
                                    If JE_flg = True Then
                                        .ParaSet = CmbData.ComboItem(Cmd.Combo_Format)(Cmd.Data).EN_Data
                                    Else
                                        .ParaSet = CmbData.ComboItem(Cmd.Combo_Format)(Cmd.Data).JP_Data
                                    End If
                                End If

                                ' Input_Name keeps the last matching input text. A ParaSet that
                                ' matches none of the Model_Check resources leaves it as it was.
                                Select Case .ParaSet
                                    Case My.Resources.Model_Check01, My.Resources.Model_Check02
                                        Input_Name = .ParaSet

                                    Case My.Resources.Model_Check00
                                        Input_Name = .ParaSet
                                End Select

                                ' When a parameter's name matches a DP_Point resource, DP_Set
                                ' turns its display text into a decimal count, stored in
                                ' DP_Point(0) to DP_Point(4).
                                Select Case .ParaName
                                    Case My.Resources.DP_Point_00
                                        DP_Set(0, .ParaSet)

                                    Case My.Resources.DP_Point_01
                                        DP_Set(1, .ParaSet)

                                    Case My.Resources.DP_Point_02
                                        DP_Set(2, .ParaSet)

                                    Case My.Resources.DP_Point_03
                                        DP_Set(3, .ParaSet)

                                    Case My.Resources.DP_Point_04
                                        DP_Set(4, .ParaSet)
                                End Select
                            Else

                                ' Combo_Format 0 selects a range table. Input comes from the
                                ' Setting 1 command, the unit from Setting 3 and the point from
                                ' Setting 4. The last match in the list wins, and Input starts at
                                ' LoadData.Model when no Setting 1 command exists.
                                Dim Input As Integer = LoadData.Model
                                Dim Input_Point As Integer
                                Dim Input_Unit As Integer
                                For Each Com As ComCommandCheck.ComCommand.CommandBox In LoadData.Command
                                    If Com.Setting = 1 Then
                                        Input = Com.Data
                                    ElseIf Com.Setting = 3 Then
                                        Input_Unit = Com.Data
                                    ElseIf Com.Setting = 4 Then
                                        Input_Point = Com.Data
                                    End If
                                Next
                                ' Input 0 uses the DC table. Inputs 1 and 2 choose TC and RTD
                                ' tables by unit (0 the _C_ tables, 1 the _F_ tables) and by point
                                ' (0 the plain tables, any other value the _Point_ tables), each
                                ' indexed by Data.
                                Select Case Input
                                    Case 0
                                        .ParaSet = Input_DC_Range(Cmd.Data)
                                        Input_Name = My.Resources.Model_Check00

                                    Case 2 'RTD
                                        Select Case Input_Unit
                                            Case 0
                                                Select Case Input_Point
                                                    Case 0
                                                        .ParaSet = Input_RTD_C_Range(Cmd.Data)
                                                    Case Else
                                                        .ParaSet = Input_RTD_C_Point_Range(Cmd.Data)
                                                End Select
                                            Case 1
                                                Select Case Input_Point
                                                    Case 0
                                                        .ParaSet = Input_RTD_F_Range(Cmd.Data)
                                                    Case Else
                                                        .ParaSet = Input_RTD_F_Point_Range(Cmd.Data)
                                                End Select
                                        End Select
                                        Input_Name = My.Resources.Model_Check02

                                    Case 1 'TC
                                        Select Case Input_Unit
                                            Case 0
                                                Select Case Input_Point
                                                    Case 0
                                                        .ParaSet = Input_TC_C_Range(Cmd.Data)
                                                    Case Else
                                                        .ParaSet = Input_TC_C_Point_Range(Cmd.Data)
                                                End Select
                                            Case 1
                                                Select Case Input_Point
                                                    Case 0
                                                        .ParaSet = Input_TC_F_Range(Cmd.Data)
                                                    Case Else
                                                        .ParaSet = Input_TC_F_Point_Range(Cmd.Data)
                                                End Select
                                        End Select
                                        Input_Name = My.Resources.Model_Check01
                                End Select
                            End If

                        Else
                            ' Other Button_Format values go through Set_Value, and the row takes
                            ' Data_Set right after the call.
                            Call Set_Value(TypeName2, .ParaName, Cmd.Data)      ' セロ～キュウ
                            .ParaSet = Data_Set
                        End If
                        .Tani = ""
                        f.DataSet1.DataTable1.AddDataTable1Row(.ParaName, .ParaSet, .Tani)
                        .EndEdit()
                    End With
                    ds.DataTable1.Rows.Add(Dr1)
                    ' ReportRow counts every row added, blank ones included, and drives the
                    ' padding in the second pass.
                    ReportRow += 1
                End If

                '改行
                If Cmd.Format = 6 Then
                    ' The label for a text row is collected only from commands at address 0070 or
                    ' 0074. It is the name that JE_flg selects, up to its first "(".
                    If (Cmd.Address = "0070" Or Cmd.Address = "0074") Then
                        If JE_flg = True Then
                            For Each c As Char In Cmd.Name
                                If c = "(" Then Exit For
                                str = str & c
                            Next
                        Else
                            For Each c As Char In Cmd.JP_Name
                                If c = "(" Then Exit For
                                str = str & c
                            Next
                        End If
                    End If

                    ' Each Format 6 command adds a space and then its character in front of sm, so
                    ' later characters come first. Starting from a quote, Data 0 then Data 1 give
                    ' "A " plus quote, then "B A " plus quote. Digits carry one extra space, and
                    ' "-" and "." carry one as well.
                    sm = " " & sm
                    If Cmd.Data <= 25 Then ' データ種類 A～Z
                        sm = Convert.ToChar(65 + Cmd.Data) & sm
                    ElseIf Cmd.Data <= 35 Then   'データ種類  ０～９
                        sm = Convert.ToChar(48 + Cmd.Data - 26) & " " & sm
                    ElseIf Cmd.Data <= 36 Then   'データ種類  ／
                        sm = "/" & sm
                    ElseIf Cmd.Data <= 37 Then   'データ種類  －
                        sm = "- " & sm
                    ElseIf Cmd.Data <= 38 Then  'データ種類 ．
                        sm = ". " & sm
                    ElseIf Cmd.Data <= 39 Then  'データ種類　ＳＰ
                        sm = "__" & sm
                    End If

                    ' Addresses 0073 and 0077 close a group: the label and the quoted text built
                    ' so far become one row, and both are reset for the next group.
                    If Cmd.Address = "0073" Or Cmd.Address = "0077" Then  ' 123456
                        Dim Dr5 As DataSet1.DataTable1Row
                        Dr5 = DirectCast(ds.DataTable1.NewRow, DataSet1.DataTable1Row)
                        With Dr5
                            .BeginEdit()
                            .ParaName = str
                            .ParaSet = Chr(34) & sm
                            .Tani = ""
                            f.DataSet1.DataTable1.AddDataTable1Row(.ParaName, .ParaSet, .Tani)
                            .EndEdit()
                        End With
                        ds.DataTable1.Rows.Add(Dr5)
                        ReportRow += 1
                        str = ""
                        sm = Chr(34)
                    End If
                End If
            Next

            '--------更新回数----------
            If KW = True Then
                ' The second pass runs only when KW found a Format 4 or 5 command.
                Dim Pos As Integer = 0

                ' Blank rows bring ReportRow up to a multiple of 29 before the Format 4/5 rows begin.
                ' For example, ReportRow 40 gets 18 blank rows and ends at 58.
                If ReportRow Mod 29 <> 0 Then
                    Do
                        Dim Dr21 As DataSet1.DataTable1Row
                        Dr21 = DirectCast(ds.DataTable1.NewRow, DataSet1.DataTable1Row)
                        With Dr21
                            .BeginEdit()
                            .ParaName = ""
                            .ParaSet = ""
                            .Tani = ""
                            f.DataSet1.DataTable1.AddDataTable1Row(.ParaName, .ParaSet, .Tani)
                            .EndEdit()
                        End With
                        ds.DataTable1.Rows.Add(Dr21)
                        ReportRow += 1
                    Loop Until ReportRow Mod 29 = 0
                End If

                For Each Cmd As ComCommandCheck.ComCommand.CommandBox In LoadData.Command
                    If Cmd.Format = 4 Or Cmd.Format = 5 Then
                        ' Pos holds the Format of the previous command, whatever it was. Padding
                        ' to a multiple of 31 happens only at the first Format 5 command after a
                        ' command with a different Format. For example, ReportRow 60 gets 2 blank rows
                        ' and ends at 62.
                        If Pos <> Cmd.Format Then
                            If ReportRow Mod 31 <> 0 Then
                                If Cmd.Format = 5 Then
                                    Do
                                        Dim Dr21 As DataSet1.DataTable1Row
                                        Dr21 = DirectCast(ds.DataTable1.NewRow, DataSet1.DataTable1Row)
                                        With Dr21
                                            .BeginEdit()
                                            .ParaName = ""
                                            .ParaSet = ""
                                            .Tani = ""
                                            f.DataSet1.DataTable1.AddDataTable1Row(.ParaName, .ParaSet, .Tani)
                                            .EndEdit()
                                        End With
                                        ds.DataTable1.Rows.Add(Dr21)
                                        ReportRow += 1
                                    Loop Until ReportRow Mod 31 = 0
                                End If
                            End If
                        End If

                        ' Format 4 and 5 rows always take their value from Set_Value, with the
                        ' name chosen by JE_flg as in the first pass.
                        Dim Dr2 As DataSet1.DataTable1Row
                        Dr2 = DirectCast(ds.DataTable1.NewRow, DataSet1.DataTable1Row)
                        With Dr2
                            .BeginEdit()
                            If JE_flg = True Then
                                .ParaName = Cmd.Name
                            Else
                                .ParaName = Cmd.JP_Name
                            End If
                            Call Set_Value(TypeName2, .ParaName, Cmd.Data)      ' セロ～キュウ
                            .ParaSet = Data_Set
                            .Tani = ""
                            f.DataSet1.DataTable1.AddDataTable1Row(.ParaName, .ParaSet, .Tani)
                            .EndEdit()
                        End With
                        ds.DataTable1.Rows.Add(Dr2)
                        ReportRow += 1
                    End If
                    Pos = Cmd.Format
                Next
            End If

            '-------------------------------------------------

            f.Show()
            ' Only the local copy is disposed, while the shown rows stay in f.DataSet1. Any
            ' exception during the build is caught with no message, which leaves the report form
            ' unshown.
            ds.Dispose()

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Stores the number of decimal places that a display pattern shows. For example, "XX. XX"
    ''' gives 2 and "X. XXX" gives 3. "XXXX" and any unrecognised text give 0.
    ''' </summary>
    Sub DP_Set(ByVal i As Short, ByVal msg As String)

        Select Case msg
            Case "XXXX"
                DP_Point(i) = 0
            Case "XXX. X"
                DP_Point(i) = 1
            Case "XX. XX"
                DP_Point(i) = 2
            Case "X. XXX"
                DP_Point(i) = 3
            Case Else
                DP_Point(i) = 0
        End Select

    End Sub


End Class
