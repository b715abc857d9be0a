''' <summary>
''' Holds the program's shared global state as module-level fields that every form and routine reads
''' and writes directly. It gathers communication item numbers, bit masks and status enums, and
''' per-device tables indexed first by device address (0 to 94) and then by item number. It also
''' holds port settings, screen-layout records and error lists. Array sizes come from the values of
''' AdrNo and AdrNo_all when the module is first initialized, so item numbers and array bounds must
''' stay in step. Nothing here enforces thread access; ObjLock and lockThis are provided as objects
''' to lock on.
''' </summary>
Friend Module Var_declare

    ''' <summary>
    ''' Declared without New, so it stays Nothing until some routine creates the mutex.
    ''' </summary>
    Public objMutex As Threading.Mutex

    '========================================================
    '=== 画面構成定数
    '========================================================
#Region "   画面構成定数"
    Public Const REGNAME1 As String = "SHINKO LORBEVIO"
    Public Const REGNAME2 As String = "SWM-BCx201M"
    Public Const DataFile As String = "DadrBCS.dat"
#End Region

#Region "   アラームグラフー画面 "

    ''' <summary>
    ''' Members run 0 to 3, so they can index a four-slot channel collection directly, PV first.
    ''' </summary>
    Public Enum CHANEL_INDEX As Integer

        PV = 0
        SV = 1
        MV1 = 2
        MV2 = 3

    End Enum

#End Region

    Public Const DataFile1 As String = "Name.csv"

    Public Const REGNAME6 As String = "BCx2SET_Hystory"
    Public Const RegNAMEDate As String = "AlmDate"
    Public Const RegNAMETime As String = "AlmTime"
    Public Const RegNAMEName As String = "AlmName"
    Public Const RegNAMEContent As String = "AlmContent"

    ''' <summary>
    ''' Both positions start at 0 until assigned.
    ''' </summary>
    Public TopPos As Integer
    Public LeftPos As Integer

    '----------------------------------------------------   2012/06/06 追加
    Public EVT1Color As Color = Color.FromArgb(160, 0, 0)
    ''' <summary>
    ''' These are fields rather than constants, so any routine can recolor them at run time. The
    ''' three-argument FromArgb gives fully opaque colors.
    ''' </summary>
    Public EVT2Color As Color = Color.FromArgb(160, 0, 0)
    Public UPColor As Color = Color.Red
    Public DOWNColor As Color = Color.Red
    Public ATColor As Color = Color.FromArgb(250, 220, 0)
    Public HBColor As Color = Color.FromArgb(160, 0, 0)
    Public OUT1Color As Color = Color.FromArgb(0, 148, 49)
    Public OUT2Color As Color = Color.FromArgb(250, 220, 0)
    Public PVColor As Color = Color.FromArgb(192, 0, 0)
    Public SVColor As Color = Color.FromArgb(0, 148, 49)
    Public ONLINEColor As Color = Color.Cyan
    Public COMERRColor As Color = Color.FromArgb(185, 50, 70)
    Public ButtonColor As Color = Color.FromArgb(198, 198, 198)
    Public comOKColor As Color = Color.FromArgb(11, 211, 24)
    Public ONColor As Color = Color.FromArgb(11, 211, 24)
    Public ONColor_yellow As Color = Color.FromArgb(255, 234, 76)
    '----------------------------------------------------

    '========================================================
    '=== 定数
    '========================================================
#Region "   定数"

#Region "   アドレス数"
    ''' <summary>
    ''' These are plain fields, but the array declarations below read them once during module
    ''' initialization. With 141, DataRD gets a second dimension of 0 to 141, or 142 slots. That
    ''' exactly covers Com_0000 through Com_0141. Changing either value later does not resize any
    ''' array.
    ''' </summary>
    Public AdrNo As Short = 117
    Public AdrNo_all As Short = 141
