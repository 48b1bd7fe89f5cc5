Imports RENLATEC

Public Class LinearTests

    ''' <summary>Whether the canvas has the red mark of a table point at value (x, y).</summary>
    Private Shared Function PointAt(ByVal graph As SubDisp_Linear, ByVal x As Integer, ByVal y As Integer) As Boolean
        ' PointAt maps a value to a pixel: x spans 1000 units from an offset of 150, y runs 1050
        ' units upward from 1100, each scaled by the window factor, so x at LinearSize_Min lands
        ' on 150 × Window_X.
        Dim canvas = DirectCast(Ui.Field(graph, "canvas"), Bitmap)
        Dim wx = CSng(Ui.Field(graph, "Window_X")), wy = CSng(Ui.Field(graph, "Window_Y"))
        Dim span = Header.LinearSize_Max - Header.LinearSize_Min
        Dim px = CInt(wx * (150 + (x - Header.LinearSize_Min) * 1000.0 / span))
        Dim py = CInt(wy * (1100 - (y - Header.LinearSize_Min) * 1050.0 / span))
        ' Colors are compared as ARGB values, so only an exact red pixel counts.
        Return canvas.GetPixel(px, py).ToArgb = Color.Red.ToArgb
    End Function

    <Fact>
    Public Sub GraphDrawsTheTablePointsAndFollowsEdits()
        Ui.Device("converter.dev")
        Dim m = Ui.Main()
        MainDispTests.Pick(m, "SGL", "Yes", "Yes")
        Ui.Run(Sub() m.Btn_02.PerformClick())
        Ui.Settle()
        Dim graph = Header.Linear
        Try
            Assert.True(Header.LinearDispflg)
            Ui.Run(Sub()
                       ' All 25 table points, indexes 0 to 24, must be marked.
                       For i As Integer = 0 To 24
                           Assert.True(PointAt(graph, Header.LinearX_Data(i), Header.LinearY_Data(i)), "point " & i)
                       Next
                       ' The point (1200, 1800) is not in the table, so it must stay unmarked.
                       Assert.False(PointAt(graph, 1200, 1800))
                       m.TabControl1.SelectedIndex = 1
                   End Sub)
            ' "18.00" is stored as 1800, two decimal places, and the graph must mark the new
            ' point.
            Ui.Type(m.DG_data6, 12, "18.00")                                  ' Table Y13
            Ui.Run(Sub()
                       Assert.Equal(1800, Header.LinearY_Data(12))
                       Assert.True(PointAt(graph, Header.LinearX_Data(12), 1800))
                       m.TabControl1.SelectedIndex = 0
                   End Sub)
        Finally
            ' The graph is closed in Finally, so LinearDispflg is cleared even when an assert
            ' fails.
            Ui.Run(Sub() graph.Btn_End.PerformClick())
        End Try
        Assert.False(Header.LinearDispflg)
    End Sub
End Class
