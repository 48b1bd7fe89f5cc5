Imports RENLATEC
Imports TalvilioComm_V203

Public Class CommTests

    ''' <summary>
    ''' Connect sets the link fields directly: two attempts per request, 100 ms per reply wait,
    ''' errors cleared, and Comopenflg set from PortOpen, which is True here because Port is not
    ''' empty.
    ''' </summary>
    Private Shared Sub Connect(ByVal address As String)
        Ui.Main()                                                         ' the program has started
        Header.SGCom = New STDComm With {.Port = "COM1", .TimeOut = 100}
        Header.strAdr = address
        Header.Retry = "2"
        Header.ComStat = ComCondition.ComFile_ok
        Header.MonComErr = 0
        Header.Dnum = Nothing
        Header.Bnum = Nothing
        Header.Comopenflg = Header.SGCom.PortOpen()
    End Sub

    <Fact>
    Public Sub ReadReachesTheDeviceAndPicksTheDataFile()
        ' Register 14H is set to 777 and later read at address 0014; 14H is 20, which is why the
        ' reply lands in readdata(20).
        Ui.Device("alarm.dev").Register(&H14) = 777
        Connect("01")
        Header.ReadCom(Header.Sendcomm("01", "00", "03", "0000", "", 2, Nothing, Nothing), 0)
        Assert.Equal(1795S, Header.MonPRS_NO)
        Assert.Equal(1S, Header.DataFileNo)
        Header.ReadCom(Header.Sendcomm("01", "00", "03", "0014", "", 2, Nothing, Nothing), 20)
        Assert.Equal(777, Header.readdata(20))
        ' Masking with 3 keeps the two low bits of ComStat, and both must be set.
        Assert.Equal(ComCondition.Device_ok Or ComCondition.Response_ok, Header.ComStat And 3)
    End Sub

    <Fact>
    Public Sub WrongAddressEndsInNoResponse()
        Ui.Device("converter.dev")
        Connect("05")
        Header.ReadCom(Header.Sendcomm("05", "00", "03", "0000", "", 2, Nothing, Nothing), 0)
        ' With address 05 nothing answers, so bit 20H of MonComErr is set, the open flag drops and
        ' Device_ok clears.
        Assert.Equal(&H20S, Header.MonComErr And &H20S)
        Assert.False(Header.Comopenflg)
        Assert.Equal(0, Header.ComStat And ComCondition.Device_ok)
    End Sub
End Class
