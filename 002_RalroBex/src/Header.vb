' Holds the main screen's shared state as module-level globals: per-channel arrays, connection and
' mode flags, and wait-length constants. Sleep_Run waits while keeping the window responsive, and
' Monitor_end closes the serial port, clears the display and ends the process.
Imports RalroBex.Header
Partial Module Header
    '*****************************************
    'メイン画面
    '*****************************************
    Public ReadNo0 As Short
    Public ReadNo1 As Short
    Public ReadNo2 As Short

    Public Kidou As Short

    ''' <summary>
    ''' Each per-channel array declared with upper bound 94 has 95 elements, indexes 0 through 94,
    ''' so they all share one channel index.
    ''' </summary>
    Public Ch_Name(94) As String        'チャンネル名前
    Public DP_Point(94) As Short        '小数点位置
    Public Connectflg(94) As Boolean    'Offline <=> Demo
    Public Copytflg(94) As Boolean      'Monitorラジオ ON/OFF
    Public LoadflgCH(94) As Boolean     'Load チェックフラグ
    Public kidou1kai(94) As Boolean

    Public Com_Koumoku As String 'コメント記入中

    Public notread As Boolean = False
    Public RDFsflg(94) As Short
    Public CopyFrom(94) As String
    ''' <summary>
    ''' These arrays are sized from Connect_Max at module initialization, and with Connect_Max still
    ''' at its default of zero they hold one element each.
    ''' </summary>
    Public DataConnect(Connect_Max) As Boolean
    Public RunItemArr(Connect_Max) As ArrayList

    Public _bEndFlag As Boolean = False
    Public Demo_Flg As Boolean
    Public AllDisp_flg As Boolean
    Public tabNo1 As Short
    Public SNo As Short
    Public SetNo As Short
    Public _nSourceEqNo As Short
    Public nTargetEqNo As Short
    Public nSaveEqNo As Short
    Public Monitor_Sflg As Boolean
    Public icomm As Short

    Public WaitBar_Max As Short

    Public kidousubwait As Boolean
    Public Connect_Max As Short

    Public Com_Endflg As Boolean
    Public MonState As Short
    Public Const DOMONITOR As Short = 0 'OFFライン
    Public Const DONONE As Short = 1    'フメイ
    Public SenserChg As Boolean
    Public Logging_flg As Boolean

    Public copy1 As Boolean = False
    Public SubAlarmHistoryOpeningFlg As Boolean = False
 
    Public Const WT0A As Short = 1
    Public Const WT00 As Short = 5
    Public Const WT01 As Short = 10
    Public Const WT02 As Short = 20
    Public Const WT03 As Short = 30
    Public Const WT04 As Short = 40
    Public Const WT05 As Short = 50
    Public Const WT06 As Short = 60
    Public Const WT07 As Short = 70
    Public Const WT08 As Short = 80
    Public Const WT09 As Short = 90
    Public Const WT10 As Short = 100


    'VCB用
    Public debug1 As Short
    Public debug2 As Short
    Public debug3 As Short
    Public debug4 As Short
    Public debug5 As Short
    Public Comchk As New Comcheck

    ''' <summary>
    ''' Runs i + 1 passes, each pumping window messages and then sleeping 10 ms, so i = 50 waits at
    ''' least about 510 ms while the form keeps repainting.
    ''' </summary>
    Public Sub Sleep_Run(ByVal i As Short)
        Dim ii As Integer
        For ii = 0 To i
            System.Windows.Forms.Application.DoEvents()
            System.Threading.Thread.Sleep(10)
        Next
    End Sub

    Public Sub Monitor_end()
        ' Any exception in the teardown is discarded by the empty Catch, and the End in Finally
        ' terminates the application whether or not closing succeeded.
        Try
            If (ComStat And 2) Then
                BCSPort.PortClose()
            End If
            offline_flg = True
            If Comchk.ComHandleChk = True Then
                BCSPort.PortClose()
            End If
            BCSPort = Nothing
            offline_flg = False
            MainDisp.UctRemove()

        Catch ex As Exception
        Finally
            End
        End Try

    End Sub

End Module
