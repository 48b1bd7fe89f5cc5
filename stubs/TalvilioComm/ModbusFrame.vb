' Modbus RTU frame helpers for the TalvilioComm_V203 stand-in (request building, CRC-16/Modbus, hex text), written for this project from its callers; not the original library.
Option Strict On
Option Explicit On

Imports System.Collections.Generic
Imports System.Globalization
Imports System.Text

Namespace TalvilioComm_V203

    ''' <summary>
    ''' Builds Modbus RTU request frames from the text arguments that STDComm.RWcomm receives, and
    ''' computes the CRC-16/Modbus (polynomial A001H reflected, initial value FFFFH, low byte sent
    ''' first). Public so that checks can compare frames byte for byte.
    ''' </summary>
    Public NotInheritable Class ModbusFrame

        Private Sub New()
        End Sub

        ''' <summary>
        ''' The request frame, CRC included, that RWcomm sends for these arguments.
        ''' stAdr: slave address, hex. Commod: function code, hex ("03", "04", "06", "10", "2B").
        ''' CommNo, Datanum: 16-bit hex numbers (start register, word count). Bytenum: 8-bit hex.
        ''' Commdata: hex text of data bytes ("" for 03, one word for 06, the words for 10, the
        ''' MEI bytes such as "0E0100" for 2B).
        ''' Payload: 03/04 = CommNo, Datanum; 06 = CommNo, Commdata (one word);
        ''' 10 = CommNo, Datanum, Bytenum, Commdata; 2B = Commdata (CommNo ignored);
        ''' any other code = CommNo, Commdata.
        ''' Throws ArgumentException for an argument that is missing or not hex of the right size.
        ''' </summary>
        Public Shared Function Request(stAdr As String, Commod As String, CommNo As String, Commdata As String,
                                       Datanum As String, Bytenum As String) As Byte()
            Dim frame As New List(Of Byte)(16)
            frame.Add(CByte(ParseHex(stAdr, 2, "stAdr")))
            Dim fn As Integer = ParseHex(Commod, 2, "Commod")
            frame.Add(CByte(fn))
            Select Case fn
                Case &H3, &H4
                    AddWord(frame, CommNo, "CommNo")
                    AddWord(frame, Datanum, "Datanum")
                Case &H6
                    AddWord(frame, CommNo, "CommNo")
                    AddWord(frame, Commdata, "Commdata")
                Case &H10
                    AddWord(frame, CommNo, "CommNo")
                    AddWord(frame, Datanum, "Datanum")
                    frame.Add(CByte(ParseHex(Bytenum, 2, "Bytenum")))
                    If Commdata Is Nothing OrElse Commdata.Trim().Length Mod 4 <> 0 Then
                        Throw New ArgumentException("Commdata must be data words, 4 hex digits each.", NameOf(Commdata))
                    End If
                    AddBytes(frame, Commdata, "Commdata")
                Case &H2B
                    AddBytes(frame, Commdata, "Commdata")
                Case Else
                    AddWord(frame, CommNo, "CommNo")
                    AddBytes(frame, Commdata, "Commdata")
            End Select
            AppendCrc(frame)
            Return frame.ToArray()
        End Function

        ''' <summary>CRC-16/Modbus of the first count bytes of data.</summary>
        Public Shared Function Crc16(data As Byte(), count As Integer) As Integer
            Dim crc As Integer = &HFFFF
            For i As Integer = 0 To count - 1
                crc = crc Xor data(i)
                For bit As Integer = 1 To 8
                    If (crc And 1) <> 0 Then
                        crc = (crc >> 1) Xor &HA001
                    Else
                        crc >>= 1
                    End If
                Next
            Next
            Return crc
        End Function

        ''' <summary>Uppercase hex text, 2 digits per byte, no separators ("" for no bytes).</summary>
        Public Shared Function ToHex(data As Byte()) As String
            Dim sb As New StringBuilder(data.Length * 2)
            For Each b As Byte In data
                sb.Append(b.ToString("X2", CultureInfo.InvariantCulture))
            Next
            Return sb.ToString()
        End Function

        ''' <summary>True when frame is at least 4 bytes long and its last two bytes are its CRC.</summary>
        Friend Shared Function CrcOk(frame As Byte()) As Boolean
            If frame Is Nothing OrElse frame.Length < 4 Then Return False
            Dim crc As Integer = Crc16(frame, frame.Length - 2)
            Return frame(frame.Length - 2) = (crc And &HFF) AndAlso frame(frame.Length - 1) = (crc >> 8)
        End Function

        ''' <summary>Appends the CRC, low byte first.</summary>
        Friend Shared Sub AppendCrc(frame As List(Of Byte))
            Dim crc As Integer = Crc16(frame.ToArray(), frame.Count)
            frame.Add(CByte(crc And &HFF))
            frame.Add(CByte(crc >> 8))
        End Sub

        Private Shared Sub AddWord(frame As List(Of Byte), text As String, name As String)
            Dim value As Integer = ParseHex(text, 4, name)
            frame.Add(CByte(value >> 8))
            frame.Add(CByte(value And &HFF))
        End Sub

        Private Shared Sub AddBytes(frame As List(Of Byte), text As String, name As String)
            Dim t As String = If(text, "").Trim()
            If t.Length Mod 2 <> 0 Then
                Throw New ArgumentException(name & " must have an even number of hex digits: """ & text & """.", name)
            End If
            For i As Integer = 0 To t.Length - 2 Step 2
                frame.Add(CByte(ParseHex(t.Substring(i, 2), 2, name)))
            Next
        End Sub

        ''' <summary>Parses 1 to maxDigits hex digits.</summary>
        Private Shared Function ParseHex(text As String, maxDigits As Integer, name As String) As Integer
            Dim t As String = If(text, "").Trim()
            Dim value As Integer
            If t.Length = 0 OrElse t.Length > maxDigits OrElse
               Not Integer.TryParse(t, NumberStyles.AllowHexSpecifier, CultureInfo.InvariantCulture, value) Then
                Throw New ArgumentException(name & " must be 1 to " & maxDigits & " hex digits: """ & text & """.", name)
            End If
            Return value
        End Function

    End Class

End Namespace
