' Stand-in for the signal converter that RENLATEC talks to: a Modbus RTU slave inside this process, written for this project; not a model of the real device.
Imports System.Collections.Generic
Imports System.IO

Namespace TalvilioComm_V203

    ''' <summary>
    ''' A converter on a serial port, with 65536 16-bit registers that keep their values for the
    ''' life of the process. It answers a frame with its address and a right CRC: 03 reads, 06 and 10
    ''' write, 2B/0E/01 gives vendor, product code and revision; other requests get an exception
    ''' reply. Writing register 0001 (mode, 0 auto or 1 manual) sets status 00B2 bit 13 to match.
    ''' A device file holds "key=value" lines ("#" starts a comment): port, address (hex), vendor,
    ''' product, revision, and "&lt;hex register&gt;=&lt;value&gt;". The environment variable
    ''' RENLATEC_DEVICE names the device file attached at the first exchange (use an absolute path).
    ''' </summary>
    Public NotInheritable Class DeviceStandIn

        Private Shared ReadOnly Attached As New List(Of DeviceStandIn)
        Private Shared EnvironmentRead As Boolean
        Private ReadOnly Registers(&HFFFF) As Integer
        Private Port As String = "COM1"
        Private Address As Integer = 1
        Public Vendor As String = ""
        Public Product As String = ""
        Public Revision As String = ""

        ''' <summary>Attaches the device of a device file, in place of one at its port and address.</summary>
        Public Shared Function Attach(path As String) As DeviceStandIn
            Dim device As New DeviceStandIn
            For Each line As String In File.ReadAllLines(path)
                If line.TrimStart.StartsWith("#") OrElse Not line.Contains("=") Then Continue For
                Dim key As String = line.Substring(0, line.IndexOf("=")).Trim
                Dim value As String = line.Substring(line.IndexOf("=") + 1).Trim
                Select Case key.ToLowerInvariant
                    Case "vendor" : device.Vendor = value
                    Case "product" : device.Product = value
                    Case "revision" : device.Revision = value
                    Case Else
                        value = value.Split("#"c)(0).Trim
                        Select Case key.ToLowerInvariant
                            Case "port" : device.Port = value
                            Case "address" : device.Address = Convert.ToInt32(value, 16)
                            Case Else : device.Registers(Convert.ToInt32(key, 16)) = CInt(value) And &HFFFF
                        End Select
                End Select
            Next
            SyncLock Attached
                EnvironmentRead = True
                Attached.RemoveAll(Function(d) d.Address = device.Address AndAlso d.Port = device.Port)
                Attached.Add(device)
            End SyncLock
            Return device
        End Function

        Public Shared Sub DetachAll()
            SyncLock Attached
                EnvironmentRead = True
                Attached.Clear()
            End SyncLock
        End Sub

        ''' <summary>A register, 0 to 65535; a negative value is stored as its 16-bit form.</summary>
        Public Property Register(number As Integer) As Integer
            Get
                SyncLock Registers
                    Return Registers(number)
                End SyncLock
            End Get
            Set(value As Integer)
                SyncLock Registers
                    Registers(number) = value And &HFFFF
                End SyncLock
            End Set
        End Property

        ''' <summary>The reply of the device at port to which request is addressed, or Nothing.</summary>
        Friend Shared Function Exchange(port As String, request As Byte()) As Byte()
            Dim device As DeviceStandIn
            SyncLock Attached
                If Not EnvironmentRead Then
                    EnvironmentRead = True
                    Dim file As String = Environment.GetEnvironmentVariable("RENLATEC_DEVICE")
                    If Not String.IsNullOrEmpty(file) Then Attach(file)
                End If
                device = Attached.Find(Function(d) d.Port = port AndAlso d.Address = request(0))
            End SyncLock
            If device Is Nothing OrElse request.Length < 4 OrElse
               STDComm.CrcOf(request, request.Length - 2) <> request(request.Length - 2) + request(request.Length - 1) * 256 Then
                Return Nothing
            End If
            Dim reply As New List(Of Byte) From {request(0), request(1)}
            Dim start As Integer = request(2) * 256 + request(3)
            Dim count As Integer = If(request.Length > 6, request(4) * 256 + request(5), 0)
            SyncLock device.Registers
                Select Case request(1)
                    Case &H3
                        If count < 1 OrElse count > 125 OrElse start + count > &H10000 Then Return Fault(request, 3)
                        reply.Add(CByte(count * 2))
                        For i As Integer = start To start + count - 1
                            reply.Add(CByte(device.Registers(i) >> 8))
                            reply.Add(CByte(device.Registers(i) And &HFF))
                        Next
                    Case &H6
                        device.Registers(start) = count
                        If start = 1 Then
                            device.Registers(&HB2) = If(count = 0, device.Registers(&HB2) And Not &H2000, device.Registers(&HB2) Or &H2000)
                        End If
                        Return request
                    Case &H10
                        If count < 1 OrElse request.Length <> 9 + count * 2 OrElse start + count > &H10000 Then Return Fault(request, 3)
                        For i As Integer = 0 To count - 1
                            device.Registers(start + i) = request(7 + 2 * i) * 256 + request(8 + 2 * i)
                        Next
                        reply.AddRange({request(2), request(3), request(4), request(5)})
                    Case &H2B
                        If request(2) <> &HE OrElse request(3) <> 1 Then Return Fault(request, 1)
                        reply.AddRange({CByte(&HE), CByte(1), CByte(1), CByte(0), CByte(0), CByte(3)})
                        For Each o In {device.Vendor, device.Product, device.Revision}.Select(Function(text, id) New With {id, text})
                            reply.Add(CByte(o.id))
                            reply.Add(CByte(o.text.Length))
                            reply.AddRange(o.text.Select(Function(c) CByte(AscW(c))))
                        Next
                    Case Else
                        Return Fault(request, 1)
                End Select
            End SyncLock
            STDComm.AddCrc(reply)
            Return reply.ToArray
        End Function

        ''' <summary>Exception reply: the function with bit 80H set, and the code.</summary>
        Private Shared Function Fault(request As Byte(), code As Byte) As Byte()
            Dim reply As New List(Of Byte) From {request(0), CByte(request(1) Or &H80), code}
            STDComm.AddCrc(reply)
            Return reply.ToArray
        End Function
    End Class

End Namespace
