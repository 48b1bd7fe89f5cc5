' Holds the program's shared state and drives serial talk with a converter device. Main reads the
' connection settings from ComFile in the Setdata folder, fills in defaults, creates the STDComm
' object and loads a command table with CommandRead. MainWork is a step machine on CommState. Its
' first step reconnects through SetSpeed, and ReadCom decodes the replies into the PRS number
' (which sets DataFileNo and so the table CommandRead loads), the model names (through datashori)
' and the monitor values. Setdata_read then reads the whole table in blocks into readdata and the
' Mon* fields. ComStat bits track the port, replies and whether the settings were saved, and
' WriteCom saves them once a reply has come back.
Option Explicit On

Imports System.Threading
Imports TalvilioComm_V203
Imports ComCommandCheck
Imports System.IO
Imports System.Text
Imports Microsoft.VisualBasic.FileIO

Module Header

#Region "定数変数定義"

    ''-------------------------------------------------------------------------------
    ''   ini保存ファイル
    ''-------------------------------------------------------------------------------
    Public Const ComFile As String = "ComData.dt"
    ''' <summary>
    ''' The Setdata folder under My Documents, which holds ComFile and the DataFile* tables.
    ''' </summary>
    Public Const SetdataFolder As String = "\TALVILIO LORBEVIO\TELRELOR-SGSH01M\Setdata\"
    Public Const DataFile1 As String = "DadrSG1.dt"       'いままで ver 2.* 通常data
    Public Const DataFile2 As String = "DadrSG2.dt"       '未使用　（TELRELOR_SG1M ver 1.* 16 data）
    Public Const DataFile3 As String = "DadrSG3.dt"       '未使用　（TELRELOR_SG1M ver 1.* 48 data）
    Public Const DataFile4 As String = "DadrSG4.dt"       '未使用　（TELRELOR_SG1M ver 1.* 96 data）
    Public Const DataFile5 As String = "DadrSG5.dt"       '未使用　（TELRELOR_SG1M ver 1.* 48 data）
    Public Const SizeData As String = "SizeData.dt"       '未使用　（TELRELOR_SG1M ver 1.* SizeData)

    ''-------------------------------------------------------------------------------
    '' 機種 PRS No.（形式）
    ' 1780 ：SG-CC22AV，SG-CC22MV（SG-C1800SC AL1, AL2仕様）
    ' 1795 ：SG-CC32AV，SG-CC32MV
    ' 1799 ：SG-CC52AV，SG-CC52MV
    ''-------------------------------------------------------------------------------
    Public Const PRS_number1 As Short = 1780
    Public Const PRS_number2 As Short = 1795
    Public Const PRS_number3 As Short = 1799
    Public RD_PRS_number As Short   '変換器のPRS番号
    Public RD_VER_number As Short   '変換器のVer番号
    Public Ver_No As String

    Public TopPos As Integer
    Public LeftPos As Integer

    ''ビット定数の定義
    Public Const B0 As Short = &H1S
    Public Const B1 As Short = &H2S
    Public Const B2 As Short = &H4S
    Public Const B3 As Short = &H8S
    Public Const B4 As Short = &H10S
    Public Const B5 As Short = &H20S
    Public Const B6 As Short = &H40S
    Public Const B7 As Short = &H80S
    Public Const B8 As Short = &H100S
    Public Const B9 As Short = &H200S
    Public Const B10 As Short = &H400S
    Public Const B11 As Short = &H800S
    Public Const B12 As Short = &H1000S
    Public Const B13 As Short = &H2000S
    Public Const B14 As Short = &H4000S
    ''' <summary>
    ''' B15 is &amp;H8000S, which as a Short is -32768, so a test with it must compare against B15
    ''' itself and not against a positive number.
    ''' </summary>
    Public Const B15 As Short = &H8000S

    ''通信制御文字の定義
    Public Const STX As Short = 2
    Public Const ETX As Short = 3
    Public Const ACK As Short = 6
    Public Const NAK As Short = 21
    Public Const ESC As Short = 27
    Public Const CR As Short = 13
    Public Const LF As Short = 10

    ''-------------------------------------------------------------------------------
    ''   通信データ定数定義　（2019/02変更に伴い）
    ''-------------------------------------------------------------------------------
    Public Const subaddres As String = "00"

    ''' <summary>
    ''' Upper bound of the table arrays below. They take their size from its starting value 320 when
    ''' the module starts, so each holds 321 entries (0..320). Changing AdrNo later does not resize
    ''' them.
    ''' </summary>
    Public AdrNo As Short = 320           'ver2.0.0.1
    ''' <summary>
    ''' Filled row by row by CommandRead from the first two columns of the active DataFile table.
    ''' CommandAdr holds the address as decimal text, which callers turn into four hex digits with
    ''' Hex, e.g. "256" becomes "0100".
    ''' </summary>
    Public CommandCom(AdrNo) As String      'ver2.0.0.3
    Public CommandAdr(AdrNo) As String      'ver2.0.0.3
    ''' <summary>
    ''' Third table column, converted with Val, so a non-numeric cell becomes 0. MainWork reads it
    ''' as a table index (CommandNo(Com_00D0)).
    ''' </summary>
    Public CommandNo(AdrNo) As Short      'ver2.0.0.2
    Public Data_ini(AdrNo) As Short       'ver2.0.0.2
    Public Data_Low(AdrNo) As Short       'ver2.0.0.2
    Public Data_High(AdrNo) As Short      'ver2.0.0.2
    Public Data_Tanni(AdrNo) As Short     'ver2.0.0.2
    Public Data_Dp(AdrNo) As Short        'ver2.0.0.2
    ''' <summary>
    ''' Set by ReadCom from the PRS number (1780 gives 0, 1795 gives 1, 1799 gives 2, anything else
    ''' 0). CommandRead uses it to choose which table file to load, and it stays 0 until a PRS reply
    ''' arrives.
    ''' </summary>
    Public DataFileNo As Short      'ver2.0.0.3
    ''' <summary>
    ''' Index of the last table row loaded. An empty table file leaves it at -1, so the loop in
    ''' Setdata_read does not run.
    ''' </summary>
    Public AdrNo_Max As Short             'ver2.0.0.2

#End Region

#Region "SG動作関連"

    Public SetNo As Short                      'ver2.0.0.1
    Public SetNo_old As Short                      'ver2.0.0.1
    Public Start_SetNo As Short            '
    Public setdata(AdrNo) As Integer
    Public setdata_old(AdrNo) As Integer   '新規2019.02 変更データ

    Public Itemdata As String       '押し釦終了前に変更チェック用
    Public Setting_data As String     '変更チェック用データ

    Public SetNo_flg As Boolean
    Public ReadNo_flg As Boolean

    Public ReadNo As Short                     '商品情報.MVなどの時=0の場合がある
    Public Start_ReadNo As Short            'ver2.0.0.1　全データ読込時最初の値。アラームSPが、ver2.6MAX
    ''' <summary>
    ''' ReadCom writes here, by table index, every received word that it does not route to one of
    ''' the Mon* fields.
    ''' </summary>
    Public readdata(AdrNo) As Integer

    Public Waitbar_Max As Short                'ver2.0.0.1　Waitbar用　最大値
    Public High_lim As Short                   'Setting data上限
    Public Low_lim As Short                    'Setting data下限



    Public Nowsetdata As Short

#End Region

