' Builds, fills and checks the value cells of the command grids on the main form, using the
' command list held in LoadData. List-type commands get a combo cell whose entries are picked by
' the model, unit and range commands found in that list. Numeric commands are parsed, scaled by a
' decimal position from Point_Check, clamped to the command's limits and written back to both the
' command and the cell. Point_Check is shared by ViewDataSet, ViewLimitCreate and ViewDataCreate,
' so one rule decides how each value is scaled and formatted. AlarmCheck keeps per-group state in
' Alarm_Check_Flag and old_Alarm_Flag, which DataFileRead resets after each file load.
Imports System.IO.FileStream
Imports System.IO
Imports ComCommandCheck

Partial Public Class MainDisp
    Inherits System.Windows.Forms.Form

    '入力範囲の取得


    Private Sub MakeComboBox(ByVal x As Integer, ByVal command As ComCommand.CommandBox)
        ' A new combo cell is built on every call and swapped into the grid at the end, replacing
        ' whatever cell was there before.
        Dim dataCombo As DataGridViewComboBoxCell = New DataGridViewComboBoxCell
        dataCombo.ReadOnly = False
        Dim index As Integer

        '機種と入力レンジを取得する
        For index = 0 To LoadData.Command.Count - 1
            ' Leaves index at the first command equal to the one passed in; index is used again
            ' below for the UpperLimit lookup.
            If LoadData.Command(index).Equals(command) Then Exit For
        Next index

        ' Combo_Format picks the list: 0 builds an input-range list, 8 and 20 have special item
        ' counts, and any other value reads entries from CmbData.ComboItem.
        Dim comboFormat As Integer = LoadData.Command(index).Combo_Format
        Select Case comboFormat

            Case 0 '**********入力範囲**********
                Dim deg As Integer
                Dim Model As Integer = LoadData.Model
                Dim RTD As Integer

                ' Every entry is scanned with no early exit, so a later entry with the same
                ' Setting overrides an earlier one. Model falls back to LoadData.Model, and deg
                ' and RTD fall back to 0 when no entry sets them.
                For Each item In LoadData.Command
                    If item.Setting = 1 Then
                        Model = item.Data
                    ElseIf item.Setting = 3 Then
                        deg = item.Data
                    ElseIf item.Setting = 4 Then
                        RTD = item.Data
                    End If
                Next

                '機種、入力範囲毎に表示するコマンドを作成
                Select Case Model
                    ' Model 0 ignores deg and RTD and always shows the DC list.
                    Case 0      'DC入力
                        For Each item In Input_DC_Range
                            dataCombo.Items.Add(item)
                        Next

                    Case 2      'RTD
                        ' For RTD and TC, deg picks the Deg C or Deg F lists. Any deg value other
                        ' than 0 or 1 adds no entries.
                        Select Case deg

                            Case 0      'Deg C
                                Select Case RTD
                                    Case 0      '-199.9～560.0
                                        For Each item In Input_RTD_C_Range
                                            dataCombo.Items.Add(item)
                                        Next

                                    ' Any RTD value other than 0 picks the point list, while
                                    ' ChangeInputRange only matches RTD values of 0 and 1.
                                    Case Else      '-199.99～600.00
                                        For Each item In Input_RTD_C_Point_Range
                                            dataCombo.Items.Add(item)
                                        Next

                                End Select


                            Case 1      'Deg F
                                Select Case RTD

                                    Case 0      '-199.9～1040.0
                                        For Each item In Input_RTD_F_Range
                                            dataCombo.Items.Add(item)
                                        Next
                                    Case Else      '-199.99～999.99
                                        For Each item In Input_RTD_F_Point_Range
                                            dataCombo.Items.Add(item)
                                        Next
                                End Select

                        End Select
                    Case 1      'TC
                        Select Case deg
                            Case 0      'Deg C
                                Select Case RTD
                                    Case 0      '-199.9～560.0
                                        For Each item In Input_TC_C_Range
                                            dataCombo.Items.Add(item)
                                        Next
                                    Case Else      '-199.99～999.99
                                        For Each item In Input_TC_C_Point_Range
                                            dataCombo.Items.Add(item)
                                        Next
                                End Select
                            Case 1     'Deg F
                                Select Case RTD
                                    Case 0      '-199.9～1020.0
                                        For Each item In Input_TC_F_Range
                                            dataCombo.Items.Add(item)
                                        Next
                                    Case Else      '-199.99～999.99
                                        For Each item In Input_TC_F_Point_Range
                                            dataCombo.Items.Add(item)
                                        Next
                                End Select
                        End Select
                End Select

            Case 8 '**********DOラッチモード**********

                '機種を取得
                Dim dataModel As Integer = 0

                ' Unlike the input-range case, this loop stops at the first Setting 1 entry.
                For Each item In LoadData.Command
                    If item.Setting = 1 Then
                        dataModel = item.Data
                        Exit For
                    End If
                Next

                ' With model 0 the list has UpperLimit+1 entries; with any other model it is cut
                ' to the first two entries.
                If dataModel = 0 Then
                    For num = 0 To LoadData.UpperLimit(index, 0)
                        ' JE_flg picks the English text over the Japanese text for each entry.
                        If Header.JE_flg = True Then dataCombo.Items.Add(CmbData.ComboItem(comboFormat)(num).EN_Data) Else dataCombo.Items.Add(CmbData.ComboItem(comboFormat)(num).JP_Data)
                    Next
                Else
                    ' Data above 1 is reset to 0 so that selecting Items(Data) at the end stays
                    ' within the two entries. This also changes the data held for the command.
                    If command.Data > 1 Then command.Data = 0
                    For num = 0 To 1
                        If Header.JE_flg = True Then dataCombo.Items.Add(CmbData.ComboItem(comboFormat)(num).EN_Data) Else dataCombo.Items.Add(CmbData.ComboItem(comboFormat)(num).JP_Data)
                    Next
                End If

            ' This list has two entries and Data counts from 1, so the selection uses Data - 1.
            ' For example, Data 2 selects the second entry. The early Exit Sub skips the shared
            ' assignment below, which counts from 0.
            Case 20 '**********ALARM MODE**********
                For num = 0 To 1
                    If Header.JE_flg = True Then dataCombo.Items.Add(CmbData.ComboItem(comboFormat)(num).EN_Data) Else dataCombo.Items.Add(CmbData.ComboItem(comboFormat)(num).JP_Data)
                Next
                dataCombo.DisplayMember = dataCombo.Items(0)
                dgView(command.Format).Rows(x).Cells(1) = dataCombo
                dgView(command.Format).Rows(x).Cells(1).Value = dataCombo.Items(command.Data - 1)
                Exit Sub

            Case Else
                ' The loop bound is inclusive, so UpperLimit 3 gives four entries, numbered 0 to
                ' 3.
                For num = 0 To LoadData.UpperLimit(index, 0)
                    If Header.JE_flg = True Then dataCombo.Items.Add(CmbData.ComboItem(comboFormat)(num).EN_Data) Else dataCombo.Items.Add(CmbData.ComboItem(comboFormat)(num).JP_Data)
                Next
        End Select
        ' The lines below assume the list has at least one entry.
        dataCombo.DisplayMember = dataCombo.Items(0)
        ' The combo cell goes into column 1 of row x of the grid picked by command.Format. The
        ' cell value is the entry at position Data, so here Data counts from 0.
        dgView(command.Format).Rows(x).Cells(1) = dataCombo
        dgView(command.Format).Rows(x).Cells(1).Value = dataCombo.Items(command.Data)
    End Sub

    ''' <summary>
    ''' Sets column 1 of row x in DG_data1 to entry index of the range list. It picks the list from
    ''' the model, unit and RTD settings with the same rule as the input-range case of MakeComboBox,
    ''' except that RTD values other than 0 and 1 leave the cell unchanged.
    ''' </summary>
    Private Sub ChangeInputRange(ByVal x As Integer, ByVal index As Integer)

        Dim Model As Integer = LoadData.Model
        Dim deg As Integer
        Dim RTD As Integer
        For Each item In LoadData.Command
            If item.Setting = 1 Then
                Model = item.Data
            ElseIf item.Setting = 3 Then
                deg = item.Data
            ElseIf item.Setting = 4 Then
                RTD = item.Data
            End If
        Next

        '機種、入力範囲毎に表示するコマンドを作成
        Select Case Model
            Case 0      'DC入力
                ' The DC entry is chosen no matter what deg and RTD hold.
                DG_data1.Rows(x).Cells(1).Value = Input_DC_Range(index)

            Case 2      'RTD
                Select Case deg

                    Case 0      'Deg C
                        Select Case RTD

                            Case 0      '-199.9～560.0
                                DG_data1.Rows(x).Cells(1).Value = Input_RTD_C_Range(index)
                            Case 1      '-199.99～600.00
                                DG_data1.Rows(x).Cells(1).Value = Input_RTD_C_Point_Range(index)

                        End Select


                    Case 1      'Deg F
                        Select Case RTD

                            Case 0      '-199.9～1040.0
                                DG_data1.Rows(x).Cells(1).Value = Input_RTD_F_Range(index)
                            Case 1      '-199.99～999.99
                                DG_data1.Rows(x).Cells(1).Value = Input_RTD_F_Point_Range(index)

                        End Select

                End Select

            Case 1      'TC
                Select Case deg

                    Case 0      'Deg C
                        Select Case RTD

                            Case 0      '-199.9～560.0
                                DG_data1.Rows(x).Cells(1).Value = Input_TC_C_Range(index)
                            Case 1      '-199.99～999.99
                                DG_data1.Rows(x).Cells(1).Value = Input_TC_C_Point_Range(index)

                        End Select

                    Case 1     'Deg F
                        Select Case RTD

                            Case 0      '-199.9～1020.0
                                DG_data1.Rows(x).Cells(1).Value = Input_TC_F_Range(index)
                            Case 1      '-199.99～999.99
                                DG_data1.Rows(x).Cells(1).Value = Input_TC_F_Point_Range(index)

                        End Select
                End Select

        End Select

    End Sub

    ''' <summary>
    ''' Runs after a value cell is edited. It turns the text into the stored integer form, clamps it
    ''' to the limits at cmdIndex, stores it in item.Data and rewrites the cell in display form.
    ''' Nothing is stored while Model_Flag is True.
    ''' </summary>
    Private Sub ViewDataSet(ByVal item As ComCommand.CommandBox, ByVal y As Integer, ByVal cmdIndex As Integer)
        Dim FPoint As Integer = 0       '小数点位置
        Dim DegPoint As String = ""     '表示形式
        Dim degValue As Integer = 0     'DegCommand用変換データ

        '小数点位置取得
        Dim DegPointFlag As Boolean = False
        ' FPoint is the number of decimal places, and DegPoint is the matching format string. A
        ' True result means the value is shown as minutes-and-seconds, such as 1.30, instead of as
        ' a scaled decimal.
        DegPointFlag = Point_Check(FPoint, DegPoint, item)

        Dim bufData As String = dgView(item.Format).Rows(y).Cells(1).Value

        Dim i As Double = 0
        ' Text that does not parse as a number is thrown away and the cell is redrawn from the
        ' stored data. For example, Data 1234 with FPoint 1 and format "#0.0" shows as 123.4.
        If Double.TryParse(bufData, i) = False Then
            MsgBox(My.Resources.msgbox037 + vbNewLine + My.Resources.msgbox038)
            dgView(item.Format).Rows(y).Cells(1).Value = (item.Data / (10 ^ FPoint)).ToString(DegPoint)
            Exit Sub
        End If
        If DegPointFlag = False Then '分秒処理しない場合
            Try
                Dim keyvalue As String = ""
                Dim PointFlag As Boolean = False
                Dim Pointcount As Integer = 0
                ' Copies the cell text without its dots and stops after five other characters. For
                ' example, "12.345" gives "12345" and "1.234567" gives "12345". A minus sign is
                ' kept.
                For Each objChar As Char In dgView(item.Format).Rows(y).Cells(1).Value
                    If objChar = "." Then
                        PointFlag = True
                    Else
                        keyvalue = keyvalue & objChar
                        If Pointcount > 3 Then Exit For
                        Pointcount = Pointcount + 1
                    End If
                Next

                ' When DegFlag is True, the digits are read as an integer and the position of the
                ' dot is ignored. Otherwise the number is scaled by 10^FPoint and converted to
                ' Integer, so "12.3" with FPoint 1 becomes 123.
                If DegFlag = True Then '度小数表示時
                    degValue = Int32.Parse(keyvalue)
                Else
                    degValue = dgView(item.Format).Rows(y).Cells(1).Value * (10 ^ FPoint)
                End If
            Catch ex As Exception
                'エラーメッセージボックス表示
                MsgBox(My.Resources.msgbox037 + vbNewLine + My.Resources.msgbox038)
                ' A parse or conversion failure keeps the current data as the new value.
                degValue = item.Data
            End Try
        Else
            ' In minutes mode the whole part counts as minutes and the first two decimals count as
            ' seconds. For example, 1.30 gives M 1 and S 30, so the value is 1*60+30 = 90.
            Dim tdg As Double = dgView(item.Format).Rows(y).Cells(1).Value
            Dim M As Integer = Math.Floor(tdg)
            Dim S As Integer = (tdg - M) * 100
            degValue = M * 60 + S
        End If


        If Model_Flag = False Then '書込データの場合
            Dim Change_Data_Flag As Boolean = False
            ' Whether the value changed is decided before clamping, by comparing the entered value
            ' with the stored data.
            If degValue <> item.Data Then Change_Data_Flag = True

            ' Both limits are inclusive and read from column 0 of the limit tables at cmdIndex.
            If ((degValue <= LoadData.UpperLimit(cmdIndex, 0)) And (degValue >= LoadData.UnderLimit(cmdIndex, 0))) Then
                ' An in-range value is stored only while Change_Flag is still False.
                If Change_Flag = False Then
                    item.Data = degValue
                End If

                If DegPointFlag = True Then '度小数表示時
                    ' Turns minutes back into display form: 90 gives Floor(1.5) + 30/100 = 1.30,
                    ' shown as "1.30".
                    dgView(item.Format).Item(1, y).Value = (Math.Floor(degValue / 60) + (degValue Mod 60) / 100).ToString("#0.00")
                Else
                    dgView(item.Format).Item(1, y).Value = (item.Data / (10 ^ FPoint)).ToString(DegPoint)
                End If
            Else
                ' An out-of-range value is moved to the nearer limit. For example, 1500 with an
                ' upper limit of 1000 becomes 1000. The message box only appears while Change_Flag
                ' is False.
                If degValue > LoadData.UpperLimit(cmdIndex, 0) Then

                    If Change_Flag = False Then MsgBox(My.Resources.msgbox028 + vbNewLine + My.Resources.msgbox036)
                    degValue = LoadData.UpperLimit(cmdIndex, 0)
                    item.Data = degValue

                ElseIf degValue < LoadData.UnderLimit(cmdIndex, 0) Then
                    If Change_Flag = False Then MsgBox(My.Resources.msgbox028 + vbNewLine + My.Resources.msgbox035)
                    degValue = LoadData.UnderLimit(cmdIndex, 0)
                    item.Data = degValue
                End If
                ' Unlike the in-range branch, the clamped value is always stored, whatever
                ' Change_Flag holds.
                item.Data = degValue
                If DegPointFlag = True Then '度小数表示時
                    dgView(item.Format).Item(1, y).Value = (Math.Floor(degValue / 60) + (degValue Mod 60) / 100).ToString("#0.00")
                Else
                    dgView(item.Format).Item(1, y).Value = (item.Data / (10 ^ FPoint)).ToString(DegPoint)
                End If
            End If
            ' Once one entry has changed a value, Change_Flag stays set, which silences the range
            ' messages above and stops later in-range entries from being stored here.
            If Change_Data_Flag = True Then Change_Flag = True
        End If

    End Sub

    ''' <summary>
    ''' 設定範囲の作成
    ''' </summary>
    ''' <param name="item">コマンドバッファ</param>
    ''' <param name="y">行番号</param>
    ''' <param name="cmdIndex">LoadData.Command 内の番号</param>
    Private Sub ViewLimitCreate(ByVal item As ComCommand.CommandBox, ByVal y As Integer, ByVal cmdIndex As Integer)
        ' Writes the limits into column 2 as text, scaled the same way as the value. For example,
        ' limits -1999 and 5600 with FPoint 1 give "-199.9 to 560.0" in English, or the same with
        ' "～" in Japanese.
        Dim FPoint As Integer = 0       '小数点位置
        Dim DegPoint As String = ""     '表示形式

        Dim DegPointFlag As Boolean = False
        DegPointFlag = Point_Check(FPoint, DegPoint, item)

        '小数点条件チェック
        If DegPointFlag = False Then
            If Header.JE_flg = True Then
                dgView(item.Format).Rows(y).Cells(2).Value = ((LoadData.UnderLimit(cmdIndex, 0) / (10 ^ FPoint)).ToString(DegPoint)) + " to " + (LoadData.UpperLimit(cmdIndex, 0) / (10 ^ FPoint)).ToString(DegPoint)
            Else
                dgView(item.Format).Rows(y).Cells(2).Value = ((LoadData.UnderLimit(cmdIndex, 0) / (10 ^ FPoint)).ToString(DegPoint)) + "～" + (LoadData.UpperLimit(cmdIndex, 0) / (10 ^ FPoint)).ToString(DegPoint)
            End If
        Else
            ' In minutes mode the stored limits are not used, and a fixed text is shown instead.
            If Header.JE_flg = True Then
                dgView(item.Format).Rows(y).Cells(2).Value = "0.00 to 60.00"
            Else
                dgView(item.Format).Rows(y).Cells(2).Value = "0.00～60.00"
            End If
        End If
    End Sub

    ''' <summary>
    ''' データの作成
    ''' </summary>
    ''' <param name="item">コマンドバッファ</param>
    ''' <param name="y">行番号</param>
    Private Sub ViewDataCreate(ByVal item As ComCommand.CommandBox, ByVal y As Integer)
        Dim FPoint As Integer = 0       '小数点位置
        Dim DegPoint As String = ""     '表示形式
        Dim DegPointFlag As Boolean = False

        '小数点条件チェック
        DegPointFlag = Point_Check(FPoint, DegPoint, item)

        ' Stored data is divided by 10^FPoint. In minutes mode, Data 90 gives 90\60 = 1 plus (90
        ' Mod 60)/100 = 0.30, shown as "1.30".
        If DegPointFlag = False Then
            dgView(item.Format)(1, y).Value = (item.Data / (10 ^ FPoint)).ToString(DegPoint)
        Else
            dgView(item.Format)(1, y).Value = ((item.Data \ 60) + ((item.Data Mod 60) / 100)).ToString("#0.00")
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when item.Degree is 60. In every other case it sets FPoint and DegPoint
    ''' through ByRef. Degree 1 to 3 gives that many fixed decimals. Any other value is padded to
    ''' four digits and used as the Address of another command whose Data gives the number of
    ''' decimals. If nothing matches, FPoint stays 0 and DegPoint keeps its empty start value.
    ''' </summary>
    Private Function Point_Check(ByRef FPoint As Integer, ByRef DegPoint As String, ByVal item As ComCommand.CommandBox) As Boolean
        Dim DegPointFlag As Boolean = False
        Select Case item.Degree
            Case 1
                FPoint = 1
                DegPoint = "#0.0"
            Case 2
                FPoint = 2
                DegPoint = "#0.00"
            Case 3
                FPoint = 3
                DegPoint = "#0.000"
            Case 60
                DegPointFlag = True
            Case Else
                '小数点条件チェック
                Select Case item.Degree.ToString("#0000")
                    ' Degree 0 leaves the ByRef values as they came in, so the value is not
                    ' scaled.
                    Case "0000"

                    ' Example: Degree 19 becomes "0019". A command at Address "0019" with Data 2
                    ' gives FPoint 2 and DegPoint "#0.00".
                    Case "0019", "0013"
                        For Each Point As ComCommand.CommandBox In LoadData.Command
                            If Point.Address = item.Degree.ToString("#0000") Then
                                FPoint = Point.Data
                                DegPoint = "#0."

                                For i As Integer = 1 To FPoint
                                    DegPoint = DegPoint + "0"
                                Next
                                Exit For
                            End If
                        Next

                        ' For TC and RTD models, the decimals found above are kept only for the
                        ' input ranges listed; any other range forces whole numbers. Addresses
                        ' "0061" and "0068" always get one decimal under these models. Other
                        ' models keep the decimals that were looked up.
                        Select Case LoadData.Model
                            Case 1      'TC
                                Select Case LoadData.InputRange

                                    Case 1, 2, 4, 5, 11 '小数点位置あり

                                    Case Else
                                        FPoint = 0
                                        DegPoint = "#0"
                                End Select

                                If item.Address = "0061" Or item.Address = "0068" Then
                                    FPoint = 1
                                    DegPoint = "#0.0"
                                End If

                            Case 2      'RTD
                                Select Case LoadData.InputRange

                                    Case 1, 3 '小数点位置あり
                                    Case Else
                                        FPoint = 0
                                        DegPoint = "#0"
                                End Select

                                If item.Address = "0061" Or item.Address = "0068" Then
                                    FPoint = 1
                                    DegPoint = "#0.0"
                                End If

                        End Select

                    ' Looks up decimals from Address "0013", but under a TC or RTD model one
                    ' decimal is forced regardless of that value.
                    Case "0113"

                        For Each Point As ComCommand.CommandBox In LoadData.Command
                            If Point.Address = "0013" Then
                                FPoint = Point.Data
                                DegPoint = "#0."

                                For i As Integer = 1 To FPoint
                                    DegPoint = DegPoint + "0"
                                Next
                                Exit For
                            End If
                        Next
                        Select Case LoadData.Model
                            Case 1      'TC
                                FPoint = 1
                                DegPoint = "#0.0"
                            Case 2      'RTD
                                FPoint = 1
                                DegPoint = "#0.0"
                        End Select

                    Case Else
                        ' Any other padded Degree is used only as a lookup address, with no model
                        ' override.
                        For Each Point As ComCommand.CommandBox In LoadData.Command
                            If Point.Address = item.Degree.ToString("#0000") Then
                                FPoint = Point.Data
                                DegPoint = "#0."

                                For i As Integer = 1 To FPoint
                                    DegPoint = DegPoint + "0"
                                Next
                                Exit For
                            End If
                        Next

                End Select
        End Select
        Point_Check = DegPointFlag
    End Function

    ''' <summary>
    ''' Returns False in only two cases. For the input-range command (Setting 3 or Combo_Format 10),
    ''' it is False when the model from the last Setting 1 entry, or LoadData.Model if there is
    ''' none, is 0. For Setting 4 or 23, it is False when the first Setting 2 entry finds a TC or
    ''' RTD input range outside the decimal lists. Every other path returns True.
    ''' </summary>
    Private Function DegreeCommandCheck(ByVal item As ComCommand.CommandBox) As Boolean
        '     *********     入力範囲  *********
        Dim Model As Integer = LoadData.Model

        If (item.Setting = 3) Or (item.Combo_Format = 10) Then '入力範囲の場合
            For Each data As ComCommand.CommandBox In LoadData.Command
                Select Case data.Setting
                    Case 1 '機種
                        Model = data.Data
                End Select
            Next
            If Model = 0 Then Return False

        ElseIf (item.Setting = 4) Or (item.Setting = 23) Then 'IDコマンド位置と終了コード位置
            ' In this branch Model is always LoadData.Model and is not read from the commands. For
            ' a model other than 1 or 2, the loop runs to the end and the result is True.
            For Each data As ComCommand.CommandBox In LoadData.Command
                Select Case data.Setting
                    Case 2 '入力範囲
                        If Model = 1 Then '機種=TC
                            Select Case LoadData.InputRange
                                Case 1, 2, 4, 5, 11 '小数点位置あり
                                    Return True
                                Case Else
                                    Return False
                            End Select
                        ElseIf Model = 2 Then '機種=RTD
                            Select Case LoadData.InputRange
                                Case 1, 3 '小数点位置あり
                                    Return True
                                Case Else
                                    Return False
                            End Select
                        End If
                End Select
            Next
        End If
        Return True
    End Function


    '機種、入力範囲、コマンドによっての比較演算子の有無
    Private Function RatioCommandCheck(ByVal item As ComCommand.CommandBox) As Boolean
        ' First-group addresses are shown only when the entry named "Ratio setting method" holds
        ' 0, and second-group addresses only when it holds 1. If no entry has that name, or the
        ' address is in neither group, the result is True.
        If item.Address = "002A" Or _
            item.Address = "002B" Or item.Address = "002C" Or _
            item.Address = "004A" Or item.Address = "004B" Or item.Address = "004C" Then '第一スパン/ゼロ位置調整

            For Each data As ComCommand.CommandBox In LoadData.Command
                If data.Name = "Ratio setting method" Then
                    If data.Data = 0 Then
                        Return True
                    Else
                        Return False
                    End If
                End If
            Next
        ElseIf item.Address = "002D" Or item.Address = "002E" Or _
                item.Address = "002F" Or item.Address = "0030" Or _
                item.Address = "004D" Or item.Address = "004E" Or item.Address = "004F" Or item.Address = "0050" Then '第二スパン/ゼロ位置調整
            For Each data As ComCommand.CommandBox In LoadData.Command
                If data.Name = "Ratio setting method" Then
                    If data.Data = 1 Then
                        Return True
                    Else
                        Return False
                    End If
                End If
            Next

        End If
        Return True
    End Function

    ''' <summary>
    ''' Alarm settings come in blocks of 16 addresses. The entry at the start of a block records
    ''' whether its alarm is on, and the other entries in the block report that flag. So the start
    ''' entry must be checked before the rest of its block. Items whose name does not start with
    ''' "Alarm" return True.
    ''' </summary>
    Private Function AlarmCheck(ByVal item As ComCommand.CommandBox, ByVal flg As Boolean) As Boolean

        ' Address is a hexadecimal string, so "0020" gives 32. The slot (Address \ 16) - 2 is then
        ' 0, and "0030" gives slot 1.
        Dim Address As Integer = Convert.ToInt32(item.Address, 16)
        '警報設定の場合
        If item.Name.Substring(0, 5) = "Alarm" Then  '警報設定

            If Address Mod 16 = 0 Then

                '前回の状態を保持
                If flg = True Then
                    ' When flg is True, the previous on/off state is saved before it is replaced.
                    ' This gives callers a before and after pair for the same block.
                    old_Alarm_Flag((Address \ 16) - 2) = Alarm_Check_Flag((Address \ 16) - 2)
                End If

                '今回の状態を保持
                If item.Data <> 0 Then
                    ' A block counts as on whenever its start entry holds any nonzero data; the
                    ' start entry itself always returns True.
                    Alarm_Check_Flag((Address \ 16) - 2) = True
                    AlarmCheck = True
                Else
                    Alarm_Check_Flag((Address \ 16) - 2) = False
                    AlarmCheck = True
                End If

            Else

                ' Any non-start entry in the block follows the flag last recorded by its start
                ' entry.
                If Alarm_Check_Flag((Address \ 16) - 2) = True Then
                    AlarmCheck = True
                Else
                    AlarmCheck = False
                End If

            End If
        Else
            AlarmCheck = True
        End If
    End Function

    ''' <summary>
    ''' Replaces all loaded command data with the file at Path. Then it clears the four alarm slots
    ''' so state from the previous file cannot affect AlarmCheck.
    ''' </summary>
    Private Sub DataFileRead(ByVal Path As String)

        Dim i As Integer = 0

        LoadData.ClearData()
        LoadData.FileRead(Path) 'ファイルデータの読込

        'CheckBox等の初期化
        For i = 0 To 3
            ' Slots 0 to 3 match the alarm blocks that start at addresses 0020, 0030, 0040 and
            ' 0050.
            Alarm_Check_Flag(i) = False
            old_Alarm_Flag(i) = False
        Next i

    End Sub

    Private Sub MainDisp_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing 'FormClosingイベントハンドラ
        Dim result As String

        Beep()

        ' Any answer other than Yes cancels the close.
        result = MsgBox(My.Resources.msgbox001, MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Resources.msg003)

        If (result = vbYes) Then
            '選択されたとき
            If (Header.ComStat And ComStatus.STS_MON) = ComStatus.STS_MON Then
                Header.MonState = DOOFFLINE
                SubDisp_Monitor.ReadTimer.Stop()
                SubDisp_Monitor.Timer_Koshin.Enabled = False
                Header.Monitor_Count = 0
                SubDisp_Monitor.Btn_ONOFF.Text = My.Resources.msg005
                SubDisp_Monitor.Btn_ONOFF.BackColor = Color.Gainsboro
                Header.ComStat = Header.ComStat And Not ComStatus.STS_MON

                TabControl1.SelectedIndex = 0

                If Header.Comopenflg = True Then
                    Header.SGCom.PortClose()
                    Header.Comopenflg = False
                End If
                SubDisp_Monitor.Dispose()
            End If
            ' Bit 64 of MonStat also disposes the monitor form, even when the monitor bit in
            ' ComStat was not set.
            If (Header.MonStat And 64) = 64 Then SubDisp_Monitor.Dispose()

            'リニアライズフォームが起動中の場合，終了する．
            If Header.LinearDispflg Then
                Header.Linear.Close()
            End If

            ' The port object is released only after the monitor path above has had the chance to
            ' close it.
            Header.SGCom = Nothing
            ViewMode.Dispose()
            SubDisp_Info.Dispose()
            SubDisp_Info1.Dispose()
            SubDisp_Com.Dispose()
        Else
            'キャンセルされたとき．フォームを閉じるときに割り込ませる．
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' DataUNFlag stops a second upload from starting while one is running. The toolbar and menu
    ''' handlers share this flag, and it is cleared only after upload returns.
    ''' </summary>
    Private Sub ToolStripUpload_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripUpload.Click
        If DataUNFlag = False Then
            DataUNFlag = True
            upload()
            DataUNFlag = False
        End If
    End Sub

    ''' <summary>
    ''' Same guarded upload as the toolbar button, started from the menu.
    ''' </summary>
    Private Sub UploadMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles UploadMenuItem.Click
        If DataUNFlag = False Then
            DataUNFlag = True
            upload()
            DataUNFlag = False
        End If
    End Sub

End Class
