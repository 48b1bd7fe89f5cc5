Imports RENLATEC

Public Class SheetTests

    Private Shared Function Sheet(ByVal m As MainDisp) As ReportDisp
        Ui.Run(Sub() m.AllDataMenuItem.PerformClick())
        Ui.Settle()
        Return Header.f
    End Function

    <Fact>
    Public Sub AllDataShowsEverySettingFormatted()
        Ui.Device("converter.dev")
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
        Dim shown = c.Command.Where(Function(x) x.Format <= 3).Select(Function(x) x.Name).ToList
        Assert.Equal(shown, Enumerable.Range(0, shown.Count).Select(Function(i) rows(i).ParaName))
        Dim value = Function(name As String) rows.Rows.Cast(Of DataSet1.DataTable1Row).First(Function(r) r.ParaName = name).ParaSet
        Assert.Equal("DC", value("Input type"))
        Assert.Equal("4.00", value("Input scale low"))                   ' decimals of "Decimal point"
        Assert.Equal("1.5", value("Filter time"))
        Assert.Equal(Chr(34) & "S G L __ " & Chr(34), value("Upper text"))
        Assert.Equal("400", value("Table X01"))

        Ui.Run(Sub() f.Close())
        Ui.Type(m.DG_data1, 6, "4.0")
        Assert.Equal("4.0", Sheet(m).DataSet1.DataTable1.Rows.Cast(Of DataSet1.DataTable1Row).First(Function(r) r.ParaName = "Filter time").ParaSet)
        Ui.Run(Sub() Header.f.Close())
    End Sub
End Class