#Region "ボタン制御用変数定義"

    Public Mode As Short

    Public Next_Mode As Short                  '初期設定では、すぐに決定とするため。

    Public Set_Count As Short
    Public Read_Count As Short

    Public Item_Noneflg(AdrNo) As Short    ''ver.2.0.0 有効項目を調べるため

    Public Com_Count As Short

    ''' <summary>
    ''' Table indexes. Each name carries a four-digit hex label, but the values run 0..211 one after
    ''' another, e.g. Com_0100 is 133 and Com_00B0 is 183. The value, not the label, is what indexes
    ''' CommandNo and readdata and what ReadCom's ReadNo cases match.
    ''' </summary>
    Public Const Com_0000 As Short = 0
    Public Const Com_0001 As Short = 1
    Public Const Com_0002 As Short = 2
    Public Const Com_0003 As Short = 3
    Public Const Com_0004 As Short = 4
    Public Const Com_0005 As Short = 5
    Public Const Com_0006 As Short = 6
    Public Const Com_0007 As Short = 7
    Public Const Com_0008 As Short = 8
    Public Const Com_0009 As Short = 9
    Public Const Com_000A As Short = 10
    Public Const Com_000B As Short = 11
    Public Const Com_000C As Short = 12
    Public Const Com_000D As Short = 13
    Public Const Com_000E As Short = 14
    Public Const Com_000F As Short = 15
    Public Const Com_0010 As Short = 16
    Public Const Com_0011 As Short = 17
    Public Const Com_0012 As Short = 18
    Public Const Com_0013 As Short = 19
    Public Const Com_0014 As Short = 20
    Public Const Com_0015 As Short = 21
    Public Const Com_0016 As Short = 22
    Public Const Com_0017 As Short = 23
    Public Const Com_0018 As Short = 24
    Public Const Com_0019 As Short = 25
    Public Const Com_001A As Short = 26
    Public Const Com_001B As Short = 27
    Public Const Com_001C As Short = 28
    Public Const Com_001D As Short = 29
    Public Const Com_001E As Short = 30
    Public Const Com_001F As Short = 31
    Public Const Com_0020 As Short = 32
    Public Const Com_0021 As Short = 33
    Public Const Com_0022 As Short = 34
    Public Const Com_0023 As Short = 35
    Public Const Com_0024 As Short = 36
    Public Const Com_0025 As Short = 37
    Public Const Com_0026 As Short = 38
    Public Const Com_0027 As Short = 39
    Public Const Com_0028 As Short = 40
    Public Const Com_0029 As Short = 41
    Public Const Com_002A As Short = 42
    Public Const Com_002B As Short = 43
    Public Const Com_002C As Short = 44
    Public Const Com_002D As Short = 45
    Public Const Com_002E As Short = 46
    Public Const Com_002F As Short = 47
    Public Const Com_0030 As Short = 48
    Public Const Com_0031 As Short = 49
    Public Const Com_0032 As Short = 50
    Public Const Com_0033 As Short = 51
    Public Const Com_0034 As Short = 52
    Public Const Com_0035 As Short = 53
    Public Const Com_0036 As Short = 54
    Public Const Com_0037 As Short = 55
    Public Const Com_0038 As Short = 56
    Public Const Com_0039 As Short = 57
    Public Const Com_003A As Short = 58
    Public Const Com_003B As Short = 59
    Public Const Com_003C As Short = 60
    Public Const Com_003D As Short = 61
    Public Const Com_003E As Short = 62
    Public Const Com_003F As Short = 63
    Public Const Com_0040 As Short = 64
    Public Const Com_0041 As Short = 65
    Public Const Com_0042 As Short = 66
    Public Const Com_0043 As Short = 67
    Public Const Com_0044 As Short = 68
    Public Const Com_0045 As Short = 69
    Public Const Com_0046 As Short = 70
    Public Const Com_0047 As Short = 71
    Public Const Com_0048 As Short = 72
    Public Const Com_0049 As Short = 73
    Public Const Com_004A As Short = 74
    Public Const Com_004B As Short = 75
    Public Const Com_004C As Short = 76
    Public Const Com_004D As Short = 77
    Public Const Com_004E As Short = 78
    Public Const Com_004F As Short = 79
    Public Const Com_0050 As Short = 80
    Public Const Com_0051 As Short = 81
    Public Const Com_0052 As Short = 82
    Public Const Com_0053 As Short = 83
    Public Const Com_0054 As Short = 84
    Public Const Com_0055 As Short = 85
    Public Const Com_0056 As Short = 86
    Public Const Com_0057 As Short = 87
    Public Const Com_0058 As Short = 88
    Public Const Com_0059 As Short = 89
    Public Const Com_005A As Short = 90
    Public Const Com_005B As Short = 91
    Public Const Com_005C As Short = 92
    Public Const Com_005D As Short = 93
    Public Const Com_005E As Short = 94
    Public Const Com_005F As Short = 95
    Public Const Com_0060 As Short = 96
    Public Const Com_0061 As Short = 97
    Public Const Com_0062 As Short = 98
    Public Const Com_0063 As Short = 99
    Public Const Com_0064 As Short = 100
    Public Const Com_0065 As Short = 101
    Public Const Com_0066 As Short = 102
    Public Const Com_0067 As Short = 103
    Public Const Com_0068 As Short = 104
    Public Const Com_0069 As Short = 105
    Public Const Com_006A As Short = 106
    Public Const Com_006B As Short = 107
    Public Const Com_006C As Short = 108
    Public Const Com_006D As Short = 109
    Public Const Com_006E As Short = 110
    Public Const Com_006F As Short = 111
    Public Const Com_0070 As Short = 112
    Public Const Com_0071 As Short = 113
    Public Const Com_0072 As Short = 114
    Public Const Com_0073 As Short = 115
    Public Const Com_0074 As Short = 116
    Public Const Com_0075 As Short = 117
    Public Const Com_0076 As Short = 118
    Public Const Com_0077 As Short = 119
    Public Const Com_0078 As Short = 120
    Public Const Com_0079 As Short = 121
    Public Const Com_007A As Short = 122
    Public Const Com_007B As Short = 123
    Public Const Com_007C As Short = 124
    Public Const Com_007D As Short = 125
    Public Const Com_007E As Short = 126
    Public Const Com_007F As Short = 127
    Public Const Com_0080 As Short = 128
    Public Const Com_0081 As Short = 129
    Public Const Com_0082 As Short = 130
    Public Const Com_0083 As Short = 131
    Public Const Com_0084 As Short = 132
    ''' <summary>
    ''' The labels jump from 0084 to 0100 here, but the values keep counting: Com_0084 is 132 and
    ''' Com_0100 is 133.
    ''' </summary>
    Public Const Com_0100 As Short = 133
    Public Const Com_0101 As Short = 134
    Public Const Com_0102 As Short = 135
    Public Const Com_0103 As Short = 136
    Public Const Com_0104 As Short = 137
    Public Const Com_0105 As Short = 138
    Public Const Com_0106 As Short = 139
    Public Const Com_0107 As Short = 140
    Public Const Com_0108 As Short = 141
    Public Const Com_0109 As Short = 142
    Public Const Com_010A As Short = 143
    Public Const Com_010B As Short = 144
    Public Const Com_010C As Short = 145
    Public Const Com_010D As Short = 146
    Public Const Com_010E As Short = 147
    Public Const Com_010F As Short = 148
    Public Const Com_0110 As Short = 149
    Public Const Com_0111 As Short = 150
    Public Const Com_0112 As Short = 151
    Public Const Com_0113 As Short = 152
    Public Const Com_0114 As Short = 153
    Public Const Com_0115 As Short = 154
    Public Const Com_0116 As Short = 155
    Public Const Com_0117 As Short = 156
    Public Const Com_0118 As Short = 157
    Public Const Com_0120 As Short = 158
    Public Const Com_0121 As Short = 159
    Public Const Com_0122 As Short = 160
    Public Const Com_0123 As Short = 161
    Public Const Com_0124 As Short = 162
    Public Const Com_0125 As Short = 163
    Public Const Com_0126 As Short = 164
    Public Const Com_0127 As Short = 165
    Public Const Com_0128 As Short = 166
    Public Const Com_0129 As Short = 167
    Public Const Com_012A As Short = 168
    Public Const Com_012B As Short = 169
    Public Const Com_012C As Short = 170
    Public Const Com_012D As Short = 171
    Public Const Com_012E As Short = 172
    Public Const Com_012F As Short = 173
    Public Const Com_0130 As Short = 174
    Public Const Com_0131 As Short = 175
    Public Const Com_0132 As Short = 176
    Public Const Com_0133 As Short = 177
    Public Const Com_0134 As Short = 178
    Public Const Com_0135 As Short = 179
    Public Const Com_0136 As Short = 180
    Public Const Com_0137 As Short = 181
    Public Const Com_0138 As Short = 182
    ''' <summary>
    ''' Com_00B0..Com_00C3 (183..202 by value) are the indexes ReadCom routes to MonPV1, MonMV1,
    ''' MonSTATUS1, MonPV2, MonMV2, MonSTATUS2 and MonPV3. Setdata_read reads them inside its
    ''' 133..207 block.
    ''' </summary>
    Public Const Com_00B0 As Short = 183
    Public Const Com_00B1 As Short = 184
    Public Const Com_00B2 As Short = 185
    Public Const Com_00B3 As Short = 186
    Public Const Com_00B4 As Short = 187
    Public Const Com_00B5 As Short = 188
    Public Const Com_00B6 As Short = 189
    Public Const Com_00B7 As Short = 190
    Public Const Com_00B8 As Short = 191
    Public Const Com_00B9 As Short = 192
    Public Const Com_00BA As Short = 193
    Public Const Com_00BB As Short = 194
    Public Const Com_00BC As Short = 195
    Public Const Com_00BD As Short = 196
    Public Const Com_00BE As Short = 197
    Public Const Com_00BF As Short = 198
    Public Const Com_00C0 As Short = 199
    Public Const Com_00C1 As Short = 200
    Public Const Com_00C2 As Short = 201
    Public Const Com_00C3 As Short = 202
    Public Const Com_00C4 As Short = 203
    Public Const Com_00C5 As Short = 204
    Public Const Com_00C6 As Short = 205
    Public Const Com_00C7 As Short = 206
    Public Const Com_00C8 As Short = 207
    ''' <summary>
    ''' Com_00D0..Com_00D2 (208..210) go to MonVER_NO, MonOPUSE and MonKEYCHANGE. They match
    ''' Setdata_read's last block, 208..210.
    ''' </summary>
    Public Const Com_00D0 As Short = 208
    Public Const Com_00D1 As Short = 209
    Public Const Com_00D2 As Short = 210
    ''' <summary>
    ''' Com_00A0 is 211, which falls in Setdata_read's Case Else, so no read request is sent for it.
    ''' </summary>
    Public Const Com_00A0 As Short = 211

    ''' <summary>
    ''' Step selector for MainWork, compared against the Com_* values. MainWork changes it in its
    ''' Com_0000 and Com_0007 steps.
    ''' </summary>
    Public CommState As Short

    Public Const DOSPEED As Short = 0
    Public Const DOPRS As Short = 1
    Public Const DONONE As Short = 2
    Public Const DOMONITOR As Short = 3
    Public Const DOALLREAD As Short = 4
    Public Const DOSET As Short = 5
    Public Const DOALLSET As Short = 6
    Public Const DOCOMCHECK As Short = 7
    Public Const DOCONF As Short = 8

    Public MonState As Short

    Public Const DOOFFLINE As Short = 0
    Public Const DOONLINE As Short = 1
    Public Const DOONLINESET As Short = 2

    Public Monitor_Count As Short

    Public MonKIKI As Short
    Public MonSPEED As Short
    Public MonPARYTI As Short
    Public MonSTOPBIT As Short
    Public MonRESPONS As Short

    Public MonKIKI_old As Short
    Public MonSPEED_old As Short
    Public MonPARYTI_old As Short
    Public MonSTOPBIT_old As Short
    Public MonRESPONS_old As Short

    ''' <summary>
    ''' Monitor values filled by ReadCom from the reply word at the matching Com_* index. Each is
    ''' the four hex digits read as a Short.
    ''' </summary>
    Public MonPV1 As Short
    Public MonMV1 As Short
    Public MonSTATUS1 As Short
    Public MonPV2 As Short
    Public MonMV2 As Short
    Public MonSTATUS2 As Short
    Public MonPV3 As Short
    Public MonPRS_NO As Short                  'PRS No.
    Public MonVER_NO As Short                  'バージョンNo.
    Public MonOPUSE As Short
    Public MonKEYCHANGE As Short
    Public MonSETTYPE As Short

#End Region

#Region "通信条件変数" 'ini read

    Public TypeName1 As String                 '機器形式№
    Public TypeName2 As String                 '機器形式1
    Public TypeName3 As String                 '機器形式2
    Public TypeName4 As String                 '機器形式3
    Public Port As String                      '通信ポート
    Public strAdr As String
    Public Speed As String                     '通信速度
    Public Databit As String                   'データビット
    Public Parity As String                    'パリティ
    Public Stopbit As String                   'ストップビット
    Public T_out As String                     'タイムアウト時間
    Public Sendtime As String                  '送信間隔
    Public Retry As String                     'リトライ回数
    ''' <summary>
    ''' Reply layout fields. When Dnum and Bnum are Nothing, Sendcomm sends a one-word read ("0001",
    ''' "02"). When Dnum is set, ReadCom takes the reply word count from its last two hex digits.
    ''' Both must therefore go back to Nothing before any single-word request.
    ''' </summary>
    Public Dnum As String                      'データ数
    Public Bnum As String                      'バイト数
    ''' <summary>
    ''' Raised before each PortOpen. ReadCom clears it and closes the port when a reply is missing
    ''' or has an unexpected function code.
    ''' </summary>
    Public Comopenflg As Boolean               'シリアルポートオープンフラグ
    Public Commstopflg As Boolean              '通信停止フラグ
    Public Opening_End As Boolean

    Public comsetend As Boolean

    Public title As String
    Public path As String
    Public HelpPath As String

    'communication.vbの変数宣言をメインで行う
    Public SGCom As STDComm                    '通信クラス
    Public Linear As SubDisp_Linear
    Public LinearDispflg As Boolean