#End Region

    ''' <summary>
    ''' VB upper bounds are inclusive, so this is 95 addresses by 19 columns.
    ''' </summary>
    Friend DataRD_block_ComRD(94, 18) As String
    Friend DataKB_block_ComRD(94, 18) As Boolean

    ''' <summary>
    ''' 95 addresses by 201 columns. The Boolean twin has the same shape, so cell (a, k) in one
    ''' pairs with cell (a, k) in the other.
    ''' </summary>
    Friend DataRD_block(94, 200) As String
    Friend DataKB_block(94, 200) As Boolean

    ''' <summary>
    ''' Value text and its Boolean flag live in parallel arrays of identical shape. The _copy pair
    ''' has the same shape, so a whole-table copy can go cell by cell without bounds checks.
    ''' </summary>
    Friend DataRD(94, AdrNo_all) As String
    Friend DataKB(94, AdrNo_all) As Boolean
    Friend DataRD_copy(94, AdrNo_all) As String
    Friend DataKB_copy(94, AdrNo_all) As Boolean


    '取得項目数
    Friend Count As Integer
    Public count_block As Integer
    Public RD_PRS_number As Integer
    ''' <summary>
    ''' Unlike AdrNo, this is a true constant and cannot be changed at run time.
    ''' </summary>
    Public Const PRS_number As Integer = 1736

    ''' <summary>
    ''' Nine per-item attribute tables, each with 142 slots, indexed by the Com_xxxx item numbers.
    ''' </summary>
    Friend Com_Mno(AdrNo_all) As String
    Friend Com_Kmk(AdrNo_all) As String
    Friend Com_Sbt(AdrNo_all) As Short
    Friend Com_Tbt(AdrNo_all) As Short
    Friend Com_Min(AdrNo_all) As Short
    Friend Com_Max(AdrNo_all) As Short
    Friend Com_Skc(AdrNo_all) As Short
    Friend Com_Wrn(AdrNo_all) As Short
    Friend Com_ODt(AdrNo_all) As Short

    '20120309

    '表示（非表示）する機能とボタンを格納する（Trueで表示／Falseで非表示）
    Friend BtnVisible(AdrNo) As Boolean
    'Exportボタン
    Friend BtnExport(AdrNo) As Boolean

    'タブの表示あいず
    Friend TabVisible(13) As Boolean

    ''' <summary>
    ''' Indexed by decimal-place count 0 to 3. For example, index 2 gives "0.00", so 12.3 formats as
    ''' "12.30". Any count of 4 or more falls outside the array.
    ''' </summary>
    Friend arrTen() As String = New String() {"0", "0.0", "0.00", "0.000"}

    ''' <summary>
    ''' Fifteen item numbers grouped in one table. An item added to or removed from this list
    ''' changes which items get the handling that checks membership here.
    ''' </summary>
    Friend time_type_com_no() As Short = New Short() {7, 10, 13, 16, 19, 22, 25, 28, 31, 104, 110, 111, 113, 114, 125}

    ''' <summary>
    ''' Created empty at module initialization. It holds item numbers as Short, matching the
    ''' Com_xxxx constants.
    ''' </summary>
    Public RunKmkArr As New List(Of Short)

    ''' <summary>
    ''' One flag per device address, 0 to 94, all False until set.
    ''' </summary>
    Public download_flag(94) As Boolean          '２０１５１０２８
    Public downloaded_flag(94) As Boolean
    Public notset_flag As Boolean = False

#End Region

    '========================================================
    '=== COMポートライン状態
    '========================================================
#Region "   COMポートライン状態"
    ''' <summary>
    ''' No explicit values, so members number 0 upward in declaration order: DOWAIT is 0 and
    ''' DOWRITE1CH is 18. Inserting a member in the middle renumbers every later one, which matters
    ''' wherever the state is stored or compared as an integer.
    ''' </summary>
    Friend Enum CState As Integer
        DOWAIT
        DOOPEN
        DOCOMSET
        DOPORT
        DOREAD
        DOREAD_CHANGEDADD
        DOALLSET
        DOSPEED
        DONONC5
        DOC5CHK
        DOPRS
        DOINIT
        DOONLINE
        DOSET
        DOCHECK
        DOSHOW
        DOCONF
        DOREAD1CH
        DOWRITE1CH
    End Enum

    ''' <summary>
    ''' Starts as DOWAIT, the zero value, before any assignment.
    ''' </summary>
    Friend CommState As CState
#End Region

    '============================================================
    '  COM関係定数
    '============================================================
#Region "   COM関係定数"
    '----[Com_control]----

