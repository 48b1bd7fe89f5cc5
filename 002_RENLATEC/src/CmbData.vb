' Loads a Shift_JIS comma-separated file from the application folder into groups of
' English/Japanese item pairs, each group stored as one array in ComboItem. The constructor clears
' the list and calls DataRead, which skips a header line, buffers each line's number, English and
' Japanese fields, and stores the buffer as a new group whenever a line's number differs from the
' count of groups already stored.
Option Explicit On

Imports System.Text


Public Class CmbData
    Public Structure ComboData
        Dim EN_Data As String
        Dim JP_Data As String
        Dim Cmb_No As Integer
    End Structure

    Public ComboItem As New List(Of ComboData())

    Public Sub New()

        ComboItem.Clear()

        Dim FilePath As String = My.Application.Info.DirectoryPath
        FilePath &= "\ComboData.dt"
        DataRead(FilePath)

    End Sub

    Private Function DataRead(ByVal FileName As String) As Boolean
        Dim fs As System.IO.StreamReader = Nothing
        Try

            ' Buffer for the current group; indices 0 to 100 fit, so a 102nd item in one group
            ' throws and ends the read with False.
            Dim Item(100) As ComboData
            Dim ItemSub As ComboData()
            Dim CntMax As Integer = 0
            Dim CODE_JP As String = ""
            Dim CODE_EN As String = ""
            Dim CODE_NO As Integer = 0
            Dim FieldText As String = ""
            Dim CNT_NO As Integer = 0

            fs = New System.IO.StreamReader(FileName, System.Text.Encoding.GetEncoding("shift_jis"))

            Dim SBuf As String
            Dim i As Integer = 0

            ' The first line is read and discarded as a header.
            SBuf = fs.ReadLine


            Do

                SBuf = fs.ReadLine

                ' End of file (Nothing) or a blank line stores the last group and ends the read.
                If SBuf = vbNullString Then

                    ReDim ItemSub(CntMax)

                    For j As Integer = 0 To (CntMax - 1)
                        ItemSub(j) = Item(j)
                    Next

                    ComboItem.Add(ItemSub)

                    fs.Close()

                    Return True

                End If

                For c As Integer = 0 To SBuf.Length - 1

                    Dim Code As Char = SBuf.Chars(c)

                    ' A field is stored only when a comma follows it, so each line needs a comma
                    ' after its third field; fields past the third are ignored.
                    If Code = "," Then

                        Select Case CNT_NO
                            Case 0
                                CODE_NO = Integer.Parse(FieldText)

                            Case 1
                                CODE_EN = FieldText

                            Case 2
                                CODE_JP = FieldText

                        End Select

                        FieldText = ""
                        CNT_NO += 1


                    Else

                        FieldText &= Code

                    End If

                Next

                ' Lines must be grouped by number from 0: the first line numbered 1 finds 0 groups
                ' stored, so the buffered group-0 items are stored and the buffer restarts.
                If ComboItem.Count <> CODE_NO Then

                    ReDim ItemSub(CntMax)

                    For j As Integer = 0 To (CntMax - 1)
                        ItemSub(j) = Item(j)
                    Next
                    ComboItem.Add(ItemSub)

                    CntMax = 0

                End If

                Dim ComD As ComboData

                ComD.Cmb_No = CODE_NO
                ComD.EN_Data = CODE_EN
                ComD.JP_Data = CODE_JP

                Item(CntMax) = ComD

                CntMax += 1
                CNT_NO = 0
            Loop

        Catch ex As Exception

            ' A missing file, unparsable number or buffer overflow lands here; the constructor
            ' ignores the result, keeping groups already added.
            If fs IsNot Nothing Then fs.Close()
            Return False

        End Try

    End Function

End Class
