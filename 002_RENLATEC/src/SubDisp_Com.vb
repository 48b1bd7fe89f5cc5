''' <summary>
''' Builds a serial-port settings dialog in code. Load creates ten labels, eight drop-down lists and
''' two buttons, and preselects each list from the string settings held in Header. Nothing is
''' written while the user picks. The shared button handler copies each choice back into Header and
''' onto Header.SGCom, then runs Header.MainWork through DOCOMCHECK, an optional second pass and
''' DOCONF before closing. BtnOKFlg and Header.Com_Setflg tell the caller how the dialog ended, and
''' each list's index must map back to its Header string, so the Load and OK mappings have to change
''' together.
''' </summary>
Public Class SubDisp_Com

    ''' <summary>
    ''' Indexes 0 to 7 hold the row captions and 8 and 9 the "msec" units; Load sizes the array to
    ''' 11 and leaves the last slot empty.
    ''' </summary>
    Public Label() As Label
    ''' <summary>
    ''' Only column 1, rows 0 to 7, is filled. The row number picks the setting in the same order
    ''' the OK handler reads them: port, address, speed, parity, stop bits, timeout, send wait,
    ''' retry.
    ''' </summary>
    Public ComboBox(,) As ComboBox
    Public BtnSets() As Button
    ''' <summary>
    ''' True after OK has stored the settings and run the check passes; False after the other
    ''' button.
    ''' </summary>
    Public BtnOKFlg As Boolean

    Public Sub SubDisp_Com_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ReDim Label(10)
        ReDim BtnSets(1)
        ReDim ComboBox(8, 1)
        ' Cleared on each load and set again by both buttons, so it stays False if the form is
        ' closed any other way.
        Header.Com_Setflg = False '/11/10
        Me.Text = My.Resources.Com_msg_000
        Me.Width = 350
        Me.Height = 360

        Dim i, j, k As Int16
        Dim tabNo As Int16 = 0
        For i = 0 To 9
            Select Case i
                ' The units labels sit at Top 170 and 200, level with combo rows 5 and 6, the
                ' timeout and send-wait lists.
                Case 8, 9
                    Label(i) = New Label
                    Label(i).Height = 20
                    Label(i).Width = 32
                    Label(i).Top = 170 + (i - 8) * 30
                    Label(i).Left = 280
                    Label(i).Text = "msec"
                    Label(i).TextAlign = ContentAlignment.MiddleLeft
                Case Else
                    Label(i) = New Label
                    Label(i).Height = 20
                    Label(i).Width = 150
                    Label(i).Top = 20 + (i * 30)
                    Label(i).Left = 10
                    With My.Resources.ResourceManager
                        ' Row captions come from Com_msg_001 to Com_msg_008; Com_msg_000 is the
                        ' window title.
                        Label(i).Text = .GetString("Com_msg_" & _
                                            Format(i + 1, "000"))
                    End With
                    Label(i).TextAlign = ContentAlignment.MiddleLeft
            End Select
            Me.Controls.Add(Label(i))
            ' tabNo numbers the tab order: labels 1 to 10, combo boxes 11 to 18, buttons 19 and 20.
            tabNo = tabNo + 1
            Label(i).TabIndex = tabNo
        Next i


        For i = 0 To 7
            ComboBox(i, 1) = New ComboBox
            ComboBox(i, 1).Height = 20
            ComboBox(i, 1).Width = 100
            ComboBox(i, 1).ForeColor = Color.Black
            ComboBox(i, 1).Top = 20 + (i * 30)
            ComboBox(i, 1).Left = 180
            Select Case i
                Case 0
                    For j = 1 To 8
                        ComboBox(i, 1).Items.Add("COM" + Format(j, "0"))
                    Next j
                    ' Header.Port must be "COM" plus a number: "COM3" has length 4 and gives index
                    ' 3 - 1 = 2, while a longer name reads two digits.
                    If Header.Port.Length = 4 Then
                        ComboBox(i, 1).SelectedIndex = Val(Header.Port.Substring(3, 1)) - 1
                    Else
                        ComboBox(i, 1).SelectedIndex = Val(Header.Port.Substring(3, 2)) - 1
                    End If
                    ' Each handler is attached after the first selection is set, so presetting the
                    ' index raises no handled event.
                    AddHandler ComboBox(i, 1).SelectedIndexChanged, AddressOf Me.CmbPort_Click
                    ComboBox(i, 1).DropDownStyle = ComboBoxStyle.DropDownList
                Case 1
                    For j = 1 To 247
                        Select Case j
                            Case 1 To 99
                                ComboBox(i, 1).Items.Add(Format(j, "00"))
                            Case Else
                                ComboBox(i, 1).Items.Add(Format(j, "000"))
                        End Select
                    Next j
                    ' The address is kept as hex text but listed in decimal. "0A" reads as 10, and
                    ' 10 - 1 gives index 9, the item "10"; a value below 1 falls back to the first
                    ' item.
                    k = Val("&H" + Header.strAdr)
                    k = k - 1
                    If k < 0 Then
                        k = 0
                    End If
                    ComboBox(i, 1).SelectedIndex = k
                    AddHandler ComboBox(i, 1).SelectedIndexChanged, AddressOf Me.CmbKiki_Click
                    ComboBox(i, 1).DropDownStyle = ComboBoxStyle.DropDownList
                Case 2
                    For j = 0 To 2
                        With My.Resources.ResourceManager
                            ComboBox(i, 1).Items.Add(.GetString("Com_speed_" & _
                                    Format(j, "0")))
                        End With
                    Next j
                    ' Any speed other than 9600 or 19200 selects the third item.
                    Select Case Header.Speed
                        Case "9600"
                            ComboBox(i, 1).SelectedIndex = 0
                        Case "19200"
                            ComboBox(i, 1).SelectedIndex = 1
                        Case Else
                            ComboBox(i, 1).SelectedIndex = 2
                    End Select
                    AddHandler ComboBox(i, 1).SelectedIndexChanged, AddressOf Me.CmbSpeed_Click
                    ComboBox(i, 1).DropDownStyle = ComboBoxStyle.DropDownList
                Case 3
                    For j = 0 To 2
                        With My.Resources.ResourceManager
                            ComboBox(i, 1).Items.Add(.GetString("Com_data_" & _
                                        Format(j, "0")))
                        End With
                    Next j
                    ' Parity is stored as the list index itself, so "0" to "2" select the items
                    ' directly.
                    ComboBox(i, 1).SelectedIndex = Val(Header.Parity)
                    AddHandler ComboBox(i, 1).SelectedIndexChanged, AddressOf Me.CmbParity_Click
                    ComboBox(i, 1).DropDownStyle = ComboBoxStyle.DropDownList
                Case 4
                    For j = 0 To 1
                        With My.Resources.ResourceManager
                            ComboBox(i, 1).Items.Add(.GetString("Com_stop_" & _
                                        Format(j, "0")))
                        End With
                    Next j
                    ' Stop bits "1" or "2" map to index 0 or 1. OK writes the item text back
                    ' through CInt, so that text must be the number read here.
                    ComboBox(i, 1).SelectedIndex = Val(Header.Stopbit) - 1
                    AddHandler ComboBox(i, 1).SelectedIndexChanged, AddressOf Me.CmbStop_Click
                    ComboBox(i, 1).DropDownStyle = ComboBoxStyle.DropDownList
                Case 5
                    For j = 0 To 13
                        With My.Resources.ResourceManager
                            ComboBox(i, 1).Items.Add(.GetString("Com_tout_" & _
                                    Format(j, "00")))
                        End With
                    Next j
                    ' The four longest timeouts have fixed slots 10 to 13. Any other value takes
                    ' its leading digits minus 1, e.g. "500" gives 5 - 1 = 4 and "1000" gives 10 -
                    ' 1 = 9.
                    Select Case Header.T_out
                        Case "1500"
                            ComboBox(i, 1).SelectedIndex = 10
                        Case "2000"
                            ComboBox(i, 1).SelectedIndex = 11
                        Case "3000"
                            ComboBox(i, 1).SelectedIndex = 12
                        Case "4000"
                            ComboBox(i, 1).SelectedIndex = 13
                        Case Else
                            If Header.T_out.Length = 3 Then
                                ComboBox(i, 1).SelectedIndex = Val(Header.T_out.Substring(0, 1)) - 1
                            Else
                                ComboBox(i, 1).SelectedIndex = Val(Header.T_out.Substring(0, 2)) - 1
                            End If
                    End Select
                    AddHandler ComboBox(i, 1).SelectedIndexChanged, AddressOf Me.CmbTout_Click
                    ComboBox(i, 1).DropDownStyle = ComboBoxStyle.DropDownList
                Case 6
                    For j = 0 To 12
                        With My.Resources.ResourceManager
                            ComboBox(i, 1).Items.Add(.GetString("Com_send_" & _
                                    Format(j, "00")))
                        End With
                    Next j
                    ' 200 and 300 take slots 11 and 12. Other values use their leading digits
                    ' without subtracting 1, e.g. "100" gives 10 and "50" gives 5.
                    Select Case Header.Sendtime
                        Case "200"
                            ComboBox(i, 1).SelectedIndex = 11
                        Case "300"
                            ComboBox(i, 1).SelectedIndex = 12
                        Case Else
                            If Header.Sendtime.Length = 3 Then
                                ComboBox(i, 1).SelectedIndex = Val(Header.Sendtime.Substring(0, 2))
                            Else
                                ComboBox(i, 1).SelectedIndex = Val(Header.Sendtime.Substring(0, 1))
                            End If
                    End Select
                    AddHandler ComboBox(i, 1).SelectedIndexChanged, AddressOf Me.CmbSend_Click
                    ComboBox(i, 1).DropDownStyle = ComboBoxStyle.DropDownList
                Case Else
                    For j = 1 To 10
                        If j = 10 Then
                            ComboBox(i, 1).Items.Add(Format(j, "00"))
                        Else
                            ComboBox(i, 1).Items.Add(Format(j, "0"))
                        End If
                    Next j
                    ' Retry "3" selects index 2 and "10" selects index 9, the last item.
                    If Header.Retry.Length = 1 Then
                        ComboBox(i, 1).SelectedIndex = Val(Header.Retry.Substring(0, 1)) - 1
                    Else
                        ComboBox(i, 1).SelectedIndex = Val(Header.Retry.Substring(0, 2)) - 1
                    End If
                    AddHandler ComboBox(i, 1).SelectedIndexChanged, AddressOf Me.CmbRetry_Click
                    ComboBox(i, 1).DropDownStyle = ComboBoxStyle.DropDownList
            End Select
            tabNo = tabNo + 1
            ComboBox(i, 1).TabIndex = tabNo
            Me.Controls.Add(ComboBox(i, 1))
        Next i


        For i = 0 To 1
            BtnSets(i) = New Button
            BtnSets(i).Height = 35
            BtnSets(i).Width = 80
            If i = 0 Then
                BtnSets(i).Top = 270
                BtnSets(i).Left = 70
            Else
                BtnSets(i).Top = 270
                BtnSets(i).Left = 180
            End If
            With My.Resources.ResourceManager
                ' Captions come from btnmsg000 and btnmsg001; BtnSets_Click chooses its path by
                ' comparing this text with "OK".
                BtnSets(i).Text = .GetString("btnmsg" & Format(i, "000"))
            End With
            tabNo = tabNo + 1
            BtnSets(i).TabIndex = tabNo
            Me.Controls.Add(BtnSets(i))
            AddHandler BtnSets(i).Click, AddressOf Me.BtnSets_Click
        Next i

    End Sub

    Private Sub BtnSets_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' The button is recognised only by its text, read late-bound. Any text other than exactly
        ' "OK" takes the cancel branch.
        If sender.text = "OK" Then
            Beep()
            Dim i As Int16
            For i = 0 To 7
                Select Case i
                    Case 0
                        ' Port text such as "COM3" is stored unchanged and handed to the port
                        ' object.
                        Header.Port = ComboBox(i, 1).SelectedItem
                        Header.SGCom.Port = Header.Port
                    Case 1
                        ' The decimal item goes back to two hex digits: "10" becomes "A", padded
                        ' to "0A"; 247 gives "F7".
                        Header.strAdr = Microsoft.VisualBasic.Right("00" & Hex(ComboBox(i, 1).SelectedItem), 2)
                    Case 2
                        Header.Speed = ComboBox(i, 1).SelectedItem
                        Header.SGCom.BaudRate = Header.Speed
                    Case 3
                        ' Format with an empty pattern gives the index as plain text, e.g. 2
                        ' becomes "2", which Load reads back with Val.
                        Header.Parity = Format(ComboBox(i, 1).SelectedIndex, "")
                        Header.SGCom.Parity = CInt(Header.Parity)
                    Case 4
                        Header.Stopbit = ComboBox(i, 1).SelectedItem
                        Header.SGCom.StopBit = CInt(Header.Stopbit)
                    Case 5
                        Header.T_out = ComboBox(i, 1).SelectedItem
                        Header.SGCom.TimeOut = CInt(Header.T_out)
                    Case 6
                        Header.Sendtime = ComboBox(i, 1).SelectedItem
                        Header.SGCom.Sendwait = CInt(Header.Sendtime)
                    Case Else
                        ' Retry is stored only in Header; no port property is set for it here.
                        Header.Retry = ComboBox(i, 1).SelectedItem
                End Select
            Next i

            ' The new values are stored before MainWork runs, so the DOCOMCHECK step sees them.
            ' ComFile_ok is cleared, so the next good reply saves them to the file.
            Header.ComStat = Header.ComStat And Not Header.ComCondition.ComFile_ok
            BtnOKFlg = True
            Header.Com_Setflg = True '/11/10
            Header.CommState = DOCOMCHECK '/11/10
            Header.MainWork() '/11/10
            ' Only a CommState of DONONE lets the second MainWork run. Any other value shows the
            ' message, resets the state to DONONE and returns without closing, with the new values
            ' already kept in Header.
            If Header.CommState = DONONE Then
                Header.MainWork() '/11/10
            Else
                MsgBox(My.Resources.msgbox006 + vbCrLf + My.Resources.msgbox007)
                Header.CommState = DONONE
                Return
            End If
            ' After the check passes, a DOCONF pass of MainWork runs with the stored values.
            Header.CommState = DOCONF '/11/10
            Header.MainWork() '/11/10
            Header.comsetend = True
            ' The port is closed only when the flag says it is open, and the flag is cleared to
            ' match.
            If Header.Comopenflg = True Then
                Header.SGCom.PortClose()
                Header.Comopenflg = False
            End If
            Me.Close()
        Else
            ' Cancel stores nothing and sets DOCONF without calling MainWork. Com_Setflg still
            ' becomes True, so only BtnOKFlg tells OK from Cancel.
            BtnOKFlg = False
            Header.Com_Setflg = True '/11/10
            Header.CommState = DOCONF '/11/10
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' These handlers are attached to the lists' SelectedIndexChanged in Load but do nothing, so a
    ''' choice takes effect only when OK is pressed.
    ''' </summary>
    Private Sub CmbPort_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    Private Sub CmbKiki_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    Private Sub CmbSpeed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    Private Sub CmbParity_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    Private Sub CmbStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    Private Sub CmbTout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    Private Sub CmbSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    Private Sub CmbRetry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' Closing by any route other than the buttons runs no code here and leaves Header unchanged.
    ''' </summary>
    Private Sub SubDisp_Com_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

    End Sub
End Class