#Region "   項目"
    ''' <summary>
    ''' Each constant equals the number in its name. Upper and lower halves of one setting sit at
    ''' consecutive numbers, e.g. 43 and 44. The largest, 141, is also the top index of every
    ''' AdrNo_all-sized array.
    ''' </summary>
    Public Const Com_0000 As Short = 0      '   現在値（上位）
    Public Const Com_0001 As Short = 1      '   現在値（下位）
    Public Const Com_0002 As Short = 2      '   P設定
    Public Const Com_0003 As Short = 3      '   I設定
    Public Const Com_0004 As Short = 4      '   D設定
    Public Const Com_0005 As Short = 5      '   M設定
    Public Const Com_0006 As Short = 6      '   AL1設定
    Public Const Com_0007 As Short = 7      '   AH1設定
    Public Const Com_0008 As Short = 8      '   AL2設定
    Public Const Com_0009 As Short = 9      '   AH2設定
    Public Const Com_0010 As Short = 10     '   AL3設定
    Public Const Com_0011 As Short = 11     '   AH3設定
    Public Const Com_0012 As Short = 12     '   AL4設定
    Public Const Com_0013 As Short = 13     '   AH4設定
    Public Const Com_0014 As Short = 14     '   AL5設定
    Public Const Com_0015 As Short = 15     '   AH5設定
    Public Const Com_0016 As Short = 16     '   AL6設定
    Public Const Com_0017 As Short = 17     '   AH6設定
    Public Const Com_0018 As Short = 18     '   AL7設定
    Public Const Com_0019 As Short = 19     '   AH7設定
    Public Const Com_0020 As Short = 20     '   AL8設定
    Public Const Com_0021 As Short = 21     '   AH8設定
    Public Const Com_0022 As Short = 22     '   WATT設定
    Public Const Com_0023 As Short = 23     '   HY1設定
    Public Const Com_0024 As Short = 24     '   HY2設定
    Public Const Com_0025 As Short = 25     '   HY3設定
    Public Const Com_0026 As Short = 26     '   HY4設定
    Public Const Com_0027 As Short = 27     '   LH1設定
    Public Const Com_0028 As Short = 28     '   LH2設定
    Public Const Com_0029 As Short = 29     '   LH3設定
    Public Const Com_0030 As Short = 30     '   LH4設定
    Public Const Com_0031 As Short = 31     '   ON/DELAY TIME設定
    Public Const Com_0032 As Short = 32     '   OFF/DELAY TIME設定
    Public Const Com_0033 As Short = 33     '   P1設定
    Public Const Com_0034 As Short = 34     '   I1設定
    Public Const Com_0035 As Short = 35     '   D1設定
    Public Const Com_0036 As Short = 36     '   M1設定
    Public Const Com_0037 As Short = 37     '   P2設定
    Public Const Com_0038 As Short = 38     '   I2設定
    Public Const Com_0039 As Short = 39     '   D2設定
    Public Const Com_0040 As Short = 40     '   M2設定
    Public Const Com_0041 As Short = 41     '   WAIT TIME設定
    Public Const Com_0042 As Short = 42     '   RAMP TIME設定
    Public Const Com_0043 As Short = 43     '   COS機能モニタ（上位）
    Public Const Com_0044 As Short = 44     '   COS機能モニタ（下位）
    Public Const Com_0045 As Short = 45     '   COS機能設定（上位）
    Public Const Com_0046 As Short = 46     '   COS機能設定（下位）
    Public Const Com_0047 As Short = 47     '   VMR/MANUAL機能モニタ（上位）
    Public Const Com_0048 As Short = 48     '   VMR/MANUAL機能モニタ（下位）
    Public Const Com_0049 As Short = 49     '   VMR/MANUAL機能設定（上位）
    Public Const Com_0050 As Short = 50     '   VMR/MANUAL機能設定（下位）
    Public Const Com_0051 As Short = 51     '   CAS機能モニタ（上位）
    Public Const Com_0052 As Short = 52     '   CAS機能モニタ（下位）
    Public Const Com_0053 As Short = 53     '   CAS機能設定（上位）
    Public Const Com_0054 As Short = 54     '   CAS機能設定（下位）
    Public Const Com_0055 As Short = 55     '   操作出力上下限モニタ（上位）
    Public Const Com_0056 As Short = 56     '   操作出力上下限モニタ（下位）
    Public Const Com_0057 As Short = 57     '   操作出力上下限設定（上位）
    Public Const Com_0058 As Short = 58     '   操作出力上下限設定（下位）
    Public Const Com_0059 As Short = 59     '   自己診断機能（上位）
    Public Const Com_0060 As Short = 60     '   自己診断機能（下位）
    Public Const Com_0061 As Short = 61     '   表示用予約モニタ（上位）
    Public Const Com_0062 As Short = 62     '   表示用予約モニタ（下位）
    Public Const Com_0063 As Short = 63     '   警報表示機能（上位）
    Public Const Com_0064 As Short = 64     '   警報表示機能（下位）
    Public Const Com_0065 As Short = 65     '   プログラム実行機能（上位）
    Public Const Com_0066 As Short = 66     '   プログラム実行機能（下位）
    Public Const Com_0067 As Short = 67     '   PID選択機能（上位）
    Public Const Com_0068 As Short = 68     '   PID選択機能（下位）
    Public Const Com_0069 As Short = 69     '   表示用PID番号モニタ（上位）
    Public Const Com_0070 As Short = 70     '   表示用PID番号モニタ（下位）
    Public Const Com_0071 As Short = 71     '   セットポイント書込機能（上位）
    Public Const Com_0072 As Short = 72     '   セットポイント書込機能（下位）
    Public Const Com_0073 As Short = 73     '   SV設定
    Public Const Com_0074 As Short = 74     '   SV1設定
    Public Const Com_0075 As Short = 75     '   SV2設定
    Public Const Com_0076 As Short = 76     '   SV3設定
    Public Const Com_0077 As Short = 77     '   SV4設定
    Public Const Com_0078 As Short = 78     '   SV5設定
    Public Const Com_0079 As Short = 79     '   SV6設定
    Public Const Com_0080 As Short = 80     '   SV7設定
    Public Const Com_0081 As Short = 81     '   UPRレート設定
    Public Const Com_0082 As Short = 82     '   DWNレート設定
    Public Const Com_0083 As Short = 83     '   AT BIAS設定
    Public Const Com_0084 As Short = 84     '   SV表示機能（小数点位置）（上位）
    Public Const Com_0085 As Short = 85     '   SV表示機能（小数点位置）（下位）
    Public Const Com_0086 As Short = 86     '   プログラムパターン繰返し機能（上位）
    Public Const Com_0087 As Short = 87     '   プログラムパターン繰返し機能（下位）
    Public Const Com_0088 As Short = 88     '   プログラムパターン繰返し回数（上位）
    Public Const Com_0089 As Short = 89     '   プログラムパターン繰返し回数（下位）
    Public Const Com_0090 As Short = 90     '   プログラム終了時動作（上位）
    Public Const Com_0091 As Short = 91     '   プログラム終了時動作（下位）
    Public Const Com_0092 As Short = 92     '   表示用内部ｾｯﾄﾎﾟｲﾝﾄ出力電流値（上位）
    Public Const Com_0093 As Short = 93     '   表示用内部ｾｯﾄﾎﾟｲﾝﾄ出力電流値（下位）
    Public Const Com_0094 As Short = 94     '   内部温度モニタ（上位）
    Public Const Com_0095 As Short = 95     '   内部温度モニタ（下位）
    Public Const Com_0096 As Short = 96     '   実行時ﾊﾞｲﾄﾞｾｯﾄﾎﾟｲﾝﾄ出力（上位）
    Public Const Com_0097 As Short = 97     '   実行時ﾊﾞｲﾄﾞｾｯﾄﾎﾟｲﾝﾄ出力（下位）
    Public Const Com_0098 As Short = 98     '   実行時ﾊﾞｲﾄﾞｾｯﾄﾎﾟｲﾝﾄ時間（上位）
    Public Const Com_0099 As Short = 99     '   実行時ﾊﾞｲﾄﾞｾｯﾄﾎﾟｲﾝﾄ時間（下位）
    Public Const Com_0100 As Short = 100    '   AL1時間設定　時間(hh)（上位）
    Public Const Com_0101 As Short = 101    '   AL1時間設定　時間(mm)（下位）
    Public Const Com_0102 As Short = 102    '   AL2時間設定　時間(hh)（上位）
    Public Const Com_0103 As Short = 103    '   AL2時間設定　時間(mm)（下位）
    Public Const Com_0104 As Short = 104    '   WAIT動作選択（上位）（時分選択 on=時間、 PointEvent2 off=分）
    Public Const Com_0105 As Short = 105    '   WAIT動作選択（下位）
    Public Const Com_0106 As Short = 106    '   温度単位（上位）（小数点選択 on=整数、off=小数）
    Public Const Com_0107 As Short = 107    '   温度単位（下位）（温度単位 on=℉、off=℃）
    Public Const Com_0108 As Short = 108    '   PV・SV設定可能（上位）（SV1設定 VdcSoftH=on Y1set H1set=off）
    Public Const Com_0109 As Short = 109    '   PV・SV設定可能（下位）（OPMon=on HBmanu=off）
    Public Const Com_0110 As Short = 110    '   補償伝達機能（上位）（小数点制限 on=整数、off=小数）
    Public Const Com_0111 As Short = 111    '   補償伝達機能（下位）
    Public Const Com_0112 As Short = 112    '   初期表示切替（上位）
    Public Const Com_0113 As Short = 113    '   初期表示切替（下位）
    Public Const Com_0114 As Short = 114    '   V.M.R./MANUAL（上位）
    Public Const Com_0115 As Short = 115    '   V.M.R./MANUAL（下位）
    Public Const Com_0116 As Short = 116    '   操作出力小数点設定（上位）（小数点PM可能 PointMove1=on PointMove2=off）
    Public Const Com_0117 As Short = 117    '   操作出力小数点設定（下位）
    Public Const Com_0118 As Short = 118    '   出荷時設定（上位）
    Public Const Com_0119 As Short = 119    '   出荷時設定（下位）
    Public Const Com_0120 As Short = 120    '   AL1の設定時間(hh)実行時変更
    Public Const Com_0121 As Short = 121    '   AL3の設定時間(hh)実行時変更
    Public Const Com_0122 As Short = 122    '   AL5の設定時間(hh)実行時変更
    Public Const Com_0123 As Short = 123    '   AL7の設定時間(hh)実行時変更
    Public Const Com_0124 As Short = 124    '   AL9の設定時間(hh)実行時変更
    Public Const Com_0125 As Short = 125    '   AL1の設定時間(mm)実行時変更
    Public Const Com_0126 As Short = 126    '   AL3の設定時間(mm)実行時変更
    Public Const Com_0127 As Short = 127    '   AL5の設定時間(mm)実行時変更
    Public Const Com_0128 As Short = 128    '   AL7の設定時間(mm)実行時変更
    Public Const Com_0129 As Short = 129    '   AL9の設定時間(mm)実行時変更
    '20120904 追加
    Public Const Com_0130 As Short = 130    '   パターン書込設定（上位）
    Public Const Com_0131 As Short = 131    '   パターン書込設定（下位）
    Public Const Com_0132 As Short = 132    '   パターンセット表示機能（上位）
    Public Const Com_0133 As Short = 133    '   パターンセット表示機能（下位）
    Public Const Com_0134 As Short = 134    '   簡易型設定機能（上位）
    Public Const Com_0135 As Short = 135    '   簡易型設定機能（下位）
    Public Const Com_0136 As Short = 136    '   AT BIAS機能（上位）
    Public Const Com_0137 As Short = 137    '   AT BIAS機能（下位）
    Public Const Com_0138 As Short = 138    '   エラーコード（上位）
    Public Const Com_0139 As Short = 139    '   エラーコード（下位）
    Public Const Com_0140 As Short = 140    '   操作出力上限値（上位）
    Public Const Com_0141 As Short = 141    '   操作出力上限値（下位）
#End Region

    ''' <summary>
    ''' Shared flag, False at start.
    ''' </summary>
    Public StepEnd As Boolean