#End Region

#Region "挿入"

    Public BtnStatus As Short                        'ボタン制御
    ''' <summary>
    ''' Holds ComCondition bits. ReadCom sets Device_ok and Response_ok on a good reply, WriteCom
    ''' adds ComFile_ok, and failures clear bits or zero the whole value.
    ''' </summary>
    Public ComStat As Short                    '通信及び命令制御
    Public SettingStat As Short                '備考欄でのステータス表示
    Public MonType As Short                    '押しボタンで生成したコマンド制御
    ''' <summary>
    ''' ReadCom sets &amp;H20 on any failed or malformed reply and resets it to 0 on a good one.
    ''' MainWork's first step moves on only when it is 0.
    ''' </summary>
    Public MonComErr As Short                  '押しボタンの通信制御用
    ''' <summary>
    ''' Holds MonStatus bits: Online and Modelinfo from Main, Online_End from MainWork, Model_info
    ''' cleared by ReadCom, and Girid_Disp tested by datashori.
    ''' </summary>
    Public MonStat As Short                    '押しボタンなどのフォーム制御
    Public MonStat2 As Short
    Public OnlineStat As Short                 'オンライン画面選択制御
    Public OckStat As Short                    '変換器キー操作制御

    '   ＴＹＰＥ入力画面中
    Public JE_flg As Boolean

#End Region

#Region "設定変更"

    Public SGSH_Koshinflg As Boolean               '設定変更更新フラグ
    Public SGSH_Cancelflg As Boolean               'キャンセルキーフラグ
    Public File_Saveflg As Boolean


    Public Multi_StartNo As Short
    Public Multi_Text(8) As String

#End Region

    Public Down_ErrCount As Short              'errary데이터의 에러수를 파악
    Public Down_ErrCount_old As Short
    Public strMyPath As String
    Public Hekaku_Name As String

    '******************************************
    '  リニャリゼーション
    '******************************************

    Public Data_Clicklflg As Boolean
    Public Com_Cancelflg As Boolean
    Public Com_Setflg As Boolean
    '直線性
    Public LinearX_Data(26) As Integer
    Public LinearY_Data(26) As Integer
    Public LinearSize_Max As Integer = 2000
    Public LinearSize_Min As Integer = 400
    Public LinearDeg As Integer = 2
    Public LinearFlag As Boolean
    Public RatioFlag As Boolean
    Public doubleFlag As Boolean
    Public nomalReverseFlag(1) As Boolean   '正逆補正

    '単位
    Public UnitItem As Integer

    'RETRANSMITE
    Public outView1(1) As Integer
    Public outView2(1) As Integer
    Public outUnder(1) As Integer
    Public outUpper(1) As Integer

    Public Ratio() As Integer = {100, 100}
    Public Bias() As Integer = {0, 0}
    Public Inposi1() As Integer = {400, 400}
    Public Inposi2() As Integer = {2000, 2000}

    Public outVal1() As Integer = {400, 400}
    Public outVal2() As Integer = {2000, 2000}

    '
    ''************************************************
    ''画面上のテキスト等メッセージ定義　defData_JE.txt
    ''************************************************

    Public Msg_Txt(3) As String                                                        ''画面上のテキスト等メッセージ　ver5.5でタプルエラー

    ''入力データの単位及び小数点位置定数
    Public DP_Point(4) As Short

    Public f As ReportDisp
    ''キー設定データ記憶変数

    Public Data_Set As String

    Public msg4(5) As String                 ''レポートデータシート出力用文字列変数

    Public Input_Name As String

    Public GRW_height As Double
    '   追加のバインドデータ
    Public junban As Integer = 0

    Public MainFrm(400) As ControlPositionType
    Public MainFrm_HasChi1(400) As ControlPositionType
    Public MainFrm_HasChi2(400) As ControlPositionType
    Public MainFrm_HasChi3(400) As ControlPositionType
    Public MainFrm_HasChi4(400) As ControlPositionType
    Public MainFrm_HasChi5(400) As ControlPositionType

    Public Main_Wid As Single
    Public Main_Hei As Single
    Public Main_WidSave As Single
    Public Main_HeiSave As Single
    Public Tab_Main_Wid As Single
    Public Tab_Main_Hei As Single
    Public x_scale As Single
    Public y_scale As Single
    '------------------------------------------ 
    '  ToolStrip1の説明棒のWidthを記録します。
    '------------------------------------------ 
    Public ToolStip_Wei(2) As Single

    Public SubFrm(100) As ControlPositionType
    Public SubFrm_HasChi1(100) As ControlPositionType
    Public SubFrm_HasChi2(100) As ControlPositionType
    Public SubFrm_HasChi3(100) As ControlPositionType
    Public SubFrm_HasChi4(100) As ControlPositionType
    Public SubFrm_HasChi5(100) As ControlPositionType
    Public Sub_Wid As Single
    Public Sub_Hei As Single
    Public Sub_WidSave As Single
    Public Sub_HeiSave As Single
    Public Sub_x_scale As Single
    Public Sub_y_scale As Single

