''' <summary>
''' Lets the user edit eight single-character codes, shown as two rows of four text boxes, and store
''' them in setdata slots 112–119. ViewMode_Load fills the boxes from Multi_Text and wires the
''' handlers. Text_TextChanged checks each entry through MakeData and CheckASCIICode and moves focus
''' forward. Text_KeyDown handles arrow and Backspace movement and empties a box before a new
''' character is typed. While the form is open it follows MainDisp.Upload_Event, decoding readdata
''' 112–119 into Multi_Text and the boxes. Only Button1 attaches ViewMode_FormClosing, which encodes
''' the boxes back into setdata and calls MainDisp.Multi_Check; Multi_Text(k) and slot 112 + k
''' always refer to the same box.
''' </summary>
Public Class ViewMode
    ''' <summary>
    ''' One row of boxes, indexed by column from left to right.
    ''' </summary>
    Structure tbView
        Dim Data() As TextBox
        ''' <summary>
        ''' ReDim Data(num) gives num + 1 elements, indices 0 to num, so New tbView(3) would hold
        ''' four boxes; ViewMode_Load fills Data with an array initializer instead.
        ''' </summary>
        Sub New(num As Integer)
            ReDim Data(num)
        End Sub
    End Structure


    ''' <summary>
    ''' Row 0 holds the tbUp boxes and row 1 the tbDown boxes. The column index runs opposite to the
    ''' digit in the control name: column c is tbUp(3 - c). Every loop in the form assumes exactly 2
    ''' rows of 4 columns.
    ''' </summary>
    Public tbBox() As ViewMode.tbView

    'エディット　フォーカスが外れた場合に実行されるイベント
    Private Sub Text_LostFocus(sender As Object, e As System.EventArgs)
        Dim column, rows As Integer

        For rows = 0 To 1
            For column = 0 To 3
                If tbBox(rows).Data(column).Focused = True Then
                    Exit For
                End If
            Next
        Next

    End Sub

    'エディット変更時に実行されるイベント
    Private Sub Text_TextChanged(sender As Object, e As System.EventArgs)
        Dim column, rows As Integer
        For rows = 0 To 1
            For column = 0 To 3
                ' The sending box is found by reference, which gives its row and column for the
                ' focus moves below.
                If tbBox(rows).Data(column) Is sender Then
                    ' MakeData returning False means the character has no code; the box is emptied
                    ' so only encodable text stays.
                    If MakeData(rows, column) = False Then
                        Select Case rows
                            Case 1
                                ' The handler is detached while the text is cleared so the clear
                                ' does not re-enter this method; the empty text would otherwise be
                                ' checked again.
                                RemoveHandler tbBox(rows).Data(column).TextChanged, AddressOf Text_TextChanged
                                tbBox(rows).Data(column).Text = ""
                                AddHandler tbBox(rows).Data(column).TextChanged, AddressOf Text_TextChanged
                            Case Else
                                RemoveHandler tbBox(rows).Data(column).TextChanged, AddressOf Text_TextChanged
                                tbBox(rows).Data(column).Text = ""
                                AddHandler tbBox(rows).Data(column).TextChanged, AddressOf Text_TextChanged
                        End Select
                        Return
                    Else
                        Select Case rows
                            Case 1
                                ' A filled box passes focus to the next box to the right and
                                ' selects its text, so the next keystroke replaces it. Emptying a
                                ' box leaves focus where it is.
                                If tbBox(rows).Data(column).Text <> "" And column < 3 Then
                                    tbBox(rows).Data(column + 1).Focus()
                                    tbBox(rows).Data(column + 1).SelectAll()
                                    Return
                                End If
                                ' Filling the last lower box, column 3, sends focus to the OK
                                ' button.
                                If tbBox(rows).Data(column).Text <> "" Then
                                    Button1.Focus()
                                    Return
                                End If
                                Return
                            Case Else
                                If tbBox(rows).Data(column).Text <> "" And column < 3 Then
                                    tbBox(rows).Data(column + 1).Focus()
                                    tbBox(rows).Data(column + 1).SelectAll()
                                ElseIf tbBox(rows).Data(column).Text <> "" And column = 3 Then
                                    tbBox(rows + 1).Data(0).Focus()
                                    tbBox(rows + 1).Data(0).SelectAll()
                                End If
                                Return
                        End Select
                    End If
                End If
            Next
        Next
    End Sub

    Private Sub Text_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs)
        Dim column, rows As Integer
        For rows = 0 To 1
            For column = 0 To 3
                If tbBox(rows).Data(column) Is sender Then
                    ' Each branch moves focus only when the caret is at the edge of the box, or
                    ' the box is empty. Otherwise it returns and leaves the key to the text box.
                    Select Case (e.KeyCode)
                        Case Keys.Left
                            Select Case rows
                                Case 0
                                    If column <> 0 Then
                                        ' A caret at position 0 means Left would leave the box, so
                                        ' focus goes to the box on the left.
                                        If tbBox(rows).Data(column).SelectionStart = 0 Then
                                            tbBox(rows).Data(column - 1).Focus()
                                            tbBox(rows).Data(column - 1).SelectAll()
                                            Return
                                        Else
                                            Return
                                        End If
                                    Else
                                        Return
                                    End If
                                Case Else
                                    If column <> 0 Then
                                        If tbBox(rows).Data(column).SelectionStart = 0 Then
                                            tbBox(rows).Data(column - 1).Focus()
                                            tbBox(rows).Data(column - 1).SelectAll()
                                            Return
                                        Else
                                            Return
                                        End If
                                    Else
                                        ' Left from the lower row's first box wraps to the upper
                                        ' row's last box, column 3.
                                        If tbBox(rows).Data(column).SelectionStart = 0 Then
                                            tbBox(rows - 1).Data(3).Focus()
                                            tbBox(rows - 1).Data(3).SelectAll()
                                            Return
                                        Else
                                            Return
                                        End If
                                    End If
                            End Select
                        Case Keys.Right
                            Select Case rows
                                Case 1
                                    If column <> 3 Then
                                        ' Boxes hold one character, so SelectionStart = 1 means
                                        ' the caret is past it. For example, with "A" typed and
                                        ' the caret at the end, Right moves on.
                                        If tbBox(rows).Data(column).SelectionStart = 1 Or tbBox(rows).Data(column).Text = "" Then
                                            tbBox(rows).Data(column + 1).Focus()
                                            tbBox(rows).Data(column + 1).SelectAll()
                                            Return
                                        Else
                                            Return
                                        End If
                                    Else
                                        ' From the last lower box, Right goes to the OK button
                                        ' whatever the caret position.
                                        Button1.Focus()
                                        Return
                                    End If
                                Case Else
                                    If column <> 3 Then
                                        If tbBox(rows).Data(column).SelectionStart = 1 Or tbBox(rows).Data(column).Text = "" Then
                                            tbBox(rows).Data(column + 1).Focus()
                                            tbBox(rows).Data(column + 1).SelectAll()
                                            Return
                                        Else
                                            Return
                                        End If
                                    Else
                                        ' Right from the upper row's last box wraps to the lower
                                        ' row's first box.
                                        If tbBox(rows).Data(column).SelectionStart = 1 Or tbBox(rows).Data(column).Text = "" Then
                                            tbBox(rows + 1).Data(0).Focus()
                                            tbBox(rows + 1).Data(0).SelectAll()
                                            Return
                                        Else
                                            Return
                                        End If
                                    End If
                            End Select
                        Case Keys.Back
                            Select Case rows
                                Case 0
                                    If column <> 0 Then
                                        ' Backspace moves back only from an empty box with the
                                        ' caret at 0, so it never crosses boxes while deleting a
                                        ' character.
                                        If tbBox(rows).Data(column).SelectionStart = 0 And tbBox(rows).Data(column).Text = "" Then
                                            tbBox(rows).Data(column - 1).Focus()
                                            tbBox(rows).Data(column - 1).SelectAll()
                                            Return
                                        Else
                                            Return
                                        End If
                                    Else
                                        Return
                                    End If
                                Case Else
                                    If column <> 0 Then
                                        ' In the lower row, columns 1 to 3 check only that the box
                                        ' is empty, not the caret position.
                                        If tbBox(rows).Data(column).Text = "" Then
                                            tbBox(rows).Data(column - 1).Focus()
                                            tbBox(rows).Data(column - 1).SelectAll()
                                            Return
                                        Else
                                            Return
                                        End If
                                    Else
                                        ' Backspace from the lower row's first box wraps to the
                                        ' upper row's last box.
                                        If tbBox(rows).Data(column).SelectionStart = 0 And tbBox(rows).Data(column).Text = "" Then
                                            tbBox(rows - 1).Data(3).Focus()
                                            tbBox(rows - 1).Data(3).SelectAll()
                                            Return
                                        Else
                                            Return
                                        End If
                                    End If
                            End Select
                        Case Else
                                ' Clearing on the key press happens before the character is inserted.
                                If e.KeyCode >= Keys.A And e.KeyCode <= Keys.Z Then
                                    ' Emptying the box raises Text_TextChanged with "", which
                                    ' passes MakeData and moves nothing. The typed character then
                                    ' raises it again, which validates it and advances focus.
                                    tbBox(rows).Data(column).Text = ""
                                End If
                                If e.KeyCode >= Keys.D0 And e.KeyCode <= Keys.D9 Then
                                    tbBox(rows).Data(column).Text = ""
                                End If
                                If e.KeyCode >= Keys.NumPad0 And e.KeyCode <= Keys.NumPad9 Then
                                    tbBox(rows).Data(column).Text = ""
                                End If
                                ' These are the keys for the space, "-", "/" and "." characters
                                ' that CheckASCIICode accepts, on both the main keyboard and the
                                ' numeric pad.
                                If e.KeyCode = Keys.Space Or e.KeyCode = Keys.Subtract Or e.KeyCode = Keys.Divide Or e.KeyCode = Keys.OemMinus Or e.KeyCode = Keys.OemPeriod Or e.KeyCode = Keys.Decimal Or e.KeyCode = Keys.OemQuestion Then
                                    tbBox(rows).Data(column).Text = ""
                                End If
                    End Select
                    ' Each sender matches exactly one box, so the search stops once it is handled.
                    Return
                End If
            Next
        Next
    End Sub


    ''' <summary>
    ''' Returns False only for text that CheckASCIICode rejects (code -1), after showing msgbox050.
    ''' Lowercase letters are rewritten in uppercase, and digits, symbols, space and empty text pass
    ''' unchanged.
    ''' </summary>
    Private Function MakeData(ByVal rows As Integer, ByVal column As Integer) As Boolean
        Dim cha As Integer

        cha = CheckASCIICode(tbBox(rows).Data(column).Text)
        If cha <= 25 And cha <> -1 Then
            If tbBox(rows).Data(column).Text >= "a" And tbBox(rows).Data(column).Text <= "z" Then
                ' The handler is detached so the uppercase rewrite does not re-enter
                ' Text_TextChanged. For example, "b" gives Asc 98, and 98 - 97 + 65 = 66 is "B".
                RemoveHandler tbBox(rows).Data(column).TextChanged, AddressOf Text_TextChanged
                cha = Asc(tbBox(rows).Data(column).Text.Chars(0))
                tbBox(rows).Data(column).Text = Chr(cha - 97 + Asc("A"))
                AddHandler tbBox(rows).Data(column).TextChanged, AddressOf Text_TextChanged
            End If
        ElseIf cha = -1 Then
            MessageBox.Show(My.Resources.msgbox050)

            Return False
        End If

        Return True
    End Function
    ''' <summary>
    ''' Maps one character to the code stored in setdata: A–Z or a–z to 0–25, 0–9 to 26–35, "/" to
    ''' 36, "-" to 37, "." to 38, space or empty text to 39, and anything else to -1. For example,
    ''' "Q" gives 81 - 65 = 16, and "7" gives 55 - 48 + 26 = 33.
    ''' </summary>
    Private Function CheckASCIICode(ByVal text As String) As Integer
        Dim num As Integer = 0

        If text >= "A" And text <= "Z" Then
            num = Asc(text.Chars(0)) - Asc("A")
        ElseIf text >= "a" And text <= "z" Then
            num = Asc(text.Chars(0)) - Asc("a")
        ElseIf text >= "0" And text <= "9" Then
            num = Asc(text.Chars(0)) - Asc("0") + 26
        ElseIf text = "/" Then
            num = 36
        ElseIf text = "-" Then
            num = 37
        ElseIf text = "." Then
            num = 38
        ElseIf text = " " Or text = Nothing Then
            num = 39
        Else
            num = -1
        End If
        Return num
    End Function

    ''' <summary>
    ''' Builds tbBox, column 0 the leftmost box, shows Multi_Text in the boxes the way
    ''' ViewChangeUpload does (upper box N = Multi_Text(N), lower box N = Multi_Text(N + 4)), then
    ''' attaches the box handlers and follows MainDisp.Upload_Event.
    ''' </summary>
    Private Sub ViewMode_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        ' The controls are listed from digit 3 down to 0 so that column 0 is the leftmost box.
        tbBox = {New tbView With {.Data = {tbUp3, tbUp2, tbUp1, tbUp0}}, New tbView With {.Data = {tbDown3, tbDown2, tbDown1, tbDown0}}}
        For rows As Integer = 0 To 1
            For column As Integer = 0 To 3
                ' For example, row 1, column 2 is tbDown1 and reads Multi_Text(1 * 4 + 3 - 2) =
                ' Multi_Text(5).
                tbBox(rows).Data(column).Text = Multi_Text(rows * 4 + 3 - column)
                ' The handlers are attached after the text is set, so the initial fill does not
                ' run validation or move focus.
                AddHandler tbBox(rows).Data(column).TextChanged, AddressOf Text_TextChanged
                AddHandler tbBox(rows).Data(column).KeyDown, AddressOf Text_KeyDown
                AddHandler tbBox(rows).Data(column).LostFocus, AddressOf Text_LostFocus
            Next
        Next
        AddHandler MainDisp.Upload_Event, AddressOf Me.ViewChangeUpload
    End Sub

    ''' <summary>
    ''' OK: ViewMode_FormClosing writes the boxes back as the window closes; closing otherwise
    ''' changes nothing.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        ' Because the handler is added just before Close, the write-back runs only for this
        ' button. Other ways of closing the form never raise it.
        AddHandler Me.FormClosing, AddressOf ViewMode_FormClosing
        Me.Close()
    End Sub

    Private Sub ViewMode_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs)
        Dim NO As Integer
        Dim column, rows As Short


        For rows = 0 To 1
            For column = 0 To 3
                ' The boxes are checked in order. The first code of -1 cancels the close, and
                ' boxes already checked before it have been stored in setdata.
                NO = CheckASCIICode(tbBox(rows).Data(column).Text)
                If NO = -1 Then
                    e.Cancel = True
                    Return
                Else
                    ' Row 0, column c goes to setdata(115 - c), and row 1 to setdata(119 - c). For
                    ' example, tbUp3 (row 0, column 0) goes to 115, and tbDown0 (row 1, column 3)
                    ' goes to 116.
                    Select Case column
                        Case 0
                            If rows = 0 Then
                                setdata(115) = NO
                            Else
                                setdata(119) = NO
                            End If
                        Case 1
                            If rows = 0 Then
                                setdata(114) = NO
                            Else
                                setdata(118) = NO
                            End If
                        Case 2
                            If rows = 0 Then
                                setdata(113) = NO
                            Else
                                setdata(117) = NO
                            End If
                        Case Else
                            If rows = 0 Then
                                setdata(112) = NO
                            Else
                                setdata(116) = NO
                            End If
                    End Select
                End If
            Next
        Next

        ' Once stored, the form stops following uploads, and MainDisp.Multi_Check runs on the new
        ' setdata values.
        RemoveHandler MainDisp.Upload_Event, AddressOf Me.ViewChangeUpload
        MainDisp.Multi_Check()
    End Sub

    ''' <summary>
    ''' Decodes readdata slots 112 to 119 into Multi_Text(0) to Multi_Text(7), using the inverse of
    ''' CheckASCIICode, and then shows them in the boxes.
    ''' </summary>
    Private Sub ViewChangeUpload(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim NO, i As Short

        i = 0
        For NO = 112 To 119
            ' Codes up to 25 become letters, 26 to 35 digits, and 36 to 39 "/", "-", "." and
            ' space. For example, 30 gives &H30 + 30 - 26, which is "4". A code above 39 leaves
            ' that Multi_Text entry unchanged.
            If readdata(NO) <= &H19 Then
                Multi_Text(i) = Convert.ToChar(&H41 + readdata(NO))
            ElseIf readdata(NO) <= 35 Then
                Multi_Text(i) = Convert.ToChar(&H30 + readdata(NO) - 26)
            ElseIf readdata(NO) <= &H24 Then
                Multi_Text(i) = "/"
            ElseIf readdata(NO) <= &H25 Then
                Multi_Text(i) = "-"
            ElseIf readdata(NO) <= &H26 Then
                Multi_Text(i) = "."
            ElseIf readdata(NO) <= &H27 Then
                Multi_Text(i) = " "
            End If
            i += 1
        Next

        ' Each assignment below raises Text_TextChanged, since ViewMode_Load attached it, so the
        ' values are checked by MakeData as they are shown.
        For i = 0 To 1
            For column As Integer = 0 To 3
                Select Case column
                    Case 0
                        If i = 0 Then
                            tbUp0.Text = Multi_Text(0)
                        Else
                            tbDown0.Text = Multi_Text(0 + 4)
                        End If
                    Case 1
                        If i = 0 Then
                            tbUp1.Text = Multi_Text(1)
                        Else
                            tbDown1.Text = Multi_Text(1 + 4)
                        End If
                    Case 2
                        If i = 0 Then
                            tbUp2.Text = Multi_Text(2)
                        Else
                            tbDown2.Text = Multi_Text(2 + 4)
                        End If
                    Case Else
                        If i = 0 Then
                            tbUp3.Text = Multi_Text(3)
                        Else
                            tbDown3.Text = Multi_Text(3 + 4)
                        End If
                End Select
            Next
        Next

    End Sub
End Class