#Region "   ビット"
    ''' <summary>
    ''' The ^ operator yields a Double, and each result is narrowed to the Short constant. B0 is
    ''' 1^0, which is 1, and B3 is 8.
    ''' </summary>
    Public Const B0 As Short = 1 ^ 0
    Public Const B1 As Short = 2 ^ 1
    Public Const B2 As Short = 2 ^ 2
    Public Const B3 As Short = 2 ^ 3
    Public Const B4 As Short = 2 ^ 4
    Public Const B5 As Short = 2 ^ 5
    Public Const B6 As Short = 2 ^ 6
    Public Const B7 As Short = 2 ^ 7
    Public Const B8 As Short = 2 ^ 8
    Public Const B9 As Short = 2 ^ 9
    Public Const B10 As Short = 2 ^ 10
    Public Const B11 As Short = 2 ^ 11
    Public Const B12 As Short = 2 ^ 12
    Public Const B13 As Short = 2 ^ 13
    Public Const B14 As Short = 2 ^ 14
    ''' <summary>
    ''' 2^15 is 32768, one past Short's maximum of 32767. The value is therefore written as -32768,
    ''' which has the same single top-bit pattern &amp;H8000.
    ''' </summary>
    Public Const B15 As Short = -32768
    '20120216
    Public Const AT_bit As Short = 512
    Public Const ATS_bit As Short = 1024

