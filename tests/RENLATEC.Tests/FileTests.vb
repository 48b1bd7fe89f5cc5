Imports RENLATEC

Public Class FileTests

    ''' <summary>
    ''' Saved files go under a files folder in HOME.
    ''' </summary>
    Private Shared ReadOnly Folder As String = IO.Path.Combine(Environment.GetEnvironmentVariable("HOME"), "files")

    ''' <summary>
    ''' Save deletes any earlier file of that name, so the checks read only what this save wrote;
    ''' the path is queued before the click.
    ''' </summary>
    Private Shared Function Save(ByVal m As MainDisp, ByVal name As String) As String
        Dim file As String = IO.Path.Combine(Folder, name)
        IO.Directory.CreateDirectory(Folder)
        IO.File.Delete(file)
        Ui.Answers.Enqueue(file)
        Ui.Run(Sub() m.ToolStripFilesave.PerformClick())
        Ui.Settle()
        Return file
    End Function

    Private Shared Sub Load(ByVal m As MainDisp, ByVal file As String)
        Ui.Answers.Enqueue("Yes")                                         ' msgbox033
        Ui.Answers.Enqueue(file)
        Ui.Run(Sub() m.ToolStripFileload.PerformClick())
        Ui.Settle()
    End Sub

    <Fact>
    Public Sub SavedSettingsComeBackAndTheExtensionPicksTheModel()
        Ui.Device("converter.dev")
        Dim m = Ui.Main()
        MainDispTests.Pick(m, "SGL", "Yes", "Yes")
        Dim c = Ui.Loaded(m)
        ' Filter time "2.5" is stored as 25 and Output limit low "-2.0" as -20, one decimal place
        ' each.
        Ui.Type(m.DG_data1, 6, "2.5")                                     ' Filter time
        Ui.Type(m.DG_data2, 4, "-2.0")                                    ' Output limit low
        Dim file = Save(m, "round.SGL")
        ' The first line, read as shift_jis, begins with the model name followed by empty fields.
        Assert.StartsWith("SGL,,,", IO.File.ReadAllLines(file, Text.Encoding.GetEncoding("shift_jis"))(0))
        ' Different values are typed before the load, so the reload is what brings 25 and -20
        ' back.
        Ui.Type(m.DG_data1, 6, "7.0")
        Ui.Type(m.DG_data2, 4, "1.0")
        Assert.Equal(70, c.Command(7).Data)
        Load(m, file)
        c = Ui.Loaded(m)
        Assert.Equal(25, c.Command(7).Data)
        Assert.Equal(-20, c.Command(12).Data)
        Ui.Run(Sub() Assert.Equal("2.5", m.DG_data1.Rows(6).Cells(1).Value))

        Ui.Answers.Enqueue("Yes")
        Ui.Answers.Enqueue("Yes")
        ' Two Yes answers move to the second family, whose file is saved with the ACV extension.
        Ui.Run(Sub() m.RdB_2.Checked = True)
        Ui.Settle()
        Dim other = Save(m, "other.ACV")
        Ui.Answers.Enqueue("Yes")
        Ui.Answers.Enqueue("Yes")
        Ui.Run(Sub() m.RdB_1.Checked = True)
        Ui.Settle()
        MainDispTests.Pick(m, "SGL", "Yes", "Yes")
        ' Focus rests in DG_data3, a grid ACV leaves empty; the load must not fail there, so
        ' msgbox051 must not appear.
        Ui.Run(Sub() m.DG_data3.Focus())                                 ' a grid that ACV leaves empty
        Load(m, other)
        Assert.DoesNotContain(Global.RENLATEC.My.Resources.msgbox051, Ui.Shown)
        Ui.Run(Sub()
                   Assert.Equal("ACV", m.Cmb_1.SelectedItem)
                   Assert.True(m.RdB_2.Checked)
               End Sub)
        ' The ACV extension chooses both the model and its family, although SGL was selected
        ' before the load.
        Assert.Equal("ACV", Header.TypeName2)
        Assert.Equal(24, Ui.Loaded(m).Command.Count)

        Dim bad As String = IO.Path.Combine(Folder, "bad.SGL")
        ' A valid header followed by a broken command line makes the load fail, and SGL stays
        ' selected.
        IO.File.WriteAllLines(bad, {"SGL,,,,,,,,,,,,", "not a command line"})
        Ui.Shown.Clear()
        Load(m, bad)
        Ui.Run(Sub() Assert.Equal("SGL", m.Cmb_1.SelectedItem))
        ' A one-letter extension names no model and fails the same way: each of the two loads
        ' shows msgbox033 and then msgbox051.
        Dim oneLetter As String = IO.Path.Combine(Folder, "round.L")
        IO.File.Copy(file, oneLetter, True)
        Load(m, oneLetter)
        Dim failed As String = Global.RENLATEC.My.Resources.msgbox051
        Assert.Equal({Global.RENLATEC.My.Resources.msgbox033, failed, Global.RENLATEC.My.Resources.msgbox033, failed}, Ui.Shown)
        ' After both failures a new pick still fills the grids.
        MainDispTests.Pick(m, "SGF", "Yes", "Yes")                        ' the grids still work
        Assert.Equal("SGF", Header.TypeName2)
        Ui.Run(Sub() Assert.Equal("Input type", m.DG_data1.Rows(0).Cells(0).Value))
    End Sub
End Class
