Imports System.IO
Imports ComCommandCheck
Imports Xunit

Public Class ComCommandTests

    ''' <summary>
    ''' Load fails the calling test at once when FileRead returns False, so no later assert runs
    ''' against an unread command list.
    ''' </summary>
    Private Shared Function Load() As ComCommand
        Dim c As New ComCommand
        Assert.True(c.FileRead(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Cmd.dt")))
        Return c
    End Function

    <Fact>
    Public Sub FileReadTakesCommandsAndRefusesMalformedLine()
        Dim c = Load()
        ' Nine commands are read from Cmd.dt; index 6, named Zero, carries address text 0010, data
        ' 5, format 1, Read_Write False and limits of 9999 and -1999, and the file sets Model to
        ' 1.
        Assert.Equal(9, c.Command.Count)
        Dim zero = c.Command(6)
        Assert.Equal("Zero", zero.Name)
        Assert.Equal("0010", zero.Address)
        Assert.Equal(5, zero.Data)
        Assert.Equal(1, zero.Format)
        Assert.False(zero.Read_Write)
        Assert.Equal(9999, c.UpperLimit(6))
        Assert.Equal(-1999, c.UnderLimit(6))
        Assert.Equal(1, c.Model)
        ' A fresh ComCommand is used for Bad.dt so the refused read is checked on an object that
        ' the good file never touched.
        Dim bad As New ComCommand
        Assert.False(bad.FileRead(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Bad.dt")))
    End Sub

    <Fact>
    Public Sub LimitsFollowGroupAndDataLimitCheckClamps()
        Dim c = Load()
        ' Group 1: each end of the pair bounds the other; Setting 8 takes its top from LimitData (model 1, range 0).
        Assert.Equal(500, c.UpperLimit(4))
        Assert.Equal(-100, c.UnderLimit(5))
        Assert.Equal(500, c.UpperLimit(5))
        ' Both values are set past their bounds before DataLimitCheck: 20000 on Command(6) drops
        ' to its upper limit 9999, and -5000 on Command(4) rises to -100.
        c.Command(6).Data = 20000
        c.Command(4).Data = -5000
        c.DataLimitCheck()
        Assert.Equal(9999, c.Command(6).Data)
        Assert.Equal(-100, c.Command(4).Data)
        ' The lower side of the same command: -5000 rises to its under limit of -1999.
        c.Command(6).Data = -5000
        c.DataLimitCheck()
        Assert.Equal(-1999, c.Command(6).Data)
    End Sub

    <Fact>
    Public Sub SettingChangesRecalculateLimits()
        Dim c = Load()
        Dim raised As New List(Of Integer)
        ' Each Setting number raised through SetItem is recorded, so the test can see which
        ' settings a change reports.
        AddHandler c.SetItem, Sub(s, e) raised.Add(e.Setting)
        c.Command(1).Data = 1                       ' input range
        Assert.Equal(1, c.InputRange)
        ' After the input range becomes 1, the pair at indexes 4 and 5 reads 0 and 100, and
        ' settings 7 and 8 are reported.
        Assert.Equal(0, c.Command(4).Data)
        Assert.Equal(100, c.Command(5).Data)
        Assert.Contains(7, raised)
        Assert.Contains(8, raised)
        c.Command(2).Data = 1                       ' unit F
        ' Unit F turns the pair 0 and 100 into 32 and 212, that is 0 × 1.8 + 32 and 100 × 1.8 +
        ' 32.
        Assert.Equal(32, c.Command(4).Data)
        Assert.Equal(212, c.Command(5).Data)
        c.Command(3).Data = 1                       ' decimal point
        ' Decimal point 1 scales both ends by ten: 32 becomes 320 and 212 becomes 2120.
        Assert.Equal(320, c.Command(4).Data)
        Assert.Equal(2120, c.Command(5).Data)
        ' The second output's pair follows Point2, still 0, and so do its bounds.
        Assert.Equal(212, c.Command(8).Data)
        Assert.Equal(c.Command(8).Data, c.UpperLimit(8))
        Assert.Equal(c.Command(7).Data, c.UnderLimit(7))
        c.Command(0).Data = 0                       ' model 0: range back to 0, point 2
        Assert.Equal(0, c.InputRange)
        Assert.Equal(0, c.Command(1).Data)
        Assert.Equal(2, c.Command(3).Data)
        Assert.Equal(-328, c.Command(4).Data)
        Assert.Equal(2498, c.Command(5).Data)
    End Sub
End Class