#End Region

#Region "   機器状態"

    ''' <summary>
    ''' UP_bit shares its value with wait_bit, and DOWN_bit shares its value with hold_bit.
    ''' </summary>
    Public Const UP_bit As Short = B13
    Public Const DOWN_bit As Short = B14

    '20120619 追加

    '運転モードビット
    Public Const programmode_bit As Short = B11      'プログラムスタート
    Public Const run_bit As Short = B12             'RUN

    '初期表示設定　優先表示ビット
    Public Const Pend_bit As Short = B15                                'PROG END
    ''' <summary>
    ''' Because B15 is negative, a test must compare (word And Pend_bit) with zero using &lt;&gt;,
    ''' not &gt; 0. A set bit gives -32768.
    ''' </summary>
    Public Const hold_bit As Short = B14                                'hold
    Public Const wait_bit As Short = B13                                'wait
    Public Const manuauto_bit As Short = B10                            'manu/aut
    Public Const outoff_bit As Short = B9                               'out/off

    '通信方法　表示設定　USBビット設定0000000100000000
    Public Const USB_bit As Short = B8                                  'USB通信設定

#End Region

#Region "   機器設定"

#End Region

    ''' <summary>
    ''' Values come in groups of four, 36 groups and 144 entries in all. Group n starts at index
    ''' 4*n. In every group the third value is below the first and the fourth is above the second,
    ''' so edits must keep the group of four intact.
    ''' </summary>
    Friend InpSens() As Short = New Short() {-200, 1370, -250, _
    1420, _
    -2000, 4000, -2500, _
    4500, _
    -200, 1000, -250, _
    1050, _
    0, 1760, -50, _
    1810, _
    0, 1760, -50, _
    1810, _
    0, 1820, -50, _
    1870, _
    -200, 800, -250, _
    850, _
    -2000, 4000, -2500, _
    4500, _
    -200, 1300, -250, _
    1350, _
    0, 1390, -50, _
    1440, _
    0, 2315, -50, _
    2365, _
    -2000, 8500, -2105, _
    9000, _
    -2000, 5000, -2070, _
    5500, _
    -200, 850, -210, _
    900, _
    -200, 500, -207, _
    550, _
    -328, 2498, -428, _
    2598, _
    -3280, 7520, -4280, _
    8520, _
    -328, 1832, -428, _
    1932, _
    32, 3200, -132, _
    3300, _
    32, 3200, -132, _
    3300, _
    32, 3308, -132, _
    3408, _
    -328, 1472, -428, _
    1572, _
    -3280, 7520, -4280, _
    8520, _
    -328, 2372, -428, _
    2472, _
    32, 2534, -132, _
    2634, _
    32, 4199, -132, _
    4299, _
    -3280, 15620, -3469, _
    16620, _
    -3280, 9320, -3406, _
    10320, _
    -328, 1562, -347, _
    1662, _
    -328, 932, -341, _
    1032, _
    -2000, 10000, -2120, _
    11200, _
    -2000, 10000, -2120, _
    11200, _
    -2000, 10000, -2120, _
    11200, _
    -2000, 10000, -2120, _
    11200, _
    -2000, 10000, -2120, _
    11200, _
    -2000, 10000, -2120, _
    11200}

    ''' <summary>
    ''' Declared without New and stays Nothing until assigned.
    ''' </summary>
    Public BCSPort As DorreZo.STDComm                 '通報クラス

    '2012/02 インターフェース統一版追加

#Region "   [Com_Set] 変数"

    ''' <summary>
    ''' COMSET is a structure, so assigning PortPr_temp to PortPr copies every field. Editing the
    ''' temporary afterwards leaves PortPr unchanged until the next assignment.
    ''' </summary>
    Friend PortPr As COMSET
    Friend PortPr_temp As COMSET

#End Region

    ''' <summary>
    ''' Speed, data bits, stop bits, parity, retry and address are held as text, so numeric use
    ''' requires parsing. Protocol, time-out, send wait and MaxNo are Shorts.
    ''' </summary>
    Structure COMSET
        Dim Protocol As Short
        Dim Port As String
        Dim Speed As String
        Dim Databit As String
        Dim Stopbit As String
        Dim Parity As String
        Dim TimeOut As Short
        Dim Sendwait As Short
        Dim Retry As String
        Dim SendAdr As String
        Dim DemoMode As Boolean
        Dim NewKidou As Short
        '//20120416
        Dim MaxNo As Short

    End Structure

    '伝文

#Region "   伝文定数"

    ''' <summary>
    ''' STX (2) and ETX (3) are the standard ASCII start-of-text and end-of-text control codes that
    ''' frame a telegram.
    ''' </summary>
    Public Const STX As Short = 2   '2004/06/18

    Public Const ETX As Short = 3   '2004/06/18


#End Region

#End Region

#Region "   [Com_Ocx] 変数"
    ''' <summary>
    ''' These are the standard ASCII codes for ACK (6), NAK (21) and ESC (27).
    ''' </summary>
    Public Const ACK As Short = 6
    Public Const NAK As Short = 21
    Public Const ESC As Short = 27

    ''' <summary>
    ''' Shared Short status word, 0 at start.
    ''' </summary>
    Public ComStat As Short

#End Region

#Region " 変数 "
    ''' <summary>
    ''' ObjLock and lockThis are separate objects. A SyncLock on one does not exclude code holding
    ''' the other, so related data must always be locked through the same object.
    ''' </summary>
    Public ObjLock As New Object
    Public loading_error As Boolean = False
    Public offline_flg As Boolean = False
    ''' <summary>
    ''' One error flag per address, 0 to 94.
    ''' </summary>
    Public onlining_error(94) As Boolean
    Public DataRDcom_0085_temp As String
    Public DataRDcom_0133_temp As String
    Public graphupdate_flg As Boolean = False
    Public opening_flag As Boolean = False
    Public comsetend As Boolean = False

    Public doonline_flg As Boolean = False
    Public dooffline_flg As Boolean = False

    Public response_wait As Boolean = False

    Public writting_comerror As Boolean = False
    Public reading_comerror As Boolean = False

    Public shokichi_flg As Boolean = False
    Public kishuchigau_online As Boolean = False
    Public reread_flg As Boolean = False

    Public kihenkoukmk_readflg As Boolean = False

    Public gooutcheckcom_flg As Boolean = False
    Public com_property_flag As Boolean = False
    Public repeatnochange0 As Boolean = False

    ''' <summary>
    ''' Short status words, meant to be tested with the B-bit masks and status enums through And.
    ''' Every mask fits in 16 bits.
    ''' </summary>
    Public MonStat As Short
    Public RunStat As Short
    Public MonStat2 As Short
    Public OckStat As Short
    Public Ockstat2 As Short

    Friend KmkSet As Short = 0 '項目設定番号

