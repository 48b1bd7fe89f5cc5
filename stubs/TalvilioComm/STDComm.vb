' Stand-in for the TalvilioComm_V203 comm library, written for this project from its callers; not the original library.
Option Strict On
Option Explicit On

Imports System.Diagnostics
Imports System.Text
Imports System.Threading

Namespace TalvilioComm_V203

    ''' <summary>
    ''' The serial port object of RENLATEC (Header.SGCom). No real serial line is used: a request
    ''' goes to the DeviceStandIn attached to the port name, inside this process. The line settings
    ''' (BaudRate, DataBit, Parity, StopBit) are only stored.
    ''' Thread safety: exchanges on one instance run one at a time; PortOpen and PortClose may be
    ''' called from any thread, and PortClose cuts short an exchange that is waiting.
    ''' </summary>
    Public Class STDComm

        Public Enum Protocol
            SGP01MLink
        End Enum

        ''' <summary>Port name, e.g. "COM1". A change takes effect at the next PortOpen.</summary>
        Public Property Port As String
        ''' <summary>Stored only, e.g. "38400".</summary>
        Public Property BaudRate As String = "38400"
        ''' <summary>Stored only, e.g. "8".</summary>
        Public Property DataBit As String = "8"
        ''' <summary>0 even, 1 odd, 2 none. Stored only.</summary>
        Public Property Parity As Integer = 1
        ''' <summary>Stored only.</summary>
        Public Property StopBit As Integer = 1
        ''' <summary>Milliseconds to wait for a reply, per attempt.</summary>
        Public Property TimeOut As Integer = 400
        ''' <summary>Milliseconds to wait before each transmission.</summary>
        Public Property Sendwait As Integer
        Public Property SelectProtocol As Protocol = Protocol.SGP01MLink
        ''' <summary>Stored only.</summary>
        Public Property ComMsgCheck As Boolean
        ''' <summary>Stored only.</summary>
        Public Property EventsCheck As Boolean

        ''' <summary>
        ''' The last reply of RWcomm as uppercase hex (2 digits per byte, CRC included), or Nothing
        ''' when RWcomm got no valid reply. A field, because the program passes it ByRef.
        ''' </summary>
        Public OutputBuffer As String

        Private ReadOnly _state As New Object()    ' guards _openPort and _session; Monitor.Wait target
        Private ReadOnly _exchange As New Object() ' one request/reply exchange at a time
        Private _openPort As String                ' Nothing while closed
        Private _session As Integer                ' changes at every open and close

        ''' <summary>
        ''' Opens the port named by Port: True for any non-empty name (a port with no device opens
        ''' too, but never answers), False for an empty name. Opening an open port is allowed.
        ''' </summary>
        Public Function PortOpen() As Boolean
            Dim name As String = If(Port, "").Trim()
            If name.Length = 0 Then Return False
            DeviceStandIn.LoadEnvironmentDevice()
            SyncLock _state
                If Not String.Equals(_openPort, name, StringComparison.OrdinalIgnoreCase) Then
                    _openPort = name
                    _session += 1
                    Monitor.PulseAll(_state)
                End If
            End SyncLock
            Return True
        End Function

        ''' <summary>Closes the port; does nothing when it is closed.</summary>
        Public Sub PortClose()
            SyncLock _state
                If _openPort IsNot Nothing Then
                    _openPort = Nothing
                    _session += 1
                    Monitor.PulseAll(_state)
                End If
            End SyncLock
        End Sub

        ''' <summary>Nothing is buffered between exchanges, so there is nothing to clear.</summary>
        Public Sub RecvBufClear()
        End Sub

        ''' <summary>Nothing is buffered between exchanges, so there is nothing to clear.</summary>
        Public Sub SendBufClear()
        End Sub

        ''' <summary>
        ''' Sends one Modbus RTU request (see ModbusFrame.Request; Subadr is not part of it) and
        ''' returns the reply frame, CRC included, one Char per byte (ChrW(b)), also setting
        ''' OutputBuffer to its hex text. An exception reply (function Or 80H) is a valid reply.
        ''' Up to retn attempts (at least one), each after Sendwait ms; an attempt without a valid
        ''' reply (right address, function and CRC) waits TimeOut ms. A closed port is opened first,
        ''' as PortOpen does, and left open. Returns Nothing, with OutputBuffer Nothing, when no valid
        ''' reply came, at once when Port is empty, and as soon as PortClose (or a PortOpen on another
        ''' name) happens during a wait.
        ''' Throws ArgumentException for malformed arguments (see ModbusFrame.Request).
        ''' </summary>
        Public Function RWcomm(stAdr As String, Subadr As String, Commod As String, CommNo As String, Commdata As String,
                               retn As Integer, Datanum As String, Bytenum As String) As String
            SyncLock _exchange
                OutputBuffer = Nothing
                Dim request As Byte() = ModbusFrame.Request(stAdr, Commod, CommNo, Commdata, Datanum, Bytenum)
                DeviceStandIn.LoadEnvironmentDevice()

                Dim portName As String
                Dim session As Integer
                SyncLock _state
                    portName = _openPort
                    session = _session
                End SyncLock
                If portName Is Nothing Then
                    ' A closed port is opened as PortOpen would, and stays open: callers that
                    ' believe it open (Comopenflg, ComStat bit 1) may hold a fresh STDComm (Header.Main
                    ' reruns on a worker thread) or one closed at the end of an upload.
                    If Not PortOpen() Then Return Nothing
                    SyncLock _state
                        portName = _openPort
                        session = _session
                    End SyncLock
                    If portName Is Nothing Then Return Nothing
                End If

                For attempt As Integer = 1 To Math.Max(1, retn)
                    If Not Pause(Sendwait, session) Then Return Nothing
                    Dim reply As Byte() = DeviceStandIn.Exchange(portName, request)
                    If IsValidReply(request, reply) Then
                        OutputBuffer = ModbusFrame.ToHex(reply)
                        Dim chars As New StringBuilder(reply.Length)
                        For Each b As Byte In reply
                            chars.Append(ChrW(b))
                        Next
                        Return chars.ToString()
                    End If
                    If Not Pause(TimeOut, session) Then Return Nothing
                Next
                Return Nothing
            End SyncLock
        End Function

        ''' <summary>
        ''' Waits ms milliseconds. False (at once or as soon as it happens) when the port is closed
        ''' or reopened after the exchange began.
        ''' </summary>
        Private Function Pause(ms As Integer, session As Integer) As Boolean
            Dim clock As Stopwatch = Stopwatch.StartNew()
            SyncLock _state
                Do
                    If _openPort Is Nothing OrElse _session <> session Then Return False
                    Dim left As Long = ms - clock.ElapsedMilliseconds
                    If left <= 0 Then Return True
                    Monitor.Wait(_state, CInt(left))
                Loop
            End SyncLock
        End Function

        ''' <summary>
        ''' A whole reply: same address, same function (or the exception form), right CRC, and the
        ''' length its function implies (5 for an exception, 5 + byte count for 03/04, 8 for 06/10).
        ''' </summary>
        Private Shared Function IsValidReply(request As Byte(), reply As Byte()) As Boolean
            If reply Is Nothing OrElse reply.Length < 5 Then Return False
            If Not ModbusFrame.CrcOk(reply) Then Return False
            If reply(0) <> request(0) Then Return False
            If reply(1) = (request(1) Or &H80) Then Return reply.Length = 5
            If reply(1) <> request(1) Then Return False
            Select Case reply(1)
                Case &H3, &H4
                    Return reply.Length = 5 + reply(2)
                Case &H6, &H10
                    Return reply.Length = 8
                Case Else
                    Return True
            End Select
        End Function

    End Class

End Namespace
