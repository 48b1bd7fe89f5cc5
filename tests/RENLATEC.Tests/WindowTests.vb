Imports RENLATEC

''' <summary>
''' Covers main-window behaviour outside data editing: the model information dialog, tab switching,
''' resizing and exit. Each test works on the main window's default instance through Ui.Run, and the
''' exit test resets the Header values it changes.
''' </summary>
Public Class WindowTests

    <Fact>
    Public Sub ModelInformationShowsTheDevicesIdentity()
        Dim device = Ui.Device("converter.dev")
        device.Revision = "2.34"
        Dim m = Ui.Main()
        Dim info As SubDisp_Info1 = Nothing
        Ui.Run(Sub()
                   m.VerMenuItem1.PerformClick()
                   info = Global.RENLATEC.My.MyProject.Forms.SubDisp_Info1
               End Sub)
        Ui.Settle()
        Ui.Run(Sub()
                   Assert.Equal({"TALVILIO", "SGL-11-AB3C", "2.34"}, {info.Lbl_04.Text, info.Lbl_05.Text, info.Lbl_06.Text})
                   ' While the information dialog is open, the &H80 bit of Header.MonStat is set,
                   ' and pressing OK clears it.
                   Assert.Equal(&H80S, Header.MonStat And &H80S)
                   info.OKButton.PerformClick()
               End Sub)
        Assert.Equal(0S, Header.MonStat And &H80S)
    End Sub

    <Fact>
    Public Sub ATabShowsItsFirstGridSelected()
        Ui.Device("converter.dev")
        Dim m = Ui.Main()
        MainDispTests.Pick(m, "SGL", "Yes", "Yes")
        Ui.Run(Sub()
                   m.TabControl1.SelectedIndex = 1
                   ' Selecting a tab puts the current cell of its first grid at column 1, row 0,
                   ' and clears the current cell of the other tab's grid.
                   Assert.Equal(New Point(1, 0), m.DG_data5.CurrentCellAddress)
                   Assert.Null(m.DG_data1.CurrentCell)
                   m.TabControl1.SelectedIndex = 0
                   Assert.Equal(New Point(1, 0), m.DG_data1.CurrentCellAddress)
                   Assert.Null(m.DG_data5.CurrentCell)
                   Assert.True(m.TabControl1.ItemSize.Height > 0)
                   Dim size = m.Size
                   ' MainDisp_Resize is private, so it is called by reflection after each size
                   ' change, first at the tiny size and then at the saved one.
                   m.Size = New Size(120, 100)                             ' too narrow for any text
                   Ui.Invoke(m, "MainDisp_Resize")
                   m.Size = size
                   Ui.Invoke(m, "MainDisp_Resize")
               End Sub)
    End Sub

    <Fact>
    Public Sub ExitAsksThenStopsTheMonitorAndClosesThePort()
        Ui.Device("converter.dev")
        Dim m = Ui.Main()
        Dim port = Header.SGCom
        Ui.Run(Sub()
                   m.Btn_Monitor.PerformClick()
                   Global.RENLATEC.My.MyProject.Forms.SubDisp_Monitor.Btn_ONOFF.PerformClick()
               End Sub)
        Ui.Settle(500)
        Assert.True(Header.Comopenflg)
        Ui.Answers.Enqueue("No")
        Ui.Run(Sub() m.ExitMenuItem.PerformClick())
        Ui.Settle()
        Ui.Run(Sub() Assert.True(m.Visible))
        Ui.Answers.Enqueue("Yes")
        Ui.Run(Sub() m.ExitMenuItem.PerformClick())
        Ui.Settle()
        Ui.Run(Sub() Assert.True(m.IsDisposed))
        Assert.False(Header.Comopenflg)
        Assert.Equal(0, Header.MonState)
        ' After exit, the port object's private _openPort field must be null and Comopenflg must
        ' be false.
        Assert.Null(Ui.Field(port, "_openPort"))
        Header.TypeName2 = Nothing                                         ' as a new start has them
        Header.MonStat = 0
    End Sub
End Class
