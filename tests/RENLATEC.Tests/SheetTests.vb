Imports RENLATEC

''' <summary>
''' Checks the all-data report sheet against the main window's grids. Typed edits, a change of model
''' and an upload must each appear in the sheet's DataTable1 with the decimals of the current
''' settings. Each Sheet call opens a fresh report, which the test closes before the next one.
''' </summary>
Public Class SheetTests

    Private Shared Function Sheet(ByVal m As MainDisp) As ReportDisp
        Ui.Run(Sub() m.AllDataMenuItem.PerformClick())
        Ui.Settle()
        Return Header.f
    End Function

    <Fact>
    Public Sub AllDataShowsEverySettingFormatted()
        Dim device = Ui.Device("converter.dev")
        Dim m = Ui.Main()
        MainDispTests.Pick(m, "SGL", "Yes", "Yes")
        Dim c = Ui.Loaded(m)
        Ui.Type(m.DG_data1, 6, "1.5")                                     ' Filter time
        Dim f = Sheet(m)
        Dim rows = f.DataSet1.DataTable1
        Ui.Run(Sub()
                   Assert.True(f.Visible)
                   Assert.Equal(Global.RENLATEC.My.Resources.msgbox044, f.Text)
                   Assert.Equal("SGL", f.DataSet1.DataTable2(0).SoName)
               End Sub)
        ' Only commands whose Format is 3 or less become rows, in command order, so the names of
        ' the first rows must match them one for one.
        Dim shown = c.Command.Where(Function(x) x.Format <= 3).Select(Function(x) x.Name).ToList
        Assert.Equal(shown, Enumerable.Range(0, shown.Count).Select(Function(i) rows(i).ParaName))
        ' The lambda captures the rows variable itself, so once rows is reassigned it reads the
        ' newest sheet.
        Dim value = Function(name As String) rows.Rows.Cast(Of DataSet1.DataTable1Row).First(Function(r) r.ParaName = name).ParaSet
        Assert.Equal("DC", value("Input type"))
        Assert.Equal("4.00", value("Input scale low"))                   ' decimals of "Decimal point"
        Assert.Equal("1.5", value("Filter time"))
        Assert.Equal(Chr(34) & "S G L __ " & Chr(34), value("Upper text"))
        Assert.Equal("400", value("Table X01"))

        Ui.Run(Sub() f.Close())
        Ui.Type(m.DG_data1, 6, "4.0")
        Ui.Type(m.DG_data2, 1, "XXX. X")                                  ' Output decimal point
        Ui.Type(m.DG_data2, 3, "55.5")                                    ' Output 100%
        rows = Sheet(m).DataSet1.DataTable1
        Assert.Equal("4.0", value("Filter time"))
        Assert.Equal("55.5", value("Output 100%"))
        Ui.Run(Sub()
                   ' Output 0% must agree with the grid's display after the output decimal point
                   ' was changed.
                   Assert.Equal(m.DG_data2.Rows(2).Cells(1).Value, value("Output 0%"))
                   Header.f.Close()
               End Sub)

        MainDispTests.Pick(m, "SGAL-xx3x", "Yes", "Yes")
        rows = Sheet(m).DataSet1.DataTable1
        Ui.Run(Sub()
                   Assert.Equal("0.10", value("Alarm 1 hysteresis"))       ' decimals of "Decimal point"
                   Assert.Equal(m.DG_data2.Rows(3).Cells(1).Value, value("Alarm 1 hysteresis"))
                   Header.f.Close()
               End Sub)

        device.Register(&H61) = -12345                                    ' a minus sign and five digits
        Ui.Answers.Enqueue("No")
        Ui.Run(Sub() m.ToolStripUpload.PerformClick())
        Ui.Settle()
        rows = Sheet(m).DataSet1.DataTable1
        ' The upload stores the register as -12345, and the sheet applies two decimals to it.
        Assert.Equal("-123.45", value("PV bias"))
        Ui.Run(Sub() Header.f.Close())
    End Sub
End Class
