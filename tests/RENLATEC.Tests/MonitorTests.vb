Imports RENLATEC
Imports TalvilioComm_V203

''' <summary>
''' Drives the monitor window against the converter, alarm and pulse device files. Each test opens
''' it through Open, waits on polled values with Until and shuts it in Finally through Close, so a
''' failing assertion still leaves Header.MonState at 0 and the &amp;H40 bit of Header.MonStat clear
''' for the next test. Registers are read and set directly to check what the monitor wrote and to
''' feed it new readings.
''' </summary>
Public Class MonitorTests

    ''' <summary>
    ''' Attaches the named device alone, opens the monitor from the main window and switches polling
    ''' on. The &amp;H40 bit of Header.MonStat is expected to be set once the window is up, before
    ''' ON is pressed.
    ''' </summary>
    Private Shared Function Open(ByVal deviceFile As String, ByRef device As DeviceStandIn) As SubDisp_Monitor
        device = Ui.Device(deviceFile)
        Dim m = Ui.Main()
        Dim mon As SubDisp_Monitor = Nothing
        Ui.Run(Sub()
                   m.Btn_Monitor.PerformClick()
                   mon = Global.RENLATEC.My.MyProject.Forms.SubDisp_Monitor
               End Sub)
        Ui.Settle(500)                                                    ' painted before the polls start
        Assert.Equal(&H40S, Header.MonStat And &H40S)
        Ui.Run(Sub() mon.Btn_ONOFF.PerformClick())                        ' ON
        Return mon
    End Function

    ''' <summary>Waits up to five seconds for a condition that the UI thread checks.</summary>
    Private Shared Sub Until(ByVal condition As Func(Of Boolean))
        Dim met As Boolean
        ' Fifty checks with 100 ms of settling between them give the five seconds, and the final
        ' Assert.True reports the last result.
        For i As Integer = 1 To 50
            Ui.Run(Sub() met = condition())
            If met Then Return
            Ui.Settle(100)
        Next
        Assert.True(met)
    End Sub

    Private Shared Sub Close(ByVal mon As SubDisp_Monitor)
        ' Close runs from Finally, so it answers the exit question itself and then expects
        ' MonState 0 and the &H40 bit cleared.
        Ui.Answers.Enqueue("Yes")                                         ' msgbox048: exit?
        Ui.Run(Sub() mon.Btn_OK.PerformClick())
        Ui.Settle()
        Assert.Equal(0, Header.MonState)
        Assert.Equal(0S, Header.MonStat And &H40S)
    End Sub

    <Fact>
    Public Sub ConverterViewShowsValuesAndWritesManualOutput()
        Dim device As DeviceStandIn = Nothing
        Dim mon = Open("converter.dev", device)
        Try
            Until(Function() mon.Lbl_PV1.Text = "12.34" And Header.TypeName1 = "SGL-11-AB3C" And mon.Btn_Manual.Enabled)
            Ui.Run(Sub() Assert.Equal("56.7", mon.Lbl_MV1.Text))
            Ui.Run(Sub() mon.Btn_Manual.PerformClick())
            Until(Function() mon.nudMV1.Visible And mon.Btn_Manual.Text = Global.RENLATEC.My.Resources.A_M01)
            Assert.Equal(1, device.Register(1))
            Ui.Settle(1000)                                                   ' the box loads the device's value first
            Ui.Run(Sub() mon.nudMV1.Value = 25)
            ' The box value is scaled by ten on the way to the device, so 25 becomes 250 in
            ' register 2.
            Until(Function() device.Register(2) = 250)

            Dim m = Ui.Main()
            Ui.Answers.Enqueue("No")
            Ui.Run(Sub() m.ToolStripUpload.PerformClick())                ' pauses and resumes the monitor
            Ui.Settle()
            Assert.Equal(1, Header.MonState)
            Ui.Answers.Enqueue("Yes")
            Ui.Run(Sub() m.ToolStripDownload.PerformClick())              ' and so does download
            Ui.Settle()
            Assert.Equal(1, Header.MonState)
            DeviceStandIn.DetachAll()
            Ui.Answers.Enqueue("No")
            Ui.Run(Sub() m.ToolStripUpload.PerformClick())                ' and an upload with no reply
            Ui.Settle()
            Assert.Equal(1, Header.MonState)
            ' Attaching a device again and setting register &HB0 to 4321 shows that polling has
            ' resumed, and two decimals turn the value into "43.21".
            device = Ui.Device("converter.dev")
            device.Register(&HB0) = 4321
            Until(Function() mon.Lbl_PV1.Text = "43.21")

            Ui.Run(Sub() mon.Btn_ONOFF.PerformClick())                        ' OFF
            ' The register is changed after OFF to check that no further poll runs: the label
            ' stays empty instead of showing "11.11".
            device.Register(&HB0) = 1111
            Ui.Settle(500)
            Ui.Run(Sub() Assert.Equal("", mon.Lbl_PV1.Text))
            Ui.Answers.Enqueue("No")
            Ui.Run(Sub() mon.Btn_OK.PerformClick())                           ' Exit asks first
            Ui.Settle()
            Ui.Run(Sub() Assert.True(mon.Visible))
        Finally
            Close(mon)
        End Try
    End Sub

    <Fact>
    Public Sub AlarmViewLampsFollowStatusAndSwitchInManual()
        Dim device As DeviceStandIn = Nothing
        Dim mon = Open("alarm.dev", device)
        Try
            ' In automatic mode, alarm 1 is expected red and alarm 2 white, following the device's
            ' status.
            Until(Function() mon.plAlarm.Visible And mon.OS_Alm1.BackColor = Color.Red And mon.OS_Alm2.BackColor = Color.White And mon.Btn_Manual.Enabled)
            Ui.Run(Sub() mon.Btn_Manual.PerformClick())
            Until(Function() mon.OS_Alm2.BackColor = Color.Aqua And mon.OS_Alm4.BackColor = Color.LightGray)
            ' Manual_AlarmClick is private, so it is called through reflection with the lamp as
            ' sender. It is expected to write &H101 to register 2 and turn that lamp red.
            Ui.Run(Sub() Ui.Invoke(mon, "Manual_AlarmClick", mon.OS_Alm2, EventArgs.Empty))
            Until(Function() device.Register(2) = &H101 And mon.OS_Alm2.BackColor = Color.Red)
        Finally
            Close(mon)
        End Try
    End Sub

    <Fact>
    Public Sub PulseViewRateButtonsWriteTheRate()
        Dim device As DeviceStandIn = Nothing
        Dim mon = Open("pulse.dev", device)
        Try
            Until(Function() Header.TypeName1 = "SGF-11-AB3C" And mon.Btn_Manual.Enabled)
            Ui.Run(Sub() mon.Btn_Manual.PerformClick())
            ' Entering manual mode shows the rate panel with the fifth rate button highlighted.
            ' Pressing the third button writes 3 to register 2 and moves the highlight to it.
            Until(Function() mon.plPalse.Visible And mon.BtPalse5.BackColor = Color.Aqua)
            Ui.Run(Sub() mon.BtPalse3.PerformClick())
            Until(Function() device.Register(2) = 3 And mon.BtPalse3.BackColor = Color.Aqua)
        Finally
            Close(mon)
        End Try
    End Sub
End Class