#Region "構造体"
    ''----------------------------------------------------------------------------------
    ''    ＳＧ－ＣＣのシリアルketconverter判別
    ''----------------------------------------------------------------------------------
    Public Enum Model
        converter = 0
        alarm = 1
        palse = 2
    End Enum
    ''' <summary>
    ''' ComStat bits. Device_ok and Response_ok are the bits that the literal twins test (&amp;H1 port
    ''' open, &amp;H2 answered). Model_read_end is &amp;H8 because ReadCom's comment gives
    ''' ComFile_ok Or Model_read_end = &amp;H0C; it shares that bit with ComStatus.STS_MON.
    ''' </summary>
    Public Enum ComCondition
        Device_ok = &H1
        Response_ok = &H2
        ComFile_ok = &H4
        Model_read_end = &H8
    End Enum
    Public Enum ComStatus
        STS_COM = &H1
        STS_CTU = &H2
        STS_MON = &H8
    End Enum
    ''' <summary>
    ''' MonStat bits. &amp;H4, &amp;H10, &amp;H40 are taken by literals. Model_info is &amp;H20, the
    ''' transfer bit (MonitorStatus.MON_DID) that ReadCom clears when no reply comes, so upload and
    ''' download see the failure; Modelinfo, set at start, is another bit so that it does not look
    ''' like a running transfer.
    ''' </summary>
    Public Enum MonStatus
        Online = &H1
        Online_End = &H2
        Modelinfo = &H8
        Model_info = &H20
        Girid_Disp = &H80
    End Enum
    Public Enum MonitorStatus
        MON_DID = &H20
        MON_INF = &H80
    End Enum
    Public Enum MonitorState
        ''' <summary>
        ''' Values follow DOONLINE and DOONLINESET, so MON_STA is 1 and MON_ABO is 2.
        ''' </summary>
        MON_STA = DOONLINE
        MON_ABO = DOONLINESET
    End Enum
    Public Enum MonCommType
        Wrdata = &H1
        datacheck = &H2
        Savetofile = &H4
    End Enum
    ''' <summary>
    ''' Command.Format of a block, as the '00H' to '06H' comments in upload give them.
    ''' </summary>
    Public Enum eModeid
        Directcmd = 0
        Functioncmd = 1
        Examinationcmd = 2
        Displaycmd = 3
        LinearCurve = 4
        TrendData = 5
        ZeroScaling = 6
    End Enum
    Public Enum EnmCommand
        ''' <summary>
        ''' Com_00B2 is 185, the index whose reply word ReadCom stores in MonSTATUS1.
        ''' </summary>
        sc_StatusInf1 = Com_00B2
    End Enum
    ''' <summary>
    ''' Debug is DataFileNo 3, the table of CommandRead's Case Else; ReadCom only sets 0 to 2.
    ''' </summary>
    Public Enum eData
        Debug = 3
    End Enum
    ''-------------------------------------------------------------------------------
    ''-------------------------------------------------------------------------------
    ''   範囲データ構造体定義
    ''-------------------------------------------------------------------------------
    Friend Structure ControlPositionType
        Public Left As Single
        Public Top As Single
        Public Width As Single
        Public Height As Single
        Public FontSize As Single
        Public FontName As String
        Public Fontcolor As Long
        Public TextAlign As String
        Public Text As String
        Public Shape As String                          '     '' ADD 2016.03.22 long 79line ケンしたから
        Public order As Single
        Public text_off As String          '
        Public text_on As String           '
        Public Fontcolor_on As Long
        Public FontStyle As System.Drawing.FontStyle
        Public Name As String
        Public Font As Font
    End Structure

#End Region


#Region "メインルーチン MAIN()"
    ''-------------------------------------------------------------------------------
    ''   メインルーチン
    ''-------------------------------------------------------------------------------
    Public Sub Main()

        ' Any run-time error in Main jumps to err, for example a ComFile row with fewer than nine
        ' fields, which makes row(8) fail. While Online_End is clear, that closes the port and
        ' ends the program.
        On Error GoTo err              ''2

        ''Ver名追加
        path = Application.StartupPath

        ''メソッドカルチャー情報を取得                       'add 2015.10.21
        ' 2 文字の言語略称を取り出す 
        Dim CNameJa As String

        Dim curCulture As System.Globalization.CultureInfo =
System.Threading.Thread.CurrentThread.CurrentUICulture

        ' 2 文字の言語略称を取り出す 
        CNameJa = Left(curCulture.Name, 2)

        ' Only a UI culture whose name starts with "ja" selects Japanese. Every other culture,
        ' including one with an empty name, sets JE_flg so the English texts are used.
        If CNameJa = "ja" Then
            'ja-JP
            JE_flg = False             ''日本語設定
        Else
            'en-US
            JE_flg = True             ''英語設定
        End If

        curCulture = Nothing

        strMyPath = System.Environment.GetFolderPath(System.Environment.SpecialFolder.MyDocuments)      '칼럼 리드 라이트 패스 지정 ， TELRELOR1M accepted path change 2016 08 10

        strMyPath = strMyPath + SetdataFolder

        ' The Setdata folder is created on first run. ChDir then makes it the current directory,
        ' so ComFile and the DataFile tables below are opened by bare file names.
        If System.IO.Directory.Exists(strMyPath) Then                                       '設定デフォルトフォルダを設定
        Else
            MkDir(strMyPath)
        End If
        ''デフォルトパスを設定
        ''同様にパスを設定
        ChDir(strMyPath)
        ' ComFile holds one comma-separated line of nine fields, in the same order WriteCom writes
        ' them.
        If System.IO.File.Exists(ComFile) Then
            Dim parser As New Microsoft.VisualBasic.FileIO.TextFieldParser(ComFile)
            Dim row() As String
            parser.SetDelimiters(","c)
            ''フィールドがテキストの最後に達していない間、Reading through file
            ''   まだファイルの末尾に到達していなければ
            ''データを一行読む
            While Not parser.EndOfData
                ' Each row overwrites every field, so if the file has several rows the last one
                ' wins.
                row = parser.ReadFields()
                Port = row(0)
                strAdr = row(1)
                Speed = row(2)
                Databit = row(3)
                Parity = row(4)
                Stopbit = row(5)
                T_out = row(6)
                Sendtime = row(7)
                Retry = row(8)
            End While
            parser.Dispose()
        Else
            ' Without ComFile the program cannot start: the message is shown and End stops it at
            ' once.
            MsgBox(My.Resources.msgbox005, MsgBoxStyle.Critical)
            End
        End If

        SGCom = New STDComm

        ' Empty fields fall back to defaults: COM1, 38400 baud, 8 data bits, parity code 1, one
        ' stop bit, a timeout of 400 and a send wait of 0. strAdr and Retry get no default, and
        ' Retry goes through CInt in every request.
        If Port = "" Then
            Port = "COM1"
        End If
        SGCom.Port = Port

        If Speed = "" Then
            Speed = "38400"
        End If
        SGCom.BaudRate = Speed                          'ComData.dt speed 読む
        If Databit = "" Then
            Databit = "8"
        End If
        SGCom.DataBit = Databit

        If Parity = "" Then
            Parity = "1"
        End If
        SGCom.Parity = CInt(Parity)
        If Stopbit = "" Then
            Stopbit = "1"
        End If
        SGCom.StopBit = CInt(Stopbit)
        If T_out = "" Then
            T_out = "400"
        End If
        SGCom.TimeOut = CInt(T_out)
        If Sendtime = "" Then
            Sendtime = "0"
        End If
        SGCom.Sendwait = CInt(Sendtime)
        SGCom.SelectProtocol = STDComm.Protocol.SGP01MLink

        ' CommandRead runs here with DataFileNo still at its default 0, so DataFile1 is loaded
        ' before the device is asked anything. MainWork loads the table again once the device's
        ' PRS number has chosen it.
        MonStat = MonStat Or MonStatus.Online
        MonStat = MonStat Or MonStatus.Modelinfo
        CommandRead()
        Exit Sub
err:     '2
        ' With Online_End set, the error is skipped and execution resumes at the statement after
        ' the one that failed.
        If (MonStat And MonStatus.Online_End) = 0 Then
            Monitor_end()
            End
        Else
            Resume Next
        End If
    End Sub
#End Region

#Region "通信部ルーチン"
    ''-------------------------------------------------------------------------------
    ''-------------------------------------------------------------------------------
    ''   ボーレートの再設定
    ''-------------------------------------------------------------------------------
    Public Function SetSpeed(ByVal IniPort As String, ByVal IniSpeed As String) As String
        Dim res As String

        On Error GoTo Err

        ' Reconnect sequence. The port is closed and reopened with SGCom's current settings, then
        ' the word at address 0000 is read. ReadCom stores it as the PRS number and sets
        ' DataFileNo. The IniPort and IniSpeed arguments are not read.
        SGCom.PortClose()
        Comopenflg = False

        SGCom.ComMsgCheck = False    '2016.11.02

        ' Comopenflg was just cleared, so this branch always runs. The flag is raised before
        ' PortOpen, so ReadCom's failure paths see an open port and close it again.
        If Comopenflg = False Then
            Comopenflg = True
            SGCom.PortOpen()
        End If

        If Comopenflg = True Then
            ' Clearing Dnum and Bnum gives a one-word request and makes ReadCom take its
            ' single-word branch (Res_No 0). ReadNo 0 makes it treat the word as the PRS number.
            Dnum = Nothing
            Bnum = Nothing
            Itemdata = "0000"
            ReadNo = 0
            res = Sendcomm(strAdr, subaddres, "03", Itemdata, "", CInt(Retry), Dnum, Bnum)
            ReadCom(res, ReadNo)
            ' The identification request goes out only while ComStat has Response_ok. SetSpeed
            ' does not clear that bit before reconnecting, unlike SetSpeed1.
            If (ComStat And ComCondition.Response_ok) = ComCondition.Response_ok Then
                Dnum = Nothing
                Bnum = Nothing
                ' Function "2B" with data "0E0100". ReadCom passes the reply to datashori, which
                ' fills TypeName3, TypeName1 and TypeName4 from it.
                res = Sendcomm(strAdr, subaddres, "2B", Itemdata, "0E0100", CInt(Retry), Dnum, Bnum)
                ReadCom(res, ReadNo)
            End If
        Else
            ComStat = 0
            Comopenflg = False
            SGCom.PortClose()
        End If
        Exit Function
Err:     '2
        ' Error &H19F2 beeps, warns and ends the program through Monitor_end. Any other error
        ' resumes at the next statement, so a failed PortOpen still goes on to the request, whose
        ' empty reply ReadCom treats as a failure.
        If Err.Number = &H19F2 Then
            Beep()   '2019.03.01変更
            Beep()         '2019.03.01変更

            MsgBox(My.Resources.msg012, MsgBoxStyle.Critical, My.Resources.msg013)
            Monitor_end()
        Else
            Resume Next
        End If
    End Function

    Public Function Sendcomm(ByVal stAdr As String, ByVal Subadr As String, ByVal Commod As String, ByVal CommNo As String, ByVal Commdata As String, ByVal retn As Integer, ByVal Datanum As String, ByVal Bytenum As String) As String
        Dim res As String
        On Error GoTo err                               '2011.06
        ' The lock on SGCom lets only one request and reply use the port at a time. Both buffers
        ' are cleared first, so leftover bytes from an earlier exchange cannot mix into this
        ' reply.
        SyncLock SGCom
            SGCom.RecvBufClear()
            SGCom.SendBufClear()
            SGCom.EventsCheck = False
            Sendcomm = Nothing
            ' These tests read the module fields Dnum and Bnum, not the parameters. Every caller
            ' passes those same fields, so when they are Nothing the request asks for one word
            ' ("0001") of two bytes ("02").
            If Dnum = Nothing Then
                Datanum = "0001"
            End If

            If Bnum = Nothing Then
                Bytenum = "02"
            End If
            res = SGCom.RWcomm(stAdr, Subadr, Commod, CommNo, Commdata, retn, Datanum, Bytenum)
            Sendcomm = res
        End SyncLock '2011.06
' An error jumps here with the result still Nothing. ReadCom treats Nothing as no reply.
err:     '2011.06
    End Function


    ''' <summary>
    ''' Same reconnect as SetSpeed but without the model-name request. Device_ok and Response_ok are
    ''' cleared before the open; Device_ok is set right after it, Response_ok only by an answer.
    ''' </summary>
    Public Function SetSpeed1(ByVal IniPort As String, ByVal IniSpeed As String) As String
        Dim res As String

        On Error GoTo Err

        SGCom.PortClose()
        Comopenflg = False

        ComStat = ComStat And Not (ComCondition.Device_ok Or ComCondition.Response_ok)    '2016.03.02

        SGCom.ComMsgCheck = False    '2016.10.25

        If Comopenflg = False Then
            Comopenflg = True
            SGCom.PortOpen()
            ComStat = ComStat Or ComCondition.Device_ok   '2016.03.02
        End If

        ' Only the PRS read is sent; there is no identification request here. The DataFileNo it
        ' sets takes effect at the next CommandRead.
        If Comopenflg = True Then
            Dnum = Nothing
            Bnum = Nothing
            Itemdata = "0000"
            ReadNo = 0
            res = Sendcomm(strAdr, subaddres, "03", Itemdata, "", CInt(Retry), Dnum, Bnum)
            ReadCom(res, ReadNo)
        Else
            ComStat = 0
            Comopenflg = False
            SGCom.PortClose()
        End If
        Exit Function
Err:     '2
        If Err.Number = &H19F2 Then
            Beep()   '2019.03.01変更
            Beep()         '2019.03.01変更

            MsgBox(My.Resources.msg012, MsgBoxStyle.Critical, My.Resources.msg013)
            Monitor_end()
        Else
            Resume Next
        End If
    End Function

#End Region

#Region "ファイル処理部分ルーチン"
    ''-------------------------------------------------------------------------------
    ''-------------------------------------------------------------------------------
    ''   ini　File_write
    ''-------------------------------------------------------------------------------
    Public Sub WriteCom()
        Dim sw As System.IO.StreamWriter
        Dim fname As String
        ' The path is built from My Documents again instead of relying on the current directory
        ' that Main set.
        fname = System.Environment.GetFolderPath(System.Environment.SpecialFolder.MyDocuments) + SetdataFolder + ComFile
        '書き込むファイルが既に存在している場合は、上書きする
        Dim enc As System.Text.Encoding
        Dim sb As StringBuilder = New StringBuilder(8)
        ' Every field must be non-empty. The first empty one ends the method without writing and
        ' without setting ComFile_ok, so ReadCom calls WriteCom again after the next good reply.
        ' With Main's defaults, address 1 and retry 3, the line is COM1,1,38400,8,1,1,400,0,3.
        If String.IsNullOrEmpty(Port) Then
            Exit Sub
        End If
        sb.Append(Port & ",")
        If String.IsNullOrEmpty(strAdr) Then
            Exit Sub
        End If
        sb.Append(strAdr & ",")

        If String.IsNullOrEmpty(Speed) Then
            Exit Sub
        End If
        sb.Append(Speed & ",")
        If String.IsNullOrEmpty(Databit) Then
            Exit Sub
        End If
        sb.Append(Databit & ",")
        If String.IsNullOrEmpty(Parity) Then
            Exit Sub
        End If
        sb.Append(Parity & ",")
        If String.IsNullOrEmpty(Stopbit) Then
            Exit Sub
        End If
        sb.Append(Stopbit & ",")
        If String.IsNullOrEmpty(T_out) Then
            Exit Sub
        End If
        sb.Append(T_out & ",")
        If String.IsNullOrEmpty(Sendtime) Then
            Exit Sub
        End If
        sb.Append(Sendtime & ",")
        If String.IsNullOrEmpty(Retry) Then
            Exit Sub
        End If
        sb.Append(Retry)

        enc = System.Text.Encoding.GetEncoding("Shift-JIS")
        ' The file is left read-only after every write. att starts at zero, so this resets the
        ' existing file's attributes and the StreamWriter can overwrite it.
        If System.IO.File.Exists(fname) Then
            Dim att As FileAttribute
            att = att And Not FileAttribute.ReadOnly
            System.IO.File.SetAttributes(fname, att)
        End If
        ' False means overwrite. The line is written in Shift-JIS, and Main's TextFieldParser
        ' reads it back.
        sw = New System.IO.StreamWriter(fname, False, enc)

        sw.WriteLine(sb)

        sw.Close()

        System.IO.File.SetAttributes(fname, FileAttributes.ReadOnly)

        '----------------------------------------------------
        '   変換読込は全データ読込を一度実行したとき
        '----------------------------------------------------
        ComStat = ComStat Or ComCondition.ComFile_ok '2016.03.02
        MainDisp.Status1Check()                      '
    End Sub

    Public Sub ReadCom(ByVal res As String, ByVal ReadNo As Short)
        ' Decodes one reply. res is the raw reply text, and ReadNo is the table index the request
        ' started at (it hides the module's ReadNo). Results go into module state: ComStat and
        ' MonComErr bits, the Mon* fields, DataFileNo, readdata and, on failure, the port.
        Dim LL As Short
        Dim LH As Short

        Dim readstr As String = Nothing
        Dim Res_No As Short
        Dim retCommand As String

        ' No reply at all. If the port is open it is closed and Device_ok is dropped; clearing
        ' Model_info lets a running transfer see the failure. If the port was already closed, only
        ' MonComErr changes.
        If res = Nothing Then
            MonComErr = MonComErr Or &H20S

            If Comopenflg = True Then
                ComStat = ComStat And Not ComCondition.Device_ok
                Comopenflg = False
                SGCom.PortClose()
                If ((MonStat And MonStatus.Model_info) = MonStatus.Model_info) Then
                    MonStat = MonStat And Not MonStatus.Model_info
                End If
                Exit Sub
            End If
        ElseIf res.Length < 5 Then
            MonComErr = MonComErr Or &H20S
            If (ComStat And ComCondition.ComFile_ok) <> ComCondition.ComFile_ok Then
                ComStat = 0
                Exit Sub
            End If
        Else
            ' Each character becomes two hex digits: the "00" prefix pads short codes, and Right
            ' keeps the last two. A character with code 3 gives "03" and one with code &HAB gives
            ' "AB", so readstr is twice as long as res.
            For LL = 0 To res.Length - 1
                readstr = readstr & Microsoft.VisualBasic.Right(subaddres & Hex(AscW(res.Substring(LL, 1))), 2)
            Next

            ' Characters 2..3 of readstr are the second byte, the function code. Data words start
            ' at character 6, after the address, function and byte-count bytes.
            retCommand = readstr.Substring(2, 2)
            ' The word count comes from Dnum's last two hex digits, minus one. For Dnum "0010"
            ' that is &H10 - 1 = 15 extra words. With Dnum Nothing it is 0, a single-word reply.
            If Dnum <> Nothing Then
                Res_No = CType(Val("&H" & Mid(Dnum, 3, 2)) - 1, Short) 'cast　2019-10-11
            Else
                Res_No = 0
            End If

            If Res_No = 0 Then
                Select Case retCommand
                    Case "03", "04"
                        MonComErr = 0
                        Select Case ReadNo
                            Case 0
                                ' The first data word is characters 6..9, read as hex. For example
                                ' "06F4" gives 1780.
                                MonPRS_NO = CType(Val("&H" & readstr.Substring(6, 4)), Short)  'cast　2019-10-11
                                RD_PRS_number = MonPRS_NO
                                ' The PRS number picks the table: 1780 selects 0, 1795 selects 1,
                                ' 1799 selects 2, and any other value falls back to 0.
                                If RD_PRS_number = PRS_number1 Then
                                    DataFileNo = 0
                                ElseIf RD_PRS_number = PRS_number2 Then
                                    DataFileNo = 1
                                ElseIf RD_PRS_number = PRS_number3 Then
                                    DataFileNo = 2
                                Else
                                    DataFileNo = 0
                                End If
                            Case Com_00B0
                                MonPV1 = CType(Val("&H" & readstr.Substring(6, 4)), Short)  'cast　2019-10-11
                            Case Com_00B1
                                MonMV1 = CType(Val("&H" & readstr.Substring(6, 4)), Short)  'cast　2019-10-11
                            Case Com_00B2
                                MonSTATUS1 = CType(Val("&H" & readstr.Substring(6, 4)), Short)  'cast　2019-10-11
                            Case Com_00C0
                                MonPV2 = CType(Val("&H" & readstr.Substring(6, 4)), Short)  'cast　2019-10-11
                            Case Com_00C1
                                MonMV2 = CType(Val("&H" & readstr.Substring(6, 4)), Short)  'cast　2019-10-11
                            Case Com_00C2
                                MonSTATUS2 = CType(Val("&H" & readstr.Substring(6, 4)), Short)  'cast　2019-10-11
                            Case Com_00C3
                                MonPV3 = CType(Val("&H" & readstr.Substring(6, 4)), Short)   'cast　2019-10-11
                            Case Com_00D0
                                MonVER_NO = CType(Val("&H" & readstr.Substring(6, 4)), Short)  'cast　2019-10-11
                                RD_VER_number = MonVER_NO
                            Case Com_00D1
                                MonOPUSE = CType(Val("&H" & readstr.Substring(6, 4)), Short)  'cast　2019-10-11
                            Case Com_00D2
                                MonKEYCHANGE = CType(Val("&H" & readstr.Substring(6, 4)), Short)  'cast　2019-10-11
                            ' Indexes not routed to a Mon* field store their word in readdata at
                            ' that same index.
                            Case Else
                                readdata(ReadNo) = CType(Val("&H" & readstr.Substring(6, 4)), Integer)
                        End Select

                        ''ver.2.0.0.2
                        ComStat = ComStat Or (ComCondition.Device_ok Or
                                              ComCondition.Response_ok)   '2016.03.02
                        ' The first good reply triggers WriteCom, which saves the settings and
                        ' adds ComFile_ok. Once that bit is set, later replies skip the save.
                        If (ComStat And ComCondition.ComFile_ok) <> ComCondition.ComFile_ok Then
                            WriteCom()
                        End If

                    ' An identification reply. datashori parses SGCom.OutputBuffer, not readstr,
                    ' reading it as hex-digit text.
                    Case "2B"   '2016.10.25
                        MonComErr = 0
                        datashori(SGCom.OutputBuffer)

                        ComStat = ComStat Or (ComCondition.Device_ok Or ComCondition.Response_ok)   '2016.03.02

                    ' Any other function code counts as a failure. ComStat is wiped only before
                    ' the settings are saved, then the port is closed and Device_ok cleared.
                    Case Else
                        MonComErr = MonComErr Or &H20S
                        If (ComStat And ComCondition.ComFile_ok) <> ComCondition.ComFile_ok Then   '2011.05.12
                            ComStat = 0
                        End If
                        If Comopenflg = True Then
                            ComStat = ComStat And Not ComCondition.Device_ok
                            Comopenflg = False
                            SGCom.PortClose()
                        End If
                        Beep()
                End Select

            Else
                ' Multi-word reply, which also accepts function "10".
                Select Case retCommand
                    Case "03", "04", "10"
                        MonComErr = 0
                        ' LH walks the table indexes and LL is the word offset into the reply. For
                        ' ReadNo 133 with Dnum "0019", LH runs 133..157, and index 140 (LL 7) is
                        ' read from characters 34..37.
                        For LH = ReadNo To ReadNo + Res_No
                            LL = LH - ReadNo
                            ' Routing matches the single-word branch. Case 0 is reached only when
                            ' a block starts at index 0, as Setdata_read's first block does.
                            Select Case LH
                                Case 0
                                    MonPRS_NO = CType(Val("&H" & readstr.Substring((6 + (LL * 4)), 4)), Short)  'cast　2019-10-11
                                    RD_PRS_number = MonPRS_NO
                                    If RD_PRS_number = PRS_number1 Then
                                        DataFileNo = 0
                                    ElseIf RD_PRS_number = PRS_number2 Then
                                        DataFileNo = 1
                                    ElseIf RD_PRS_number = PRS_number3 Then
                                        DataFileNo = 2
                                    Else
                                        DataFileNo = 0
                                    End If
                                Case Com_00B0
                                    MonPV1 = CType(Val("&H" & readstr.Substring((6 + (LL * 4)), 4)), Short)
                                Case Com_00B1
                                    MonMV1 = CType(Val("&H" & readstr.Substring((6 + (LL * 4)), 4)), Short)
                                Case Com_00B2
                                    MonSTATUS1 = CType(Val("&H" & readstr.Substring((6 + (LL * 4)), 4)), Short)
                                Case Com_00C0
                                    MonPV2 = CType(Val("&H" & readstr.Substring((6 + (LL * 4)), 4)), Short)
                                Case Com_00C1
                                    MonMV2 = CType(Val("&H" & readstr.Substring((6 + (LL * 4)), 4)), Short)
                                Case Com_00C2
                                    MonSTATUS2 = CType(Val("&H" & readstr.Substring((6 + (LL * 4)), 4)), Short)
                                Case Com_00C3
                                    MonPV3 = CType(Val("&H" & readstr.Substring((6 + (LL * 4)), 4)), Short)
                                Case Com_00D0
                                    MonVER_NO = CType(Val("&H" & readstr.Substring((6 + (LL * 4)), 4)), Short)  'cast 2019-10-11
                                    RD_VER_number = MonVER_NO
                                Case Com_00D1
                                    MonOPUSE = CType(Val("&H" & readstr.Substring((6 + (LL * 4)), 4)), Short)
                                Case Com_00D2
                                    MonKEYCHANGE = CType(Val("&H" & readstr.Substring((6 + (LL * 4)), 4)), Short)
                                Case Else
                                    readdata(LH) = CType(Val("&H" & readstr.Substring((6 + (LL * 4)), 4)), Integer)         'ver2.0.0.1
                            End Select
                        Next

                        ComStat = ComStat Or (ComCondition.Device_ok Or ComCondition.Response_ok)
                        If (ComStat And ComCondition.ComFile_ok) <> ComCondition.ComFile_ok Then    '2011.05.12
                            WriteCom()
                            ' Model_read_end is raised together with ComFile_ok only on this first
                            ' save after a multi-word reply. MainWork's Com_0001 step clears it.
                            ComStat = ComStat Or
                                ComCondition.ComFile_ok Or
                                ComCondition.Model_read_end 'h0c 10進数の12 2016.03.02
                        End If

                    ' Unlike the single-word branch, MonComErr and ComStat are left unchanged
                    ' here.
                    Case "2B"   '2016.10.25
                        datashori(SGCom.OutputBuffer)
                    Case Else
                        MonComErr = MonComErr Or &H20S
                        ' Here ComStat is wiped whether or not the settings were saved. The
                        ' single-word branch keeps it once ComFile_ok is set.
                        ComStat = 0

                        If Comopenflg = True Then
                            ComStat = ComStat And Not ComCondition.Device_ok
                            Comopenflg = False
                            SGCom.PortClose()
                        End If
                        Beep()

                End Select


            End If
        End If
    End Sub


    Public Sub datashori(ByRef response As String)
        ' Parses the identification reply as hex-digit text into up to three names. The first
        ' object goes to TypeName3, the second to TypeName1 and the third to TypeName4. TypeName2
        ' is not touched.
        Dim Type_S1 As String = Nothing
        Dim Type_S2 As String = Nothing
        Dim Type_S3 As String = Nothing
        Dim LL As Integer
        Dim Len_S1 As Integer
        Dim Len_S2 As Integer
        Dim Len_S3 As Integer
        Dim Len_S4 As Integer
        Dim Len_S As Integer

        TypeName1 = Nothing
        TypeName3 = Nothing
        TypeName4 = Nothing
        ' Fewer than 19 characters cannot reach the first object's length, so the method leaves
        ' with the names already cleared to Nothing.
        Len_S = Len(response)

        '   長さチェック
        If Len_S < 19 Then
            Exit Sub
        End If

        ' Characters 15..16 give the object count. The first object's length is at 19..20 and its
        ' text starts at 21, two hex digits per character.
        Len_S1 = CType(Val("&H" & Mid(response, 15, 2)), Integer)           'cast　2019-10-11
        If Len_S1 > 0 Then
            Len_S2 = CType(Val("&H" & Mid(response, 19, 2)), Integer)       'cast　2019-10-11
            Type_S1 = Mid(response, 21, Len_S2 * 2)
        End If
        If Len_S1 > 1 Then
            ' Each later object skips a two-character id after the previous text. With a first
            ' length of 3, its text is 21..26, the next id is 27..28, and the next length is at 23
            ' + 6 = 29.
            Len_S3 = CType(Val("&H" & Mid(response, (23 + (Len_S2 * 2)), 2)), Integer)     'cast　2019-10-11
            Type_S2 = Mid(response, (25 + (Len_S2 * 2)), Len_S3 * 2)   'cast　2019-10-11
        End If
        If Len_S1 > 2 Then
            ' The third length follows both earlier texts. Lengths of objects that are absent stay
            ' 0, so their loops below do not run and those names stay Nothing.
            Len_S4 = CType(Val("&H" & Mid(response, (27 + ((Len_S2 + Len_S3) * 2)), 2)), Integer)   'cast　2019-10-11
            Type_S3 = Mid(response, (29 + ((Len_S2 + Len_S3) * 2)), Len_S4 * 2)  'cast　2019-10-11
        End If

        ' Each hex pair becomes one character through ChrW. Pair LL sits at position 2*LL-1, so
        ' "4142" becomes "AB".
        For LL = 1 To Len_S2
            TypeName3 = TypeName3 & ChrW(CType(Val("&H" & Mid(Type_S1, (2 * LL - 1), 2)), Integer))   'cast　2019-10-11
        Next LL

        For LL = 1 To Len_S3
            TypeName1 = TypeName1 & ChrW(CType(Val("&H" & Mid(Type_S2, (2 * LL - 1), 2)), Integer))     'cast　2019-10-11
        Next LL

        For LL = 1 To Len_S4
            TypeName4 = TypeName4 & ChrW(CType(Val("&H" & Mid(Type_S3, (2 * LL - 1), 2)), Integer))    'cast　2019-10-11

        Next LL

        ' The labels are updated only while the Girid_Disp bit is set in MonStat.
        If (MonStat And MonStatus.Girid_Disp) = MonStatus.Girid_Disp Then
            SubDisp_Info1.Lbl_04.Text = TypeName3
            SubDisp_Info1.Lbl_05.Text = TypeName1
            SubDisp_Info1.Lbl_06.Text = TypeName4
        End If

    End Sub

#End Region

#Region "コマンド読込"
    ''-------------------------------------------------------------------------------
    ''   コマンドの読込
    ''-------------------------------------------------------------------------------
    Public Sub CommandRead()
        ' Loads the command table chosen by DataFileNo into CommandCom, CommandAdr and CommandNo,
        ' overwriting from index 0. Rows left over from a longer earlier table stay in the arrays
        ' beyond AdrNo_Max.
        Dim retnumber As Short
        ' DataFileNo 0, 1 and 2 load DataFile1, DataFile2 and DataFile3. Any other value loads
        ' DataFile4. The files are opened by bare name from the current directory.
        Select Case DataFileNo
            Case 0

                If System.IO.File.Exists(DataFile1) Then

                    Dim parser As New Microsoft.VisualBasic.FileIO.TextFieldParser(DataFile1)
                    Dim row() As String
                    parser.SetDelimiters(","c)
                    ''フィールドがテキストの最後に達していない間、Reading through file
                    ''   まだファイルの末尾に到達していなければ
                    ''データを一行読む

                    retnumber = 0
                    ' Rows go to consecutive indexes. The arrays hold 321 entries, so a longer
                    ' table overflows them.
                    While Not parser.EndOfData
                        row = parser.ReadFields()
                        CommandCom(retnumber) = row(0)
                        CommandAdr(retnumber) = row(1)
                        CommandNo(retnumber) = CType(Val(row(2)), Short)   'cast 2019-09-27
                        retnumber = CType(retnumber + 1, Short)
                    End While
                    ' One less than the row count: a 211-row table gives 210.
                    AdrNo_Max = CType(retnumber - 1, Short)
                    parser.Dispose()

                Else
                    ' A missing table is fatal: the message is shown and End stops the program.
                    MsgBox(My.Resources.msgbox005, MsgBoxStyle.Critical)
                    End
                End If

            ' Same loading as case 0, from DataFile2.
            Case 1
                If System.IO.File.Exists(DataFile2) Then
                    Dim parser As New Microsoft.VisualBasic.FileIO.TextFieldParser(DataFile2)
                    Dim row() As String
                    parser.SetDelimiters(","c)
                    ''フィールドがテキストの最後に達していない間、Reading through file
                    ''   まだファイルの末尾に到達していなければ
                    ''データを一行読む

                    retnumber = 0
                    While Not parser.EndOfData
                        row = parser.ReadFields()
                        CommandCom(retnumber) = row(0)
                        CommandAdr(retnumber) = row(1)
                        CommandNo(retnumber) = CType(Val(row(2)), Short)   'cast 2019-09-27
                        retnumber = CType(retnumber + 1, Short)
                    End While
                    AdrNo_Max = CType(retnumber - 1, Short)
                    parser.Dispose()

                Else
                    MsgBox(My.Resources.msgbox005, MsgBoxStyle.Critical)
                    End
                End If

            ' Same loading as case 0, from DataFile3.
            Case 2
                If System.IO.File.Exists(DataFile3) Then
                    Dim parser As New Microsoft.VisualBasic.FileIO.TextFieldParser(DataFile3)
                    Dim row() As String
                    parser.SetDelimiters(","c)
                    ''フィールドがテキストの最後に達していない間、Reading through file
                    ''   まだファイルの末尾に到達していなければ
                    ''データを一行読む

                    retnumber = 0
                    While Not parser.EndOfData
                        row = parser.ReadFields()
                        CommandCom(retnumber) = row(0)
                        CommandAdr(retnumber) = row(1)
                        CommandNo(retnumber) = CType(Val(row(2)), Short)   'cast 2019-09-27
                        retnumber = CType(retnumber + 1, Short)
                    End While
                    AdrNo_Max = CType(retnumber - 1, Short)
                    parser.Dispose()

                Else
                    MsgBox(My.Resources.msgbox005, MsgBoxStyle.Critical)
                    End
                End If

            ' Same loading as case 0, from DataFile4.
            Case Else
                If System.IO.File.Exists(DataFile4) Then
                    Dim parser As New Microsoft.VisualBasic.FileIO.TextFieldParser(DataFile4)
                    Dim row() As String
                    parser.SetDelimiters(","c)
                    ''フィールドがテキストの最後に達していない間、Reading through file
                    ''   まだファイルの末尾に到達していなければ
                    ''データを一行読む

                    retnumber = 0
                    While Not parser.EndOfData
                        row = parser.ReadFields()
                        CommandCom(retnumber) = row(0)
                        CommandAdr(retnumber) = row(1)
                        CommandNo(retnumber) = CType(Val(row(2)), Short)   'cast 2019-09-27
                        retnumber = CType(retnumber + 1, Short)
                    End While
                    AdrNo_Max = CType(retnumber - 1, Short)
                    parser.Dispose()

                Else
                    MsgBox(My.Resources.msgbox005, MsgBoxStyle.Critical)
                    End
                End If

        End Select

    End Sub
#End Region

#Region "設定値読込"
    ''-------------------------------------------------------------------------------
    ''   設定データー読込
    ''-------------------------------------------------------------------------------
    Public Sub Setdata_read()
        ' Reads every table entry from the device in fixed blocks, and ReadCom stores each word by
        ' table index. The wait bar must already be shown, as MainWork's Com_0004 step does.
        Dim number As Short
        Dim readsize As Short
        Dim res As String
        ' The loop variable is moved forward inside the loop, so each Case runs once, at the first
        ' index of its block.
        For number = 0 To AdrNo_Max
            Select Case number
                ' Indexes 0..127 are read 16 words at a time. Index 0 jumps to 15 and Next goes on
                ' to 16, so the requests start at 0, 16, ..., 112, eight in all.
                Case 0 To 127
                    ReadNo = number
                    readsize = 16                                               'ver2.0.0.2
                    ' For 16 words Dnum is "0010" and Bnum is "20" (32 bytes). ReadCom uses Dnum
                    ' to split the reply into 16 words.
                    Dnum = Microsoft.VisualBasic.Right("0000" & Hex(readsize), 4)
                    Bnum = Microsoft.VisualBasic.Right(subaddres & Hex(readsize * 2), 2)
                    ' The block starts at the first entry's address and assumes the following
                    ' entries have consecutive device addresses.
                    Itemdata = Microsoft.VisualBasic.Right("0000" & Hex(CommandAdr(number)), 4)
                    res = Sendcomm(strAdr, subaddres, "03", Itemdata, "", CInt(Retry), Dnum, Bnum)
                    ReadCom(res, ReadNo)
                    number = CType(number + (readsize - 1), Short)  'cast 2019-09-27
                    WaitDisp.WaitBar.Value = number

                ' Indexes 128..132 are one request of 5 words.
                Case 128 To 132
                    ReadNo = number
                    readsize = 5
                    Dnum = Microsoft.VisualBasic.Right("0000" & Hex(readsize), 4)
                    Bnum = Microsoft.VisualBasic.Right(subaddres & Hex(readsize * 2), 2)
                    Itemdata = Microsoft.VisualBasic.Right("0000" & Hex(CommandAdr(number)), 4)
                    res = Sendcomm(strAdr, subaddres, "03", Itemdata, "", CInt(Retry), Dnum, Bnum)
                    ReadCom(res, ReadNo)
                    number = CType(number + (readsize - 1), Short)  'cast 2019-09-27
                    WaitDisp.WaitBar.Value = number
                ' Indexes 133..207 are three requests of 25 words, starting at 133, 158 and 183.
                ' The last one brings in the monitor entries 183..193.
                Case 133 To 207
                    ReadNo = number
                    readsize = 25
                    Dnum = Microsoft.VisualBasic.Right("0000" & Hex(readsize), 4)
                    Bnum = Microsoft.VisualBasic.Right(subaddres & Hex(readsize * 2), 2)
                    Itemdata = Microsoft.VisualBasic.Right("0000" & Hex(CommandAdr(number)), 4)
                    res = Sendcomm(strAdr, subaddres, "03", Itemdata, "", CInt(Retry), Dnum, Bnum)
                    ReadCom(res, ReadNo)
                    number = CType(number + (readsize - 1), Short)  'cast 2019-09-27
                    WaitDisp.WaitBar.Value = number

                ' Indexes 208..210 are one 3-word request filling MonVER_NO, MonOPUSE and
                ' MonKEYCHANGE.
                Case 208 To 210                                        'VER,OPUSE,KEYCHANG
                    ReadNo = number
                    readsize = 3
                    Dnum = Microsoft.VisualBasic.Right("0000" & Hex(readsize), 4)
                    Bnum = Microsoft.VisualBasic.Right(subaddres & Hex(readsize * 2), 2)
                    Itemdata = Microsoft.VisualBasic.Right("0000" & Hex(CommandAdr(number)), 4)
                    res = Sendcomm(strAdr, subaddres, "03", Itemdata, "", CInt(Retry), Dnum, Bnum)
                    ReadCom(res, ReadNo)
                    number = CType(number + (readsize - 1), Short)  'cast 2019-09-27
                    WaitDisp.WaitBar.Value = number

                ' Indexes past 210 send nothing and only move the wait bar.
                Case Else
                    WaitDisp.WaitBar.Value = number
            End Select
        Next
        '
    End Sub
#End Region

#Region "モニタ終了"
    ''-------------------------------------------------------------------------------
    ''   モニタ終了
    ''-------------------------------------------------------------------------------
    Public Sub Monitor_end()
        ' Closes the port and ends the program. Exceptions from either PortClose call are caught
        ' and ignored, and End in Finally runs in every case.
        Try
            SGCom.PortClose()
            SGCom = Nothing
            SGCom.PortClose()
        Catch Exp As Exception
        Finally
            End
        End Try

    End Sub

#End Region

#Region "040100 SetMode"
    ''-------------------------------------------------------------------------------
    ''-------------------------------------------------------------------------------

    Public Sub MainWork()
        ' Runs one step for the current CommState and then lets the UI process pending events.
        ' Most steps only set request bits; the first step and step 7 reconnect.
        Select Case CommState
            Case Com_0000
                '2016.09.18  add
                Opening_End = False
                SGCom.EventsCheck = True
                'end
                SetSpeed(SGCom.Port, SGCom.BaudRate)
                ' The port is still open only if ReadCom got a reply, since it closes the port on
                ' no reply or an unexpected function code. A short reply keeps the port open but
                ' sets MonComErr, so CommState stays at Com_0000 and the next call tries again.
                If Comopenflg = True Then
                    If MonComErr = 0 Then
                        ' Loads the command table again, since the PRS reply may have changed
                        ' DataFileNo.
                        CommandRead()    'ver3.1.0
                        CommState = Com_0001
                    Else
                        CommState = Com_0000
                    End If
                Else
                    ' No connection: the step moves to Com_0002 and Online_End is set in MonStat.
                    CommState = Com_0002
                    MonStat = MonStat Or MonStatus.Online_end          '2011.12.5→2012.2.6（すぐ再接続から）'
                End If
            Case Com_0001
                If Comopenflg = False Then               '2016.09.18  add
                    SGCom.PortClose()
                    Comopenflg = True
                    SGCom.PortOpen()
                End If
                Dnum = Nothing
                Bnum = Nothing
                ' Com_0001 reads the row at index 208 (Com_00D0). Its CommandNo value gives the
                ' index whose address is read, and ReadCom stores the word according to that
                ' index.
                ReadNo = CommandNo(Com_00D0)
                Itemdata = Microsoft.VisualBasic.Right("0000" & Hex(CommandAdr(ReadNo)), 4)
                Dim res As String = Sendcomm(strAdr, subaddres, "03", Itemdata, "", CInt(Retry), Dnum, Bnum)
                ReadCom(res, ReadNo)

                ' This is a one-word read, so it never sets Model_read_end itself. It only clears
                ' one left by an earlier multi-word reply, and CommState does not change in either
                ' case.
                If (ComStat And ComCondition.Model_read_end) = ComCondition.Model_read_end Then
                    ComStat = ComStat And Not ComCondition.Model_read_end
                Else
                    Exit Select
                End If

            Case Com_0002
                MonType = MonType Or MonCommType.Wrdata
            Case Com_0003
                MonType = MonType Or MonCommType.Wrdata
            Case Com_0004
                ' The wait dialog is shown and drawn first, because Setdata_read updates its
                ' progress bar after each block.
                WaitDisp.Show()
                WaitDisp.Refresh()
                Setdata_read()
                WaitDisp.Close()

            Case Com_0005
                MonType = MonType Or MonCommType.datacheck
            Case Com_0006
                MonType = MonType Or MonCommType.Savetofile
            Case Com_0007
                ' Reconnects without asking for the model names, then moves to Com_0002.
                SetSpeed1(SGCom.Port, SGCom.BaudRate)
                CommState = Com_0002

            Case Else
                '----------------------------------------------------------------------
                'データ読込等 変換器関連
                '----------------------------------------------------------------------

                MainDisp.Status1Check()
                ' Success needs all three bits: port open, reply received and settings file saved.
                ' Otherwise both messages are shown together.
                If (ComStat And (ComCondition.Device_ok Or
                    ComCondition.Response_ok Or
                    ComCondition.ComFile_ok)) = (ComCondition.Device_ok Or
                                                    ComCondition.Response_ok Or
                                                    ComCondition.ComFile_ok) Then
                Else
                    MsgBox(My.Resources.msgbox006 & vbNewLine & My.Resources.msgbox007)
                End If
        End Select

        Application.DoEvents()

    End Sub
#End Region



End Module
