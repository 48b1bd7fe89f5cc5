''' <summary>
''' Polls a device over the shared Header.SGCom port and shows its values, lamps and editable
''' outputs while monitoring is on. Btn_ONOFF_Click opens the port and starts ReadTimer. Each
''' ReadTimer tick runs one step of a read sequence keyed by Header.Monitor_Count and hands the
''' reply to Header.ReadCom. Timer_Koshin_Tick separately turns Header's status words and readdata
''' values into one of three layouts through ViewPanelCreate and the view methods. User actions on
''' Btn_Manual, the alarm lamps, the pulse buttons and the two NumericUpDown editors write single
''' items with function "06", each under the same SyncLock as the poll. Header.MonState is the
''' switch: only DOONLINE keeps ReadTimer rearming, and both the stop button and a confirmed close
''' set DOOFFLINE before closing the port.
''' </summary>
Public Class SubDisp_Monitor

    ''' <summary>
    ''' System.Timers.Timer raises Elapsed on a thread-pool thread, not the UI thread, so
    ''' ReadTimer_Tick reaches Header and the port only inside SyncLock Header.SGCom.
    ''' </summary>
    Public ReadTimer As New System.Timers.Timer
    Public MV1 As Integer = 0
    Public MV2 As Integer = 0
    ''' <summary>
    ''' Set True for the duration of each ReadTimer_Tick and back to False at its end.
    ''' </summary>
    Public ComSend_Flg As Boolean = False
    Public ComMVSendFlag As Boolean = False
    ''' <summary>
    ''' Alarm block reader state. 0 to 3 is the next block ReadTimer_Tick reads through
    ''' ReadAlarmSetting, 4 means all four are read, and 10 means idle. AlarmSetterView and
    ''' PalseSetterView turn any value of 10 or more into 0 when status bit &amp;H2000 appears.
    ''' FormClosing puts it back to 10, and Btn_Manual_Click resets it to 0 for DataFileNo 1.
    ''' </summary>
    Public AlarmReader As Integer = 10
    ''' <summary>
    ''' Counts Text_MV_Change calls. When it reaches 5 the editors are reloaded from items 2 and 3
    ''' and it restarts at 0. nud_ValueChanged and a pending edit seen by ReadTimer_Tick also reset
    ''' it.
    ''' </summary>
    Public mvCount As Integer = 0
    ''' <summary>
    ''' True from a user edit in nud_ValueChanged until mvTimer_Tick sends the final value. While
    ''' set, Text_MV_Change leaves the editors alone and ReadTimer_Tick skips the tail of its steady
    ''' read.
    ''' </summary>
    Public mvChangeFlag As Boolean = False
    ''' <summary>
    ''' The NumericUpDown that raised the last ValueChanged, kept for mvTimer_Tick to resend.
    ''' </summary>
    Public sendMV As Object
    ''' <summary>
    ''' Filled by PalseButtonSetting at indexes 0 to 17, and Palse_Lamp_Change loops over the same
    ''' range.
    ''' </summary>
    Public PalseButton(18) As Button


    Private Sub SubDisp_Monitor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Captions come from resources first, and the Select below then adjusts visibility by
        ' DataFileNo. PalseButtonSetting must run before any Timer_Koshin tick reaches
        ' Palse_Lamp_Change.
        Me.Text = My.Resources.msg048
        Btn_ONOFF.Text = My.Resources.msg005
        Btn_OK.Text = My.Resources.msg002
        Btn_Manual.Text = My.Resources.A_M00
        Lbl_Type1.Text = My.Resources.msg043
        Lbl_Type2.Text = Nothing
        Lbl_ALM1_1.Text = My.Resources.Alarm_msg000
        Lbl_ALM2_1.Text = My.Resources.Alarm_msg001
        PalseButtonSetting()

        OS_A1.BackColor = Color.White

        ' Sets the initial layout per data file. File 1 shows the alarm panel with plain,
        ' non-clickable lamps. File 2 keeps the designer layout until Timer_Koshin_Tick picks a
        ' view. Any other value hides the alarm panel and shows the second input and output only
        ' when MonOPUSE carries the bits tested. The per-tick view methods later change most of
        ' these settings again.
        Select Case Header.DataFileNo
            Case 1
                plAlarm.Visible = True
                ' MonOPUSE bit &H100 also shows Lbl_OUT2, Lbl_MV2 and nudMV2 elsewhere; here it
                ' shows pl_A3_A4.
                If (Header.MonOPUSE And &H100) = &H100 Then
                    pl_A3_A4.Visible = True
                Else
                    pl_A3_A4.Visible = False
                End If
                Btn_Manual.Text = My.Resources.A_M00
                Btn_Manual.BackColor = Color.FromArgb(240, 240, 240)
                OS_Alm1.BorderColor = Color.White
                OS_Alm2.BorderColor = Color.White
                OS_Alm3.BorderColor = Color.White
                OS_Alm4.BorderColor = Color.White
                OS_Alm1.Cursor = Cursors.Default
                OS_Alm2.Cursor = Cursors.Default
                OS_Alm3.Cursor = Cursors.Default
                OS_Alm4.Cursor = Cursors.Default
                Lbl_IN2.Visible = False
                Lbl_PV2.Visible = False
                OS_A2.Visible = False
                Lbl_ALM2_1.Visible = False
            Case 2
            Case Else
                plAlarm.Visible = False
                ' Every bit of &HFFFF8000 must be present. The same test gates Lbl_PV2 in
                ' Text_PV_Change and OS_A2 in Lamp_Change.
                If (Header.MonOPUSE And &HFFFF8000) = &HFFFF8000 Then
                    Lbl_IN2.Visible = True
                    Lbl_PV2.Visible = True
                Else
                    Lbl_IN2.Visible = False
                    Lbl_PV2.Visible = False
                End If
                If (Header.MonOPUSE And &H100) = &H100 Then
                    Lbl_OUT2.Visible = True
                    Lbl_MV2.Visible = True
                Else
                    Lbl_OUT2.Visible = False
                    Lbl_MV2.Visible = False
                End If
                If (Header.MonOPUSE And &HFFFF8000) = &HFFFF8000 Then
                    OS_A2.Visible = True
                    Lbl_ALM2_1.Visible = True
                Else
                    OS_A2.Visible = False
                    Lbl_ALM2_1.Visible = False
                End If
        End Select
        OS_A2.BackColor = Color.White

        nudMV1.BackColor = Color.White
        nudMV1.ForeColor = Color.Green
        nudMV2.BackColor = Color.White
        nudMV2.ForeColor = Color.Green

        ' rb_MB1_010 and rb_MV2_010 start selected. rbMB1_CheckedChanged and rbMB2_CheckedChanged
        ' take the step size from whichever button is selected.
        rb_MV1_001.Checked = False
        rb_MV1_100.Checked = False
        rb_MB1_010.Checked = True
        rb_MV2_001.Checked = False
        rb_MV2_100.Checked = False
        rb_MV2_010.Checked = True

        ' ReadTimer_Tick takes no parameters. VB's relaxed delegate conversion still lets
        ' AddHandler bind it to Elapsed.
        AddHandler ReadTimer.Elapsed, AddressOf Me.ReadTimer_Tick
        ' The timer is restarted only at the end of ReadTimer_Tick, so the 100 ms counts from the
        ' end of one tick's reads. A slow reply therefore stretches the cycle instead of letting
        ' ticks overlap.
        ReadTimer.Interval = 100
        ReadTimer.AutoReset = False

        ' The four alarm lamps share one click handler, and Manual_AlarmClick reads the clicked
        ' lamp's Tag and colour to decide what to send.
        AddHandler OS_Alm1.Click, AddressOf Manual_AlarmClick
        AddHandler OS_Alm2.Click, AddressOf Manual_AlarmClick
        AddHandler OS_Alm3.Click, AddressOf Manual_AlarmClick
        AddHandler OS_Alm4.Click, AddressOf Manual_AlarmClick

    End Sub
    '-------------------------------------------------------------------------------
    '   概要    : ReadTimer.Elapsedイベント
    '-------------------------------------------------------------------------------
    Private Sub ReadTimer_Tick()

        ' r is the reply from Header.Sendcomm, and each step tests it for Nothing to tell a failed
        ' exchange from a reply.
        Dim r As String
        ComSend_Flg = True

        ' The poll step holds SGCom's lock, so the windows' writes, which take it too, do not change
        ' Header's address fields or use the port in the middle of it.
        SyncLock Header.SGCom
        ' Only DOONLINE does any I/O; DOOFFLINE and DOONLINESET pass through without touching the
        ' port.
        Select Case Header.MonState
            Case Header.DOOFFLINE
                '--OFF LINE--------------------------------------------------------------------
            Case Header.DOONLINE
                '--ON LINE---------------------------------------------------------------------

                Select Case Header.Monitor_Count
                    ' Steps 0 to 6 run once each at the start of a session, one per tick, in
                    ' Monitor_Count order; from 7 on, Case Else repeats every tick. Step 0 is the
                    ' only one using function "2B" with extra data "0E0100", and it sends whatever
                    ' Itemdata holds at that moment.
                    Case 0
                        Header.Dnum = Nothing
                        Header.Bnum = Nothing
                        Header.ReadNo = 0
                        r = Header.Sendcomm(Header.strAdr, "00", "2B", Header.Itemdata, "0E0100", Header.Retry, Header.Dnum, Header.Bnum)
                        ' On failure MonComErr gets bit &H20, which Timer_Koshin_Tick shows as the
                        ' red lamp. Monitor_Count becomes -1, so the increment after the Select
                        ' brings it to 0 and the next tick starts again at step 0.
                        If r = Nothing Then
                            Header.MonComErr = Header.MonComErr Or &H20
                            Header.Monitor_Count = -1
                        Else
                            Header.MonComErr = 0
                            Header.ReadCom(r, Header.ReadNo)

                        End If
                    Case 1
                        Header.Dnum = Nothing
                        Header.Bnum = Nothing
                        ' Each read passes Itemdata as four hex digits and ReadNo as the same
                        ' number in decimal, for example "0013" = 19, "0019" = 25, "00D1" = 209.
                        ' The display methods later look up readdata at those numbers.
                        Header.Itemdata = "0000"
                        Header.ReadNo = 0
                        r = Header.Sendcomm(Header.strAdr, "00", "03", Header.Itemdata, "", Header.Retry, Header.Dnum, Header.Bnum)
                        If r = Nothing Then
                            Header.MonComErr = Header.MonComErr Or &H20
                            Header.Monitor_Count = -1
                        Else
                            Header.MonComErr = 0
                            Header.ReadCom(r, Header.ReadNo)

                        End If
                    Case 2
                        Header.Dnum = Nothing
                        Header.Bnum = Nothing
                        Header.Itemdata = "00D1" '0xD1 = Hex(209)
                        Header.ReadNo = 209
                        r = Header.Sendcomm(Header.strAdr, "00", "03", Header.Itemdata, "", Header.Retry, Header.Dnum, Header.Bnum)
                        If r = Nothing Then
                            Header.MonComErr = Header.MonComErr Or &H20
                            Header.Monitor_Count = -1
                        Else
                            Header.MonComErr = 0
                            Header.ReadCom(r, Header.ReadNo)
                        End If

                    ' Items 19 and 25 are the values Text_PV_Change uses to choose the decimal
                    ' places of PV1 and PV2.
                    Case 3
                        Header.Dnum = Nothing
                        Header.Bnum = Nothing
                        Header.Itemdata = "0013"
                        Header.ReadNo = 19
                        r = Header.Sendcomm(Header.strAdr, "00", "03", Header.Itemdata, "", Header.Retry, _
                                            Header.Dnum, Header.Bnum)
                        If r = Nothing Then
                            Header.MonComErr = Header.MonComErr Or &H20
                            Header.Monitor_Count = -1
                        Else
                            Header.MonComErr = 0
                            Header.ReadCom(r, Header.ReadNo)

                        End If
                    Case 4
                        Header.Dnum = Nothing
                        Header.Bnum = Nothing
                        Header.Itemdata = "0019"
                        Header.ReadNo = 25
                        r = Header.Sendcomm(Header.strAdr, "00", "03", Header.Itemdata, "", Header.Retry, _
                                         Header.Dnum, Header.Bnum)
                        If r = Nothing Then
                            Header.MonComErr = Header.MonComErr Or &H20
                            Header.Monitor_Count = -1
                        Else
                            Header.MonComErr = 0
                            Header.ReadCom(r, Header.ReadNo)

                        End If

                    ' DataFileNo 2 reads one item higher (34 instead of 33). Text_MV_Change makes
                    ' the same choice when picking MV1's decimal places.
                    Case 5
                        Header.Dnum = Nothing
                        Header.Bnum = Nothing
                        If Header.DataFileNo = 2 Then
                            Header.Itemdata = "0022"
                            Header.ReadNo = 34
                        Else
                            Header.Itemdata = "0021"
                            Header.ReadNo = 33
                        End If
                        r = Header.Sendcomm(Header.strAdr, "00", "03", Header.Itemdata, "", Header.Retry, _
                                         Header.Dnum, Header.Bnum)
                        If r = Nothing Then
                            Header.MonComErr = Header.MonComErr Or &H20
                            Header.Monitor_Count = -1
                        Else
                            Header.MonComErr = 0
                            Header.ReadCom(r, Header.ReadNo)

                        End If
                    ' MV2's decimal places shift the same way: item 66 for DataFileNo 2 and 65
                    ' otherwise, matching Text_MV_Change.
                    Case 6

                        Header.Dnum = Nothing
                        Header.Bnum = Nothing
                        If Header.DataFileNo = 2 Then
                            Header.Itemdata = "0042"
                            Header.ReadNo = 66
                        Else
                            Header.Itemdata = "0041"
                            Header.ReadNo = 65
                        End If
                        r = Header.Sendcomm(Header.strAdr, "00", "03", Header.Itemdata, "", Header.Retry, _
                                          Header.Dnum, Header.Bnum)
                        If r = Nothing Then
                            Header.MonComErr = Header.MonComErr Or &H20
                            Header.Monitor_Count = -1
                        Else
                            Header.MonComErr = 0
                            Header.ReadCom(r, Header.ReadNo)

                        End If

                    ' Steady-state read, repeated every tick once Monitor_Count reaches 7. It
                    ' starts at item 183 and is the only read sending Dnum "0014" and Bnum "28",
                    ' which are 20 and 40 as zero-padded hex.
                    Case Else

                        Header.Dnum = Microsoft.VisualBasic.Right("0000" & Hex(20), 4)
                        Header.Bnum = Microsoft.VisualBasic.Right("00" & Hex(40), 2)
                        Header.Itemdata = "00B0"
                        Header.ReadNo = 183
                        'ONLINE中++++++++++++++++++++++++++++++
                        r = Header.Sendcomm(Header.strAdr, "00", "03", Header.Itemdata, "", Header.Retry, _
                                        Header.Dnum, Header.Bnum)
                        If r = Nothing Then
                            Header.MonComErr = Header.MonComErr Or &H20
                            Header.Monitor_Count = -1
                        Else
                            ' Dnum and Bnum are set again to the same values after a good reply,
                            ' before ReadCom handles it.
                            Header.Dnum = Microsoft.VisualBasic.Right("0000" & Hex(20), 4)
                            Header.Bnum = Microsoft.VisualBasic.Right("00" & Hex(40), 2)
                            Header.MonComErr = 0
                            Header.ReadCom(r, Header.ReadNo)
                        End If

                        ' Items 2 and 3 are read back only while MonSTATUS1 has bit &H2000.
                        ' Text_MV_Change loads them into the editors, and Alarm_Lamp_Change and
                        ' Palse_Lamp_Change compare against item 2.
                        If (Header.MonSTATUS1 And &H2000) = &H2000 Then
                            ' While a user edit is pending, Exit Select leaves the whole Case
                            ' Else, skipping items 2, 3, 97/100 and the alarm block for this tick.
                            ' mvCount returns to 0, which pushes back Text_MV_Change's next reload
                            ' of the editors.
                            If mvChangeFlag = True Then
                                mvCount = 0
                                Exit Select
                            End If
                            Header.Dnum = Nothing
                            Header.Bnum = Nothing
                            Header.Itemdata = "0002"
                            Header.ReadNo = 2
                            r = Header.Sendcomm(Header.strAdr, "00", "03", Header.Itemdata, "", Header.Retry, _
                                              Header.Dnum, Header.Bnum)
                            If r = Nothing Then
                                Header.MonComErr = Header.MonComErr Or &H20
                                Header.Monitor_Count = -1
                            Else
                                Header.MonComErr = 0
                                Header.ReadCom(r, Header.ReadNo)

                            End If

                            ' Item 3 is read only when MonOPUSE has bit &H100, the same bit that
                            ' shows nudMV2.
                            If (Header.MonOPUSE And &H100) = &H100 Then
                                Header.Dnum = Nothing
                                Header.Bnum = Nothing
                                Header.Itemdata = "0003"
                                Header.ReadNo = 3
                                r = Header.Sendcomm(Header.strAdr, "00", "03", Header.Itemdata, "", Header.Retry, _
                                                  Header.Dnum, Header.Bnum)
                                If r = Nothing Then
                                    Header.MonComErr = Header.MonComErr Or &H20
                                    Header.Monitor_Count = -1
                                Else
                                    Header.MonComErr = 0
                                    Header.ReadCom(r, Header.ReadNo)
                                End If
                            End If
                        End If

                        Header.Dnum = Nothing
                        Header.Bnum = Nothing
                        ' Reads item 97 for DataFileNo 2 and 100 otherwise. The view methods read
                        ' readdata(97) or readdata(100) to enable Btn_Manual.
                        If Header.DataFileNo = 2 Then
                            Header.Itemdata = "0061"
                            Header.ReadNo = 97
                        Else
                            Header.Itemdata = "0064"
                            Header.ReadNo = 100
                        End If
                        r = Header.Sendcomm(Header.strAdr, "00", "03", Header.Itemdata, "", Header.Retry, _
                                           Header.Dnum, Header.Bnum)
                        If r = Nothing Then
                            Header.MonComErr = Header.MonComErr Or &H20
                            Header.Monitor_Count = -1
                        Else
                            Header.MonComErr = 0
                            Header.ReadCom(r, Header.ReadNo)

                        End If
                        ' Reads one alarm block per tick, so AlarmReader 0 to 3 covers the four
                        ' blocks over four ticks. It then stays at 4, which the views' >= 10 test
                        ' does not reset; Btn_Manual_Click on DataFileNo 1 sets it to 0 to read
                        ' them again.
                        If AlarmReader < 4 Then
                            ReadAlarmSetting(AlarmReader)
                            AlarmReader += 1
                        End If
                End Select
                ' Caps the step counter at 7 so Case Else keeps running; after a failure the -1
                ' becomes 0 here.
                If Header.Monitor_Count < 7 Then
                    Header.Monitor_Count += 1
                End If
            Case Header.DOONLINESET
                '--REMOTE----------------------------------------------------------------------
        End Select
        End SyncLock


        ' AutoReset is False, so each tick schedules the next one here. Setting MonState to
        ' anything but DOONLINE is what ends the polling loop.
        If Header.MonState = Header.DOONLINE Then
            ReadTimer.Start()
        End If

        ' Cleared only after the lock is released and the next tick has been scheduled.
        ComSend_Flg = False

    End Sub

    Private Sub Btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_OK.Click
        ' Closing goes through SubDisp_Monitor_FormClosing, which asks for confirmation and can
        ' cancel.
        Me.Close()
    End Sub

    Private Sub SubDisp_Monitor_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Dim kekka As String

        ' A Yes stops monitoring and closes the port. Any other answer sets e.Cancel, so the form
        ' stays open with monitoring unchanged.
        kekka = MsgBox(My.Resources.msgbox048, MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Resources.msg003)
        If kekka = MsgBoxResult.Yes Then
            ' MonState goes to DOOFFLINE before ReadTimer.Stop, so a tick already running does not
            ' restart the timer when it ends.
            Header.MonState = Header.DOOFFLINE
            ReadTimer.Stop()

            ' 10 puts the alarm block reader back to idle for the next session.
            AlarmReader = 10

            ' The pause and the later SyncLock let a tick still inside ReadTimer_Tick finish
            ' first, because PortClose has to wait for the lock the poll holds.
            System.Threading.Thread.Sleep(100)
            Timer_Koshin.Enabled = False
            Header.Monitor_Count = 0
            Btn_ONOFF.Text = My.Resources.msg005
            Btn_ONOFF.BackColor = Color.Gainsboro
            ' Clears the monitoring bit in ComStat that Btn_ONOFF_Click set, plus bit &H40 of
            ' MonStat.
            Header.ComStat = Header.ComStat And Not Header.ComStatus.STS_MON
            Header.MonStat = Header.MonStat And Not &H40
            SyncLock Header.SGCom
                If Header.Comopenflg = True Then
                    Header.SGCom.PortClose()
                    Header.Comopenflg = False
                End If
            End SyncLock
        Else
            e.Cancel = True
        End If
    End Sub

    Private Sub Btn_ONOFF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_ONOFF.Click

        ' The button toggles on MonState: DOOFFLINE starts monitoring, and any other state stops
        ' it.
        If Header.MonState = Header.DOOFFLINE Then
            '--------------------------------
            '   Monitoring開始
            '--------------------------------
            '       ComStat の設定を確認(切断中 or 通信可だった場合Mainからかける）
            '       通信中だったらMainからかけて~
            '       Monitoring中もMainを動かす。
            If (Header.ComStat And Header.ComStatus.STS_CTU) <> Header.ComStatus.STS_CTU Then
                ' STS_CTU must be set before the port is opened. When it is clear, MainWork
                ' runs with DOCOMCHECK and the bit is tested again.
                Header.CommState = Header.DOCOMCHECK
                Header.MainWork()
            End If
            If (Header.ComStat And Header.ComStatus.STS_CTU) = Header.ComStatus.STS_CTU Then
                ' Comopenflg records that SGCom is open, so an already open port is reused rather
                ' than opened again.
                If Header.Comopenflg = False Then
                    If Header.SGCom.PortOpen() = False Then
                        MsgBox(My.Resources.msgbox039 & vbCrLf & My.Resources.msgbox009, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Resources.msg003)
                        ' Clearing STS_CTU makes the next click go through MainWork again.
                        Header.ComStat = Header.ComStat And Not Header.ComStatus.STS_CTU
                        Exit Sub
                    Else
                        Header.Comopenflg = True
                    End If
                End If


                ' Start order matters. MonState becomes DOONLINE so the first tick does I/O, and
                ' Monitor_Count becomes 0 so it begins at step 0. Only then do Timer_Koshin
                ' (display) and ReadTimer (reads) start.
                Header.MonState = Header.DOONLINE 'Monitoring開始
                Header.Monitor_Count = 0
                Btn_ONOFF.Text = My.Resources.msg006
                Btn_ONOFF.BackColor = Color.Aqua
                Header.Com_Count = 0
                Lbl_Type2.Text = Nothing
                Header.ComStat = Header.ComStat Or Header.ComStatus.STS_MON
                Timer_Koshin.Enabled = True
                ReadTimer.Start()
                Btn_Manual.Visible = True


            Else
                MsgBox(My.Resources.msgbox039 & vbCrLf & My.Resources.msgbox009, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Resources.msg003)
                Exit Sub
            End If
        Else
            '--------------------------------
            '   Monitoringストップ
            '--------------------------------
            Header.MonState = Header.DOOFFLINE
            ' MonState is already DOOFFLINE, so a tick in progress will not call Start again; Stop
            ' cancels a pending one.
            ReadTimer.Stop()
            System.Threading.Thread.Sleep(100)
            ' Timer_Koshin stops too, so the cleared labels and white lamps below are not
            ' repainted from Header's last values.
            Timer_Koshin.Enabled = False
            Header.ComStat = Header.ComStat And Not Header.ComStatus.STS_MON
            Btn_ONOFF.Text = My.Resources.msg005
            Btn_ONOFF.BackColor = Color.FromArgb(240, 240, 240)
            OS1.BackColor = Color.White

            Lbl_PV1.Text = Nothing
            Lbl_PV2.Text = Nothing
            Lbl_MV1.Text = Nothing
            Lbl_MV2.Text = Nothing

            Lbl_Type2.Text = Nothing

            OS_A1.BackColor = Color.White
            OS_A2.BackColor = Color.White

            OS_Alm1.BackColor = Color.White
            OS_Alm2.BackColor = Color.White
            OS_Alm3.BackColor = Color.White
            OS_Alm4.BackColor = Color.White

            plPalse.Visible = False
            plOutput.Visible = False

            ' Shows the read-only MV labels and hides the editors, the same state ConverterView
            ' uses when bit &H2000 is clear.
            Lbl_MV1.Visible = True
            nudMV1.Visible = False
            pnl_MV1.Visible = False

            If (Header.MonOPUSE And &H100) = &H100 Then
                Lbl_MV2.Visible = True
                nudMV2.Visible = False
                pnlMV2.Visible = False
            End If

            ' Closing under the lock waits for any poll or write that still holds SGCom.
            SyncLock Header.SGCom
                If Header.Comopenflg = True Then
                    Header.SGCom.PortClose()
                    Header.Comopenflg = False
                End If
            End SyncLock
            Btn_Manual.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Display refresh driven by Timer_Koshin; it only reads what ReadTimer_Tick and ReadCom left
    ''' in Header. Three cases apply in priority order. A communication error clears the values and
    ''' lights OS1 red. Status bit &amp;H800 shows "USB" with a blinking OS1. Otherwise the data
    ''' file and type name pick the converter, alarm or pulse view.
    ''' </summary>
    Private Sub Timer_Koshin_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer_Koshin.Tick

        ' Every failed Sendcomm in this form ORs in bit &H20, and a good reply sets MonComErr to
        ' 0. The red state therefore lasts until the next successful exchange.
        If (Header.MonComErr And &H20) = &H20 Then
            OS1.BackColor = Color.Red 'Communication TIMEOUTの場合Communication stateを赤点灯
            Header.Com_Count = 0
            Lbl_PV1.Text = Nothing
            Lbl_PV2.Text = Nothing
            Lbl_MV1.Text = Nothing
            Lbl_MV2.Text = Nothing
            nudMV1.Visible = False
            Lbl_MV1.Visible = True
            pnl_MV1.Visible = False

            If (Header.MonOPUSE And &H100) = &H100 Then
                nudMV2.Visible = False
                Lbl_MV2.Visible = True
                pnlMV2.Visible = False
            End If

            OS_A1.BackColor = Color.White
            OS_A2.BackColor = Color.White

            Btn_Manual.Enabled = False
            plPalse.Visible = False


        ElseIf (Header.MonSTATUS1 And &H800) = &H800 Then
            'USBの場合USBと表示
            Btn_Manual.Enabled = False
            Lbl_PV1.Text = "USB"
            Lbl_PV2.Text = Nothing
            Lbl_MV1.Text = Nothing
            Lbl_MV2.Text = Nothing

            OS_A1.BackColor = Color.White
            OS_A2.BackColor = Color.White
            ' Com_Count alternates between 0 and 1 each tick, so OS1 blinks orange. Lamp_Change
            ' does the same in the normal view.
            If Header.Com_Count = 0 Then
                OS1.BackColor = Color.Orange
                Header.Com_Count = 1
            Else
                OS1.BackColor = Color.White
                Header.Com_Count = 0
            End If

            plOutput.Visible = False
            plAlarm.Visible = False
            Lbl_IN2.Visible = False
            Lbl_PV2.Visible = False
            plPalse.Visible = False

        Else

            ' DataFileNo 2 with a type name starting "SGF" gets the pulse layout. Any other type
            ' name on file 2, and any file other than 1 and 2, gets the converter layout; file 1
            ' gets the alarm layout.
            Select Case Header.DataFileNo
                Case 2
                    ' Substring(0, 3) throws when TypeName1 is Nothing or shorter than three
                    ' characters, and the empty Catch then skips the view update for that tick.
                    Try
                        If Header.TypeName1.Substring(0, 3) = "SGF" Then
                            ViewPanelCreate(2)
                            PalseSetterView()
                        Else
                            ViewPanelCreate(0)
                            ConverterView()
                        End If
                    Catch ex As Exception
                    End Try
                Case 1
                    ViewPanelCreate(1)
                    AlarmSetterView()
                Case Else
                    ViewPanelCreate(0)
                    ConverterView()
                    Exit Select
            End Select


        End If


        ' Lbl_Type2 follows TypeName1 only while Monitor_Count is below 6. That covers the first
        ' ticks of a session and the ticks after a failure restarts the sequence.
        If Header.Monitor_Count < 6 Then
            If Lbl_Type2.Text <> Header.TypeName1 Then
                Lbl_Type2.Text = Header.TypeName1
            End If
        End If


        Exit Sub

    End Sub

    ''' <summary>
    ''' Alarm view for DataFileNo 1. With status bit &amp;H2000 set, Btn_Manual gets the A_M01
    ''' caption, the lamps get black borders and a hand cursor. With the bit clear, A_M00 and grey
    ''' borders return. In both cases Btn_Manual is enabled only when readdata(100) is non-zero.
    ''' </summary>
    Private Sub AlarmSetterView()

        If (Header.MonSTATUS1 And &H2000) = &H2000 Then
            ' Entering the &H2000 state from idle (10) starts the four-tick alarm block read in
            ' ReadTimer_Tick.
            If AlarmReader >= 10 Then
                AlarmReader = 0
            End If

            If Header.readdata(100) = 0 Then
                Btn_Manual.Enabled = False
            Else
                Btn_Manual.Enabled = True
            End If
            ' Comparing the caption first makes the restyling run once per state change instead of
            ' on every tick.
            If Btn_Manual.Text = My.Resources.A_M01 Then
            Else
                Btn_Manual.Text = My.Resources.A_M01
                Btn_Manual.BackColor = Color.Aqua
                OS_Alm1.BorderColor = Color.Black
                OS_Alm2.BorderColor = Color.Black
                OS_Alm3.BorderColor = Color.Black
                OS_Alm4.BorderColor = Color.Black
                OS_Alm1.Cursor = Cursors.Hand
                OS_Alm2.Cursor = Cursors.Hand
                OS_Alm3.Cursor = Cursors.Hand
                OS_Alm4.Cursor = Cursors.Hand
            End If

        Else
            If Header.readdata(100) = 0 Then
                Btn_Manual.Enabled = False
            Else
                Btn_Manual.Enabled = True
            End If
            If Btn_Manual.Text = My.Resources.A_M00 Then
            Else
                Btn_Manual.Text = My.Resources.A_M00
                Btn_Manual.BackColor = Color.FromArgb(240, 240, 240)
                OS_Alm1.BorderColor = Color.LightGray
                OS_Alm2.BorderColor = Color.LightGray
                OS_Alm3.BorderColor = Color.LightGray
                OS_Alm4.BorderColor = Color.LightGray
                OS_Alm1.Cursor = Cursors.Default
                OS_Alm2.Cursor = Cursors.Default
                OS_Alm3.Cursor = Cursors.Default
                OS_Alm4.Cursor = Cursors.Default
            End If

        End If

        ' model 1 keeps the second input and OS_A2 hidden in Text_PV_Change and Lamp_Change.
        Text_PV_Change(1)
        Alarm_Lamp_Change()

        Lamp_Change(1)
    End Sub

    ''' <summary>
    ''' Converter view, used for file 2 with a non-"SGF" type and for files other than 1 and 2.
    ''' Unlike the other two views, it restyles Btn_Manual and the MV1 editor on every tick. With
    ''' bit &amp;H2000 set, Btn_Manual is enabled whatever sflag holds.
    ''' </summary>
    Private Sub ConverterView()
        Dim sflag As Integer

        ' sflag comes from item 100 for DataFileNo 0 and item 97 otherwise. A zero disables
        ' Btn_Manual while bit &H2000 is clear.
        If Header.DataFileNo = 0 Then
            sflag = Header.readdata(100)
        Else
            sflag = Header.readdata(97)
        End If


        If plAlarm.Visible = True Then
            plAlarm.Visible = False
        End If
        If (Header.MonSTATUS1 And &H2000) = &H2000 Then
            Btn_Manual.BackColor = Color.Aqua
            Btn_Manual.Text = My.Resources.A_M01
            nudMV1.Visible = True
            Lbl_MV1.Visible = False
            pnl_MV1.Visible = True
            Btn_Manual.Enabled = True
        Else
            If sflag = 0 Then
                Btn_Manual.Enabled = False
            Else
                Btn_Manual.Enabled = True
            End If
            Btn_Manual.BackColor = Color.FromArgb(240, 240, 240)
            Btn_Manual.Text = My.Resources.A_M00
            nudMV1.Visible = False
            Lbl_MV1.Visible = True
            pnl_MV1.Visible = False
        End If

        ' model 0 lets the second input, the second output and OS_A2 appear when MonOPUSE allows
        ' them.
        Text_PV_Change(0)
        Text_MV_Change()
        Lamp_Change(0)
    End Sub


    ''' <summary>
    ''' Pulse view for "SGF" types on file 2. Btn_Manual is handled as in AlarmSetterView but keyed
    ''' on readdata(97) and without lamp restyling. ViewPanelCreate(2) shows the pulse buttons and
    ''' Palse_Lamp_Change lights them.
    ''' </summary>
    Private Sub PalseSetterView()
        If (Header.MonSTATUS1 And &H2000) = &H2000 Then
            ' Restarts AlarmReader from idle the same way AlarmSetterView does.
            If AlarmReader >= 10 Then
                AlarmReader = 0
            End If
            If Header.readdata(97) = 0 Then
                Btn_Manual.Enabled = False
            Else
                Btn_Manual.Enabled = True
            End If
            If Btn_Manual.Text = My.Resources.A_M01 Then
            Else
                Btn_Manual.Text = My.Resources.A_M01
                Btn_Manual.BackColor = Color.Aqua
            End If
        Else
            If Header.readdata(97) = 0 Then
                Btn_Manual.Enabled = False
            Else
                Btn_Manual.Enabled = True
            End If
            If Btn_Manual.Text = My.Resources.A_M00 Then
            Else
                Btn_Manual.Text = My.Resources.A_M00
                Btn_Manual.BackColor = Color.FromArgb(240, 240, 240)
            End If
        End If

        Text_PV_Change(1)
        Palse_Lamp_Change()
        Lamp_Change(1)


    End Sub

    ''' <summary>
    ''' Formats PV1, and PV2 for model 0, using the decimal-place items read in poll steps 3 and 4.
    ''' A value of 1 to 3 divides by 10, 100 or 1000; 0 or any other value shows the raw integer.
    ''' Example: MonPV1 = 1234 with readdata(19) = 2 gives "12.34".
    ''' </summary>
    Private Sub Text_PV_Change(ByVal model As Integer)

        ' Status bits 1 and 2 replace the value with a message text. Lamp_Change lights OS_A1 on
        ' the same bits.
        If (Header.MonSTATUS1 And &H1) = &H1 Then
            Lbl_PV1.Text = My.Resources.msg049
        ElseIf (Header.MonSTATUS1 And &H2) = &H2 Then
            Lbl_PV1.Text = My.Resources.msg050
        Else
            Select Case Header.readdata(19)
                Case 0
                    Lbl_PV1.Text = Format(Header.MonPV1, "")
                Case 1
                    Lbl_PV1.Text = Format(Header.MonPV1 / 10, "0.0")
                Case 2
                    Lbl_PV1.Text = Format(Header.MonPV1 / 100, "0.00")
                Case 3
                    Lbl_PV1.Text = Format(Header.MonPV1 / 1000, "0.000")
                Case Else
                    Lbl_PV1.Text = Format(Header.MonPV1, "")
            End Select
        End If

        ' The second input shows only for model 0 and only when MonOPUSE has every bit of
        ' &HFFFF8000; otherwise both its labels are hidden on each call.
        If (Header.MonOPUSE And &HFFFF8000) = &HFFFF8000 And model = 0 Then
            Lbl_IN2.Visible = True
            Lbl_PV2.Visible = True
            If (Header.MonSTATUS2 And &H1) = &H1 Then
                Lbl_PV2.Text = My.Resources.msg049
            ElseIf (Header.MonSTATUS2 And &H2) = &H2 Then
                Lbl_PV2.Text = My.Resources.msg050
            Else
                ' Item 25 sets PV2's decimal places the same way item 19 does for PV1.
                Select Case Header.readdata(25)
                    Case 0
                        Lbl_PV2.Text = Format(Header.MonPV2, "")
                    Case 1
                        Lbl_PV2.Text = Format(Header.MonPV2 / 10, "0.0")
                    Case 2
                        Lbl_PV2.Text = Format(Header.MonPV2 / 100, "0.00")
                    Case 3
                        Lbl_PV2.Text = Format(Header.MonPV2 / 1000, "0.000")
                    Case Else
                        Lbl_PV2.Text = Format(Header.MonPV2, "")
                End Select
            End If

        Else
            Lbl_IN2.Visible = False
            Lbl_PV2.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Formats MV1, and MV2 when MonOPUSE has &amp;H100, with the same decimal rule as
    ''' Text_PV_Change. On every fifth call it reloads the editors from items 2 and 3 divided by 10.
    ''' Example: readdata(2) = 455 sets nudMV1 to 45.5.
    ''' </summary>
    Private Sub Text_MV_Change()
        Dim value As Integer
        If Header.DataFileNo = 2 Then
            value = Header.readdata(34)
        Else
            value = Header.readdata(33)
        End If

        Select Case value
            Case 0
                Lbl_MV1.Text = Format(Header.MonMV1, "")
            Case 1
                Lbl_MV1.Text = Format(Header.MonMV1 / 10, "0.0")
            Case 2
                Lbl_MV1.Text = Format(Header.MonMV1 / 100, "0.00")
            Case 3
                Lbl_MV1.Text = Format(Header.MonMV1 / 1000, "0.000")
            Case Else
                Lbl_MV1.Text = Format(Header.MonMV1, "")
        End Select

        ' While an edit is pending, the editors keep the user's value. MV2's label, visibility and
        ' reload are skipped as well, since Exit Sub leaves before them.
        If mvChangeFlag = True Then
            Exit Sub
        End If
        Try
            ' nud_ValueChanged is removed and re-added around the assignment so the reload is not
            ' sent back to the device as an edit. The pair also leaves one handler attached, which
            ' is how editing resumes after mvTimer_Tick detaches it.
            If mvCount = 5 Then
                RemoveHandler nudMV1.ValueChanged, AddressOf Me.nud_ValueChanged
                nudMV1.Value = Format(Header.readdata(2) / 10, "")
                AddHandler nudMV1.ValueChanged, AddressOf Me.nud_ValueChanged
                ' With a second output, the MV2 block below keeps and resets the count, so both
                ' editors reload on the same call. Without it, the count is handled here.
                If (Header.MonOPUSE And &H100) = &H100 Then

                Else
                    mvCount = 0
                End If
            Else
                If (Header.MonOPUSE And &H100) = &H100 Then
                Else
                    mvCount += 1
                End If
            End If
        Catch ex As Exception
            ' NumericUpDown.Value throws for a value outside Minimum..Maximum, and the editor then
            ' shows 0.
            nudMV1.Value = 0
        End Try


        ' With bit &H2000, the second output's editor and step panel replace its read-only label,
        ' the same way ConverterView handles MV1.
        If (Header.MonOPUSE And &H100) = &H100 Then
            Lbl_OUT2.Visible = True
            If (Header.MonSTATUS1 And &H2000) = &H2000 Then
                Lbl_MV2.Visible = False
                nudMV2.Visible = True
                pnlMV2.Visible = True
            Else
                Lbl_MV2.Visible = True
                nudMV2.Visible = False
                pnlMV2.Visible = False
            End If

            ' MV2's decimal places come from item 66 on file 2 and item 65 otherwise, as read in
            ' poll step 6.
            If Header.DataFileNo = 2 Then
                value = Header.readdata(66)
            Else
                value = Header.readdata(65)
            End If
            Select Case value
                Case 0
                    Lbl_MV2.Text = Format(Header.MonMV2, "")
                Case 1
                    Lbl_MV2.Text = Format(Header.MonMV2 / 10, "0.0")
                Case 2
                    Lbl_MV2.Text = Format(Header.MonMV2 / 100, "0.00")
                Case 3
                    Lbl_MV2.Text = Format(Header.MonMV2 / 1000, "0.000")
                Case Else
                    Lbl_MV2.Text = Format(Header.MonMV2, "")
            End Select

            Try
                If mvCount = 5 Then
                    RemoveHandler nudMV2.ValueChanged, AddressOf Me.nud_ValueChanged
                    nudMV2.Value = Format(Header.readdata(3) / 10, "")
                    AddHandler nudMV2.ValueChanged, AddressOf Me.nud_ValueChanged
                    mvCount = 0
                Else
                    mvCount += 1
                End If
            Catch ex As Exception
                nudMV2.Value = 0
            End Try

        Else
            Lbl_OUT2.Visible = False
            Lbl_MV2.Visible = False
            nudMV2.Visible = False
            pnlMV2.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' OS_A1 turns red when MonSTATUS1 has bit 1 or 2. For model 0 with the &amp;HFFFF8000 option,
    ''' OS_A2 does the same from MonSTATUS2. OS1 toggles through Com_Count, so it shows orange on
    ''' every second tick while replies keep arriving.
    ''' </summary>
    Private Sub Lamp_Change(ByVal model As Integer)

        If (Header.MonSTATUS1 And &H1) = &H1 Or (Header.MonSTATUS1 And &H2) = &H2 Then
            OS_A1.BackColor = Color.Red
        Else
            OS_A1.BackColor = Color.White
        End If

        If (Header.MonOPUSE And &HFFFF8000) = &HFFFF8000 And model = 0 Then
            Lbl_ALM2_1.Visible = True
            OS_A2.Visible = True
            If (Header.MonSTATUS2 And &H1) = &H1 Or (Header.MonSTATUS2 And &H2) = &H2 Then
                OS_A2.BackColor = Color.Red
            Else
                OS_A2.BackColor = Color.White
            End If
        Else
            Lbl_ALM2_1.Visible = False
            OS_A2.Visible = False
            OS_A2.BackColor = Color.White
        End If

        If Header.Com_Count = 0 Then
            OS1.BackColor = Color.Orange
            Header.Com_Count = 1
        Else
            OS1.BackColor = Color.White
            Header.Com_Count = 0
        End If


    End Sub

    ''' <summary>
    ''' Two lamp modes. With bit &amp;H2000, a lamp is grey when its alarm block word (readdata 32,
    ''' 48, 64, 80) is zero. It is red when item 2 holds that lamp's Tag in its high byte with low
    ''' byte 1, and aqua otherwise. Without the bit, MonSTATUS1 bits &amp;H4, &amp;H8, &amp;H10 and
    ''' &amp;H20 turn lamps 1 to 4 red or white.
    ''' </summary>
    Private Sub Alarm_Lamp_Change()

        If (Header.MonSTATUS1 And &H2000) = &H2000 Then
            If Not Header.readdata(32) = 0 Then
                ' Example: readdata(2) = 513 gives 513 \ 256 = 2 and 513 Mod 256 = 1, so only the
                ' lamp whose Tag is 2 turns red. Manual_AlarmClick sends values of this same form.
                If (OS_Alm1.Tag = Header.readdata(2) \ 256) And (Header.readdata(2) Mod 256 = 1) Then
                    OS_Alm1.BackColor = Color.Red
                Else
                    OS_Alm1.BackColor = Color.Aqua
                End If
            Else
                OS_Alm1.BackColor = Color.LightGray
            End If
            If Not Header.readdata(48) = 0 Then
                If (OS_Alm2.Tag = Header.readdata(2) \ 256) And (Header.readdata(2) Mod 256 = 1) Then
                    OS_Alm2.BackColor = Color.Red
                Else
                    OS_Alm2.BackColor = Color.Aqua
                End If
            Else
                OS_Alm2.BackColor = Color.LightGray
            End If
            If Not Header.readdata(64) = 0 Then
                If (OS_Alm3.Tag = Header.readdata(2) \ 256) And (Header.readdata(2) Mod 256 = 1) Then
                    OS_Alm3.BackColor = Color.Red
                Else
                    OS_Alm3.BackColor = Color.Aqua
                End If
            Else
                OS_Alm3.BackColor = Color.LightGray
            End If
            If Not Header.readdata(80) = 0 Then
                If (OS_Alm4.Tag = Header.readdata(2) \ 256) And (Header.readdata(2) Mod 256 = 1) Then
                    OS_Alm4.BackColor = Color.Red
                Else
                    OS_Alm4.BackColor = Color.Aqua
                End If
            Else
                OS_Alm4.BackColor = Color.LightGray
            End If
        Else
            If (Header.MonSTATUS1 And &H4) = &H4 Then
                OS_Alm1.BackColor = Color.Red
            Else
                OS_Alm1.BackColor = Color.White
            End If

            If (Header.MonSTATUS1 And &H8) = &H8 Then
                OS_Alm2.BackColor = Color.Red
            Else
                OS_Alm2.BackColor = Color.White
            End If

            If (Header.MonSTATUS1 And &H10) = &H10 Then
                OS_Alm3.BackColor = Color.Red
            Else
                OS_Alm3.BackColor = Color.White
            End If
            If (Header.MonSTATUS1 And &H20) = &H20 Then
                OS_Alm4.BackColor = Color.Red
            Else
                OS_Alm4.BackColor = Color.White
            End If
        End If

    End Sub

    ''' <summary>
    ''' With bit &amp;H2000, marks the button whose index equals item 2 in aqua and resets the
    ''' others; without it, the colours stay as they were.
    ''' </summary>
    Private Sub Palse_Lamp_Change()
        If (Header.MonSTATUS1 And &H2000) = &H2000 Then
            For i As Integer = 0 To 17
                ' Item 2 is a plain button index here, unlike Alarm_Lamp_Change, where the same
                ' item packs a lamp Tag and a flag.
                If Header.readdata(2) = i Then
                    PalseButton(i).BackColor = Color.Aqua
                Else
                    PalseButton(i).BackColor = Color.FromArgb(240, 240, 240)
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Writes item 1 with function "06": "0000" when bit &amp;H2000 is set and "0001" when it is
    ''' clear. The change shows up through the status words of the next poll, which the views use to
    ''' restyle the form.
    ''' </summary>
    Private Sub Btn_Manual_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_Manual.Click
        Dim data As String
        If (Header.MonSTATUS1 And &H2000) = &H2000 Then
            Dim senddata As String = Nothing
            Dim recdata As String = Nothing
            SyncLock Header.SGCom
                Header.Itemdata = "0001"
                data = Header.Sendcomm(Header.strAdr, "00", "06", Header.Itemdata, "0000", Header.Retry, senddata, recdata)
            End SyncLock
            If data = Nothing Then
                Header.MonComErr = Header.MonComErr Or &H20
                ' A failed write sets the error bit and resets Monitor_Count to 0, so the read
                ' sequence starts again from step 0.
                Header.Monitor_Count = 0
            Else
                Header.MonComErr = 0

            End If
        Else
            SyncLock Header.SGCom
                Header.Dnum = Nothing
                Header.Bnum = Nothing
                Header.Itemdata = "0001"
                data = Header.Sendcomm(Header.strAdr, "00", "06", Header.Itemdata, "0001", Header.Retry, Header.Dnum, Header.Bnum)
            End SyncLock
            If data = Nothing Then
                Header.MonComErr = Header.MonComErr Or &H20
                Header.Monitor_Count = 0
            Else
                Header.MonComErr = 0
            End If
            ' For the alarm file, the four alarm blocks are read again over the next ticks.
            If Header.DataFileNo = 1 Then
                AlarmReader = 0
            End If

        End If
    End Sub
    ''' <summary>
    ''' Called only from ReadTimer_Tick, which already holds SyncLock Header.SGCom, so it takes no
    ''' lock of its own.
    ''' </summary>
    Private Sub ReadAlarmSetting(ByVal almno As Integer)
        Header.Dnum = Nothing
        Header.Bnum = Nothing
        ' The block address is (almno + 2) * 16, so almno 0 to 3 gives 32, 48, 64 and 80 (&H0020
        ' to &H0050). These are the readdata indexes Alarm_Lamp_Change tests to grey out an unused
        ' lamp.
        Dim itemd As String = ((almno + 2) * 16).ToString("X4")
        Dim readitem As Integer = (almno + 2) * 16
        Dim r As String = Header.Sendcomm(Header.strAdr, "00", "03", itemd, "", Header.Retry, Header.Dnum, Header.Bnum)
        If r = Nothing Then
            Header.MonComErr = Header.MonComErr Or &H20
            ' Unlike the poll steps, this sets Monitor_Count to 0. The increment at the end of the
            ' same tick makes it 1, so the restart begins at step 1.
            Header.Monitor_Count = 0

        Else
            Header.MonComErr = 0
            Header.ReadCom(r, readitem)

        End If

    End Sub

    ''' <summary>
    ''' Sends an editor's new value at once, and with a second output also resends the other editor.
    ''' The value is scaled by 10 and sent as four hex digits: 12.5 gives 125, "007D", and -1.0
    ''' gives -10, which Int16 formats as "FFF6". Convert.ToInt16 throws for results above 32767.
    ''' </summary>
    Private Sub nud_ValueChanged(ByVal sender As Object, ByVal e As EventArgs)
        mvChangeFlag = True
        sendMV = sender
        ' Stopping mvTimer first restarts its delay from this edit, so mvTimer_Tick fires only
        ' once edits pause.
        mvTimer.Stop()
        ' Both handlers stay detached while writing and are attached again after the loop.
        RemoveHandler nudMV1.ValueChanged, AddressOf Me.nud_ValueChanged
        RemoveHandler nudMV2.ValueChanged, AddressOf Me.nud_ValueChanged
        Dim nmud As NumericUpDown = DirectCast(sender, NumericUpDown)

        mvCount = 0

        For am As Integer = 0 To 1
            If am = 0 Then
                nmud = DirectCast(sender, NumericUpDown)
            Else
                ' The second pass runs only with MonOPUSE bit &H100; without it, the loop ends
                ' after the sender's write.
                If (Header.MonOPUSE And &H100) = &H100 Then
                Else
                    Exit For
                End If

                ' On the second pass nmud still holds the sender. If its Tag is "0003", nudMV1 is
                ' written next; otherwise nudMV2 is.
                If nmud.Tag = "0003" Then
                    nmud = nudMV1
                Else
                    nmud = nudMV2
                End If
            End If
            Dim senddata As String = Convert.ToInt16(nmud.Value * 10).ToString("X4")
            Dim recdata As String = Nothing
            Dim recnum As String = Nothing
            Dim data As String
            SyncLock Header.SGCom
                ' Each editor's Tag is the item address its value is written to.
                Header.Itemdata = nmud.Tag
                data = Header.Sendcomm(Header.strAdr, "00", "06", Header.Itemdata, senddata, Header.Retry, recdata, recnum)
            End SyncLock
            If data = Nothing Then
                Header.MonComErr = Header.MonComErr Or &H20
                Header.Monitor_Count = 0
            Else
                Header.MonComErr = 0
            End If
        Next
        AddHandler nudMV1.ValueChanged, AddressOf Me.nud_ValueChanged
        AddHandler nudMV2.ValueChanged, AddressOf Me.nud_ValueChanged
        mvTimer.Start()
    End Sub

    ''' <summary>
    ''' Fires once after the last edit. It resends that editor's value, detaches both ValueChanged
    ''' handlers and clears mvChangeFlag. That lets Text_MV_Change reload the editors and reattach
    ''' the handlers once its count reaches 5.
    ''' </summary>
    Private Sub mvTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles mvTimer.Tick
        Dim nmud As NumericUpDown = DirectCast(sendMV, NumericUpDown)
        mvTimer.Stop()

        Dim senddata As String
        Dim recdata As String
        Dim recnum As String

        ' Uses the same scaling as nud_ValueChanged: value times 10 as four hex digits.
        senddata = Convert.ToInt16(nmud.Value * 10).ToString("X4")
        recdata = Nothing
        recnum = Nothing
        Dim data As String
        SyncLock Header.SGCom
            Header.Itemdata = nmud.Tag
            data = Header.Sendcomm(Header.strAdr, "00", "06", Header.Itemdata, senddata, Header.Retry, recdata, recnum)
        End SyncLock
        If data = Nothing Then
            Header.MonComErr = Header.MonComErr Or &H20
            Header.Monitor_Count = 0
        Else
            Header.MonComErr = 0
        End If

        RemoveHandler nudMV1.ValueChanged, AddressOf Me.nud_ValueChanged
        RemoveHandler nudMV2.ValueChanged, AddressOf Me.nud_ValueChanged
        mvChangeFlag = False
    End Sub

    ''' <summary>
    ''' Sets nudMV1's step from the selected radio button's Tag via CDec, or to 1 when the button
    ''' has no Tag. Unchecking also raises CheckedChanged, hence the early return, so only the newly
    ''' selected button applies.
    ''' </summary>
    Private Sub rbMB1_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) _
    Handles rb_MB1_010.CheckedChanged, rb_MV1_001.CheckedChanged, rb_MV1_100.CheckedChanged

        Dim rb As RadioButton = DirectCast(sender, RadioButton)

        If rb.Checked = False Then
            Return
        End If

        If IsNothing(rb.Tag) Then
            nudMV1.Increment = 1
        Else
            nudMV1.Increment = CDec(rb.Tag)
        End If
        ' Focus returns to nudMV1 so the arrow keys step by the new size at once.
        nudMV1.Focus()
    End Sub

    ''' <summary>
    ''' Same as rbMB1_CheckedChanged, for nudMV2.
    ''' </summary>
    Private Sub rbMB2_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) _
    Handles rb_MV2_001.CheckedChanged, rb_MV2_010.CheckedChanged, rb_MV2_100.CheckedChanged

        Dim rb As RadioButton = DirectCast(sender, RadioButton)

        If rb.Checked = False Then
            Return
        End If

        If IsNothing(rb.Tag) Then
            nudMV2.Increment = 1
        Else
            nudMV2.Increment = CDec(rb.Tag)
        End If
        nudMV2.Focus()
    End Sub

    ''' <summary>
    ''' Toggles an alarm lamp on the device, only while bit &amp;H2000 is set. An aqua lamp sends
    ''' its Tag with flag 1, a grey lamp sends nothing, and a lamp of any other colour sends flag 0.
    ''' The write runs on a Task, so the UI thread does not wait for the port lock or the reply.
    ''' </summary>
    Private Sub Manual_AlarmClick(ByVal sender As Object, ByVal e As EventArgs)
        ' Clearing ActiveControl takes focus off the editors before the click is handled.
        Me.ActiveControl = Nothing
        If (Header.MonSTATUS1 And &H2000) = &H2000 Then
            Task.Factory.StartNew _
            (Sub()
                 Dim senddata, recdata, recnum As String
                 Dim lamp As Microsoft.VisualBasic.PowerPacks.OvalShape = DirectCast(sender, Microsoft.VisualBasic.PowerPacks.OvalShape)
                 Dim flag As Short = 0
                 If lamp.BackColor = Color.Aqua Then
                     flag = 1
                 ElseIf lamp.BackColor = Color.LightGray Then
                     Exit Sub
                 End If
                 ' Example: Tag 3 on an aqua lamp gives 3 * 256 + 1 = 769, sent as "0301"; the
                 ' same lamp when red gives 768, sent as "0300".
                 senddata = CInt(lamp.Tag * 256 + flag).ToString("X4")
                 recdata = Nothing
                 recnum = Nothing
                 Dim data As String
                 SyncLock Header.SGCom
                     Header.Itemdata = "0002"

                     data = Header.Sendcomm(Header.strAdr, "00", "06", Header.Itemdata, _
                                            senddata, Header.Retry, recdata, recnum)
                 End SyncLock
                 If data = Nothing Then
                     Header.MonComErr = Header.MonComErr Or &H20
                     Header.Monitor_Count = 0
                 Else
                     Header.MonComErr = 0
                 End If

             End Sub)


        End If

    End Sub

    ''' <summary>
    ''' Writes the clicked button's Tag to item 2 as four hex digits, so Tag 12 sends "000C". The
    ''' next poll's read of item 2 lets Palse_Lamp_Change light that button. This runs on the UI
    ''' thread, so the form waits while a poll holds SGCom.
    ''' </summary>
    Private Sub Palse_Btn_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtPalse0.Click, _
                                                                                      BtPalse1.Click, _
                                                                                      BtPalse2.Click, _
                                                                                      BtPalse3.Click, _
                                                                                      BtPalse4.Click, _
                                                                                      BtPalse5.Click, _
                                                                                      BtPalse6.Click, _
                                                                                      BtPalse7.Click, _
                                                                                      BtPalse8.Click, _
                                                                                      BtPalse9.Click, _
                                                                                      BtPalse10.Click, _
                                                                                      BtPalse11.Click, _
                                                                                      BtPalse12.Click, _
                                                                                      BtPalse13.Click, _
                                                                                      BtPalse14.Click, _
                                                                                      BtPalse15.Click, _
                                                                                      BtPalse16.Click, _
                                                                                      BtPalse17.Click

        Dim bt As Button = DirectCast(sender, Button)
        Dim senddata As String = CInt(bt.Tag).ToString("X4")
        Dim recdata As String = Nothing
        Dim recnum As String = Nothing

        Dim data As String
        SyncLock Header.SGCom
            Header.Itemdata = "0002"

            data = Header.Sendcomm(Header.strAdr, "00", "06", Header.Itemdata, _
                                   senddata, Header.Retry, recdata, recnum)
        End SyncLock
        If data = Nothing Then
            Header.MonComErr = Header.MonComErr Or &H20
            Header.Monitor_Count = 0
        Else
            Header.MonComErr = 0
        End If



    End Sub

    ''' <summary>
    ''' Each array index must equal the button Tag, since Palse_Lamp_Change lights PalseButton(i)
    ''' when item 2 reads i.
    ''' </summary>
    Private Sub PalseButtonSetting()
        PalseButton(0) = BtPalse0
        PalseButton(1) = BtPalse1
        PalseButton(2) = BtPalse2
        PalseButton(3) = BtPalse3
        PalseButton(4) = BtPalse4
        PalseButton(5) = BtPalse5
        PalseButton(6) = BtPalse6
        PalseButton(7) = BtPalse7
        PalseButton(8) = BtPalse8
        PalseButton(9) = BtPalse9
        PalseButton(10) = BtPalse10
        PalseButton(11) = BtPalse11
        PalseButton(12) = BtPalse12
        PalseButton(13) = BtPalse13
        PalseButton(14) = BtPalse14
        PalseButton(15) = BtPalse15
        PalseButton(16) = BtPalse16
        PalseButton(17) = BtPalse17

    End Sub
    ''' <summary>
    ''' Shows the panels for the layout Timer_Koshin_Tick picked. Layout 2 shows the output and
    ''' pulse panels only while bit &amp;H2000 is set. Layout 1 shows the output and alarm panels,
    ''' with pl_A3_A4 following MonOPUSE &amp;H100, and leaves plPalse as it was. Layout 0 shows the
    ''' output panel alone.
    ''' </summary>
    Private Sub ViewPanelCreate(ByVal type As Integer)
        Select Case type
            Case 2
                If (Header.MonSTATUS1 And &H2000) = &H2000 Then
                    plOutput.Visible = True
                    plAlarm.Visible = False
                    plPalse.Visible = True
                Else
                    plOutput.Visible = False
                    plAlarm.Visible = False
                    plPalse.Visible = False
                End If
            Case 1
                plOutput.Visible = True
                plAlarm.Visible = True
                If (Header.MonOPUSE And &H100) = &H100 Then
                    pl_A3_A4.Visible = True
                Else
                    pl_A3_A4.Visible = False
                End If
            Case 0
                plOutput.Visible = True
                plAlarm.Visible = False
                plPalse.Visible = False

        End Select
    End Sub


End Class
