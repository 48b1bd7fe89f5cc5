Imports RENLATEC

Public Class ComSettingsTests

    ''' <summary>
    ''' Dialog clicks the menu item and then takes SubDisp_Com from My.Forms, the form's default
    ''' instance, so each call reaches the form the click opened.
    ''' </summary>
    Private Shared Function Dialog(ByVal m As MainDisp) As SubDisp_Com
        Dim d As SubDisp_Com = Nothing
        Ui.Run(Sub()
                   m.ComMenuItem.PerformClick()
                   d = Global.RENLATEC.My.MyProject.Forms.SubDisp_Com
               End Sub)
        Return d
    End Function

    <Fact>
    Public Sub OkReconnectsAndTheSettingsLast()
        Ui.Device("converter.dev")
        Dim m = Ui.Main()
        ' The settings file is read before the failed OK and compared after it, proving that a
        ' refused connection writes nothing.
        Dim file = IO.Path.Combine(Ui.Setdata, Header.ComFile)
        Dim before = IO.File.ReadAllText(file)
        Dim d = Dialog(m)
        Ui.Shown.Clear()
        Ui.Run(Sub()
                   d.ComboBox(1, 1).SelectedIndex = 4                  ' address 05: nothing answers
                   d.BtnSets(0).PerformClick()
               End Sub)
        Ui.Settle()
        ' The failure shows a single message made of two resource strings joined by a line break,
        ' and the status label reads NG.
        Assert.Equal({Global.RENLATEC.My.Resources.msgbox006 & vbCrLf & Global.RENLATEC.My.Resources.msgbox007}, Ui.Shown)
        Ui.Run(Sub() Assert.Equal("NG", m.StatusLabel1.Text))
        Assert.Equal(before, IO.File.ReadAllText(file))

        Header.ComStat = 0                                                ' as at a start
        d = Dialog(m)
        Ui.Run(Sub()
                   d.ComboBox(1, 1).SelectedIndex = 0                  ' address 01, the device's
                   d.ComboBox(2, 1).SelectedIndex = 1                  ' 19200
                   d.ComboBox(5, 1).SelectedIndex = 3                  ' timeout 400
                   d.BtnSets(0).PerformClick()
               End Sub)
        Ui.Settle()
        Ui.Run(Sub()
                   Assert.Equal("OK", m.StatusLabel1.Text)
                   Assert.Equal("Address : 1", m.StatusLabel4.Text)
                   Assert.False(d.Visible)
               End Sub)
        ' The file is comma-separated and begins with port, address and baud rate.
        Assert.StartsWith("COM1,01,19200,", IO.File.ReadAllText(file))

        d = Dialog(m)                                                      ' a second OK
        Ui.Run(Sub()
                   d.ComboBox(5, 1).SelectedIndex = 4                  ' timeout 500
                   d.BtnSets(0).PerformClick()
               End Sub)
        Ui.Settle()
        ' Splitting on commas, index 6 is the seventh field, the timeout, now 500 after the second
        ' OK.
        Assert.Equal("500", IO.File.ReadAllText(file).Split(","c)(6))

        ' Speed is cleared, so the 19200 and 500 seen afterwards can only come from the file that
        ' Header.Main reads back.
        Header.Speed = Nothing
        Ui.Run(Sub() Header.Main())                                        ' a restart reads it back
        Dim again = Dialog(m)
        Ui.Run(Sub()
                   Assert.Equal("19200", again.ComboBox(2, 1).SelectedItem)
                   Assert.Equal("500", again.ComboBox(5, 1).SelectedItem)
                   again.BtnSets(1).PerformClick()
               End Sub)
    End Sub
End Class
