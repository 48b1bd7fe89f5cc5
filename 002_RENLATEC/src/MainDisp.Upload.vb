' Reads a connected device's settings into the editor, and wires the toolbar and menu Download
' items to a shared guarded call. upload pauses the monitor window's polling, gets a connection
' through MainWork, and offers to save the current data first. It then opens the port and reads
' the model string, which may switch the model combo box and reload that model's Device file. Next
' it walks LoadData.Command, turning runs of commands with the same Format into block reads whose
' values go into the grids. Every exit path resets Read_Count, Mode and Next_Mode and restarts
' monitor polling when STS_MON is set.
Imports ComCommandCheck
Imports System.Threading

Partial Public Class MainDisp
    Inherits System.Windows.Forms.Form

    'アップデート通知
    'ユーザーコマンドクラス

    'グリッドビュー
    'コンボボックスのデータ

    'Download
    Private Sub ToolStripDownload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripDownload.Click
        ' DataUNFlag is shared by both Download entry points, so a click that arrives while the
        ' flag is still set is ignored instead of starting a second download.
        If DataUNFlag = False Then
            DataUNFlag = True
            Call download()
            DataUNFlag = False
        End If
    End Sub

    'Download
    Private Sub DownloadMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DownloadMenuItem.Click
        ' Same guard as the toolbar handler, using the same flag, so the menu item and toolbar
        ' button cannot overlap each other.
        If DataUNFlag = False Then
            DataUNFlag = True
            Call download()
            DataUNFlag = False
        End If
    End Sub


    'アップロード処理
    Private Sub upload()
        ' strData holds the raw reply of the latest Sendcomm call, and each reply is passed to
        ' ReadCom together with the ReadNo set just before it.
        Dim strData As String

        Dim reccnt1 As Short

        Dim Typename As String

        Dim r As Integer

        Dim MFlag As String

        Dim i As Integer

        ' num is the register count of one block read, taken from the per-mode tables below; cnt
        ' counts how many commands of the current block have been matched so far.
        Dim num As Short
        Dim cnt As Short

        Dim t As Integer

        '通信中なら通信を中断
        If (ComStat And ComStatus.STS_MON) = ComStatus.STS_MON Then
            MonState = MonitorState.MON_ABO
            SubDisp_Monitor.ReadTimer.Enabled = False
            SubDisp_Monitor.ReadTimer.Stop()
            Thread.Sleep(100)
        End If

        'フォーカス設定
        Lbl_Type.Focus()
        ' These fields drive the grouping loop further down. ReadNo_flg False makes the first
        ' command open a block, and Next_Mode 0 is the mode that first block is compared against.
        ReadNo_flg = False
        Read_Count = 0
        Mode = 0
        Next_Mode = 0

        '通信中結果を見る
        If (ComStat And ComStatus.STS_CTU) <> ComStatus.STS_CTU Then
            '通信待機中
            CommState = DOCOMCHECK
            ' DOCOMCHECK asks MainWork to connect. STS_CTU is checked again just below, so the
            ' result of that connect attempt decides whether the upload goes ahead.
            Call MainWork()
        End If

        ' STS_CTU is tested after the optional MainWork call, so it covers both an existing
        ' connection and one made just now; without it the routine shows msgbox008 and leaves.
        If (ComStat And ComStatus.STS_CTU) = ComStatus.STS_CTU Then
            MFlag = MsgBox(My.Resources.msgbox025 + Chr(13) + Chr(10) + _
                             My.Resources.msgbox026 + Chr(13) + Chr(10) + _
                             My.Resources.msgbox027, _
                            MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question, My.Resources.msg003)
            ' Yes saves the current data with Filesave before reading and reports success once
            ' through File_Saveflg. No reads without saving. Cancel, or closing the box, restarts
            ' monitor polling and leaves without touching the port.
            Select Case MFlag
                Case vbYes
                    Call Filesave()
                    If File_Saveflg = True Then
                        MsgBox(My.Resources.msgbox034)
                        File_Saveflg = False
                    End If
                Case vbNo

                Case Else
                    If (ComStat And ComStatus.STS_MON) = ComStatus.STS_MON Then
                        MonState = MonitorState.MON_STA
                        SubDisp_Monitor.ReadTimer.Enabled = True
                        SubDisp_Monitor.ReadTimer.Start()
                        Thread.Sleep(100)
                    End If
                    Exit Sub
            End Select

            ' STS_COM is set before the port is opened. Comopenflg records that this routine
            ' opened the port, and the tail closes the port only in that case when the monitor is
            ' not running.
            If (ComStat And ComStatus.STS_COM) <> ComStatus.STS_COM Then
                ComStat = ComStat Or ComStatus.STS_COM

                If SGCom.PortOpen() = False Then
                    MsgBox(My.Resources.msgbox039 + Chr(13) + Chr(10) + My.Resources.msgbox009, _
                                   MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.YesNo, My.Resources.msg003)
                    ComStat = ComStat And (Not ComStatus.STS_CTU)
                    If (ComStat And ComStatus.STS_MON) = ComStatus.STS_MON Then
                        MonState = MonitorState.MON_STA
                        SubDisp_Monitor.ReadTimer.Start()
                    End If
                    Exit Sub
                Else
                    Comopenflg = True
                End If
            End If

            ' This open runs only when STS_COM was already set and the port is not yet marked open
            ' by this routine. Each failed open clears STS_CTU and restarts monitor polling before
            ' leaving.
            If Comopenflg = False Then
                If SGCom.PortOpen() = False Then
                    '通信するためのポートが開けない＞通信エラー
                    MsgBox(My.Resources.msgbox039 + Chr(13) + Chr(10) + My.Resources.msgbox009, _
                                   MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.YesNo, My.Resources.msg003)
                    ComStat = ComStat And (Not ComStatus.STS_CTU)
                    If (ComStat And ComStatus.STS_MON) = ComStatus.STS_MON Then
                        MonState = MonitorState.MON_STA
                        SubDisp_Monitor.ReadTimer.Start()
                    End If
                    Exit Sub
                Else
                    Comopenflg = True
                End If
            End If

            'Readコマンド送信
            ReadNo = 0
            ' Dnum and Bnum are cleared so the identification request carries no count fields. It
            ' uses function code 2B with the fixed data 0E0100, sent to the current Itemdata.
            Dnum = Nothing
            Bnum = Nothing
            strData = Sendcomm(strAdr, "00", "2B", Itemdata, "0E0100", retry, Dnum, Bnum)

            Call ReadCom(strData, ReadNo)

            Dnum = Nothing
            Bnum = Nothing

            Itemdata = "0000"
            ReadNo = 0
            ' This second request reads from address 0000 with no count. Only its reply is tested
            ' for Nothing, and a Nothing reply is treated as a communication error.
            strData = Sendcomm(strAdr, "00", "03", Itemdata, "", retry, Dnum, Bnum)

            Call ReadCom(strData, ReadNo)

            If IsNothing(strData) = True Then
                '通信するためのポートが開けない＞通信エラー
                MsgBox(My.Resources.msgbox039 + Chr(13) + Chr(10) + My.Resources.msgbox009, _
                               MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.YesNo, My.Resources.msg003)
                ComStat = ComStat And (Not ComStatus.STS_CTU)
                If (ComStat And ComStatus.STS_MON) = ComStatus.STS_MON Then
                    MonState = MonitorState.MON_STA
                    SubDisp_Monitor.ReadTimer.Start()
                End If
                Exit Sub
            Else

                Typename = Nothing

                Dim Type() As String

                '取得した型式を分割
                Type = TypeName1.Split("-")

                Dim TypeChar As Char
                For Each TypeChar In Type(0)

                    If TypeChar = " " Then
                        Exit For
                    End If
                    Typename = Typename + TypeChar
                Next
                TypeName2 = Typename

                ' SGHH and SGHL share one Device file, so both map to SGH.
                If TypeName2 = "SGHH" Or TypeName2 = "SGHL" Then
                    TypeName2 = "SGH"
                End If

                ' SGAL and SGAU keep the third character of the part after the hyphen. SGAU-0A2B
                ' gives Substring(2,1) = "2" and TypeName2 = "SGAU-xx2x". This needs TypeName1 to
                ' contain a hyphen followed by at least three characters.
                If TypeName2 = "SGAL" Or TypeName2 = "SGAU" Then
                    TypeName2 = TypeName2 + "-xx" + Type(1).Substring(2, 1) + "x"
                End If

                'モデル判定
                MonStat = MonStat Or MonitorStatus.MON_DID

                ' The editor is switched only when the combo box shows a different model.
                ' Otherwise the current LoadData.Command list is filled in place.
                If Cmb_1.SelectedItem <> TypeName2 Then

                    Dim Dname As String
                    Dim dflag As Boolean

                    dflag = False
                    ' TypeName2 must appear in DeviceNames. An unknown model clears MON_DID, shows
                    ' the model name with msg045, restarts polling and leaves before any combo box
                    ' or file change.
                    For Each Dname In DeviceNames
                        If Dname = TypeName2 Then
                            dflag = True
                            Exit For
                        End If
                    Next

                    If dflag = False Then

                        '未対応機種データをアップロードした場合
                        MonStat = MonStat And Not MonitorStatus.MON_DID
                        MsgBox(TypeName2 + My.Resources.msg045, vbOKOnly)

                        If (ComStat And ComStatus.STS_MON) = ComStatus.STS_MON Then
                            MonState = MonitorState.MON_STA
                            SubDisp_Monitor.ReadTimer.Enabled = True
                            SubDisp_Monitor.ReadTimer.Start()
                            Thread.Sleep(100)
                        End If

                        Exit Sub
                    End If

                    ' Cmb_1 is switched to the model read, with its handler detached as File load
                    ' does, and that model's Device file is loaded.
                    RemoveHandler Cmb_1.SelectedIndexChanged, AddressOf Cmb_1_SelectedIndexChanged
                    'ドライブタイプ（G_B_等）が異なる場合、TabContorol1のタブを最初に戻し選択;
                    If Cmb_1.Text.Substring(0, 2) <> TypeName2.Substring(0, 2) Then
                        ' A different two-character prefix means the other drive family, so the
                        ' combo list is emptied and rebuilt for the family chosen by the radio
                        ' buttons.
                        Cmb_1.Items.Clear()
                        ' The handler is detached so that setting the radio buttons does not run
                        ' RdB_1_CheckedChanged while Cmb1DataChange rebuilds the list. It is
                        ' reattached afterwards.
                        RemoveHandler RdB_1.CheckedChanged, AddressOf RdB_1_CheckedChanged
                        If TypeName2.Substring(0, 2) = "SG" Then
                            RdB_1.Checked = True
                            RdB_2.Checked = False
                        Else
                            RdB_1.Checked = False
                            RdB_2.Checked = True
                        End If
                        Cmb1DataChange()
                        AddHandler RdB_1.CheckedChanged, AddressOf RdB_1_CheckedChanged
                    End If
                    Cmb_1.SelectedItem = TypeName2
                    AddHandler Cmb_1.SelectedIndexChanged, AddressOf Cmb_1_SelectedIndexChanged
                    ' The Device file is picked by the derived key: TypeName2 SGH loads
                    ' Device\SGH.dt under the application directory, and that file replaces the
                    ' LoadData command list walked below.
                    DataFileRead(My.Application.Info.DirectoryPath & "\Device\" & TypeName2 & ".dt")
                    TabControl1.SelectedIndex = 0

                    ' An open Linear window is closed because the grids are rebuilt for the new
                    ' model by DataGridViewChange.
                    If LinearDispflg = True Then
                        Linear.Close()
                    End If
                    Call DataGridViewChange()
                End If

                ' The progress bar maximum depends on the model shown in the combo box: for 30
                ' commands it is 31 for SGL and 29 otherwise. The bar value is set to the loop
                ' index after each block read.
                If Cmb_1.SelectedItem = "SGL" Then
                    Waitbar_Max = LoadData.Command.Count + 1
                Else
                    Waitbar_Max = LoadData.Command.Count - 1
                End If

                WaitDisp.Show()
                WaitDisp.Refresh()

                ' Consecutive commands with the same Format form one block that starts at the
                ' address in Itemdata. A block is read when the Format changes or the last command
                ' is reached. The read length comes from the mode table, not from Read_Count.
                For i = 0 To (LoadData.Command.Count - 1)

                    Mode = LoadData.Command(i).Format

                    'コマンドデータの書き込み
                    If ReadNo_flg = False Then

                        ' The four-digit hex address becomes the register number used to index
                        ' CommandAdr and readdata. For example, Val("&H0010") is 16.
                        ReadNo = Val("&H" & LoadData.Command(i).Address)
                        Start_ReadNo = i
                        Itemdata = LoadData.Command(i).Address

                        ReadNo_flg = True
                    End If

                    ' A command with the same Format as the open block only extends the block
                    ' count. The actual read waits until the Format changes or the list ends.
                    If Mode = Next_Mode Then
                        Read_Count = Read_Count + 1

                        'コマンドデータの最後の場合、データを読む。
                        If i = (LoadData.Command.Count - 1) Then

                            ' The register count depends on the block's mode and on whether
                            ' DataFileNo is eData.Debug. In Debug, Examinationcmd reads 25
                            ' registers; otherwise it reads 17. The other modes read the same
                            ' counts in both cases.
                            Select Case DataFileNo
                                Case eData.Debug
                                    Select Case Next_Mode
                                        Case eModeid.Directcmd
                                            '00H
                                            num = 12
                                        Case eModeid.Functioncmd
                                            '01H
                                            num = 22
                                        Case eModeid.Examinationcmd
                                            '02H
                                            num = 25
                                        Case eModeid.Displaycmd
                                            '03H
                                            num = 10
                                        Case eModeid.LinearCurve, eModeid.TrendData
                                            '04H
                                            '05H
                                            num = 25
                                        Case eModeid.ZeroScaling
                                            '06H
                                            num = 8
                                    End Select
                                Case Else
                                    Select Case Next_Mode
                                        Case eModeid.Directcmd
                                            '00H
                                            num = 12
                                        Case eModeid.Functioncmd
                                            '01H
                                            num = 22
                                        Case eModeid.Examinationcmd
                                            '02H
                                            num = 17
                                        Case eModeid.Displaycmd
                                            '03H
                                            num = 10
                                        Case eModeid.LinearCurve, eModeid.TrendData
                                            '04H
                                            '05H
                                            num = 25
                                        Case eModeid.ZeroScaling
                                            '06H
                                            num = 8
                                    End Select
                            End Select
                            ' Dnum is the register count as four hex digits and Bnum is the byte
                            ' count as two. For num = 12, Dnum is "000C" and Bnum is "18"; for num
                            ' = 25, Dnum is "0019" and Bnum is "32".
                            Dnum = Microsoft.VisualBasic.Right("0000" + Hex(num), 4)
                            Bnum = Microsoft.VisualBasic.Right("00" + Hex(num * 2), 2)

                            'Readコマンド送信
                            strData = Sendcomm(strAdr, "00", "03", Itemdata, "", retry, Dnum, Bnum)

                            Call ReadCom(strData, ReadNo)

                            cnt = 0
                            If (MonStat And MonitorStatus.MON_DID) = MonitorStatus.MON_DID Then
                                ' The registers are scanned in order and matched against the
                                ' block's commands in order. A command only advances cnt when its
                                ' address equals the register address, so gaps are skipped. A
                                ' block of 0010 and 0012 matches at registers 16 and 18, and 17 is
                                ' passed over.
                                For reccnt1 = ReadNo To (ReadNo + (num - 1))
                                    If LoadData.Command(Start_ReadNo + cnt).Address = Microsoft.VisualBasic.Right("0000" + Hex(CommandAdr(reccnt1)), 4) Then
                                        LoadData.Command(Start_ReadNo + cnt).Data = readdata(reccnt1)
                                        ' A matched command whose Setting is 1 sets Model_Flag.
                                        ' GetGridData is then called with that command's Format
                                        ' after each stored value.
                                        If LoadData.Command(Start_ReadNo + cnt).Setting = 1 Then
                                            Model_Flag = True
                                        End If
                                        Call GetGridData(LoadData.Command(Start_ReadNo + cnt).Format)

                                        cnt += 1
                                    End If
                                Next
                                'プログレスを更新
                                WaitDisp.WaitBar.Value = i
                            Else
                                ' On a read error the wait window is closed before the message.
                                ' Values already stored from earlier blocks stay in LoadData, and
                                ' UpdateDataGridView is not called on this path.
                                WaitDisp.Close()
                                '読込データでプロトコルエラーまたは機器が対応していないコマンドを送信した場合
                                '通　信　エ　ラ　ー
                                '再試行を行いますか？
                                '（「いいえ」を選択すると通信を中断します。）
                                MsgBox(My.Resources.msgbox014 + Chr(13) + Chr(10) + _
                                               My.Resources.msgbox015, _
                                               MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.YesNo, My.Resources.msg003)
                                MonStat = MonStat And Not MonitorStatus.MON_DID
                                Read_Count = 0
                                Mode = 0
                                Next_Mode = 0

                                If (ComStat And ComStatus.STS_MON) = ComStatus.STS_MON Then
                                    MonState = MonitorState.MON_STA
                                    SubDisp_Monitor.ReadTimer.Start()
                                    Thread.Sleep(100)
                                End If
                                Exit Sub
                            End If
                            Read_Count = 0
                            Mode = 0
                            Next_Mode = 0
                        End If
                    Else      '制御分岐が異なる場合データを読み込む

                        ' This branch reads the block that has just ended, so the table is chosen
                        ' by Next_Mode, the previous block's mode. The current command at i then
                        ' opens the next block.
                        Select Case DataFileNo
                            Case eData.Debug
                                Select Case Next_Mode
                                    Case eModeid.Directcmd
                                        '00H
                                        num = 12
                                    Case eModeid.Functioncmd
                                        '01H
                                        num = 25
                                    Case eModeid.Examinationcmd
                                        '02H
                                        num = 25
                                    Case eModeid.Displaycmd
                                        '03H
                                        num = 10
                                    Case eModeid.LinearCurve, eModeid.TrendData
                                        '04H
                                        '05H
                                        num = 25
                                    Case eModeid.ZeroScaling
                                        '06H
                                        num = 8
                                End Select
                            Case Else
                                Select Case Next_Mode
                                    Case eModeid.Directcmd
                                        '00H
                                        num = 12
                                    Case eModeid.Functioncmd
                                        '01H
                                        num = 22
                                    Case eModeid.Examinationcmd
                                        '02H
                                        num = 17
                                    Case eModeid.Displaycmd
                                        '03H
                                        num = 10
                                    Case eModeid.LinearCurve, eModeid.TrendData
                                        '04H
                                        '05H
                                        num = 25
                                    Case eModeid.ZeroScaling
                                        '06H
                                        num = 8
                                End Select
                        End Select
                        Dnum = Microsoft.VisualBasic.Right("0000" + Hex(num), 4)
                        Bnum = Microsoft.VisualBasic.Right("00" + Hex(num * 2), 2)

                        'Readコマンド送信
                        strData = Sendcomm(strAdr, "00", "03", Itemdata, "", retry, Dnum, Bnum)

                        Call ReadCom(strData, ReadNo)

                        cnt = 0
                        If (MonStat And MonitorStatus.MON_DID) = MonitorStatus.MON_DID Then
                            ' Unlike the last-block path, a register that does not match the
                            ' expected command triggers a search of the whole block range for that
                            ' command's address. Any found register is stored and cnt advances.
                            For reccnt1 = ReadNo To (ReadNo + (num - 1))
                                Try
                                    If LoadData.Command(Start_ReadNo + cnt).Address = Microsoft.VisualBasic.Right("0000" + Hex(CommandAdr(reccnt1)), 4) Then
                                        LoadData.Command(Start_ReadNo + cnt).Data = readdata(reccnt1)
                                        If LoadData.Command(Start_ReadNo + cnt).Setting = 1 Then
                                            Model_Flag = True
                                        End If
                                        Call GetGridData(LoadData.Command(Start_ReadNo + cnt).Format)

                                        cnt += 1
                                    Else
                                        For r = ReadNo To (ReadNo + (num - 1))
                                            If LoadData.Command(Start_ReadNo + cnt).Address = Microsoft.VisualBasic.Right("0000" + Hex(CommandAdr(r)), 4) Then
                                                LoadData.Command(Start_ReadNo + cnt).Data = readdata(r)
                                                If LoadData.Command(Start_ReadNo + cnt).Setting = 1 Then
                                                    Model_Flag = True
                                                End If
                                                Call GetGridData(LoadData.Command(Start_ReadNo + cnt).Format)

                                                cnt += 1
                                                Exit For
                                            End If
                                        Next
                                    End If
                                Catch ex As Exception
                                    ' When the lookup throws, the command's address is compared
                                    ' with the register number itself as four hex digits. For
                                    ' example, register 208 is compared as "00D0".
                                    If LoadData.Command(Start_ReadNo + cnt).Address = reccnt1.ToString("X4") Then
                                        LoadData.Command(Start_ReadNo + cnt).Data = readdata(reccnt1)
                                        If LoadData.Command(Start_ReadNo + cnt).Setting = 1 Then
                                            Model_Flag = True
                                        End If
                                        Call GetGridData(LoadData.Command(Start_ReadNo + cnt).Format)

                                        cnt += 1
                                    End If
                                End Try
                            Next
                            'プログレスを更新
                            WaitDisp.WaitBar.Value = i
                        Else
                            WaitDisp.Close()
                            '読込データでプロトコルエラーまたは機器が対応していないコマンドを送信した場合
                            '通　信　エ　ラ　ー
                            '再試行を行いますか？
                            '（「いいえ」を選択すると通信を中断します。）

                            MsgBox(My.Resources.msgbox014 + Chr(13) + Chr(10) + _
                                           My.Resources.msgbox015, _
                                           MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.YesNo, My.Resources.msg003)
                            MonStat = MonStat And Not MonitorStatus.MON_DID
                            Read_Count = 0
                            Mode = 0
                            Next_Mode = 0
                            If (ComStat And ComStatus.STS_MON) = ComStatus.STS_MON Then
                                MonState = MonitorState.MON_STA
                                SubDisp_Monitor.ReadTimer.Start()
                                Thread.Sleep(100)
                            End If
                            Exit Sub
                        End If

                        'コマンドデータの書き込み
                        ReadNo = Val("&H" & LoadData.Command(i).Address)
                        Start_ReadNo = i
                        Itemdata = LoadData.Command(i).Address

                        Read_Count = Read_Count + 1
                        Next_Mode = Mode
                    End If
                Next

                ' After the loop, two registers (four bytes) are read from 00D0, which ReadCom
                ' handles as Com_00D0.
                Dnum = Microsoft.VisualBasic.Right("0000" + Hex(2), 4)
                Bnum = Microsoft.VisualBasic.Right("00" + Hex(4), 2)
                Itemdata = "00D0"
                ' Com_00D0 is passed as ReadNo so that ReadCom files this reply under that index
                ' rather than under a register number.
                ReadNo = Com_00D0

                'Readコマンド送信
                strData = Sendcomm(strAdr, "00", "03", Itemdata, "", retry, Dnum, Bnum)

                Call ReadCom(strData, ReadNo)

                ' The grouping state is reset here so that a later upload, or another routine
                ' using these fields, starts from an empty block.
                Read_Count = 0
                Mode = 0
                Next_Mode = 0

                WaitDisp.Close()
                ' The grids are refreshed from LoadData once, after all blocks and the 00D0 read
                ' have completed.
                Call UpdateDataGridView()

            End If

            ' Upload_Event is raised only on this path, after the model reply was not Nothing and
            ' every block read kept MON_DID set.
            RaiseEvent Upload_Event(Me, New System.EventArgs())
            MonStat = MonStat And Not MonitorStatus.MON_DID
        Else
            MsgBox(My.Resources.msgbox008 + Chr(13) + Chr(10) + My.Resources.msgbox009, _
                           MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.YesNo, My.Resources.msg003)
            If (ComStat And ComStatus.STS_MON) = ComStatus.STS_MON Then
                MonState = MonitorState.MON_STA
                SubDisp_Monitor.ReadTimer.Start()
                Thread.Sleep(100)
            End If
            Exit Sub
        End If

        ' The main label and, when open, the monitor and info windows show the full model string
        ' rather than the shortened TypeName2 key.
        lbName1.Text = Nothing
        lbName1.Text = TypeName1
        MonStat = MonStat And Not MonitorStatus.MON_DID
        Read_Count = 0
        Mode = 0
        Next_Mode = 0

        ' The port stays open while the monitor is polling. Otherwise it is closed only if this
        ' routine opened it, as recorded by Comopenflg.
        If (ComStat And ComStatus.STS_MON) = ComStatus.STS_MON Then
            MonState = MonitorState.MON_STA
            SubDisp_Monitor.Lbl_Type2.Text = TypeName1
            SubDisp_Monitor.ReadTimer.Start()
            Thread.Sleep(100)
        ElseIf Comopenflg = True Then
            SGCom.PortClose()
            Comopenflg = False
        End If

        If (MonStat And MonitorStatus.MON_INF) = MonitorStatus.MON_INF Then
            SubDisp_Info1.Lbl_04.Text = TypeName3
            SubDisp_Info1.Lbl_05.Text = TypeName1
            SubDisp_Info1.Lbl_06.Text = TypeName4
        End If

        ' Grids 0 to 5 are each given a current cell. Grids whose Tag is not 0 get none, and grids
        ' tagged 0 get row 0, column 1, which requires at least one row and two columns.
        For t = 0 To 5
            If dgView(t).Tag <> 0 Then
                dgView(t).CurrentCell = Nothing
            Else
                dgView(t).CurrentCell = dgView(t).Rows(0).Cells(1)
            End If
        Next
    End Sub
End Class
