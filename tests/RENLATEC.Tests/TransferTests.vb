Imports RENLATEC
Imports ComCommandCheck

''' <summary>
''' Exercises upload and download between the main window and the attached device. Upload and
''' Download answer the program's questions in order. AssertDeviceHolds compares every loaded
''' command with its register, so a test can check both directions: device to grids after an upload,
''' and grids to device after a download.
''' </summary>
Public Class TransferTests

    Private Shared Sub Upload(ByVal m As MainDisp)
        Ui.Answers.Enqueue("No")                                          ' do not save first
        Ui.Run(Sub() m.ToolStripUpload.PerformClick())
        Ui.Settle()
    End Sub

    <Fact>
    Public Sub UploadReadsEveryBlockAndSwitchesToTheDevicesModel()
        Dim device = Ui.Device("converter.dev")
        Dim m = Ui.Main()
        MainDispTests.Pick(m, "SGF", "Yes", "Yes")
        Upload(m)
        Dim c = Ui.Loaded(m)
        Ui.Run(Sub()
                   Assert.Equal("SGL", m.Cmb_1.SelectedItem)
                   Assert.Equal("SGL", Header.TypeName2)
                   Assert.Equal(79, c.Command.Count)
                   Assert.Equal("SGL-11-AB3C", m.lbName1.Text)
                   Assert.Equal("0.00", m.DG_data1.Rows(3).Cells(1).Value)        ' 0014 from the device
                   Assert.Equal("0 to 10 V", m.DG_data2.Rows(0).Cells(1).Value)   ' 0020, a choice row
                   Assert.Equal("0.0", m.DG_data2.Rows(2).Cells(1).Value)         ' 0022 with 0021's decimals
                   Assert.Equal("6", m.DG_data3.Rows(2).Cells(1).Value)           ' 0062
               End Sub)
        AssertDeviceHolds(device, c)

        ' With no device attached, the upload fails with a message. The loaded commands must
        ' survive it, including the changed value 42 and their count.
        TalvilioComm_V203.DeviceStandIn.DetachAll()
        c.Command(7).Data = 42
        Ui.Shown.Clear()
        Upload(m)
        Assert.NotEmpty(Ui.Shown)
        Assert.Equal(42, c.Command(7).Data)
        Assert.Equal(79, Ui.Loaded(m).Command.Count)
    End Sub

    Private Shared Sub Download(ByVal m As MainDisp)
        Ui.Answers.Enqueue("Yes")                                         ' msgbox013: download?
        Ui.Run(Sub() m.ToolStripDownload.PerformClick())
        Ui.Settle()
    End Sub

    Private Shared Sub AssertDeviceHolds(ByVal device As TalvilioComm_V203.DeviceStandIn, ByVal c As ComCommand)
        For Each cmd In c.Command
            Dim word = device.Register(Convert.ToInt32(cmd.Address, 16))
            ' Registers hold unsigned 16-bit words while commands hold signed values, so words
            ' above &H7FFF are shifted down. For example, &HCFC7 (53191) becomes 53191 - 65536 =
            ' -12345.
            Assert.Equal(If(word > &H7FFF, word - &H10000, word), cmd.Data)
        Next
    End Sub

    <Fact>
    Public Sub DownloadWritesTheEditsOfTwoGrids()
        Dim device = Ui.Device("converter.dev")
        Dim m = Ui.Main()
        MainDispTests.Pick(m, "SGL", "Yes", "Yes")
        Ui.Type(m.DG_data1, 6, "3.5")                                     ' Filter time, 0017
        Ui.Type(m.DG_data2, 5, "100.0")                                   ' Output limit high, 0025
        Download(m)
        ' One decimal place is stored as a tenfold integer, so "3.5" becomes 35 and "100.0"
        ' becomes 1000.
        Assert.Equal(35, device.Register(&H17))
        Assert.Equal(1000, device.Register(&H25))
        AssertDeviceHolds(device, Ui.Loaded(m))
    End Sub

    <Fact>
    Public Sub DownloadRefusesOnlyAnotherModel()
        Dim alarm = Ui.Device("alarm.dev")
        Dim m = Ui.Main()
        MainDispTests.Pick(m, "SGAL-xx3x", "Yes", "Yes")
        ' With ComStat at 0, the download still goes ahead after its one confirmation, and the
        ' device ends up holding the loaded model.
        Header.ComStat = 0                                                 ' not connected yet
        Ui.Shown.Clear()
        Download(m)
        Assert.Equal({Global.RENLATEC.My.Resources.msgbox013}, Ui.Shown)
        AssertDeviceHolds(alarm, Ui.Loaded(m))

        ' Attaching the pulse device makes the loaded alarm model a mismatch. A second message
        ' beginning with msgbox018 is shown, and register &H21 is expected to read 20 afterwards.
        Dim pulse = Ui.Device("pulse.dev")
        Ui.Shown.Clear()
        Download(m)
        Assert.Equal(2, Ui.Shown.Count)
        Assert.StartsWith(Global.RENLATEC.My.Resources.msgbox018, Ui.Shown(1))
        Assert.Equal(20, pulse.Register(&H21))
    End Sub
End Class