#End Region

#Region "   スク?ン"

    ''' <summary>
    ''' A value type, so copying an element copies every field. Font is a reference, however, so
    ''' both copies then share one Font object.
    ''' </summary>
    Friend Structure ControlPositionType
        Dim Left As Single
        Dim Top As Single
        Dim Width As Single
        Dim Height As Single
        Dim FontSize As Single
        Dim FontName As String
        Dim Fontcolor As Long
        Dim TextAlign As String
        Dim Text As String
        Dim Shape As String
        Dim order As Single
        Dim text_off As String
        Dim text_on As String
        Dim Fontcolor_on As Long
        Dim FontStyle As FontStyle
        Dim Name As String
        Dim Font As Font
    End Structure

    ''' <summary>
    ''' Each layout array has 401 records, 0 to 400. The six arrays have equal size, so one index
    ''' can address the same control in all of them.
    ''' </summary>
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
    ''' <summary>
    ''' Three entries, 0 to 2.
    ''' </summary>
    Public ToolStip_Wei(2) As Single
    Public comsetflg As Boolean = False

#End Region

    Friend ReadStat As Boolean
    ''' <summary>
    ''' RDFs members take the values 0 to 3 in declaration order, with _NoneFile at 0.
    ''' </summary>
    Friend RDFStat As Short
    Public Enum RDFs As Integer
        _NoneFile '診断していないとき
        _ReadFile 'ファイルからの読込（操作画面／印刷）
        _BCxFile  '装置からの読込（操作画面／印刷）
        _CopyData 'データコピー直後（操作画面／印刷）
    End Enum


    ''' <summary>
    ''' Per-address status tables, each sized 0 to 94 like the other per-device arrays.
    ''' </summary>
    Public STATUS(94) As Short
    Public STATUS2(94) As Short
    Public OPUSE(94) As Short
    Public OPUSENew(94) As Short '20130115
    Public SETTYPENew(94) As Short '20130115
    Public OPtemp As Short
    Public SEtemp As Short
    Public SETTYPE(94) As Short
    Public Err_STATUS(94) As Short

    '-----[MonDisp]-----
    Friend MultiStat As Short
    Friend MonRUNSTAT As Short

    ''' <summary>
    ''' One record bundles the send descriptor, the raw texts, result codes, parameter set and range
    ''' set. OCK below is the single shared instance.
    ''' </summary>
    Friend Structure OCKTYPE
        Dim Sdt As SENDDT
        Dim strSend As String
        Dim strRecv As String
        Dim GetOK As Ecst
        Dim PID As Ecst
        Dim UDS As PARASET
        Dim SHI As HANI
        Dim USBErrCt As Integer
    End Structure

    ''' <summary>
    ''' Holds the parts of one request together with its outgoing and received texts and its result
    ''' code. RDFail and DsSource let partly read data be cleared.
    ''' </summary>
    Friend Structure SENDDT
        Dim strAdr As String
        Dim strSub As String        '副起動番号
        Dim strCommand As CMD_RW
        Dim strKoumoku As String
        Dim strDatanum As String
        Dim strBytenum As String
        Dim strData As String
        Dim Retry As Integer
        Dim KmkCt As Integer
        Dim strSend As String       '送信文字列
        Dim strRecv As String       '受信文字列
        Dim GetOK As Ecst           '処理（正常・異常k
        Dim shtKmk As String        '起動項目
        Dim shtData As String       '起動データ
        Dim datasuu As Short        'データ数
        Dim x1 As Integer
        Dim y1 As Integer
        Dim Ds As Integer
        Dim PT As Integer
        Dim ST As Integer
        Dim DsSource As Integer     ' 読込元Drawing番号（読込中データクリア用）
        Dim RDFail As Boolean       ' 読込失敗（読込中データクリア用）
    End Structure

    '「\ｘｘｘ」読込/「\ｘｘｘ」書込/「12345678」書込　組
    Friend Structure CMD_RW
        Dim Read As String  '\ｘｘｘ
        Dim Write As String '\ｘｘｘ
    End Structure

    '制御要求文
    Friend Structure HANI
        Dim LowSet As Single
        Dim HightSet As Single
        Dim LowSet_mul As Single
        Dim HightSet_mul As Single
        Dim LowSet2 As Single
        Dim HightSet2 As Single
        Dim InputRenewal As Boolean
        Dim BlockRenewal As Boolean
        Dim DigitSet As Short
    End Structure

    ''' <summary>
    ''' Several members share values: _empty and _NonRespon are both 6, _OnOff equals _OK at 0, and
    ''' _P to _PID equal 1 to 4. A comparison such as GetOK = _PID is therefore the same as GetOK =
    ''' _ATStat. ToString on a shared value may return either name.
    ''' </summary>
    Friend Enum Ecst As Integer
        _NG = 99
        _OK = 0  '// 正常
        _NonCmd = 1    '/// 無効コマンド
        _NonItem = 2   '/// 無効データ項目
        _OutRange = 3  '/// 設定範囲オ?バー
        _ATStat = 4    '/// AT実行中
        _KeyStat = 5   '/// 設定モード
        _NonRespon = 6 '/// 無応答
        _チェックサムエラー = 7 '/// チェックサムエラー()
        _empty = 6
        _OnOff = 0
        _P = 1
        _PI = 2
        _PD = 3
        _PID = 4
    End Enum


    ''' <summary>
    ''' Display and rated limits, input span, decimal position and sensor number for one parameter
    ''' set.
    ''' </summary>
    Friend Structure PARASET
        Dim DispLow As Single       'データ範囲下限 を取得
        Dim DispHeight As Single    'データ範囲上限を取得
        Dim RatedLow As Single      '定格下限を取得
        Dim RatedHeight As Single   '定格上限を取得
        Dim InputSpan As Single     '入力スパンを取得
        Dim Point As Short         '小数点位置を取得
        '20130606
        Dim sensor As Short '' SEnsorをセット
    End Structure


    ''' <summary>
    ''' Structure-typed, so passing OCK ByVal to a routine hands over a copy. Changes made through
    ''' that copy do not reach this global.
    ''' </summary>
    Friend OCK As OCKTYPE

