''' <summary>
''' Loads communication command items from a comma-separated file and keeps their values consistent
''' with each other. Writing an item's Data raises its SetItem event. ChangeData then copies the
''' value into the class property that has the same Setting number. Setters such as Model,
''' InputRange and OutputRange1 rewrite dependent items, which can raise further events. The
''' constructor fills three lookup lists from LimitData.dt and InputType.dt in the application
''' directory, one array per model group, and FileRead must be called afterwards to fill Command.
''' UpperLimit and UnderLimit derive each item's allowed range from those lists and the current
''' settings, and DataLimitCheck clamps every item to that range.
''' </summary>
Public Class ComCommand
    ''' <summary>
    ''' Raised by OutputRange1, OutputRange2 and Input_Setting after they rewrite an item, carrying
    ''' that item's Setting number so an outside listener can refresh it; nothing inside this class
    ''' handles it.
    ''' </summary>
    Public Event SetItem As SetItemEventHandler    'データ設定時に発生するイベント
    ''' <summary>
    ''' Event data for both SetItem events; Setting holds the Setting number of the changed item,
    ''' which ChangeData uses to find that item again in Command.
    ''' </summary>
    Public Class SettingEventArgs         'SetItemイベントの引数
        Inherits EventArgs        'SettingEventArgsの定義
        Public Property Setting As Integer
    End Class
    ''' <summary>
    ''' Handler signature for the class-level SetItem event; the same shape is declared again inside
    ''' CommandBox.
    ''' </summary>
    Public Delegate Sub SetItemEventHandler(ByVal sender As Object, ByVal e As SettingEventArgs)

    ''' <summary>
    ''' One command item built from one file row: its names and address, its value in Data, and the
    ''' Limit group and Setting number that decide how its bounds are computed and which class
    ''' property it drives.
    ''' </summary>
    Public Class CommandBox

        Public Event SetItem As SetItemEventHandler
        ''' <summary>
        ''' Backing store for Data, written only through the Data setter so that a change can
        ''' notify.
        ''' </summary>
        Dim _data As Integer
        Public Name As String
        Public JP_Name As String
        Public Address As String
        ''' <summary>
        ''' The setter stores the value before raising SetItem, so a handler reading Data already
        ''' sees the new value; the event is raised even when the value is unchanged, and an item
        ''' whose Setting is 0 never raises it.
        ''' </summary>
        Public Property Data As Integer
            Set(ByVal value As Integer)
                _data = value
                If Not Setting = 0 Then        '通信するデータでない時、処理する
                    Dim e As New SettingEventArgs
                    e.Setting = Setting    '設定する項目名を伝える
                    RaiseEvent SetItem(Me, e)
                End If
            End Set
            Get
                Return _data
            End Get
        End Property
        ''' <summary>
        ''' Inside CommandBox the SetItem event resolves to this nested delegate; its parameters
        ''' match the outer one, so ChangeData can be attached to either event.
        ''' </summary>
        Public Delegate Sub SetItemEventHandler(ByVal sender As Object, ByVal e As SettingEventArgs)
        ''' <summary>
        ''' Group number that picks the branch in UpperLimit and UnderLimit, where 0 means the
        ''' bounds read from the file; groups 3 and 6 also mark the items rewritten by OutputRange1
        ''' and OutputRange2.
        ''' </summary>
        Public Limit As Integer
        Public Format As Integer
        Public Button_Format As Integer
        Public Combo_Format As Integer
        ''' <summary>
        ''' True when the file's read/write column holds "W", False for "R" or any other text.
        ''' </summary>
        Public Read_Write As Boolean
        ''' <summary>
        ''' Links the item to a class property through ChangeData: 1 Model, 2 InputRange, 3 Unit, 4
        ''' Point, 5 and 6 the output ranges, 7 to 22 the bound settings; 0 links it to nothing.
        ''' </summary>
        Public Setting As Integer
        Public Degree As Integer
    End Class
#Region "その他処理"
    ''' <summary>
    ''' DBから取得したリミットデータを格納する構造体
    ''' </summary>
    Structure LimitData
        ''' <summary>
        ''' One row of the bounds table, stored twice at the same position, once with the upper
        ''' values and once with the lower; readers take the Deg fields when Point is 1 and the C
        ''' fields when Unit is 0, otherwise F.
        ''' </summary>
        Public Input_C As Integer
        Public Input_F As Integer
        Public Input_Deg_C As Integer
        Public Input_Deg_F As Integer
        Public ModeNo As Integer
    End Structure
    ''' <summary>
    ''' DBから取得したDC出力の最大値、最小値およびモデル番号を格納する構造体
    ''' </summary>
    Structure Input
        ''' <summary>
        ''' One row of the DC output table; ModelNo repeats the group number the row was filed
        ''' under.
        ''' </summary>
        Public UpperLimit As Integer
        Public UnderLimit As Integer
        Public ModelNo As Integer
    End Structure
    ''' <summary>
    ''' Per-item bounds from the command file's lower and upper columns, kept in Limit_Data at the
    ''' same index as the item in Command.
    ''' </summary>
    Structure LimitCheck
        Public UpperLimit As Integer
        Public UnderLimit As Integer
    End Structure
    ''' <summary>
    ''' リミットデータのリスト
    ''' </summary>
    Private UpperLimitItem As New List(Of LimitData())
    ''' <summary>
    ''' リミットデータのリスト
    ''' </summary>
    Private UnderLimitItem As New List(Of LimitData())
    ''' <summary>
    ''' DC出力のリスト
    ''' </summary>
    Private DC_Output As New List(Of Input())
    ''' <summary>
    ''' 項目ごとのリミットデータをDBに問い合わせる場合に使用するリスト
    ''' </summary>
    Private Limit_Data As New List(Of LimitCheck)
    ''' <summary>
    ''' 通信コマンドのコレクション
    ''' </summary>
    Public Command As New List(Of CommandBox)
    ''' <summary>
    ''' Backing fields for the properties below; ClearData resets _Model through _OutputRange2 and
    ''' _Num, while _Point2 and the OUT bound values keep their values across a reload.
    ''' </summary>
    Dim _Model As Integer
    Dim _InputRange As Integer
    Dim _Unit As Integer
    Dim _Point As Integer
    Dim _OutputRange1 As Integer
    Dim _OutputRange2 As Integer
    Dim _OUT1_0_Setting As Integer
    Dim _OUT1_100_Setting As Integer
    ''' <summary>
    ''' These OUT fields have no property: ChangeData writes them directly, and UpperLimit and
    ''' UnderLimit read them as partner bounds.
    ''' </summary>
    Dim OUT2_0_Setting As Integer
    Dim OUT2_100_Setting As Integer
    Dim _OUT1_0_Disp_Setting As Integer
    Dim _OUT1_100_Disp_Setting As Integer
    Dim OUT1_Under_Setting As Integer
    Dim OUT1_Upper_Setting As Integer
    Dim OUT1_Input1_Setting As Integer
    Dim OUT1_Input2_Setting As Integer
    Dim _OUT2_0_Disp_Setting As Integer
    Dim _OUT2_100_Disp_Setting As Integer
    Dim OUT2_Under_Setting As Integer
    Dim OUT2_Upper_Setting As Integer
    Dim OUT2_Input1_Setting As Integer
    Dim OUT2_Input2_Setting As Integer
    Dim _Point2 As Integer
    ''' <summary>
    ''' Set to Command.Count when FileRead reaches the end of its file.
    ''' </summary>
    Dim _Num As Integer
    Property Model() As Integer
        Set(ByVal value As Integer)
            ' Acts only on a real change, so when FileRead assigns the same Model on each line,
            ' the input range is not reset again.
            If Not _Model = value Then
                _Model = value
                ' Drives the first item with Setting 2 back to 0. If it already holds 0,
                ' InputRange is set directly. Otherwise writing 0 into its Data raises SetItem,
                ' and ChangeData sets InputRange to 0, so both paths end in the same state. With
                ' no Setting 2 item, nothing is reset.
                For Each a In Command
                    Select Case a.Setting
                        Case 2
                            If a.Data = 0 Then
                                InputRange = 0
                            Else
                                a.Data = 0
                            End If
                            Exit For
                    End Select
                Next
            End If
        End Set
        Get
            Return _Model
        End Get
    End Property
    Property InputRange() As Integer
        Set(ByVal value As Integer)
            _InputRange = value
            For Each a In Command
                ' Example: Model 0 with value 12 gives Data 1 and with value 5 gives 2; Models 1,
                ' 2, 4 and 5 always give 0; any other Model gives 2. Writing a Setting 4 item
                ' reaches ChangeData and updates Point, which may run Input_Setting before the
                ' call below; Setting 23 has no case there, so only its Data changes.
                If a.Setting = 4 Or a.Setting = 23 Then
                    If Model = 0 Then
                        Select Case value
                            Case 10, 11, 12, 13, 17, 19
                                a.Data = 1
                            Case Else
                                a.Data = 2
                        End Select
                    ElseIf Model = 1 Or Model = 2 Or Model = 4 Or Model = 5 Then
                        a.Data = 0
                    Else
                        a.Data = 2
                    End If
                End If
            Next
            ' Input_Setting reads the _InputRange field, so the value must already be stored, as
            ' it is at the top of this setter.
            Input_Setting()
        End Set
        Get
            Return _InputRange
        End Get
    End Property
    ''' <summary>
    ''' Written by ChangeData when the Setting 3 item changes; every write reloads the table
    ''' defaults through Input_Setting.
    ''' </summary>
    Private Property Unit() As Integer
        Set(ByVal value As Integer)
            _Unit = value
            Input_Setting()
        End Set
        Get
            Return _Unit
        End Get
    End Property
    Property Point() As Integer
        Set(ByVal value As Integer)
            _Point = value
            ' Defaults are recomputed only for Model 1 with ranges 1, 2, 4, 5 or 11, and for Model
            ' 2 with ranges 1 or 3; any other model only stores the value. Example: Model 2 with
            ' InputRange 3 runs Input_Setting, while Model 2 with InputRange 2 does not.
            Select Case Model
                Case 0, 3 : Exit Select
                Case 1
                    Select Case InputRange
                        Case 1, 2, 4, 5, 11
                            Input_Setting()
                    End Select
                Case 2
                    Select Case InputRange
                        Case 1, 3
                            Input_Setting()
                    End Select
            End Select
        End Set
        Get
            Return _Point
        End Get
    End Property
    ''' <summary>
    ''' Stores the range, then rewrites the output-1 items from the DC_Output row for the current
    ''' Model and this range.
    ''' </summary>
    Private Property OutputRange1() As Integer
        Set(ByVal value As Integer)
            _OutputRange1 = value
            For Each a In Command
                ' Limit 3 items are matched by Setting, and every other item by Address, whose
                ' last character FileRead has already stripped. Items matching neither are skipped
                ' by Continue For and get no event.
                Select Case a.Limit
                    Case 3
                        Select Case a.Setting
                            Case 11
                                ' DC_Output.Item(Model) picks the model group and the second index
                                ' picks the row; a Model or range beyond the loaded arrays throws
                                ' here, and nothing in this setter catches it.
                                a.Data = DC_Output.Item(Model)(_OutputRange1).UnderLimit
                            Case 12
                                a.Data = DC_Output.Item(Model)(_OutputRange1).UpperLimit
                        End Select
                    Case Else
                        Select Case a.Address
                            Case "0021"
                                ' Example: value 5, 6 or 11 sets the "0021" item to 1; any other
                                ' value, such as 3, sets it to 2.
                                Select Case (value)
                                    Case 5, 6, 11
                                        a.Data = 1
                                    Case Else
                                        a.Data = 2
                                End Select
                            Case "002E"
                                a.Data = DC_Output.Item(Model)(_OutputRange1).UnderLimit
                            Case "0030"
                                a.Data = DC_Output.Item(Model)(_OutputRange1).UpperLimit
                            Case Else
                                Continue For
                        End Select
                End Select
                ' A Limit 3 item whose Setting is not 11 or 12 keeps its Data but still reaches
                ' this event. The Data writes above have already raised the item's own SetItem for
                ' ChangeData; this second event is for outside listeners.
                Dim e As New SettingEventArgs
                e.Setting = a.Setting
                RaiseEvent SetItem(Me, e)
            Next
        End Set
        Get
            Return _OutputRange1
        End Get
    End Property
    ''' <summary>
    ''' Mirrors OutputRange1 for output 2: Limit 6 items use Settings 17 and 18, the addresses are
    ''' "0041", "004E" and "0050", and only 5 or 6 give 1, so 11 gives 2 here.
    ''' </summary>
    Private Property OutputRange2() As Integer
        Set(ByVal value As Integer)
            _OutputRange2 = value
            For Each a In Command
                Select Case a.Limit
                    Case 6
                        Select Case a.Setting
                            Case 17
                                a.Data = DC_Output.Item(Model)(_OutputRange2).UnderLimit
                            Case 18
                                a.Data = DC_Output.Item(Model)(_OutputRange2).UpperLimit
                        End Select
                    Case Else
                        Select Case a.Address
                            Case "0041"
                                Select Case (value)
                                    Case 5, 6
                                        a.Data = 1
                                    Case Else
                                        a.Data = 2
                                End Select
                            Case "004E"
                                a.Data = DC_Output.Item(Model)(_OutputRange2).UnderLimit
                            Case "0050"
                                a.Data = DC_Output.Item(Model)(_OutputRange2).UpperLimit
                            Case Else
                                Continue For
                        End Select
                End Select
                Dim e As New SettingEventArgs
                e.Setting = a.Setting
                RaiseEvent SetItem(Me, e)
            Next
        End Set
        Get
            Return _OutputRange2
        End Get
    End Property
    ''' <summary>
    ''' Plain storage written by ChangeData and read by UpperLimit and UnderLimit as partner bounds;
    ''' assigning it triggers no recomputation or event.
    ''' </summary>
    Private Property OUT1_0_Setting() As Integer
        Set(ByVal value As Integer)
            _OUT1_0_Setting = value
        End Set
        Get
            Return _OUT1_0_Setting
        End Get
    End Property
    Private Property OUT1_100_Setting() As Integer
        Set(ByVal value As Integer)
            _OUT1_100_Setting = value
        End Set
        Get
            Return _OUT1_100_Setting
        End Get
    End Property
    Private Property OUT1_0_Disp_Setting() As Integer
        Set(ByVal value As Integer)
            _OUT1_0_Disp_Setting = value
        End Set
        Get
            Return _OUT1_0_Disp_Setting
        End Get
    End Property
    Private Property OUT1_100_Disp_Setting() As Integer
        Set(ByVal value As Integer)
            _OUT1_100_Disp_Setting = value
        End Set
        Get
            Return _OUT1_100_Disp_Setting
        End Get
    End Property
    Private Property OUT2_0_Disp_Setting() As Integer
        Set(ByVal value As Integer)
            _OUT2_0_Disp_Setting = value
        End Set
        Get
            Return _OUT2_0_Disp_Setting
        End Get
    End Property
    Private Property OUT2_100_Disp_Setting() As Integer
        Set(ByVal value As Integer)
            _OUT2_100_Disp_Setting = value
        End Set
        Get
            Return _OUT2_100_Disp_Setting
        End Get
    End Property
    ''' <summary>
    ''' Same trigger rule as Point. Input_Setting uses it for Settings 9 and 10, and UpperLimit and
    ''' UnderLimit use it for group 2 table bounds; within this class only a caller sets it.
    ''' </summary>
    Property Point2() As Integer
        Set(ByVal value As Integer)
            _Point2 = value
            Select Case Model
                Case 0, 3 : Exit Select
                Case 1
                    Select Case InputRange
                        Case 1, 2, 4, 5, 11
                            Input_Setting()
                    End Select
                Case 2
                    Select Case InputRange
                        Case 1, 3
                            Input_Setting()
                    End Select
            End Select
        End Set
        Get
            Return _Point2
        End Get
    End Property
    ''' <summary>
    ''' Number of items present when the last FileRead finished; 0 after ClearData.
    ''' </summary>
    ReadOnly Property Num() As Integer
        Get
            Return _Num
        End Get
    End Property
    ''' <summary>
    ''' 「ComCommand」クラスのコンストラクター
    ''' </summary>
    Sub New()
        ' ClearRange empties the lookup lists before they are refilled, and ClearData runs last,
        ' so Command stays empty until FileRead is called.
        ClearRange()
        ' Both table files come from the directory of the running application. If a file is
        ' missing or unreadable, its reader swallows the error, and that list keeps only what was
        ' added before the failure.
        Dim CurrentPath As String = My.Application.Info.DirectoryPath
        Dim LimitPath As String = CurrentPath
        LimitPath &= "\LimitData.dt"
        CurrentPath &= "\InputType.dt"
        LimitDataRead(LimitPath)    '入力セレクトテーブル
        InputTypeRead(CurrentPath)
        ClearData()
    End Sub
    ''' <summary>
    ''' DBから取得した範囲設定等をクリアする関数
    ''' </summary>
    Sub ClearRange()
        ' Only the three lookup lists are emptied here; Command and Limit_Data are cleared by
        ' ClearData.
        DC_Output.Clear()   '全てのデータを削除する
        UpperLimitItem.Clear()
        UnderLimitItem.Clear()
    End Sub
    ''' <summary>
    ''' 設定されているデータをクリアする関数
    ''' </summary>
    Sub ClearData()
        ' Handlers are detached before the list is cleared, so a dropped CommandBox that is still
        ' written elsewhere no longer calls ChangeData.
        For Each a In Command
            RemoveHandler a.SetItem, AddressOf ChangeData
        Next
        Command.Clear() '全てのデータを削除する
        Limit_Data.Clear()
        _Num = 0
        ' Backing fields are reset directly rather than through the properties, so the reset
        ' raises no events and does no table lookups.
        _Model = 0
        _InputRange = 0
        _Unit = 0
        _Point = 0
        _OutputRange1 = 0
        _OutputRange2 = 0
    End Sub
    ''' <summary>
    ''' DBファイルを読んで使用する変数に追加する関数
    ''' </summary>
    ''' <param name="FileName">DBファイル名</param>
    Private Sub LimitDataRead(ByVal FileName As String)

        ' Reads the bounds table into UpperLimitItem and UnderLimitItem, one array per model
        ' group, so a lookup is UpperLimitItem(Model)(InputRange).
        Dim ModeNo As Integer
        Dim tmp As String
        Dim LineIndex As Integer
        Dim Value As Integer
        Dim Under_C As Integer
        Dim Upper_C As Integer
        Dim Under_F As Integer
        Dim Upper_F As Integer
        Dim Under_Deg_C As Integer
        Dim Upper_Deg_C As Integer
        Dim Under_Deg_F As Integer
        Dim Upper_Deg_F As Integer
        Dim lp As IO.StreamReader = Nothing
        Try
            Dim Upper_Data As LimitData()
            Dim Under_Data As LimitData()
            ' Rows of the current group are buffered in 51-slot arrays, indexes 0 to 50; a larger
            ' group throws IndexOutOfRangeException, which the Catch swallows, and that group is
            ' never saved.
            ReDim Upper_Data(50)
            ReDim Under_Data(50)
            Value = 0
            tmp = ""
            ModeNo = 0
            LineIndex = 0
            lp = New IO.StreamReader(FileName, System.Text.Encoding.GetEncoding("shift_jis"))
            Dim line As String
            ' The first line is read and discarded as a header.
            line = lp.ReadLine
            While (1)
                line = lp.ReadLine
                ' ReadLine returns Nothing at end of file, which equals vbNullString, and so does
                ' an empty line, so a blank line also ends the read. The buffered rows are then
                ' saved as the last group.
                If line = vbNullString Then
                    Dim NewUpper_Data As LimitData()
                    Dim NewUnder_Data As LimitData()
                    ' ReDim of Value gives Value+1 elements, so each saved array ends with one
                    ' default element. Example: 3 buffered rows give length 4, with indexes 0 to 2
                    ' filled.
                    ReDim NewUpper_Data(Value)
                    ReDim NewUnder_Data(Value)
                    For i = 0 To Value - 1
                        NewUpper_Data(i) = Upper_Data(i)
                        NewUnder_Data(i) = Under_Data(i)
                    Next
                    UpperLimitItem.Add(NewUpper_Data)
                    UnderLimitItem.Add(NewUnder_Data)
                    Value = 0
                    lp.Close()
                    Exit While
                End If
                ' Only text followed by a comma is parsed, in this order: ModeNo, then lower and
                ' upper for C, F, Deg_C and Deg_F; further fields are ignored, and non-numeric
                ' text throws FormatException into the Catch.
                For i = 0 To line.Length - 1
                    Dim scrap As Char = line(i)
                    If scrap = "," Then
                        If LineIndex = 0 Then
                            ModeNo = Integer.Parse(tmp)
                        ElseIf LineIndex = 1 Then
                            Under_C = Integer.Parse(tmp)
                        ElseIf LineIndex = 2 Then
                            Upper_C = Integer.Parse(tmp)
                        ElseIf LineIndex = 3 Then
                            Under_F = Integer.Parse(tmp)
                        ElseIf LineIndex = 4 Then
                            Upper_F = Integer.Parse(tmp)
                        ElseIf LineIndex = 5 Then
                            Under_Deg_C = Integer.Parse(tmp)
                        ElseIf LineIndex = 6 Then
                            Upper_Deg_C = Integer.Parse(tmp)
                        ElseIf LineIndex = 7 Then
                            Under_Deg_F = Integer.Parse(tmp)
                        ElseIf LineIndex = 8 Then
                            Upper_Deg_F = Integer.Parse(tmp)
                        End If
                        tmp = ""
                        LineIndex += 1
                    Else
                        tmp &= scrap
                    End If
                Next
                ' A new group starts when ModeNo differs from the number of groups saved so far.
                ' Example: for rows with ModeNo 0, 0, 1, Count is still 0 at the third row, so the
                ' first two rows become group 0 and the third starts group 1. The list index
                ' equals ModeNo only when numbers run 0, 1, 2 in order.
                If Not UpperLimitItem.Count = ModeNo Then
                    Dim NewUpper_Data As LimitData()
                    Dim NewUnder_Data As LimitData()
                    ReDim NewUpper_Data(Value)
                    ReDim NewUnder_Data(Value)
                    For i = 0 To Value - 1
                        NewUpper_Data(i) = Upper_Data(i)
                        NewUnder_Data(i) = Under_Data(i)
                    Next
                    UpperLimitItem.Add(NewUpper_Data)
                    UnderLimitItem.Add(NewUnder_Data)
                    Value = 0
                End If
                ' Each row is split into an upper and a lower record at the same index, so one
                ' index names the same input range in both lists.
                Dim UpperItem As LimitData
                Dim UnderItem As LimitData
                UpperItem.ModeNo = ModeNo
                UpperItem.Input_C = Upper_C
                UpperItem.Input_F = Upper_F
                UpperItem.Input_Deg_C = Upper_Deg_C
                UpperItem.Input_Deg_F = Upper_Deg_F
                UnderItem.ModeNo = ModeNo
                UnderItem.Input_C = Under_C
                UnderItem.Input_F = Under_F
                UnderItem.Input_Deg_C = Under_Deg_C
                UnderItem.Input_Deg_F = Under_Deg_F
                Upper_Data(Value) = UpperItem
                Under_Data(Value) = UnderItem
                Value += 1
                ' The parsed values are not reset between rows, so a row with fewer fields keeps
                ' the previous row's values for the fields it lacks.
                LineIndex = 0
            End While
        Catch ex As Exception
            ' The reader is closed and the error is swallowed; groups already added stay, and the
            ' group being buffered is lost.
            If lp IsNot Nothing Then lp.Close()
        End Try
    End Sub
    ''' <summary>
    ''' DC出力ファイルを読む関数
    ''' </summary>
    ''' <param name="Path">ファイル名</param>
    Private Sub InputTypeRead(ByVal Path As String)
        ' Reads the DC output table into DC_Output with the same header skip, grouping rule and
        ' 51-row buffer as LimitDataRead, but with three fields per row: group number, lower,
        ' upper.
        Dim lp As IO.StreamReader = Nothing
        Try
            Dim Input_Data As Input() = New Input(50) {}
            Dim LineIndex As Integer = 0
            Dim Upper As Integer
            Dim Under As Integer
            Dim ModeNo As Integer
            Dim scrap As String = ""
            Dim Value As Integer = 0
            ' No encoding is given, so StreamReader's default detection applies, unlike the
            ' shift_jis reading of the other two files.
            lp = New IO.StreamReader(Path)
            Dim line As String
            Dim Limit As Input
            line = lp.ReadLine
            While (1)
                line = lp.ReadLine
                If line = vbNullString Then
                    Dim newInput_Data As Input() = New Input(Value) {}
                    For ii As Integer = 0 To Value - 1
                        newInput_Data(ii) = Input_Data(ii)
                    Next
                    ' Saves the final group, again with one trailing default element.
                    DC_Output.Add(newInput_Data)
                    lp.Close()
                    Exit Sub
                End If
                For j = 0 To line.Length - 1
                    If line(j) = "," Then
                        If LineIndex = 0 Then
                            ModeNo = Integer.Parse(scrap)
                        ElseIf LineIndex = 1 Then
                            Under = Integer.Parse(scrap)
                        ElseIf LineIndex = 2 Then
                            Upper = Integer.Parse(scrap)
                        End If
                        scrap = ""
                        LineIndex += 1
                    Else
                        scrap &= line(j)
                    End If
                Next
                If Not DC_Output.Count = ModeNo Then
                    Dim newInput_Data As Input() = New Input(Value) {}
                    For ii As Integer = 0 To Value - 1
                        newInput_Data(ii) = Input_Data(ii)
                    Next
                    DC_Output.Add(newInput_Data)
                    Value = 0
                End If
                ' Lower is the second field and upper the third; both are reset to 0 after each
                ' row, so a missing field gives 0 rather than the previous row's value.
                Limit.UnderLimit = Under
                Limit.UpperLimit = Upper
                Limit.ModelNo = ModeNo
                Input_Data(Value) = Limit
                scrap = ""
                Upper = 0
                Under = 0
                LineIndex = 0
                Value += 1
            End While
        Catch ex As Exception
            ' Errors close the reader and are swallowed; groups saved earlier remain in DC_Output.
            If lp IsNot Nothing Then lp.Close()
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Limitファイルを読む関数
    ''' </summary>
    ''' <param name="FileName">ファイル名</param>
    ''' <returns>ファイルが存在するかどうか</returns>
    Function FileRead(ByVal FileName As String) As Boolean
        ' Appends one item per line after a header to Command and Limit_Data, without clearing
        ' either. The columns are Name, JP_Name, Address, initial Data, lower, upper, Limit,
        ' Setting, Format, Button_Format, Combo_Format, R/W and Degree, and the text after the
        ' last comma becomes Model. Returns True at end of file and False if anything throws.
        Dim lp As IO.StreamReader = Nothing
        Try
            Dim Name As String = ""
            Dim JP_Name As String = ""
            Dim Address As String = ""
            Dim Limit As Integer = 0
            Dim data As Integer = 0
            Dim format As Integer = 0
            Dim button_format As Integer = 0
            Dim combobox_setting As Integer = 0
            Dim Under As Integer = 0
            Dim column As Integer = 0
            Dim SettingNo As Integer = 0
            Dim Upper As Integer = 0
            Dim RW As Boolean = False
            Dim setting As String = ""
            Dim Degree As Integer = 0
            lp = New IO.StreamReader(FileName, System.Text.Encoding.GetEncoding("shift_jis"))
            Dim LineIndex As Integer = 0
            Dim line As String
            line = lp.ReadLine
            While (1)
                line = lp.ReadLine
                If line = vbNullString Then
                    ' Counts every item now in Command, including any loaded earlier if ClearData
                    ' was not called in between.
                    _Num = Command.Count
                    lp.Close()
                    Return True
                End If
                ' In this method LineIndex walks characters, unlike the field counters in the
                ' table readers.
                For LineIndex = 0 To line.Length - 1
                    Dim scrap As Char = line(LineIndex)
                    If scrap = "," Then
                        Select Case column
                            Case 0
                                Name = setting
                            Case 1
                                JP_Name = setting
                            Case 2
                                ' The address loses its last character, so a five-character field
                                ' keeps its first four; an empty address makes Substring throw,
                                ' and the load returns False.
                                setting = setting.Substring(0, setting.Length - 1)
                                Address = setting
                            Case 3
                                data = Integer.Parse(setting)
                            Case 6
                                Limit = Integer.Parse(setting)
                            Case 7
                                SettingNo = Integer.Parse(setting)
                            Case 5
                                Upper = Integer.Parse(setting)
                            Case 4
                                Under = Integer.Parse(setting)
                            Case 8
                                format = Integer.Parse(setting)
                            Case 9
                                button_format = Integer.Parse(setting)
                            Case 10
                                combobox_setting = Integer.Parse(setting)
                            Case 11
                                If setting = "R" Then
                                    RW = False
                                ElseIf setting = "W" Then
                                    RW = True
                                End If
                            Case 12
                                Degree = Integer.Parse(setting)
                        End Select
                        setting = ""
                        column += 1
                    Else
                        setting &= scrap
                    End If
                Next
                ' Because the Model setter acts only on a change, a repeated value costs nothing,
                ' while a new value resets the input range through the items loaded so far. CInt
                ' throws on empty or non-numeric text, and the load returns False.
                Me.Model = CInt(setting)
                Dim NewCommand As New CommandBox
                ' The handler is attached before Data is assigned, so the initial value flows into
                ' ChangeData.
                AddHandler NewCommand.SetItem, AddressOf ChangeData
                NewCommand.Address = Address
                NewCommand.Name = Name
                NewCommand.JP_Name = JP_Name
                NewCommand.Limit = Limit
                NewCommand.Button_Format = button_format
                NewCommand.Format = format
                NewCommand.Combo_Format = combobox_setting
                NewCommand.Read_Write = RW
                NewCommand.Setting = SettingNo
                NewCommand.Degree = Degree
                Dim Limit_Check As LimitCheck

                Limit_Check.UnderLimit = Under
                Limit_Check.UpperLimit = Upper
                ' Both lists receive the item at the same index, the alignment that UpperLimit,
                ' UnderLimit and DataLimitCheck index by.
                Command.Add(NewCommand)
                Limit_Data.Add(Limit_Check)
                ' Data is written only after the item is in Command, because ChangeData searches
                ' Command by Setting; written earlier, the search would miss this item.
                Command.Item(Command.Count - 1).Data = data
                ' JP_Name, data and Degree are not reset here, so a line that leaves those columns
                ' out keeps the previous line's values; Address restarts as "0".
                Address = "0"
                Name = ""
                Limit = 0
                button_format = 0
                format = 0
                combobox_setting = 0
                RW = False
                SettingNo = 0
                Under = 0
                Upper = 0
                column = 0
                setting = ""
            End While
        Catch ex As Exception
            ' Closes the reader and reports failure; items added before the error stay in Command
            ' and Limit_Data.
            If lp IsNot Nothing Then lp.Close()
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' SUP検索用の上限値を求める関数
    ''' </summary>
    ''' <param name="Index">書き込む項目の番号</param>
    ''' <param name="Alarm">要らない</param>
    ''' <returns>求めた上限値</returns>
    Function UpperLimit(ByVal Index As Integer, Optional ByVal Alarm As Integer = 0) As Integer
        ' Index is the position in both Command and Limit_Data, which FileRead fills in step.
        ' Group 0 uses the bounds from the file. Other groups tie an item to its partner: in group
        ' 1, Setting 7 cannot exceed the current OUT1_100_Setting and Setting 8 cannot fall below
        ' OUT1_0_Setting, so the pair never crosses. Alarm is not read.
        Select Case Command.Item(Index).Limit
            Case 0
                Return Limit_Data(Index).UpperLimit
            Case 1
                Select Case Command.Item(Index).Setting
                    ' In each group, Setting 0 items take the same bound as the group's
                    ' lower-setting item, here the current OUT1_100_Setting.
                    Case 0
                        Return OUT1_100_Setting
                    ' Fixed 9999 for Models 0, 3, 4 and 5. Otherwise the table's upper value for
                    ' Model and InputRange: Point 1 picks the Deg column and Unit 0 picks C.
                    ' Example: Model 1, Point 1, Unit 0 gives Input_Deg_C.
                    Case 8
                        Select Case Model
                            Case 0, 3, 4, 5
                                Return 9999
                            Case Else
                                If Point = 1 Then
                                    If Unit = 0 Then
                                        Return UpperLimitItem.Item(Model)(InputRange).Input_Deg_C
                                    Else
                                        Return UpperLimitItem.Item(Model)(InputRange).Input_Deg_F
                                    End If
                                Else
                                    If Unit = 0 Then
                                        Return UpperLimitItem.Item(Model)(InputRange).Input_C
                                    Else
                                        Return UpperLimitItem.Item(Model)(InputRange).Input_F
                                    End If
                                End If
                        End Select
                    Case 7
                        Return OUT1_100_Setting
                End Select
            Case 2
                Select Case Command.Item(Index).Setting
                    Case 0
                        Return OUT2_100_Setting
                    Case 10
                        ' Models 4 and 5 always take the Deg_F column whatever Unit and Point2
                        ' are; Models 0 and 3 get 9999; other models follow Point2 and Unit.
                        Select Case Model
                            Case 4, 5
                                Return UpperLimitItem.Item(Model)(InputRange).Input_Deg_F
                            Case 0, 3
                                Return 9999
                            Case Else
                                If Point2 = 1 Then
                                    If Unit = 0 Then
                                        Return UpperLimitItem.Item(Model)(InputRange).Input_Deg_C
                                    Else
                                        Return UpperLimitItem.Item(Model)(InputRange).Input_Deg_F
                                    End If
                                Else
                                    If Unit = 0 Then
                                        Return UpperLimitItem.Item(Model)(InputRange).Input_C
                                    Else
                                        Return UpperLimitItem.Item(Model)(InputRange).Input_F
                                    End If
                                End If
                        End Select
                    Case 9
                        Return OUT2_100_Setting
                End Select
            ' Groups 3 to 8 share one pattern: the lower-setting item is capped by its partner's
            ' current value and the upper-setting item by a constant. Example: in group 4, Setting
            ' 13 is capped at OUT1_Upper_Setting and Setting 14 at 1100.
            Case 3
                Select Case Command.Item(Index).Setting
                    Case 0
                        Return OUT1_100_Disp_Setting
                    Case 12
                        Return 9999
                    Case 11
                        Return OUT1_100_Disp_Setting
                End Select
            Case 4
                Select Case Command.Item(Index).Setting
                    Case 0
                        Return OUT1_Upper_Setting
                    Case 14
                        Return 1100
                    Case 13
                        Return OUT1_Upper_Setting
                End Select
            Case 5
                Select Case Command.Item(Index).Setting
                    Case 0
                        Return OUT1_Input2_Setting
                    Case 16
                        Return 9999
                    Case 15
                        Return OUT1_Input2_Setting
                End Select
            Case 6
                Select Case Command.Item(Index).Setting
                    Case 0
                        Return OUT2_100_Disp_Setting
                    Case 18
                        Return 9999
                    Case 17
                        Return OUT2_100_Disp_Setting
                End Select
            Case 7
                Select Case Command.Item(Index).Setting
                    Case 0
                        Return OUT2_Upper_Setting
                    Case 20
                        Return 1100
                    Case 19
                        Return OUT2_Upper_Setting
                End Select
            Case 8
                Select Case Command.Item(Index).Setting
                    Case 0
                        Return OUT2_Input2_Setting
                    Case 22
                        Return 9999
                    Case 21
                        Return OUT2_Input2_Setting
                End Select
        End Select
        ' Reached when Limit is outside 0 to 8 or the Setting has no case in its group, giving an
        ' upper bound of 0; an Index outside Command throws before this.
        Return 0
    End Function
    ''' <summary>
    ''' SUP検索用の下限値を求める関数
    ''' </summary>
    ''' <param name="Index">書き込む項目の番号</param>
    ''' <param name="Alarm">要らない</param>
    ''' <returns>求めた下限値</returns>
    Function UnderLimit(ByVal Index As Integer, Optional ByVal Alarm As Integer = 0) As Integer
        ' Mirrors UpperLimit: group 0 takes the file's lower bound, and in other groups the
        ' upper-setting item cannot fall below its partner. Example: in group 1, Setting 8 returns
        ' OUT1_0_Setting, while Setting 7 gets -1999 for Models 0, 3, 4 and 5 and otherwise the
        ' table's lower value.
        Select Case Command.Item(Index).Limit
            Case 0
                Return Limit_Data(Index).UnderLimit
            Case 1
                Select Case Command.Item(Index).Setting
                    Case 0
                        Return OUT1_0_Setting
                    Case 8
                        Return OUT1_0_Setting
                    Case 7
                        Select Case Model
                            Case 0, 3, 4, 5
                                Return -1999
                            Case Else
                                If Point = 1 Then
                                    If Unit = 0 Then
                                        Return UnderLimitItem.Item(Model)(InputRange).Input_Deg_C
                                    Else
                                        Return UnderLimitItem.Item(Model)(InputRange).Input_Deg_F
                                    End If
                                Else
                                    If Unit = 0 Then
                                        Return UnderLimitItem.Item(Model)(InputRange).Input_C
                                    Else
                                        Return UnderLimitItem.Item(Model)(InputRange).Input_F
                                    End If
                                End If
                        End Select
                End Select
            Case 2
                Select Case Command.Item(Index).Setting
                    Case 0
                        Return OUT2_0_Setting
                    ' For Models 4 and 5 the lower bound is the table's lower Deg_F value, so with
                    ' UpperLimit both bounds of this item come from one table row; other models
                    ' use the current OUT2_0_Setting.
                    Case 10
                        If Model = 4 Or Model = 5 Then
                            Return UnderLimitItem.Item(Model)(InputRange).Input_Deg_F
                        Else
                            Return OUT2_0_Setting
                        End If
                    ' Only Models 0 and 3 get the fixed -1999 here; Models 4 and 5 go to the
                    ' table, unlike Setting 7 in group 1, and the column follows Point2 and Unit.
                    Case 9
                        Select Case Model
                            Case 0, 3
                                Return -1999
                            Case Else
                                If Point2 = 1 Then
                                    If Unit = 0 Then
                                        Return UnderLimitItem.Item(Model)(InputRange).Input_Deg_C
                                    Else
                                        Return UnderLimitItem.Item(Model)(InputRange).Input_Deg_F
                                    End If
                                Else
                                    If Unit = 0 Then
                                        Return UnderLimitItem.Item(Model)(InputRange).Input_C
                                    Else
                                        Return UnderLimitItem.Item(Model)(InputRange).Input_F
                                    End If
                                End If
                        End Select
                End Select
            Case 3
                Select Case Command.Item(Index).Setting
                    Case 0
                        Return OUT1_0_Disp_Setting
                    Case 11
                        Return -1999
                    Case 12
                        Return OUT1_0_Disp_Setting
                End Select
            Case 4
                Select Case Command.Item(Index).Setting
                    Case 0
                        Return OUT1_Under_Setting
                    Case 13
                        Return -100
                    Case 14
                        Return OUT1_Under_Setting
                End Select
            Case 5
                Select Case Command.Item(Index).Setting
                    Case 0
                        Return OUT1_Input1_Setting
                    Case 15
                        Return -1999
                    Case 16
                        Return OUT1_Input1_Setting
                End Select
            Case 6
                Select Case Command.Item(Index).Setting
                    Case 0
                        Return OUT2_0_Disp_Setting
                    Case 17
                        Return -1999
                    Case 18
                        Return OUT2_0_Disp_Setting
                End Select
            Case 7
                Select Case Command.Item(Index).Setting
                    Case 0
                        Return OUT2_Under_Setting
                    Case 19
                        Return -100
                    Case 20
                        Return OUT2_Under_Setting
                End Select
            Case 8
                Select Case Command.Item(Index).Setting
                    Case 0
                        Return OUT2_Input1_Setting
                    Case 21
                        Return -1999
                    Case 22
                        Return OUT2_Input1_Setting
                End Select
        End Select
        ' Same fallback of 0 for an unknown group or Setting.
        Return 0
    End Function
    ''' <summary>
    ''' データが変更された時に各項目を操作する関数
    ''' </summary>
    ''' <param name="sender">イベント発生元</param>
    ''' <param name="e">イベント発生元からもらってくる引数</param>
    Private Sub ChangeData(ByVal sender As Object, ByVal e As SettingEventArgs)
        ' sender is ignored: the first item in Command whose Setting equals e.Setting supplies the
        ' value, so with duplicate Setting numbers the earliest item wins even when a later one
        ' raised the event; Settings outside 1 to 22 match no case.
        For Each a In Command
            If a.Setting = e.Setting Then
                ' These assignments can cascade and re-enter this handler before it returns.
                ' Setting 1 changes Model, which may write the Setting 2 item. That sets
                ' InputRange, which writes the Setting 4 item and sets Point, and Input_Setting
                ' then rewrites the bound items.
                Select Case a.Setting
                    Case 1
                        Model = a.Data
                        Exit For
                    Case 2
                        InputRange = a.Data
                        Exit For
                    Case 3
                        Unit = a.Data
                        Exit For
                    Case 4
                        Point = a.Data
                        Exit For
                    Case 5
                        OutputRange1 = a.Data
                        Exit For
                    Case 6
                        OutputRange2 = a.Data
                        Exit For
                    Case 7
                        OUT1_0_Setting = a.Data
                        Exit For
                    Case 8
                        OUT1_100_Setting = a.Data
                        Exit For
                    Case 9
                        OUT2_0_Setting = a.Data
                        Exit For
                    Case 10
                        OUT2_100_Setting = a.Data
                        Exit For
                    Case 11
                        OUT1_0_Disp_Setting = a.Data
                        Exit For
                    Case 12
                        OUT1_100_Disp_Setting = a.Data
                        Exit For
                    Case 13
                        OUT1_Under_Setting = a.Data
                        Exit For
                    Case 14
                        OUT1_Upper_Setting = a.Data
                        Exit For
                    Case 15
                        OUT1_Input1_Setting = a.Data
                        Exit For
                    Case 16
                        OUT1_Input2_Setting = a.Data
                        Exit For
                    Case 17
                        OUT2_0_Disp_Setting = a.Data
                        Exit For
                    Case 18
                        OUT2_100_Disp_Setting = a.Data
                        Exit For
                    Case 19
                        OUT2_Under_Setting = a.Data
                        Exit For
                    Case 20
                        OUT2_Upper_Setting = a.Data
                        Exit For
                    Case 21
                        OUT2_Input1_Setting = a.Data
                        Exit For
                    Case 22
                        OUT2_Input2_Setting = a.Data
                        Exit For
                End Select
            End If
        Next
    End Sub
    ''' <summary>
    ''' データ取得前にデータが上下限値に収まっているか確認する関数
    ''' </summary>
    Sub DataLimitCheck()
        ' i advances in step with the loop, so UpperLimit and UnderLimit get the index shared by
        ' Command and Limit_Data.
        Dim i As Integer = 0
        For Each Command_Item In Command
            ' The upper clamp runs before the lower one, so when the bounds cross, the lower bound
            ' wins. Example: with upper 100, lower 200 and Data 150, Data becomes 100 and then
            ' 200.
            Dim limit As Integer = UpperLimit(i)
            ' Each clamp writes Data, which raises SetItem and can change partner settings, so
            ' later items are checked against bounds already moved by earlier ones in the same
            ' pass.
            If Command_Item.Data > limit Then Command_Item.Data = limit
            limit = UnderLimit(i)
            If Command_Item.Data < limit Then Command_Item.Data = limit
            i += 1
        Next
    End Sub
    ''' <summary>
    ''' データが変わった時に上下限値を変化させる関数
    ''' </summary>
    Private Sub Input_Setting()
        ' Resets the bound items to the table row for the current Model and _InputRange,
        ' lower-type items from UnderLimitItem and upper-type items from UpperLimitItem, so each
        ' pair starts at the row's full range.
        For Each a In Command
            Select Case a.Setting
                ' Settings 7, 15 and 21 take the lower value by Point, and 8, 16 and 22 the upper
                ' value; Settings 9 and 10 do the same by Point2. Example: Unit 0 with Point 1
                ' gives Input_Deg_C, and Unit 1 with Point 0 gives Input_F.
                Case 7, 15, 21
                    If Unit = 0 Then
                        If Point = 1 Then
                            ' Each write raises the item's SetItem, so ChangeData updates the
                            ' matching OUT setting at once, and by the end of the loop the partner
                            ' bounds used by UpperLimit and UnderLimit come from this table row.
                            a.Data = UnderLimitItem.Item(Model)(_InputRange).Input_Deg_C
                        Else
                            a.Data = UnderLimitItem.Item(Model)(_InputRange).Input_C
                        End If
                    Else
                        If Point = 1 Then
                            a.Data = UnderLimitItem.Item(Model)(_InputRange).Input_Deg_F
                        Else
                            a.Data = UnderLimitItem.Item(Model)(_InputRange).Input_F
                        End If
                    End If
                Case 8, 16, 22
                    If Unit = 0 Then
                        If Point = 1 Then
                            a.Data = UpperLimitItem.Item(Model)(_InputRange).Input_Deg_C
                        Else
                            a.Data = UpperLimitItem.Item(Model)(_InputRange).Input_C
                        End If
                    Else
                        If Point = 1 Then
                            a.Data = UpperLimitItem.Item(Model)(_InputRange).Input_Deg_F
                        Else
                            a.Data = UpperLimitItem.Item(Model)(_InputRange).Input_F
                        End If
                    End If
                Case 9
                    If Unit = 0 Then
                        If Point2 = 1 Then
                            a.Data = UnderLimitItem.Item(Model)(_InputRange).Input_Deg_C
                        Else
                            a.Data = UnderLimitItem.Item(Model)(_InputRange).Input_C
                        End If
                    Else
                        If Point2 = 1 Then
                            a.Data = UnderLimitItem.Item(Model)(_InputRange).Input_Deg_F
                        Else
                            a.Data = UnderLimitItem.Item(Model)(_InputRange).Input_F
                        End If
                    End If
                Case 10
                    If Unit = 0 Then
                        If Point2 = 1 Then
                            a.Data = UpperLimitItem.Item(Model)(_InputRange).Input_Deg_C
                        Else
                            a.Data = UpperLimitItem.Item(Model)(_InputRange).Input_C
                        End If
                    Else
                        If Point2 = 1 Then
                            a.Data = UpperLimitItem.Item(Model)(_InputRange).Input_Deg_F
                        Else
                            a.Data = UpperLimitItem.Item(Model)(_InputRange).Input_F
                        End If
                    End If
                Case Else
                    ' Among the remaining items only Setting 0 items in group 1 are loaded, with
                    ' the lower value; every other item is skipped and raises no event.
                    If a.Setting = 0 And a.Limit = 1 Then
                        If Unit = 0 Then
                            If Point = 1 Then
                                a.Data = UnderLimitItem.Item(Model)(_InputRange).Input_Deg_C
                            Else
                                a.Data = UnderLimitItem.Item(Model)(_InputRange).Input_C
                            End If
                        Else
                            If Point = 1 Then
                                a.Data = UnderLimitItem.Item(Model)(_InputRange).Input_Deg_F
                            Else
                                a.Data = UnderLimitItem.Item(Model)(_InputRange).Input_F
                            End If
                        End If
                    Else
                        Continue For
                    End If
            End Select
            ' Only items rewritten above reach this point, and the event tells outside listeners
            ' which Setting changed.
            Dim e As New SettingEventArgs
            e.Setting = a.Setting
            RaiseEvent SetItem(Me, e)
        Next
    End Sub
#End Region
End Class
