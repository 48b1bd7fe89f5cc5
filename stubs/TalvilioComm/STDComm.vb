' Stand-in for the TalvilioComm_V203 comm library, written for this project from its callers; not the original library.
Imports System.Collections.Generic
Imports System.Text
Imports System.Threading

Namespace TalvilioComm_V203

    ''' <summary>
    ''' The serial port object (Header.SGCom). RWcomm sends Modbus RTU frames to the device on Port;
    ''' the line is inside this process (DeviceStandIn), so the line settings are only stored.
    ''' </summary>
    Public Class STDComm

        Public Enum Protocol
            SGP01MLink
        End Enum

        Public Property Port As String
        Public Property BaudRate As String
        Public Property DataBit As String
        ''' <summary>0 even, 1 odd, 2 none.</summary>
        Public Property Parity As Integer
        Public Property StopBit As Integer
        ''' <summary>Milliseconds to wait for a reply, per attempt.</summary>
        Public Property TimeOut As Integer = 400
        ''' <summary>Milliseconds to wait before each request.</summary>
        Public Property Sendwait As Integer
        Public Property SelectProtocol As Protocol
        Public Property ComMsgCheck As Boolean
        Public Property EventsCheck As Boolean
        ''' <summary>The last reply as hex text, two digits a byte, or Nothing.</summary>
        Public OutputBuffer As String

        Private _openPort As String

        ''' <summary>Opens Port; a port with nothing on it opens too, but never answers.</summary>
        Public Function PortOpen() As Boolean
            _openPort = Port
            Return Not String.IsNullOrEmpty(Port)
        End Function

        Public Sub PortClose()
            _openPort = Nothing
        End Sub

        ''' <summary>Nothing is kept between exchanges.</summary>
        Public Sub RecvBufClear()
        End Sub

        Public Sub SendBufClear()
        End Sub

        ''' <summary>
        ''' Sends a request to slave stAdr (hex) with function Commod: 03 reads Datanum words from
        ''' CommNo, 06 writes the word Commdata at CommNo, 10 writes the Bytenum bytes of Commdata
        ''' from CommNo, 2B sends the bytes of Commdata (Subadr is not in the frame). Tries retn times,
        ''' each after Sendwait ms, waiting TimeOut ms for a reply with the right address and CRC.
        ''' Returns the reply, CRC included, one Char a byte, or Nothing. A closed port is opened.
        ''' </summary>
        Public Function RWcomm(stAdr As String, Subadr As String, Commod As String, CommNo As String, Commdata As String,
                               retn As Integer, Datanum As String, Bytenum As String) As String
            SyncLock Me
                OutputBuffer = Nothing
                If _openPort Is Nothing AndAlso Not PortOpen() Then Return Nothing
                Dim hex As String = stAdr & Commod
                Select Case Commod
                    Case "03"
                        hex &= CommNo & Datanum
                    Case "06"
                        hex &= CommNo & Commdata
                    Case "10"
                        hex &= CommNo & Datanum & Bytenum & Commdata
                    Case "2B"
                        hex &= Commdata
                    Case Else
                        hex &= CommNo & Commdata
                End Select
                Dim request As New List(Of Byte)
                For i As Integer = 0 To hex.Length - 2 Step 2
                    request.Add(Convert.ToByte(hex.Substring(i, 2), 16))
                Next
                AddCrc(request)
                For attempt As Integer = 1 To Math.Max(1, retn)
                    Thread.Sleep(Sendwait)
                    Dim reply As Byte() = DeviceStandIn.Exchange(_openPort, request.ToArray)
                    If reply IsNot Nothing AndAlso reply(0) = request(0) AndAlso CrcOf(reply, reply.Length - 2) = reply(reply.Length - 2) + reply(reply.Length - 1) * 256 Then
                        Dim chars As New StringBuilder
                        Dim text As New StringBuilder
                        For Each b As Byte In reply
                            chars.Append(ChrW(b))
                            text.Append(b.ToString("X2"))
                        Next
                        OutputBuffer = text.ToString
                        Return chars.ToString
                    End If
                    Thread.Sleep(TimeOut)
                Next
                Return Nothing
            End SyncLock
        End Function

        ''' <summary>CRC-16 of Modbus (polynomial A001H, start FFFFH) of the first count bytes.</summary>
        Friend Shared Function CrcOf(frame As IList(Of Byte), count As Integer) As Integer
            Dim crc As Integer = &HFFFF
            For i As Integer = 0 To count - 1
                crc = crc Xor frame(i)
                For bit As Integer = 1 To 8
                    crc = If((crc And 1) = 1, (crc >> 1) Xor &HA001, crc >> 1)
                Next
            Next
            Return crc
        End Function

        ''' <summary>Appends the CRC, low byte first.</summary>
        Friend Shared Sub AddCrc(frame As List(Of Byte))
            Dim crc As Integer = CrcOf(frame, frame.Count)
            frame.Add(CByte(crc And &HFF))
            frame.Add(CByte(crc >> 8))
        End Sub
    End Class

End Namespace
