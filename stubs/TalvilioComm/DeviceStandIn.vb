' Stand-in for the signal converter device: a Modbus RTU slave with 65536 registers that answers STDComm inside this process, written for this project from the program's callers; not a model of the real firmware.
Option Strict On
Option Explicit On

Imports System.Collections.Generic
Imports System.Globalization
Imports System.IO

Namespace TalvilioComm_V203

    ''' <summary>
    ''' A converter attached to a port name. It answers a request frame whose address byte is its
    ''' slave address and whose CRC is right:
    ''' 03 read (quantity 1-125), 06 write one register (echo), 10 write several (quantity 1-123,
    ''' byte count = 2 * quantity), 2B/0E/01 basic device identification (objects 00 vendor,
    ''' 01 product, 02 revision). Any other function, or a 2B request other than 0E/01, gets
    ''' exception 01; a bad quantity, byte count or frame length exception 03; a range past FFFFH
    ''' exception 02. A frame for another address or with a bad CRC gets no reply.
    ''' Registers keep their values for the life of the process. All members are thread-safe.
    '''
    ''' Device file (text, UTF-8), one "key=value" per line; blank lines and lines starting with
    ''' "#" are ignored; keys are case-insensitive; a later line overrides an earlier one:
    '''   port=COM1          port name (default COM1); text after "#" is a comment
    '''   address=01         slave address, hex 01-F7 (default 01); text after "#" is a comment
    '''   vendor=TALVILIO    identity texts, taken whole and trimmed; surround with "..." to keep
    '''   product=SGL-11-AB3C  outer spaces; up to 80 characters, codes 0-255
    '''   revision=1.00
    '''   0000=1780          register: address 1-4 hex digits (a trailing H is allowed), value
    '''   00D0=100           decimal -32768..65535 or hex with &amp;H or 0x; text after "#" is a comment
    ''' Registers not listed are 0.
    '''
    ''' The environment variable RENLATEC_DEVICE may name one device file. It is read once, at the
    ''' first PortOpen, RWcomm or Attach of the process; a relative path is resolved with
    ''' Path.GetFullPath against the current directory at that moment (in RENLATEC that is the
    ''' Setdata folder, after Header.Main's ChDir), so an absolute path is safest. A file that cannot
    ''' be read or parsed attaches nothing and is reported on standard error.
    ''' </summary>
    Public NotInheritable Class DeviceStandIn

        ''' <summary>Name of the environment variable that names the device file.</summary>
        Public Const EnvironmentVariable As String = "RENLATEC_DEVICE"

        Private Const MaxIdentityLength As Integer = 80

        Private Shared ReadOnly RegistryGate As New Object()
        Private Shared ReadOnly Attached As New List(Of DeviceStandIn)
        Private Shared _environmentRead As Boolean

        Private ReadOnly _gate As New Object()
        Private ReadOnly _registers(&HFFFF) As Integer   ' 0..65535
        Private ReadOnly _port As String
        Private ReadOnly _address As Integer
        Private _vendor As String = ""
        Private _product As String = ""
        Private _revision As String = ""

        Private Sub New(port As String, address As Integer)
            _port = port
            _address = address
        End Sub

#Region "Test access"

        ''' <summary>
        ''' Reads a device file and attaches the device to its port, replacing a device with the
        ''' same port and address. Reads RENLATEC_DEVICE first if that has not happened yet, so an
        ''' explicit Attach wins over it. Throws IOException / FormatException (with file and line)
        ''' for a bad file.
        ''' </summary>
        Public Shared Function Attach(path As String) As DeviceStandIn
            Dim device As DeviceStandIn = Load(System.IO.Path.GetFullPath(path))
            LoadEnvironmentDevice()
            SyncLock RegistryGate
                Add(device)
            End SyncLock
            Return device
        End Function

        ''' <summary>The device attached at port (case-insensitive) and address, or Nothing.</summary>
        Public Shared Function Find(port As String, address As Integer) As DeviceStandIn
            SyncLock RegistryGate
                For Each d As DeviceStandIn In Attached
                    If d._address = address AndAlso String.Equals(d._port, port, StringComparison.OrdinalIgnoreCase) Then Return d
                Next
            End SyncLock
            Return Nothing
        End Function

        ''' <summary>Detaches every device, including one from RENLATEC_DEVICE (which is not read again).</summary>
        Public Shared Sub DetachAll()
            SyncLock RegistryGate
                _environmentRead = True
                Attached.Clear()
            End SyncLock
        End Sub

        Public ReadOnly Property Port As String
            Get
                Return _port
            End Get
        End Property

        ''' <summary>Slave address 1-247.</summary>
        Public ReadOnly Property Address As Integer
            Get
                Return _address
            End Get
        End Property

        ''' <summary>
        ''' Register at address 0-FFFFH. Get gives 0..65535; Set takes -32768..65535 (a negative
        ''' value is stored as its 16-bit two's complement).
        ''' </summary>
        Public Property Register(address As Integer) As Integer
            Get
                CheckAddress(address)
                SyncLock _gate
                    Return _registers(address)
                End SyncLock
            End Get
            Set(value As Integer)
                CheckAddress(address)
                If value < -32768 OrElse value > 65535 Then
                    Throw New ArgumentOutOfRangeException(NameOf(value), value, "A register value must be -32768..65535.")
                End If
                SyncLock _gate
                    _registers(address) = value And &HFFFF
                End SyncLock
            End Set
        End Property

        ''' <summary>Identification object 00. Up to 80 characters, codes 0-255; Nothing is "".</summary>
        Public Property Vendor As String
            Get
                SyncLock _gate
                    Return _vendor
                End SyncLock
            End Get
            Set(value As String)
                Dim v As String = CheckIdentity(value, "vendor")
                SyncLock _gate
                    _vendor = v
                End SyncLock
            End Set
        End Property

        ''' <summary>Identification object 01 (the model, e.g. "SGL-11-AB3C").</summary>
        Public Property Product As String
            Get
                SyncLock _gate
                    Return _product
                End SyncLock
            End Get
            Set(value As String)
                Dim v As String = CheckIdentity(value, "product")
                SyncLock _gate
                    _product = v
                End SyncLock
            End Set
        End Property

        ''' <summary>Identification object 02.</summary>
        Public Property Revision As String
            Get
                SyncLock _gate
                    Return _revision
                End SyncLock
            End Get
            Set(value As String)
                Dim v As String = CheckIdentity(value, "revision")
                SyncLock _gate
                    _revision = v
                End SyncLock
            End Set
        End Property

#End Region

#Region "Used by STDComm"

        ''' <summary>Attaches the device named by RENLATEC_DEVICE, once per process.</summary>
        Friend Shared Sub LoadEnvironmentDevice()
            SyncLock RegistryGate
                If _environmentRead Then Return
                _environmentRead = True
                Dim raw As String = Environment.GetEnvironmentVariable(EnvironmentVariable)
                If String.IsNullOrWhiteSpace(raw) Then Return
                Try
                    Add(Load(System.IO.Path.GetFullPath(raw.Trim())))
                Catch ex As Exception
                    Console.Error.WriteLine("TalvilioComm_V203 stand-in: " & EnvironmentVariable & "=""" & raw &
                                            """: " & ex.Message & " (no device attached)")
                End Try
            End SyncLock
        End Sub

        ''' <summary>The reply of the device on port addressed by request, or Nothing.</summary>
        Friend Shared Function Exchange(port As String, request As Byte()) As Byte()
            LoadEnvironmentDevice()
            If Not ModbusFrame.CrcOk(request) Then Return Nothing
            Dim device As DeviceStandIn = Find(port, request(0))
            If device Is Nothing Then Return Nothing
            Return device.Answer(request)
        End Function

#End Region

#Region "Protocol"

        Private Function Answer(request As Byte()) As Byte()
            Dim n As Integer = request.Length - 2           ' without CRC
            Dim fn As Byte = request(1)
            Dim reply As New List(Of Byte)(64)
            reply.Add(request(0))
            reply.Add(fn)
            SyncLock _gate
                Select Case fn
                    Case &H3
                        If n <> 6 Then Return Fault(request, 3)
                        Dim start As Integer = Word(request, 2)
                        Dim count As Integer = Word(request, 4)
                        If count < 1 OrElse count > 125 Then Return Fault(request, 3)
                        If start + count > &H10000 Then Return Fault(request, 2)
                        reply.Add(CByte(count * 2))
                        For i As Integer = start To start + count - 1
                            reply.Add(CByte(_registers(i) >> 8))
                            reply.Add(CByte(_registers(i) And &HFF))
                        Next

                    Case &H6
                        If n <> 6 Then Return Fault(request, 3)
                        _registers(Word(request, 2)) = Word(request, 4)
                        ' Register 0001 is the mode, 0 auto or 1 manual; status 00B2 bit 13 shows manual.
                        If Word(request, 2) = 1 Then
                            _registers(&HB2) = If(Word(request, 4) = 0, _registers(&HB2) And Not &H2000, _registers(&HB2) Or &H2000)
                        End If
                        Return CType(request.Clone(), Byte())

                    Case &H10
                        If n < 7 Then Return Fault(request, 3)
                        Dim start As Integer = Word(request, 2)
                        Dim count As Integer = Word(request, 4)
                        If count < 1 OrElse count > 123 OrElse request(6) <> count * 2 OrElse n <> 7 + count * 2 Then
                            Return Fault(request, 3)
                        End If
                        If start + count > &H10000 Then Return Fault(request, 2)
                        For i As Integer = 0 To count - 1
                            _registers(start + i) = Word(request, 7 + 2 * i)
                        Next
                        For i As Integer = 2 To 5
                            reply.Add(request(i))
                        Next

                    Case &H2B
                        If n < 3 OrElse request(2) <> &HE Then Return Fault(request, 1)
                        If n < 4 OrElse request(3) <> &H1 Then Return Fault(request, 1)
                        If n <> 5 Then Return Fault(request, 3)
                        reply.AddRange(New Byte() {&HE, &H1, &H1, &H0, &H0, &H3})
                        AddObject(reply, 0, _vendor)
                        AddObject(reply, 1, _product)
                        AddObject(reply, 2, _revision)

                    Case Else
                        Return Fault(request, 1)
                End Select
            End SyncLock
            ModbusFrame.AppendCrc(reply)
            Return reply.ToArray()
        End Function

        ''' <summary>Exception reply: address, function Or 80H, code, CRC.</summary>
        Private Shared Function Fault(request As Byte(), code As Byte) As Byte()
            Dim reply As New List(Of Byte) From {request(0), CByte(request(1) Or &H80), code}
            ModbusFrame.AppendCrc(reply)
            Return reply.ToArray()
        End Function

        Private Shared Sub AddObject(reply As List(Of Byte), id As Byte, text As String)
            reply.Add(id)
            reply.Add(CByte(text.Length))
            For Each c As Char In text
                reply.Add(CByte(AscW(c)))
            Next
        End Sub

        Private Shared Function Word(frame As Byte(), index As Integer) As Integer
            Return (CInt(frame(index)) << 8) Or frame(index + 1)
        End Function

#End Region

#Region "Device file"

        ''' <summary>Adds device, replacing one with the same port and address. Caller holds RegistryGate.</summary>
        Private Shared Sub Add(device As DeviceStandIn)
            Attached.RemoveAll(Function(d) d._address = device._address AndAlso
                                            String.Equals(d._port, device._port, StringComparison.OrdinalIgnoreCase))
            Attached.Add(device)
        End Sub

        Private Shared Function Load(fullPath As String) As DeviceStandIn
            Dim port As String = "COM1"
            Dim address As Integer = 1
            Dim identity As New Dictionary(Of String, String)
            Dim registers As New Dictionary(Of Integer, Integer)
            Dim lines As String() = File.ReadAllLines(fullPath)

            For lineNo As Integer = 1 To lines.Length
                Dim line As String = lines(lineNo - 1).Trim()
                If line.Length = 0 OrElse line.StartsWith("#", StringComparison.Ordinal) Then Continue For
                Dim eq As Integer = line.IndexOf("="c)
                If eq <= 0 Then Throw BadLine(fullPath, lineNo, "expected key=value")
                Dim key As String = line.Substring(0, eq).Trim()
                Dim value As String = line.Substring(eq + 1).Trim()

                Select Case key.ToLowerInvariant()
                    Case "port"
                        port = WithoutComment(value)
                        If port.Length = 0 Then Throw BadLine(fullPath, lineNo, "empty port name")
                    Case "address"
                        Dim v As String = WithoutComment(value)
                        If v.Length > 2 OrElse Not Integer.TryParse(v, NumberStyles.AllowHexSpecifier, CultureInfo.InvariantCulture, address) OrElse
                           address < 1 OrElse address > &HF7 Then
                            Throw BadLine(fullPath, lineNo, "address must be hex 01-F7")
                        End If
                    Case "vendor", "product", "revision"
                        If value.Length >= 2 AndAlso value.StartsWith("""", StringComparison.Ordinal) AndAlso value.EndsWith("""", StringComparison.Ordinal) Then
                            value = value.Substring(1, value.Length - 2)
                        End If
                        Try
                            identity(key.ToLowerInvariant()) = CheckIdentity(value, key)
                        Catch ex As ArgumentException
                            Throw BadLine(fullPath, lineNo, key & " must be up to " & MaxIdentityLength & " characters with codes 0-255")
                        End Try
                    Case Else
                        Dim reg As Integer = RegisterAddress(key)
                        If reg < 0 Then Throw BadLine(fullPath, lineNo, "unknown key """ & key & """")
                        Dim number As Integer
                        If Not TryParseValue(WithoutComment(value), number) Then
                            Throw BadLine(fullPath, lineNo, "register value must be -32768..65535 (decimal, &H or 0x hex)")
                        End If
                        registers(reg) = number And &HFFFF
                End Select
            Next

            Dim device As New DeviceStandIn(port, address)
            For Each pair As KeyValuePair(Of Integer, Integer) In registers
                device._registers(pair.Key) = pair.Value
            Next
            If identity.ContainsKey("vendor") Then device._vendor = identity("vendor")
            If identity.ContainsKey("product") Then device._product = identity("product")
            If identity.ContainsKey("revision") Then device._revision = identity("revision")
            Return device
        End Function

        Private Shared Function BadLine(fullPath As String, lineNo As Integer, message As String) As FormatException
            Return New FormatException(fullPath & ":" & lineNo & ": " & message & ".")
        End Function

        Private Shared Function WithoutComment(value As String) As String
            Dim hash As Integer = value.IndexOf("#"c)
            Return If(hash < 0, value, value.Substring(0, hash)).Trim()
        End Function

        ''' <summary>Register address from 1-4 hex digits with an optional trailing H, or -1.</summary>
        Private Shared Function RegisterAddress(key As String) As Integer
            Dim k As String = key
            If k.EndsWith("H", StringComparison.OrdinalIgnoreCase) Then k = k.Substring(0, k.Length - 1)
            Dim reg As Integer
            If k.Length < 1 OrElse k.Length > 4 OrElse
               Not Integer.TryParse(k, NumberStyles.AllowHexSpecifier, CultureInfo.InvariantCulture, reg) Then Return -1
            Return reg
        End Function

        Private Shared Function TryParseValue(text As String, ByRef number As Integer) As Boolean
            Dim ok As Boolean
            If text.StartsWith("&H", StringComparison.OrdinalIgnoreCase) OrElse text.StartsWith("0x", StringComparison.OrdinalIgnoreCase) Then
                Dim digits As String = text.Substring(2)
                ok = digits.Length >= 1 AndAlso digits.Length <= 4 AndAlso
                     Integer.TryParse(digits, NumberStyles.AllowHexSpecifier, CultureInfo.InvariantCulture, number)
            Else
                ok = Integer.TryParse(text, NumberStyles.AllowLeadingSign, CultureInfo.InvariantCulture, number) AndAlso
                     number >= -32768 AndAlso number <= 65535
            End If
            Return ok
        End Function

        Private Shared Sub CheckAddress(address As Integer)
            If address < 0 OrElse address > &HFFFF Then
                Throw New ArgumentOutOfRangeException(NameOf(address), address, "A register address must be 0..65535.")
            End If
        End Sub

        Private Shared Function CheckIdentity(value As String, name As String) As String
            Dim v As String = If(value, "")
            If v.Length > MaxIdentityLength Then Throw New ArgumentException(name & " is longer than " & MaxIdentityLength & " characters.", name)
            For Each c As Char In v
                If AscW(c) > 255 Then Throw New ArgumentException(name & " has a character above code 255.", name)
            Next
            Return v
        End Function

#End Region

    End Class

End Namespace