#Region "   大項目番号"

    '大項目書込/大項目読込
    Public Enum GKmk
        _ALLBLK = 0
        _CH1BLK = 201
        _CH2BLK = 202
        _OPTBLK = 203
        _BLKBLK = 204
        _PTBLK = 205
        _PIDBLK = 206
        _WAITBLK = 207
        _EVTBLK = 208
        _OUTBLK = 209
        _TSBLK = 210
        _RPBLK = 211
        _TIM1BLK = 212
        _PID1BLK = 213
        _TS1BLK = 214
        _TS2BLK = 215
        _TS3BLK = 216
        _TS4BLK = 217
        _TS5BLK = 218
        _TS6BLK = 219
        _TS7BLK = 220
        _TS8BLK = 221
        _WAIT1BLK = 222
        _ALM1BLK = 223
        _OUT1BLK = 224
    End Enum

#End Region

#Region "   リレー立上げ/立下げ"

    '//20120229 

    Public chart_set As Integer = 0
    Public onoffenable_flg As Boolean = False
    Public download_menu_flg As Boolean = False

#End Region

#Region "   グラフ変数"

    ''' <summary>
    ''' Stored as Double, unlike the Single sizes used elsewhere in the layout code.
    ''' </summary>
    Public BCx_width As Double
    Public BCx_height As Double
    Public BCx_top As Double
    Public BCx_left As Double

    Public junban As Integer = 0

    '制御盤設定変更画面
    Public Controlproperty(500) As ControlPositionType
    Public ConnectNo As Integer
    Public path As String
    Public lockThis As New Object
    Public shinkocheck As Integer = 0
    Public onlinebutclick_flg As Boolean
    Public closesubdisp_set_flg As Boolean = False

#End Region

#Region "   エラーコード"

    ''' <summary>
    ''' Five parallel arrays of 1001 slots, 0 to 1000. One error slot index selects the code, item
    ''' state, item name, memo and address together.
    ''' </summary>
    Public errorcode(1000) As String

    Public errorkmkstt(1000) As Integer
    Public errorkmkname(1000) As String
    Public errormemo(1000) As String
    Public erroraddress(1000) As String

    ''' <summary>
    ''' Long, so it can count past the 1001 array slots. Any value above 1000 used as an index would
    ''' fall outside these arrays.
    ''' </summary>
    Public errorno As Long

    ''' <summary>
    ''' Six resource strings read once when the module initializes, using the UI culture current at
    ''' that moment. A later culture change does not refresh them.
    ''' </summary>
    Public errorlist() As String = New String() {My.Resources.msg082, _
                            My.Resources.msg083, _
                            My.Resources.msg084, _
                            My.Resources.msg085, _
                            My.Resources.msg086, _
                            My.Resources.msg087}

#End Region

    Public Time_Chngeflg As Boolean ''//20110726 追加

#Region "   グラフ定数"

    ''' <summary>
    ''' Nothing until assigned.
    ''' </summary>
    Public _graphSystemInfor As ShinkoTechChart.GraphSystemInfor

    Public Chart_Wid As Single
    Public Chart_Hei As Single

    ''' <summary>
    ''' Both chart arrays run 0 to 95, one slot more than the per-address tables sized 0 to 94.
    ''' </summary>
    Public chartConnect(95) As Boolean
    Public Chart_Range_No(95) As Short

    Public chartAllSet As Boolean
    ''' <summary>
    ''' 18 states by 95 addresses, with the state number first.
    ''' </summary>
    Public AlmState(17, 94) As Boolean '// [状態番号, Address]

