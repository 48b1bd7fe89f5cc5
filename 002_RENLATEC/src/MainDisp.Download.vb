' Pushes the parameter list loaded from a file (LoadData.Command) to the connected unit over SGCom
' and reads each part back. download pauses the monitor timer and makes sure the link is up. It
' then checks the unit's status word and its model name against the model chosen in Cmb_1, asks
' for confirmation, and runs download_Sub, repeating it while write retries keep changing the
' error count. download_Sub walks the command list in runs of equal Format and sends each run as
' one multi-register write. It reads each run back and copies values that differ into the command
' list. Shared flags in ComStat and MonStat (STS_CTU, STS_MON, MON_DID) decide which steps run,
' and several error exits restart the monitor timer only when STS_MON is set.
Imports ComCommandCheck

Partial Public Class MainDisp
    Inherits System.Windows.Forms.Form


#Region "SP2 DOWNLOADボタンの操作"
    ''' <summary>
    ''' Each refusal shows a message box and returns, and download_Sub is reached only after a Yes
    ''' answer while MON_DID is clear. The tail at the end clears MON_DID, then either resumes
    ''' monitoring or closes the port when Comopenflg is set.
    ''' </summary>
    Private Sub download()
        '監視中なら一時停止
        If (ComStat And ComStatus.STS_MON) = ComStatus.STS_MON Then
            ' Stops the monitor's ReadTimer before any request is sent; STS_MON stays set, and the
            ' later exits use it to decide whether to restart the timer.
            MonState = MonitorState.MON_ABO
            SubDisp_Monitor.ReadTimer.Stop()
            System.Threading.Thread.Sleep(100) 'Dely
        End If

        Lbl_Type.Focus()

        '通信チェック1段目　通信初期値
        Dim ans As String
        Dim j As Short
        Dim TypeNameWk As String


        '通信チェック1段目　PLCが通信を確立しているか
        If (ComStat And ComStatus.STS_CTU) <> ComStatus.STS_CTU Then
            ' With no established link, DOCOMCHECK is set and MainWork is called to try one, and
            ' STS_CTU is tested again afterwards.
            CommState = DOCOMCHECK 'PLC通信ステータス　要求信号

            MainWork()

            '通信チェック3段目　SP 通信ができていない。通信を確立してください
            If (ComStat And ComStatus.STS_CTU) <> ComStatus.STS_CTU Then
                MsgBox(My.Resources.msgbox039 & vbCrLf & My.Resources.msgbox009, 6, My.Resources.msg003) '通信不可'
                Exit Sub
            End If

            ' Read requests go out with Dnum and Bnum cleared, unlike the read-back in
            ' download_Sub, which reuses the written block's counts.
            Dnum = Nothing
            Bnum = Nothing

            'RUN／STOP状態チェック
            ReadNo = EnmCommand.sc_StatusInf1
            ' The status register address is padded to four hex digits, e.g. a CommandAdr value of
            ' 256 gives "0100".
            Itemdata = Microsoft.VisualBasic.Right("0000" + Microsoft.VisualBasic.Hex(CommandAdr(EnmCommand.sc_StatusInf1)), 4)
            ans = Sendcomm(strAdr, "00", "03", Itemdata, "", Retry, Dnum, Bnum)
            ReadCom(ans, ReadNo)

            '型式チェック
            If ((MonSTATUS1 And &H1000) = &H1000) And Not ((MonSTATUS1 And &H2000) = &H2000) Then 'エラー有り
                ' Bit 0x1000 set with bit 0x2000 clear in MonSTATUS1 stops the download; with
                ' 0x2000 also set it goes on.
                MsgBox(My.Resources.msgbox012, 6, My.Resources.msg003) 'エラーが発生しています。'
                ' Without monitoring there is no paused timer to restart, so the method just
                ' returns.
                If (ComStat And ComStatus.STS_MON) <> ComStatus.STS_MON Then Exit Sub

                MonState = MonitorState.MON_STA
                SubDisp_Monitor.ReadTimer.Enabled = True
                SubDisp_Monitor.ReadTimer.Start()
                System.Threading.Thread.Sleep(100) 'Dely
                Exit Sub
            End If
            Dnum = Nothing
            Bnum = Nothing

            '機種名取得
            ReadNo = 0
            Itemdata = "0000"
            ' Function 2B with "0E0100" requests the model name, and the name checked below is
            ' taken from TypeName1.
            ans = Sendcomm(strAdr, "00", "2B", Itemdata, "0E0100", Retry, Dnum, Bnum)  '機種名
            ReadCom(ans, ReadNo)
            TypeNameWk = Nothing
            ' TypeName2 is the text before the first hyphen, cut at the first space, e.g.
            ' "SGHH-..." gives "SGHH", which is then mapped to "SGH". For SGAL and SGAU the third
            ' character of the second hyphen segment is kept, e.g. "SGAL-AB5C" gives "SGAL-xx5x",
            ' so TypeName1 must then have that segment with at least three characters.
            For Each char1 As Char In TypeName1.Split("-")(0)
                If char1 = " " Then Exit For
                TypeNameWk &= char1
            Next
            TypeName2 = TypeNameWk
            If TypeName2 = "SGHH" Or TypeName2 = "SGHL" Then TypeName2 = "SGH"
            If TypeName2 = "SGAL" Or TypeName2 = "SGAU" Then TypeName2 = TypeName2 & "-xx" & TypeName1.Split("-")(1).Substring(2, 1) & "x"

            If Cmb_1.SelectedItem <> TypeName2 Then
                MsgBox(My.Resources.msgbox018 & vbCrLf & My.Resources.msgbox023 & TypeName2 & vbCrLf & My.Resources.msgbox017, 6, My.Resources.msg003) 'ファイルの種類が間違っています。'
                ' After a mismatch TypeName2 is put back to the combo box selection and MON_DID is
                ' cleared before returning.
                TypeName2 = Cmb_1.SelectedItem
                MonStat = MonStat And Not MonitorStatus.MON_DID
                If (ComStat And ComStatus.STS_MON) <> ComStatus.STS_MON Then Exit Sub
                MonState = MonitorState.MON_STA
                SubDisp_Monitor.ReadTimer.Enabled = True
                SubDisp_Monitor.ReadTimer.Start()
                System.Threading.Thread.Sleep(100) 'Dely
                Exit Sub
            Else

                Status1Check()

            End If

        End If

        SetNo_flg = False

        '通信チェック1段目　PLCが通信を確立していれば
        If (ComStat And ComStatus.STS_CTU) = ComStatus.STS_CTU Then
            'オンラインか
            If Comopenflg = False Then '
                'プラットフォーム通信　要求信号
                If SGCom.PortOpen = False Then
                    ' Reached when the link is up but Comopenflg is not set. If SGCom.PortOpen
                    ' evaluates False, STS_CTU is dropped, so the next attempt goes through
                    ' MainWork again.
                    MsgBox(My.Resources.msgbox039 & vbCrLf & My.Resources.msgbox009, 6, My.Resources.msg003) '通信不可'
                    ComStat = ComStat And (Not ComStatus.STS_CTU)
                    Exit Sub
                End If
                Comopenflg = True

            End If

            'RUN／STOP状態チェック
            Dnum = Nothing
            Bnum = Nothing
            ' The status and error checks are repeated here because a link that was already up
            ' skipped the block above.
            ReadNo = EnmCommand.sc_StatusInf1
            Itemdata = Microsoft.VisualBasic.Right("0000" + Microsoft.VisualBasic.Hex(CommandAdr(EnmCommand.sc_StatusInf1)), 4)
            ans = Sendcomm(strAdr, "00", "03", Itemdata, "", Retry, Dnum, Bnum)
            ReadCom(ans, ReadNo)

            '型式チェック
            If ((MonSTATUS1 And &H1000) = &H1000) And Not ((MonSTATUS1 And &H2000) = &H2000) Then
                MsgBox(My.Resources.msgbox012, 6, My.Resources.msg003) 'エラーが発生しています。'
                If (ComStat And ComStatus.STS_MON) <> ComStatus.STS_MON Then Exit Sub

                MonState = MonitorState.MON_STA
                SubDisp_Monitor.ReadTimer.Enabled = True
                SubDisp_Monitor.ReadTimer.Start()
                System.Threading.Thread.Sleep(100) 'Dely
                Exit Sub
            End If

            '通信応答が無い場合は通信不可
            If IsNothing(ans) Then
                ' A Nothing reply from the status read counts as lost communication and clears
                ' STS_CTU.
                MsgBox(My.Resources.msgbox039 & vbCrLf & My.Resources.msgbox009, 6, My.Resources.msg003) '通信不可'
                ComStat = ComStat And (Not ComStatus.STS_CTU)
                Exit Sub
            End If

            ' Only a Yes answer does anything further; any other answer falls through to the tail
            ' that clears MON_DID and resumes monitoring or closes the port.
            Dim q1 As String = MsgBox(My.Resources.msgbox013, +vbYesNo + vbQuestion, My.Resources.msg003) 'ダウンロードを実行しますか

            Select Case q1
                Case vbYes
                    If (ComStat And ComStatus.STS_COM) <> ComStatus.STS_COM Then
                        ' The port is opened only when STS_COM is clear, and Comopenflg is set so
                        ' the tail closes it again when not monitoring.
                        ComStat = ComStat Or ComStatus.STS_COM
                        Comopenflg = True
                        SGCom.PortOpen()
                    End If

                    ' While MON_DID is set the write is skipped, and a Yes answer leads straight
                    ' to the tail.
                    If (MonStat And MonitorStatus.MON_DID) <> MonitorStatus.MON_DID Then


                        'オンラインの場合
                        '機種名取得
                        Dnum = Nothing
                        ' The same model read and name rebuild as in the link-check block are
                        ' repeated, after an extra read of register 0000.
                        Bnum = Nothing
                        ReadNo = 0
                        Itemdata = "0000"
                        ans = Sendcomm(strAdr, "00", "2B", Itemdata, "0E0100", Retry, Dnum, Bnum)  '機種名
                        ReadCom(ans, ReadNo)

                        Dnum = Nothing
                        Bnum = Nothing
                        Itemdata = "0000"
                        ReadNo = 0
                        ans = Sendcomm(strAdr, "00", "03", Itemdata, "", Retry, Dnum, Bnum) 'データタイプ名
                        ReadCom(ans, ReadNo)
                        TypeNameWk = Nothing
                        For Each char1 As Char In TypeName1.Split("-")(0)
                            If char1 = " " Then Exit For
                            TypeNameWk &= char1
                        Next
                        TypeName2 = TypeNameWk
                        If TypeName2 = "SGHH" Or TypeName2 = "SGHL" Then TypeName2 = "SGH"
                        If TypeName2 = "SGAL" Or TypeName2 = "SGAU" Then TypeName2 = TypeName2 & "-xx" & TypeName1.Split("-")(1).Substring(2, 1) & "x"

                        '機種名前取得
                        If Cmb_1.SelectedItem = TypeName2 Then
                            '読込実行
                            download_Sub()

                            ' Each download_Sub pass resets Down_ErrCount, so up to 5 more full
                            ' passes are made. The loop stops once a pass ends with the count
                            ' kept from the pass before it, which starts at 0 for each download.
                            If Down_ErrCount <> 0 Then
                                Down_ErrCount_old = 0
                                For j = 0 To 4 'エラー回数
                                    download_Sub()
                                    '最新データまで読み込んだ場合
                                    If Down_ErrCount = Down_ErrCount_old Then
                                        Exit For
                                    Else
                                        '5回目には更新しない。実際の回数より１多くなっているため。
                                        If j <> 4 Then Down_ErrCount_old = Down_ErrCount
                                    End If
                                Next
                                ' Down_ErrCount only grows on exception code 03 replies, so counts
                                ' that still differ after the loop mean the last pass kept
                                ' retrying, and failure is reported.
                                If Down_ErrCount <> Down_ErrCount_old Then
                                    MsgBox(My.Resources.msgbox019, 6, My.Resources.msg003) 'ダウンロードに失敗しました
                                End If
                            End If
                            ' The wait window opened by download_Sub is closed once all passes are
                            ' done.
                            WaitDisp.Close()

                            'オンラインの場合
                            '機種名取得
                            Dnum = Nothing
                            Bnum = Nothing
                            ReadNo = 0
                            Itemdata = "0000"
                            ans = Sendcomm(strAdr, "00", "2B", Itemdata, "0E0100", Retry, Dnum, Bnum)  '機種名
                            ' The model name is read again after writing, and the fresh TypeName1
                            ' is shown in lbName1.
                            ReadCom(ans, ReadNo)

                            TypeNameWk = Nothing
                            For Each char1 As Char In TypeName1.Split("-")(0)
                                If char1 = " " Then Exit For
                                TypeNameWk &= char1
                            Next
                            TypeName2 = TypeNameWk
                            If TypeName2 = "SGHH" Or TypeName2 = "SGHL" Then TypeName2 = "SGH"
                            If TypeName2 = "SGAL" Or TypeName2 = "SGAU" Then TypeName2 = TypeName2 & "-xx" & TypeName1.Split("-")(1).Substring(2, 1) & "x"
                            lbName1.Text = TypeName1
                            ' A finished download clears MON_DID and the key-entry state
                            ' (Set_Count, Setting_data), and resets Mode and Next_Mode to 0.
                            MonStat = MonStat And Not MonitorStatus.MON_DID
                            'キーNoクリア
                            Set_Count = 0
                            Setting_data = Nothing

                            'モード移行 KeyMM.Mode初期化 KeyMM.Next_Mode初期化
                            Mode = 0
                            Next_Mode = 0
                        Else
                            '機種が違うとメッセージ
                            MsgBox(My.Resources.msgbox018 & vbCrLf & My.Resources.msgbox023 & TypeName2 & vbCrLf & My.Resources.msgbox017, 6, My.Resources.msg003) 'ファイルの種類が間違っています。'
                            ' Same mismatch handling as in the link-check block: the selection is
                            ' restored and monitoring restarts if it was on.
                            TypeName2 = Cmb_1.SelectedItem
                            MonStat = MonStat And Not MonitorStatus.MON_DID
                            If (ComStat And ComStatus.STS_MON) <> ComStatus.STS_MON Then Exit Sub
                            MonState = MonitorState.MON_STA
                            SubDisp_Monitor.ReadTimer.Enabled = True
                            SubDisp_Monitor.ReadTimer.Start()
                            System.Threading.Thread.Sleep(100) 'Dely
                            Exit Sub
                        End If
                    End If
            End Select
        Else
            ' Reached when the link is still not up after the first stage; with monitoring on, its
            ' timer is restarted before returning.
            MsgBox(My.Resources.msgbox011 & vbCrLf & My.Resources.msgbox009, 6, My.Resources.msg003) 'PLCが通信を確立していません。'
            If (ComStat And ComStatus.STS_MON) <> ComStatus.STS_MON Then Exit Sub

            MonState = MonitorState.MON_STA
            SubDisp_Monitor.ReadTimer.Enabled = True
            SubDisp_Monitor.ReadTimer.Start()
            System.Threading.Thread.Sleep(100) ' Dely
            Exit Sub
        End If
        ' Common tail, reached after a finished download, a No answer, or a Yes while MON_DID was
        ' already set.
        MonStat = MonStat And Not MonitorStatus.MON_DID
        'モニタ中なら再開
        If (ComStat And ComStatus.STS_MON) = ComStatus.STS_MON Then
            MonState = MonitorState.MON_STA
            ' On resuming, the monitor view shows the model name last read.
            SubDisp_Monitor.Lbl_Type2.Text = TypeName1
            SubDisp_Monitor.ReadTimer.Start()
            System.Threading.Thread.Sleep(100) ' Dely
        ElseIf Comopenflg = True Then
            ' Without monitoring, a port marked open by Comopenflg is closed and the flag cleared.
            SGCom.PortClose()
            Comopenflg = False
        End If

        ' When MON_INF is set, the info view's labels are refreshed with the type names.
        If (MonStat And MonitorStatus.MON_INF) = MonitorStatus.MON_INF Then
            SubDisp_Info1.Lbl_04.Text = TypeName3
            SubDisp_Info1.Lbl_05.Text = TypeName1
            SubDisp_Info1.Lbl_06.Text = TypeName4
        End If
    End Sub
    ''' <summary>
    ''' Each block is a run of consecutive commands with the same Format, sent as one function 10
    ''' write starting at the block's first address. MON_DID is set and WaitDisp shown first.
    ''' Down_ErrCount is cleared only here, so the limit of 5 retries applies to the whole pass, not
    ''' to one block.
    ''' </summary>
    Public Sub download_Sub()

        Dim i As Short 'off_no要素数
        Dim j As Short 'index
        Dim k As Short 'index
        Dim Tem_SetNo As Integer 'off_no取得用
        Dim ans As String
        ' Holds one block's register values by offset from the block's first address. The block's
        ' commands must lie no lower than that address and at most 25 above it.
        Dim data_value(25) As Short
        Dim data_Addres As Integer
        Dim Mem_Last As Integer  '終了アドレス
        Dim mem_first_real As Integer '実開始アドレス

        MonStat = MonStat Or MonitorStatus.MON_DID

        Waitbar_Max = LoadData.Command.Count()
        WaitDisp.Show()
        WaitDisp.Refresh() ' ウィンドウの再描画


        SetNo_old = 0
        Setting_data = Nothing
        Down_ErrCount = 0 'ダウンロード用エラーカウンタクリア

        For index As Integer = 0 To LoadData.Command.Count - 1

            For clr As Integer = 0 To 24
                data_value(clr) = 0
            Next

            Mode = LoadData.Command(index).Format
            'エラー時退避用
            Start_SetNo = index
            Itemdata = LoadData.Command(index).Address
            SetNo = Val("&H" & Itemdata)


            'モードが切り替わるまで処理を実施
            i = 0
            ' k keeps the block's first index so an exception-03 reply can restart the block, and
            ' i counts the words sent.
            k = index
            mem_first_real = Convert.ToInt32(Itemdata, 16) '16→10変換済みアドレス
            Mem_Last = mem_first_real
            ' Each command's Data goes to the slot of its address offset, and Mem_Last tracks the
            ' highest address, so after the first command the order does not matter. E.g.
            ' addresses 0x20, 0x22, 0x21 give offsets 0, 2, 1 and Mem_Last 0x22. An address inside
            ' the range with no command is sent as 0.
            Do
                '実際のアドレス
                data_Addres = Convert.ToInt32(LoadData.Command(index).Address, 16)
                '実アドレス-ダウンロード開始アドレス＝開始アドレスからの差分[先頭0] ACT DATA
                data_value(data_Addres - mem_first_real) = LoadData.Command(index).Data
                '直前の終了アドレスより次の終了アドレスが大きければ置き換え　例）試験電圧
                If data_Addres > Mem_Last Then
                    Mem_Last = data_Addres
                End If

                '最後の工程かを判定
                If index = LoadData.Command.Count - 1 Then
                    ' On the last command index moves to Count, so the Loop While test never reads
                    ' past the list.
                    index += 1
                    Exit Do
                End If
                index += 1

            Loop While LoadData.Command(index).Format = Mode

            ' Defaults for zero slots are chosen by the decimal text of the start address after
            ' its first digit, e.g. start 0x20 = 32 gives "2" and Tem_SetNo 32 Mod 32 = 0. Only
            ' slots still 0 are filled, from other slots, fixed values or setdata(20) and
            ' setdata(21), and a filled slot is sent only if it lies at or below Mem_Last.
            If DataFileNo = 0 Then '16CH
                '取得したPLCキー番号の判断 ACT MAXPAGE ROMMAXPAGE
                Select Case mem_first_real.ToString.Substring(1)
                    Case "1" '末尾数値
                        Tem_SetNo = mem_first_real Mod 16
                        If data_value(9 - Tem_SetNo) = 0 Then data_value(9 - Tem_SetNo) = data_value(3 - Tem_SetNo)
                        If data_value(10 - Tem_SetNo) = 0 Then data_value(10 - Tem_SetNo) = data_value(4 - Tem_SetNo)
                        If data_value(11 - Tem_SetNo) = 0 Then data_value(11 - Tem_SetNo) = data_value(5 - Tem_SetNo)
                    Case "2" '末尾数値
                        Tem_SetNo = mem_first_real Mod 32

                        If data_value(11 - Tem_SetNo) = 0 Then data_value(11 - Tem_SetNo) = 100
                        If data_value(13 - Tem_SetNo) = 0 Then data_value(13 - Tem_SetNo) = setdata(20)
                        If data_value(14 - Tem_SetNo) = 0 Then data_value(14 - Tem_SetNo) = data_value(2 - Tem_SetNo)
                        If data_value(15 - Tem_SetNo) = 0 Then data_value(15 - Tem_SetNo) = setdata(21)
                        If data_value(16 - Tem_SetNo) = 0 Then data_value(16 - Tem_SetNo) = data_value(3 - Tem_SetNo)
                    Case "4" '末尾数値
                        ' E.g. start 0x40 = 64 gives "4" and Tem_SetNo 0, so slot 9 defaults to
                        ' 1000, slot 11 to 100 and slot 14 to slot 2.
                        Tem_SetNo = mem_first_real Mod 64

                        If data_value(9 - Tem_SetNo) = 0 Then data_value(9 - Tem_SetNo) = 1000
                        If data_value(11 - Tem_SetNo) = 0 Then data_value(11 - Tem_SetNo) = 100
                        If data_value(13 - Tem_SetNo) = 0 Then data_value(13 - Tem_SetNo) = setdata(20)
                        If data_value(14 - Tem_SetNo) = 0 Then data_value(14 - Tem_SetNo) = data_value(2 - Tem_SetNo)
                        If data_value(15 - Tem_SetNo) = 0 Then data_value(15 - Tem_SetNo) = setdata(21)
                        If data_value(16 - Tem_SetNo) = 0 Then data_value(16 - Tem_SetNo) = data_value(3 - Tem_SetNo)
                End Select

            ElseIf DataFileNo = 2 Then '2CH PA5 ACT MAXPAGE ROMMAXPAGE

                ' For DataFileNo 2 only slot 1 - Tem_SetNo gets a default, the value 1.
                Select Case mem_first_real.ToString.Substring(1)
                    Case "2" '末尾数値
                        Tem_SetNo = mem_first_real Mod 32
                        If data_value(1 - Tem_SetNo) = 0 Then data_value(1 - Tem_SetNo) = 1
                    Case "4" '末尾数値
                        Tem_SetNo = mem_first_real Mod 64
                        If data_value(1 - Tem_SetNo) = 0 Then data_value(1 - Tem_SetNo) = 1
                End Select
            End If


            '__ 実際に送る文字列を作成
            For ofs As Integer = 0 To Mem_Last - mem_first_real   'Mem_Last -mem_first_real=アドレスの差
                'グローバル数値の退避
                setdata(mem_first_real + ofs) = data_value(ofs)

                'ダウンロードする箇所のデータを文字列にする
                Setting_data &= data_value(ofs).ToString("X4")
                ' setdata keeps each sent value by address, so later default fills and the
                ' read-back comparison use what was written. Each word is appended as four hex
                ' digits, e.g. 1000 becomes "03E8".
                i += 1
            Next

            '__ データ数把握
            Dnum = Microsoft.VisualBasic.Right("0000" + Microsoft.VisualBasic.Hex(i), 4)
            ' Counts in hex, e.g. three words give Dnum "0003" and Bnum "06".
            Bnum = Microsoft.VisualBasic.Right("00" + Microsoft.VisualBasic.Hex(i * 2), 2)
            ans = Sendcomm(strAdr, "00", "10", Itemdata, Setting_data, Retry, Dnum, Bnum)

            '__ 書込み実行して受信内容をチェック

            '主走査前に受信データの再整理
            Dim ans3 As String = Nothing

            ' Each reply character becomes two hex digits, so reply byte n sits at position 2n-1
            ' of ans3. A Nothing reply throws on Length and lands in the handler, which drops
            ' STS_CTU and leaves the block loop.
            Try
                For chk As Integer = 0 To ans.Length - 1
                    ans3 &= Microsoft.VisualBasic.Right("00" + Hex(AscW(ans.Substring(chk, 1))), 2)
                Next
            Catch ex As Exception
                'TEST4 受信データコードに変換出来ないとき
                MsgBox(My.Resources.msgbox016 & vbCrLf & My.Resources.msgbox017, 6, My.Resources.msg003) ' ダウンロードに失敗しました データ送信中断します
                ComStat = ComStat And (Not ComStatus.STS_CTU)
                Exit For
            End Try
            ' The second reply byte is the echoed function code. The 8x codes below are the same
            ' codes with bit 0x80 set, an exception reply, and their third byte is the exception
            ' code. An empty or one-byte reply gives "".
            Dim ansF As String = Mid(ans3, 3, 2)
            Select Case ansF
                ' A reply too short to hold a function code is a failed write. With monitoring on,
                ' the timer is restarted and the method returns; otherwise only the loop is left.
                Case "", " "
                    WaitDisp.Close()
                    MsgBox(My.Resources.msgbox016 & vbCrLf & My.Resources.msgbox017, 6, My.Resources.msg003) ' ダウンロードに失敗しました
                    MonStat = MonStat And Not MonitorStatus.MON_DID
                    If (ComStat And ComStatus.STS_MON) <> ComStatus.STS_MON Then Exit For
                    MonState = MonitorState.MON_STA
                    SubDisp_Monitor.ReadTimer.Enabled = True
                    SubDisp_Monitor.ReadTimer.Start()
                    System.Threading.Thread.Sleep(100) ' Dely
                    Exit Sub

                Case "03", "04", "06", "10", "08", "2B"
                    ' A normal echo reads the same block back with the write's Dnum and Bnum, and
                    ' the check below compares setdata with readdata for these addresses.
                    ans = Sendcomm(strAdr, "00", "03", Itemdata, "", Retry, Dnum, Bnum)
                    ReadCom(ans, SetNo)

                Case "83", "86", "90", "84", "88", "AB"
                    ' The third reply byte selects the handling: 01, 02 and unlisted codes beep
                    ' and go on to the comparison, and 12 goes on silently.
                    Dim ansF2 As String = Mid(ans3, 5, 2)

                    Select Case ansF2
                        Case "01"
                            Beep()
                        Case "02"
                            'TEST3
                            Beep()
                        Case "03"
                            '再送信回数をカウントする

                            If Down_ErrCount >= 5 Then
                                MsgBox(My.Resources.msgbox019, 6, My.Resources.msg003) 'ダウンロードに失敗しました
                                Exit Select
                            Else
                                Down_ErrCount += 1
                                index = k - 1
                                SetNo_flg = False
                                Setting_data = Nothing
                                Continue For
                            End If

                        Case "12"
                            '次の処理へ
                            Exit Select
                        Case Else '"04,06,10,08"
                            Beep()
                    End Select

            End Select

            j = 0
            ' MON_DID was set at the start of this pass; if it is clear here, the pass is
            ' abandoned with the failure message.
            If (MonStat And MonitorStatus.MON_DID) = MonitorStatus.MON_DID Then
                'データが無くなるまでLoop

                For chkNo As Short = SetNo To SetNo + (i - 1)
                    '読み込んだデータと比較後異なる場合反映 ACT 取得データ反映
                    If setdata(chkNo) <> readdata(chkNo) Then
                        ' Only items flagged -1 in Item_Noneflg take the read value. j is the
                        ' offset from Start_SetNo of the first command, at or after the block
                        ' start, whose address equals chkNo.
                        If Item_Noneflg(chkNo) = -1 Then
                            ' j is the block's command at address chkNo.
                            j = LoadData.Command.FindIndex(Start_SetNo, Function(c) Val("&H" & c.Address) = chkNo) - Start_SetNo
                            ' The command takes the value the unit holds. A Setting of 1 raises
                            ' Model_Flag, and GetGridData is called with the command's Format.
                            LoadData.Command(Start_SetNo + j).Data = readdata(chkNo)
                            'model
                            If LoadData.Command(Start_SetNo + j).Setting = 1 Then
                                Model_Flag = True 'type変更されてる場合
                            End If
                            GetGridData(LoadData.Command(Start_SetNo + j).Format)
                        End If
                    End If
                Next chkNo
                ' Here index already points at the next block's first command, or at Count after
                ' the last block.
                WaitDisp.WaitBar.Value = index
            Else
                WaitDisp.Close()
                MsgBox(My.Resources.msgbox016 & vbCrLf & My.Resources.msgbox017, 6, My.Resources.msg003) ' ダウンロードに失敗しました
                MonStat = MonStat And Not MonitorStatus.MON_DID
                If (ComStat And ComStatus.STS_MON) <> ComStatus.STS_MON Then Exit For
                MonState = MonitorState.MON_STA
                SubDisp_Monitor.ReadTimer.Enabled = True
                SubDisp_Monitor.ReadTimer.Start()
                System.Threading.Thread.Sleep(100) ' Dely
                Exit Sub
            End If

            ' Steps back one so the For's Next lands on the next block's first command.
            index -= 1


            SetNo_flg = False
            ' Setting_data is built by appending, so it is cleared here to keep this block's data
            ' out of the next write.
            Setting_data = Nothing


        Next index

    End Sub
#End Region

    ''' <summary>
    ''' File loading is refused while STS_MON is set; otherwise Fileload runs.
    ''' </summary>
    Private Sub ToolStripFileload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripFileload.Click
        '監視中の場合
        If (ComStat And ComStatus.STS_MON) = ComStatus.STS_MON Then
            MsgBox(My.Resources.msgbox049, MsgBoxStyle.Exclamation, My.Resources.msg003) '監視中の為、ファイル読込不可
        Else
            Fileload()
        End If
    End Sub

End Class
