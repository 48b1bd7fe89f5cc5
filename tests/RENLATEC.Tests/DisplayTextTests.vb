Imports RENLATEC
Imports ComCommandCheck

Public Class DisplayTextTests

    ''' <summary>
    ''' Open clicks Btn_01 and takes ViewMode's default instance from My.Forms.
    ''' </summary>
    Private Shared Function Open(ByVal m As MainDisp) As ViewMode
        Dim v As ViewMode = Nothing
        Ui.Run(Sub()
                   m.Btn_01.PerformClick()
                   v = Global.RENLATEC.My.MyProject.Forms.ViewMode
               End Sub)
        Ui.Settle()
        Return v
    End Function

    Private Shared Function Boxes(ByVal v As ViewMode) As String
        Dim shown As String = ""
        ' The text of every box in tbBox(0) is joined with that of every box in tbBox(1), in
        ' stored order.
        Ui.Run(Sub() shown = String.Concat(v.tbBox(0).Data.Concat(v.tbBox(1).Data).Select(Function(b) b.Text)))
        Return shown
    End Function

    ''' <summary>The eight display characters, left to right (0070H is the rightmost of a row).</summary>
    Private Shared Function Text(ByVal c As ComCommand) As String
        ' Commands 71 to 78 each hold an index into the 40-character table, so 0 gives A and 39 a
        ' space; the order 3, 2, 1, 0 then 7, 6, 5, 4 reverses each row of four, so Command(74)
        ' becomes the leftmost upper character.
        Return String.Concat({3, 2, 1, 0, 7, 6, 5, 4}.Select(Function(i) "ABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789/-. "(c.Command(71 + i).Data)))
    End Function

    <Fact>
    Public Sub BoxesShowTheTextAndOkWritesItBack()
        Ui.Device("converter.dev")
        Dim m = Ui.Main()
        MainDispTests.Pick(m, "SGL", "Yes", "Yes")
        Dim c = Ui.Loaded(m)
        ' The eight characters split into the upper row "SGL " and the lower row "4-20".
        Assert.Equal("SGL 4-20", Text(c))

        Dim v = Open(m)
        Assert.Equal("SGL 4-20", Boxes(v))
        Ui.Shown.Clear()
        Ui.Run(Sub()
                   v.tbUp0.Text = "x"                                  ' rightmost upper box
                   v.tbDown0.Text = "#"                                ' refused
               End Sub)
        Ui.Settle()
        Assert.Equal({Global.RENLATEC.My.Resources.msgbox050}, Ui.Shown)
        ' The x is shown as X in place of the space, and the refused # leaves the lower-right box
        ' empty, so the boxes join to seven characters; after OK that empty box is written back as
        ' a space.
        Assert.Equal("SGLX4-2", Boxes(v))
        Ui.Run(Sub() v.Button1.PerformClick())
        Ui.Settle()
        Assert.Equal("SGLX4-2 ", Text(c))

        ' Closing without OK leaves the commands as the last OK wrote them.
        v = Open(m)
        Ui.Run(Sub()
                   v.tbUp3.Text = "Q"
                   v.Close()                                           ' without OK
               End Sub)
        Ui.Settle()
        Assert.Equal("SGLX4-2 ", Text(c))

        v = Open(m)
        Ui.Answers.Enqueue("No")
        Ui.Run(Sub() m.ToolStripUpload.PerformClick())                    ' follows the upload
        Ui.Settle()
        ' The open ViewMode follows the upload and now shows SGL1 123.
        Assert.Equal("SGL1 123", Boxes(v))
        Ui.Run(Sub()
                   v.tbDown0.Focus()                                   ' the lower-right box, "3"
                   v.tbDown0.SelectionStart = 1
                   ' Both messages go straight to WndProc so the box handles them as typed keys;
                   ' with the caret after the single 3, typing 4 leaves 4 as the box's character.
                   For Each key In {Message.Create(v.tbDown0.Handle, &H100, New IntPtr(Keys.D4), IntPtr.Zero), Message.Create(v.tbDown0.Handle, &H102, New IntPtr(AscW("4"c)), IntPtr.Zero)}
                       Ui.Invoke(v.tbDown0, "WndProc", key)            ' WM_KEYDOWN, WM_CHAR: typing "4"
                   Next
               End Sub)
        Ui.Settle()
        Assert.Equal("SGL1 124", Boxes(v))
        Ui.Run(Sub() v.Button1.PerformClick())
        Ui.Settle()
        Assert.Equal("SGL1 124", Text(c))
    End Sub
End Class