#End Region

    ''' <summary>
    ''' Status bits and codes that the routines written with names share with their twins written
    ''' with plain numbers (AllKmkSet / CH_AllKmkSet, SendDT / SendDTComRD, Monitor_RO / ComRD,
    ''' MoziShow1 / MoziShow).
    ''' </summary>
    Friend Enum E_statCOM As Short
        Comm_sleep = 0
        Comm_ware = 1
        ''' <summary>
        ''' &amp;H200 is 512, the same bit as B9 and AT_bit.
        ''' </summary>
        Comerror_ware = &H200
    End Enum
    Friend Enum E_statErr As Integer
        Comdat_OK = 0
        ''' <summary>
        ''' 99, the same value as Ecst._NG.
        ''' </summary>
        Protcol_error = 99
    End Enum
    Friend Enum E_statOPR As Short
        ''' <summary>
        ''' &amp;H100 is 256, the same bit as B8 and USB_bit.
        ''' </summary>
        SetCancel_ware = &H100
    End Enum
    Friend Enum E_statRUN As Short
        Run_sleep = 0
    End Enum
    Friend Enum E_statWin As Short
        ''' <summary>
        ''' E_statWin.Ck is &amp;H20 (B5), while E_statOck.Ck is &amp;H800 (B11), so the two Ck
        ''' members are different masks.
        ''' </summary>
        Ck = &H20
    End Enum
    Friend Enum E_statOck As Short
        Ck = &H800
    End Enum
    Friend Enum SetSetNoBit As Short
        _Non = 0
        ''' <summary>
        ''' &amp;H10 is 16, the same bit as B4.
        ''' </summary>
        _bit4 = &H10
    End Enum
    ''' <summary>
    ''' &amp;H40 is 64, the same bit as B6 and OcSt._KeyOk.
    ''' </summary>
    Friend Const CST_ERRB6 As Short = &H40
    Friend Enum DISNO As Short
        ''' <summary>
        ''' These values equal item numbers Com_0073 and Com_0074.
        ''' </summary>
        DISPLAY73 = 73
        DISPLAY74 = 74
    End Enum
    Friend Enum OcSt As Short
        ''' <summary>
        ''' &amp;H40 is B6 and &amp;H80 is B7.
        ''' </summary>
        _KeyOk = &H40
        _Ok = &H80
    End Enum
    ''' <summary>
    ''' Declared as Integer, but the largest value, &amp;H2000 (B13), still fits in a Short status
    ''' word.
    ''' </summary>
    Friend Enum ComSt As Integer
        _Cut = 1
        _SendRcvErr = &H1000
        _Send = &H2000
    End Enum
    Friend Enum MnSt2 As Short
        ''' <summary>
        ''' &amp;H400 is 1024, the same bit as B10 and ATS_bit.
        ''' </summary>
        _MonitorComErr = &H400
    End Enum
    Friend Enum P2_Temp_LCD_Idx As Short
        index29 = 29
        index30 = 30
        index35 = 35
    End Enum
    Friend Enum enumregu1 As Short
        index2 = 2
    End Enum
    Friend Enum Protocol_list As Short
        index0 = 0
    End Enum
    ''' <summary>
    ''' MC is 0, the same value as Protocol_list.index0 and the Short default of COMSET.Protocol.
    ''' </summary>
    Friend Enum eProtocol As Short
        MC = 0
    End Enum

End Module
