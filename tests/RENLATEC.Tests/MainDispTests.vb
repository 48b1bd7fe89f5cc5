Imports RENLATEC

Public Class MainDispTests

    ''' <summary>
    ''' Selects a model in Cmb_1 as a user does and answers the two questions. A model already
    ''' selected is loaded afresh by selecting another of its family first.
    ''' </summary>
    Friend Shared Sub Pick(ByVal m As MainDisp, ByVal model As String, ByVal ParamArray answers() As String)
        ' Selecting another model first makes the later selection a real change; the recursion
        ' stops after one level because the other model differs from the requested one.
        If m.Cmb_1.SelectedItem = model Then Pick(m, m.Cmb_1.Items.Cast(Of String).First(Function(x) x <> model), "Yes", "Yes")
        ' Answers are queued before the selection because the questions come during it.
        For Each a In answers
            Ui.Answers.Enqueue(a)
        Next
        Ui.Run(Sub() m.Cmb_1.SelectedItem = model)
        Ui.Settle()
    End Sub

    <Fact>
    Public Sub StartsShowingTheSelectedModelsSettings()
        Ui.Device("converter.dev")
        Dim m = Ui.Main()
        Ui.Run(Sub()
                   Assert.True(m.Visible)
                   ' At start the combo box shows TypeName2 and the first grid row names the
                   ' loaded first command.
                   Assert.Equal(Header.TypeName2, m.Cmb_1.SelectedItem)
                   Assert.Equal(Ui.Loaded(m).Command(0).Name, m.DG_data1.Rows(0).Cells(0).Value)
               End Sub)
    End Sub

    <Fact>
    Public Sub ChoosingAModelLoadsItsFileAfterTwoYes()
        Dim m = Ui.Main()
        ' Two Yes answers load SGL, which brings two tabs, a visible Btn_02 and Table X01 at
        ' command 21.
        Pick(m, "SGL", "Yes", "Yes")
        Ui.Run(Sub()
                   Assert.Equal("SGL", Header.TypeName2)
                   Assert.Equal("Table X01", Ui.Loaded(m).Command(21).Name)
                   Assert.Equal(2, m.TabControl1.TabCount)
                   Assert.True(m.Btn_02.Visible)
               End Sub)
        ' A single No refuses the change: SGL stays selected and its 79 commands stay loaded.
        Pick(m, "SGF", "No")
        Ui.Run(Sub()
                   Assert.Equal("SGL", Header.TypeName2)
                   Assert.Equal("SGL", m.Cmb_1.SelectedItem)
                   Assert.Equal(79, Ui.Loaded(m).Command.Count)
               End Sub)
        Ui.Shown.Clear()
        Ui.Answers.Enqueue("Yes")
        Ui.Answers.Enqueue("No")
        ' A third answer is queued, so a question asked twice would show up in the count of 2 that
        ' follows.
        Ui.Answers.Enqueue("No")                                    ' for a question asked again
        Ui.Run(Sub() m.RdB_2.PerformClick())
        Ui.Settle()
        Ui.Answers.Clear()
        Ui.Run(Sub()
                   ' A Yes then a No undoes the click: RdB_1 stays checked, the first family's
                   ' models remain and nothing is reloaded.
                   Assert.Equal(2, Ui.Shown.Count)                       ' each question once
                   Assert.True(m.RdB_1.Checked)
                   Assert.False(m.RdB_2.Checked)
                   Assert.Equal("SGL", m.Cmb_1.SelectedItem)
                   Assert.True(m.Cmb_1.Items.Contains("SGF"))
                   Assert.Equal("SGL", Header.TypeName2)
                   Assert.Equal(79, Ui.Loaded(m).Command.Count)
               End Sub)
        Ui.Answers.Enqueue("Yes")
        Ui.Answers.Enqueue("Yes")
        ' Two Yes answers switch to the family holding only ACV, with 24 commands, one tab and
        ' Btn_02 hidden.
        Ui.Run(Sub() m.RdB_2.Checked = True)
        Ui.Settle()
        Ui.Run(Sub()
                   Assert.Equal("ACV", Header.TypeName2)
                   Assert.Equal(New Object() {"ACV"}, m.Cmb_1.Items.Cast(Of Object).ToArray)
                   Assert.Equal(24, Ui.Loaded(m).Command.Count)
                   Assert.Equal(1, m.TabControl1.TabCount)
                   Assert.False(m.Btn_02.Visible)
               End Sub)
        Ui.Shown.Clear()
        Ui.Answers.Enqueue("No")
        Ui.Answers.Enqueue("No")
        ' Two No answers are queued, yet only one message appears, so a No to the first question
        ' ends the switch.
        Ui.Run(Sub() m.RdB_1.PerformClick())
        Ui.Settle()
        Ui.Answers.Clear()
        Ui.Run(Sub()
                   Assert.Single(Ui.Shown)
                   Assert.True(m.RdB_2.Checked)
                   Assert.Equal(New Object() {"ACV"}, m.Cmb_1.Items.Cast(Of Object).ToArray)
                   Assert.Equal("ACV", m.Cmb_1.SelectedItem)
                   Assert.Equal(24, Ui.Loaded(m).Command.Count)
               End Sub)
        Ui.Answers.Enqueue("Yes")
        Ui.Answers.Enqueue("Yes")
        ' The first family is restored so the final Pick of SGL can succeed.
        Ui.Run(Sub() m.RdB_1.Checked = True)
        Ui.Settle()
        Pick(m, "SGL", "Yes", "Yes")
        Assert.Equal("SGL", Header.TypeName2)
    End Sub

    <Fact>
    Public Sub RightArrowFromTheLimitsColumnLandsOnGrid3()
        Dim m = Ui.Main()
        Pick(m, "SGL", "Yes", "Yes")
        ' OnKeyDown is invoked directly so the grid handles the key as if it had been pressed.
        Dim press = Sub(grid As DataGridView, key As Keys) Ui.Invoke(grid, "OnKeyDown", New KeyEventArgs(key))
        Ui.Run(Sub()
                   ' DG_data1 has one row more than DG_data4: right from row last + 1, column 2
                   ' lands on DG_data4 row last, column 0, and left from there returns to row last
                   ' of DG_data1, column 2.
                   Dim last As Integer = m.DG_data4.RowCount - 1
                   m.DG_data1.Focus()
                   m.DG_data1.CurrentCell = m.DG_data1.Rows(last + 1).Cells(2)
                   press(m.DG_data1, Keys.Right)
                   Assert.Equal(last, m.DG_data4.CurrentCell.RowIndex)
                   Assert.Equal(0, m.DG_data4.CurrentCell.ColumnIndex)
                   press(m.DG_data4, Keys.Left)
                   Assert.Equal(last, m.DG_data1.CurrentCell.RowIndex)
                   Assert.Equal(2, m.DG_data1.CurrentCell.ColumnIndex)
               End Sub)
    End Sub

    <Fact>
    Public Sub EditsAreLimitedAndDependentLimitsFollow()
        Dim m = Ui.Main()
        Pick(m, "SGL", "Yes", "Yes")
        Dim c = Ui.Loaded(m)
        Ui.Shown.Clear()
        ' 25 is above the 9.9 limit, so the value is clamped to 99, shown as 9.9, with one
        ' message.
        Ui.Type(m.DG_data1, 6, "25")                               ' Filter time, 0.0 to 9.9
        Assert.Equal(99, c.Command(7).Data)
        Ui.Run(Sub() Assert.Equal("9.9", m.DG_data1.Rows(6).Cells(1).Value))
        Assert.Single(Ui.Shown)
        ' Text that is not a number adds a second message and leaves the data at 99.
        Ui.Type(m.DG_data1, 6, "abc")
        Assert.Equal(2, Ui.Shown.Count)
        Assert.Equal(99, c.Command(7).Data)
        Ui.Run(Sub() Assert.Equal("-19.99 to 20.00", m.DG_data1.Rows(3).Cells(2).Value))
        ' Choosing the output range sets the output decimal point to 1 but leaves Zero adjust at
        ' 0, which DG_data4 now shows as 0.00.
        Ui.Type(m.DG_data2, 0, "0 to 10 V")                         ' Output range
        Assert.Equal(1, c.Command(9).Data)                          ' Output decimal point follows
        Assert.Equal(0, c.Command(19).Data)                         ' Zero adjust does not
        Ui.Run(Sub() Assert.Equal("0.00", m.DG_data4.Rows(0).Cells(1).Value))
        ' The TC choice changes Model to 1 and the scale low to -200, and the range text becomes
        ' -200 to 1370.
        Ui.Type(m.DG_data1, 0, "TC")                                ' Input type, a choice row
        Assert.Equal(1, c.Model)
        Assert.Equal(-200, c.Command(4).Data)
        Ui.Run(Sub()
                   Assert.Equal("Input scale low", m.DG_data1.Rows(3).Cells(0).Value)
                   Assert.Equal("-200 to 1370", m.DG_data1.Rows(3).Cells(2).Value)
               End Sub)
    End Sub
End Class
