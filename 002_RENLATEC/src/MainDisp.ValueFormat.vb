' Turns a raw Short reading into display text in Header.Data_Set by placing a decimal point
' according to the item being shown. Set_Value maps the item name to a number of decimal places.
' For some items that choice also depends on the model in Header.Input_Name or on modelName, and
' the count is read from Header.DP_Point or fixed in code. Set_Value passes the value's text
' length, that count and the value to Set_Value2, or to Set_Value3 for one item. Set_Value2 copies
' the value's characters into Header.msg4 and rebuilds them with a point and any leading zeros
' needed. Header.msg4 must therefore hold at least six entries, because a negative five-digit
' value has six characters.
Option Strict On

Partial Public Class MainDisp
    Inherits Form

    ''' <summary>
    ''' Picks the decimal places for itemName and writes the formatted value into
    ''' Header.Data_Set. Items that match no Case are shown as value unchanged.
    ''' </summary>
    Public Sub Set_Value(ByVal modelName As String, ByVal itemName As String, ByVal value As Short)
        Dim Figure As Short
        Dim Point As Short
        ' Figure counts every character of the value's text, the minus sign included, so -123
        ' gives 4. Set_Value2 needs this to equal the text length exactly.
        Figure = CShort(value.ToString.Length)
        ' Select Case tests the Cases from the top and runs only the first match, so if two
        ' resource strings held equal text, the earlier Case would decide the decimal places.
        Select Case itemName
            Case My.Resources.Item_000, My.Resources.Item_001, My.Resources.Item_002, My.Resources.Item_003, _
                My.Resources.Item_004, My.Resources.Item_005       '流量流積P1,分				
                ' With DP_Point(0) set to 1, a value of 250 is shown as "25.0".
                Point = Header.DP_Point(0)
                Call Set_Value2(Figure, Point, value)
            Case My.Resources.Item_006, My.Resources.Item_007, My.Resources.Item_008       '流量流積流量(桁数), IN01(Q1)
                Point = Header.DP_Point(0)
                Call Set_Value2(Figure, Point, value)
            Case My.Resources.Item_009, My.Resources.Item_010, My.Resources.Item_011       '流量流積流量(桁数), IN02(Q2)
                Point = Header.DP_Point(0)
                Call Set_Value2(Figure, Point, value)
            Case My.Resources.Item_012, My.Resources.Item_013, My.Resources.Item_014       '流量流積流量(桁数), IN03(Q3)
                Point = Header.DP_Point(0)
                Call Set_Value2(Figure, Point, value)
            Case My.Resources.Item_015, My.Resources.Item_016, My.Resources.Item_017       '流量流積流量(桁数), IN04(Q4)
                Point = Header.DP_Point(0)
                Call Set_Value2(Figure, Point, value)
            ' These are range tests on strings, so any itemName that sorts between the two bounds
            ' under the module's string comparison setting also lands here.
            Case My.Resources.Item_018 To My.Resources.Item_019, My.Resources.Item_020 To My.Resources.Item_021
                Point = Header.DP_Point(0)
                Call Set_Value2(Figure, Point, value)
            Case My.Resources.Item_022       '流量流積流積(Sum)		
                ' This choice uses Header.Input_Name rather than the modelName parameter. The two
                ' listed models always get one decimal place, whatever DP_Point holds.
                Select Case Header.Input_Name
                    Case My.Resources.Model_Check01, My.Resources.Model_Check02       '使用機種:YSLV,YSLT
                        Point = 1
                    Case Else
                        Point = Header.DP_Point(0)
                End Select
                Call Set_Value2(Figure, Point, value)
            Case My.Resources.Item_023       '流量流積流積(S1)		
                Select Case Header.Input_Name
                    Case My.Resources.Model_Check01, My.Resources.Model_Check02       '使用機種:YSLV,YSLT
                        Point = 1
                    Case Else
                        ' Only modelName "SGZ" takes DP_Point(2) here; every other source uses
                        ' DP_Point(0).
                        If modelName = "SGZ" Then
                            Point = Header.DP_Point(2)
                        Else
                            Point = Header.DP_Point(0)
                        End If
                End Select
                Call Set_Value2(Figure, Point, value)
            Case My.Resources.Item_024, My.Resources.Item_025       '流量流積流積(S2)		
                ' Item_024/025 share DP_Point(1) with Item_030/031, and Item_026/027 share
                ' DP_Point(3) with Item_032/033, so changing one of those settings moves the point
                ' for both pairs.
                Point = Header.DP_Point(1)
                Call Set_Value2(Figure, Point, value)
            Case My.Resources.Item_026, My.Resources.Item_027       '流量流積流積(S3)		
                Point = Header.DP_Point(3)
                Call Set_Value2(Figure, Point, value)
            Case My.Resources.Item_028, My.Resources.Item_029       '流量流積流積(S4)		
                Point = Header.DP_Point(4)
                Call Set_Value2(Figure, Point, value)
            Case My.Resources.Item_030, My.Resources.Item_031       '流量流積流積(D2)		
                Point = Header.DP_Point(1)
                Call Set_Value2(Figure, Point, value)
            Case My.Resources.Item_032, My.Resources.Item_033       '流量流積流積(D4)		
                Point = Header.DP_Point(3)
                Call Set_Value2(Figure, Point, value)
            Case My.Resources.Item_034, My.Resources.Item_035, My.Resources.Item_036, My.Resources.Item_037, _
                My.Resources.Item_038, My.Resources.Item_039, My.Resources.Item_040, My.Resources.Item_041, _
                My.Resources.Item_042, My.Resources.Item_043, My.Resources.Item_044, My.Resources.Item_045, _
                My.Resources.Item_046       '流量流向DI, Q1~4, A1~8		
                ' These items use a fixed single place whatever DP_Point holds, so 75 is shown as
                ' "7.5".
                Point = 1
                Call Set_Value2(Figure, Point, value)
            Case My.Resources.Item_047       '流量流向流れ向き		
                Point = 2
                ' Only this item goes to Set_Value3, which splits the value by 60 instead of
                ' placing a decimal point, so 125 is shown as "02.05".
                Call Set_Value3(Figure, Point, value)
            Case My.Resources.Item_048, My.Resources.Item_049       '流量流向流速(Vout),流速(Vin)		
                Point = 2
                Call Set_Value2(Figure, Point, value)
            Case My.Resources.Item_050, My.Resources.Item_051       '流量流向流れ方向偏位		
                ' Three fixed places turn 1234 into "1.234".
                Point = 3
                Call Set_Value2(Figure, Point, value)
            Case My.Resources.Item_052, My.Resources.Item_053, My.Resources.Item_054, My.Resources.Item_055, _
                My.Resources.Item_056, My.Resources.Item_057, My.Resources.Item_058, My.Resources.Item_059, _
                My.Resources.Item_060, My.Resources.Item_061, My.Resources.Item_062, My.Resources.Item_063, _
                My.Resources.Item_064, My.Resources.Item_065, My.Resources.Item_066, My.Resources.Item_067, _
                My.Resources.Item_068, My.Resources.Item_069, My.Resources.Item_070, My.Resources.Item_071, _
                My.Resources.Item_072, My.Resources.Item_073, My.Resources.Item_074, My.Resources.Item_075, _
                My.Resources.Item_076       '流量流量警報01~25		
                Point = Header.DP_Point(0)
                Call Set_Value2(Figure, Point, value)
            Case My.Resources.Item_077, My.Resources.Item_078, My.Resources.Item_079, My.Resources.Item_080, _
                My.Resources.Item_081, My.Resources.Item_082, My.Resources.Item_083, My.Resources.Item_084, _
                My.Resources.Item_085, My.Resources.Item_086, My.Resources.Item_087, My.Resources.Item_088, _
                My.Resources.Item_089, My.Resources.Item_090, My.Resources.Item_091, My.Resources.Item_092, _
                My.Resources.Item_093, My.Resources.Item_094, My.Resources.Item_095, My.Resources.Item_096, _
                My.Resources.Item_097, My.Resources.Item_098, My.Resources.Item_099, My.Resources.Item_100, _
                My.Resources.Item_101       '流量流況警報01~25
                Point = 1
                Call Set_Value2(Figure, Point, value)
            Case My.Resources.Item_102, My.Resources.Item_103       '流量流況速度(Vout),速度(Vin),
                ' DP_Point(2) is the same slot the "SGZ" source uses for Item_023.
                Point = Header.DP_Point(2)
                Call Set_Value2(Figure, Point, value)
            Case Else
                ' No decimal point is inserted here, so -42 is shown as "-42".
                Header.Data_Set = CStr(value)
        End Select
    End Sub

    ''' <summary>
    ''' i must equal the length of k's text, because the loop reads Keta(0) through Keta(i-1) and a
    ''' larger i throws IndexOutOfRangeException. j is the number of decimal places: only 1 to 3
    ''' insert a point, and any other j falls back to k's plain text.
    ''' </summary>
    Public Sub Set_Value2(ByVal i As Short, ByVal j As Short, ByVal k As Short)
        Dim Keta As Char() = k.ToString.ToCharArray
        Dim l As Short
        Header.Data_Set = vbNullString
        ' Copies each character into Header.msg4 slots 0 to i-1 and echoes it to the console.
        ' Slots from i upward keep their earlier contents, but no branch below reads past slot
        ' i-1.
        For l = 0 To CShort(i - 1)
            Console.WriteLine(Keta(l))
            Header.msg4(l) = CStr(Keta(l))
        Next
        Select Case i
            Case 2
                ' Two characters starting with a minus sign are a sign and one digit, so zeros are
                ' padded in front of the digit: -5 gives "-0.5" for j=1 and "-0.005" for j=3.
                If Header.msg4(0) = "-" Then

                    Select Case j
                        Case 1
                            Header.Data_Set = Header.msg4(0) & "0" & "." & Header.msg4(1)
                        Case 2
                            Header.Data_Set = Header.msg4(0) & "0" & "." & "0" & Header.msg4(1)
                        Case 3
                            Header.Data_Set = Header.msg4(0) & "0" & "." & "0" & "0" & Header.msg4(1)
                        Case Else
                            Header.Data_Set = k.ToString
                    End Select
                    ' Exit Select leaves the outer Select Case i, so the unsigned formatting below
                    ' cannot overwrite the negative result just built.
                    Exit Select
                End If

                ' Two digits give 12 as "1.2" for j=1, "0.12" for j=2 and "0.012" for j=3.
                Select Case j
                    Case 1
                        Header.Data_Set = Header.msg4(0) & "." & Header.msg4(1)
                    Case 2
                        Header.Data_Set = "0." & Header.msg4(0) & Header.msg4(1)
                    Case 3
                        Header.Data_Set = "0.0" & Header.msg4(0) & Header.msg4(1)
                    Case Else
                        Header.Data_Set = k.ToString
                End Select
            Case 3
                ' A sign and two digits give -12 as "-1.2" for j=1, "-0.12" for j=2 and "-0.012"
                ' for j=3.
                If Header.msg4(0) = "-" Then
                    Select Case j
                        Case 1
                            Header.Data_Set = Header.msg4(0) & Header.msg4(1) & "." & Header.msg4(2)
                        Case 2
                            Header.Data_Set = Header.msg4(0) & "0" & "." & Header.msg4(1) & Header.msg4(2)
                        Case 3
                            Header.Data_Set = Header.msg4(0) & "0" & "." & "0" & Header.msg4(1) & Header.msg4(2)
                        Case Else
                            Header.Data_Set = k.ToString
                    End Select
                Else
                    ' Three digits give 123 as "12.3" for j=1, "1.23" for j=2 and "0.123" for j=3.
                    Select Case j
                        Case 1
                            Header.Data_Set = Header.msg4(0) & Header.msg4(1) & "." & Header.msg4(2)
                        Case 2
                            Header.Data_Set = Header.msg4(0) & "." & Header.msg4(1) & Header.msg4(2)
                        Case 3
                            Header.Data_Set = "0." & Header.msg4(0) & Header.msg4(1) & Header.msg4(2)
                        Case Else
                            Header.Data_Set = k.ToString
                    End Select
                End If
            Case 4
                ' A sign and three digits give -123 as "-1.23" for j=2 and "-0.123" for j=3. The
                ' zero is added only when all three digits fall after the point.
                If Header.msg4(0) = "-" Then
                    Select Case j
                        Case 1
                            Header.Data_Set = Header.msg4(0) & Header.msg4(1) & Header.msg4(2) & "." & Header.msg4(3)
                        Case 2
                            Header.Data_Set = Header.msg4(0) & Header.msg4(1) & "." & Header.msg4(2) & Header.msg4(3)
                        Case 3
                            Header.Data_Set = Header.msg4(0) & "0." & Header.msg4(1) & Header.msg4(2) & Header.msg4(3)
                        Case Else
                            Header.Data_Set = k.ToString
                    End Select
                Else
                    ' Four digits give 1234 as "123.4" for j=1 and "1.234" for j=3.
                    Select Case j
                        Case 1
                            Header.Data_Set = Header.msg4(0) & Header.msg4(1) & Header.msg4(2) & "." & Header.msg4(3)
                        Case 2
                            Header.Data_Set = Header.msg4(0) & Header.msg4(1) & "." & Header.msg4(2) & Header.msg4(3)
                        Case 3
                            Header.Data_Set = Header.msg4(0) & "." & Header.msg4(1) & Header.msg4(2) & Header.msg4(3)
                        Case Else
                            Header.Data_Set = k.ToString
                    End Select
                End If
            Case 5
                ' Five characters always leave at least one digit before the point, even with a
                ' sign, so no padding or sign test is needed. -1234 with j=3 gives "-1.234", and
                ' 12345 with j=3 gives "12.345".
                Select Case j
                    Case 1
                        Header.Data_Set = Header.msg4(0) & Header.msg4(1) & Header.msg4(2) & Header.msg4(3) & "." & Header.msg4(4)
                    Case 2
                        Header.Data_Set = Header.msg4(0) & Header.msg4(1) & Header.msg4(2) & "." & Header.msg4(3) & Header.msg4(4)
                    Case 3
                        Header.Data_Set = Header.msg4(0) & Header.msg4(1) & "." & Header.msg4(2) & Header.msg4(3) & Header.msg4(4)
                    Case Else
                        Header.Data_Set = k.ToString
                End Select
            ' Six characters are a minus sign and five digits: -12345 with j=2 gives -123.45.
            Case 6
                Select Case j
                    Case 1
                        Header.Data_Set = Header.msg4(0) & Header.msg4(1) & Header.msg4(2) & Header.msg4(3) & Header.msg4(4) & "." & Header.msg4(5)
                    Case 2
                        Header.Data_Set = Header.msg4(0) & Header.msg4(1) & Header.msg4(2) & Header.msg4(3) & "." & Header.msg4(4) & Header.msg4(5)
                    Case 3
                        Header.Data_Set = Header.msg4(0) & Header.msg4(1) & Header.msg4(2) & "." & Header.msg4(3) & Header.msg4(4) & Header.msg4(5)
                    Case Else
                        Header.Data_Set = k.ToString
                End Select
            ' Only a single character reaches this branch, a digit from 0 to 9, since a negative
            ' one-digit value has two characters. For example, 7 with j=2 gives "0.07".
            Case Else
                Select Case j
                    Case 1
                        Header.Data_Set = "0." & k.ToString
                    Case 2
                        Header.Data_Set = "0.0" & k.ToString
                    Case 3
                        Header.Data_Set = "0.00" & k.ToString
                    Case Else
                        Header.Data_Set = k.ToString
                End Select
        End Select
    End Sub

    Public Sub Set_Value3(ByVal i As Short, ByVal j As Short, ByVal k As Short)
        Dim Keta As Short
        Dim temp_data3(2 - 1) As String
        ' Integer division by 60 gives the leading part, so 125 \ 60 = 2. One-digit results are
        ' padded to "02".
        temp_data3(0) = CStr(k \ 60)
        Keta = CShort(temp_data3(0).Length)

        If Keta = 1 Then
            temp_data3(0) = "0" & temp_data3(0)
        End If

        ' The remainder 125 Mod 60 = 5 is padded to "05", giving "02.05". Parts of three or more
        ' digits are neither padded nor cut, so 7200 gives "120.00".
        temp_data3(1) = CStr(k Mod 60)
        Keta = CShort(temp_data3(1).Length)
        If Keta = 1 Then
            temp_data3(1) = "0" & temp_data3(1)
        End If
        Header.Data_Set = temp_data3(0) & "." & temp_data3(1)
    End Sub


End Class
