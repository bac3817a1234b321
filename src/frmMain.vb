Imports System.ComponentModel
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading
Imports System.Collections.Concurrent
Imports System.Security
Imports System.Security.Cryptography
Imports System.IO
Imports System.Reflection
Imports Microsoft.Win32

Partial Public Class frmMain

#Region "定数の宣言"
    ''' <summary>
    ''' Window title prefix; FormRename puts the program file name after it, and frmMain_Load starts
    ''' with the same prefix written out in full.
    ''' </summary>
    Public Const APP_NAME As String = "LinkAnyArts-SC ZX - "    'アプリケーション名

    ''' <summary>
    ''' Values of cpConfig.intInterface; InitializeSequence, Reconnect, DataSend and the teardown
    ''' code all branch on them to pick the serial port or the socket.
    ''' </summary>
    Public Const IF_RS232C As Integer = 0   'RS232C 0x00
    Public Const IF_TCPIP As Integer = 1    'TCPIP 0x01

    Public Const PARA_MAX As Integer = 10   '並列可能台数
    ''' <summary>
    ''' Upper bound of pspPS, so the array has 51 entries, 0 to 50; the code here only reads and
    ''' writes the entry at intDevAddr.
    ''' </summary>
    Public Const DEV_ADDR_MAX As Integer = 50   '最大デバイス数（0は除く）

    ''' <summary>
    ''' Row kinds held in ProgramRow.intCtrl and chosen in ProgramControl: PRG_OFF switches the
    ''' output off, PRG_STEP sets both values and switches it on, and PRG_SWEEP ramps to the row's
    ''' values over the row's time.
    ''' </summary>
    Public Const PRG_OFF As Integer = 0 'プログラムコントロール OFF
    Public Const PRG_STEP As Integer = 1    'プログラムコントロール STEP
    Public Const PRG_SWEEP As Integer = 2   'プログラムコントロール SWEEP
    ''' <summary>
    ''' Upper bound of prPrgData, giving 100 rows numbered 0 to 99; SaveEditFile always writes 100
    ''' grid rows and OpenEditFile reads at most 100.
    ''' </summary>
    Public Const PRG_ROW_MAX As Integer = 99    'プログラム行　最小0 最大99

    ''' <summary>
    ''' Also the wrap limit of the measurement file index in MeasFile: after file 9999 the index
    ''' returns to 1 with a new start time.
    ''' </summary>
    Public Const PRG_LOOP_MAX As Integer = 9999 'プログラムループ数　最小0 最大9999
    Public Const PRG_TIME_MAX As Integer = 9999 '実行時間　最小0.01秒、最大 9.99秒

    ''' <summary>
    ''' Rows per measurement CSV file; MeasFile starts a new file with its own header once the count
    ''' reaches this value.
    ''' </summary>
    Public Const MEAS_COUNT_MAX As Integer = 65000  '計測ファイル記録 管理レコード数 65000

    ''' <summary>
    ''' Timer ticks between two measurement queries; Timer_Tick reloads tmManage.lngMeas with it
    ''' after each query.
    ''' </summary>
    Public Const TIM_MEAS As Integer = 5   '計測間隔
    ''' <summary>
    ''' Both timeouts are loaded into tmManage.lngTmo by DataSend; Timer_Tick counts it down and
    ''' sets blnRcvTimeOut when it reaches zero, unless DataAnalyze zeroes it first on a reply.
    ''' </summary>
    Public Const TIM_TMO_ADDR As Integer = 10  '装置受信タイムアウト時間 ADDR
    Public Const TIM_TMO As Integer = 100  '装置受信タイムアウト時間 指令
    ''' <summary>
    ''' Used in DateTime tick arithmetic, where one tick is 100 ns: while logging, Timer_Tick
    ''' schedules rows 1000 * 1000 * 10 = 10,000,000 ticks (one second) apart, and while not logging
    ''' it keeps the first row 1,000,000 ticks (0.1 s) ahead.
    ''' </summary>
    Public Const TIM_MEAS_FILE As Long = 1000   '計測ファイル記録 1000/秒
    Public Const SW_MANU_SWEEP As Long = 100   '手動スイープ 間隔

    ''' <summary>
    ''' Compared with intOutput and intOutputOld; Timer_Tick reacts to a difference between the two
    ''' as an output edge.
    ''' </summary>
    Public Const OUT_OFF As Integer = 0 '出力OFF
    Public Const OUT_ON As Integer = 1  '出力ON

    ''' <summary>
    ''' Program mode in ProgramManage.intMode and output mode in intOutMode; ProgramModeNum repeats
    ''' these values.
    ''' </summary>
    Public Const MODE_CV As Integer = 0 'CV
    Public Const MODE_CC As Integer = 1 'CC
    ''' <summary>
    ''' These four numbers match the argument that ProgramControl and the stop helpers write after
    ''' OUTP:MODE: 0 and 1 for plain CV and CC, 2 and 3 for the slew-rate forms.
    ''' </summary>
    Public Const CV_FAST As Integer = 0
    Public Const CC_FAST As Integer = 1
    Public Const CV_SLEWRATE As Integer = 2 'スルー CV
    Public Const CC_SLEWRATE As Integer = 3 'スルー CC

    ''' <summary>
    ''' Indexes stored in cpConfig.intComRateIndex; LoadConfig turns them into the baud rate in
    ''' intComRate and maps any other index to 9600.
    ''' </summary>
    Public Const COM_RATE2400 As Integer = 0   '通信レート一覧 インデックス 0
    Public Const COM_RATE9600 As Integer = 1   '通信レート一覧 インデックス 1
    Public Const COM_RATE19200 As Integer = 2  '通信レート一覧 インデックス 2
    Public Const COM_RATE38400 As Integer = 3  '通信レート一覧 インデックス 3

    ''' <summary>
    ''' SerialPort_Initialize hands this index to SerialPort.Parity unchanged, so 0, 1 and 2 line up
    ''' with Parity.None, Parity.Odd and Parity.Even.
    ''' </summary>
    Public Const COM_PARITY_NONE As Integer = 0 'パリティ なし
    Public Const COM_PARITY_ODD As Integer = 1  'パリティ odd
    Public Const COM_PARITY_EVEN As Integer = 2 'パリティ even

    ''' <summary>
    ''' Starting value of intRetry in DataSend. A command is written once and then once more per
    ''' timeout while intRetry is above zero, so a normal command goes out at most 6 times and an
    ''' ADDR at most 5 before the link is taken offline.
    ''' </summary>
    Public Const SEND_RETRY_MAX As Integer = 5  'リトライ回数  基本は5回
    Public Const SEND_RETRY_MAX_ADDR As Integer = 4  'ADDR送信リトライ回数 ADDRの場合は本来ACK返信が無いため4回とする

    ''' <summary>
    ''' Bit masks of the status word read by STAT:MEAS:COND? into lngStatus. STAT_CV_STS and
    ''' STAT_CC_STS feed the CSV mode column and STAT_SYS_ALM is tested in DataSend; a word of
    ''' &amp;H801 has both the SYS_ALM and CV bits set.
    ''' </summary>
    Public Const STAT_FAN_ALM As Long = &H40000L
    Public Const STAT_TRIP_LT_STS As Long = &H20000L
    Public Const STAT_TRIP_STS As Long = &H10000L
    Public Const STAT_OVP_STS As Long = &H8000L
    Public Const STAT_OCP_STS As Long = &H4000L
    Public Const STAT_CP_STS As Long = &H2000L
    Public Const STAT_EXT_STS As Long = &H1000L
    Public Const STAT_SYS_ALM As Long = &H800L
    Public Const STAT_DDON_STS As Long = &H400L
    Public Const STAT_MS_STS As Long = &H200L
    Public Const STAT_PONB_STS As Long = &H100L
    Public Const STAT_PONM_STS As Long = &H80L
    Public Const STAT_ADOV_ALM As Long = &H40L
    Public Const STAT_OHP_ALM As Long = &H20L
    Public Const STAT_OCP_ALM As Long = &H10L
    Public Const STAT_OVP_ALM As Long = &H8L
    Public Const STAT_PL_STS As Long = &H4L
    Public Const STAT_CC_STS As Long = &H2L
    Public Const STAT_CV_STS As Long = &H1L

#End Region
#Region "構造体"
    ''' <summary>
    ''' One queued command: Cmd is written with a newline that DataSend appends, and State is copied
    ''' into ssnStat to choose the reply handling in DataAnalyze and the timeout length.
    ''' </summary>
    Public Structure SendReq
        Public Cmd As String
        Public State As SendStateNum
    End Structure
    '送信要求構造体

    Public Structure ConfigParam
        ''' <summary>
        ''' Filled from My.Settings by LoadConfig, except the three license fields, which
        ''' frmMain_Load reads first; GetConfig and SetConfig copy the whole structure in and out.
        ''' </summary>
        Dim intInterface As Integer    'TCPIP/RS232C 切替設定　0=RS232C , 1=TCPIP
        '----------------------------------------------------------------------
        Dim strComName As String    'RS232C 通信ポート名(COM□) 
        Dim intComRateIndex As Integer  'RS232C 通信ポートレート 設定インデックス番号 0=2400bit/s, 1=9600bit/s(初期値), 2=19200bit/s, 3=38400bit/s
        ''' <summary>
        ''' Derived from intComRateIndex in LoadConfig rather than read from the settings.
        ''' </summary>
        Dim intComRate As Integer   'RS232C 通信ポートレート
        Dim intComParity As Integer 'RS232C 通信ポート パリティ 0=なし(Ｄefault) 1=奇数 2=偶数
        Dim strHostIp As String 'TCPIP ホストIP
        Dim intHostPort As Integer  'TCPIP ポート番号
        ''' <summary>
        ''' MeasFile joins this folder, a backslash and the generated file name; LoadConfig replaces
        ''' a folder that does not exist with the user's documents folder.
        ''' </summary>
        Dim strFilePath As String   '計測ファイル保存 場所
        Dim blnFileSave As Boolean  '計測ファイル保存 有効
        ''' <summary>
        ''' Compared in frmMain_Load with frmLicenseKey.GetHddLabel(); a mismatch leaves the
        ''' application offline.
        ''' </summary>
        Dim strHddLabel As String
        ''' <summary>
        ''' An empty key opens the license form instead of starting the connection.
        ''' </summary>
        Dim strLicenseKey As String
        Dim strInstDate As String
    End Structure
    '環境設定構造体
    Public Structure MeasureFile
        ''' <summary>
        ''' Turned on by Timer_Tick when the output goes ON and off by the stop conditions and the
        ''' OFF edge; rows are written only while this and cpConfig.blnFileSave are both True.
        ''' </summary>
        Dim blnMeasFileEna As Boolean '計測データファイル保存
        ''' <summary>
        ''' False means the next logging tick starts a new file set: index 1, count 0 and a fresh
        ''' dtStartDate.
        ''' </summary>
        Dim blnInitDone As Boolean
        Dim intFileIndex As Integer '計測ファイル記録 ファイル管理通番
        Dim lngCount As Long    '計測ファイル記録 件数
        ''' <summary>
        ''' Timer_Tick copies the sampling time and the latest measurements into these fields just
        ''' before it signals fileReady, and MeasFile formats the row from them.
        ''' </summary>
        Dim dtSamplingDate As DateTime  'サンプリング時間
        Dim dtStartDate As DateTime 'ファイル単位:記録開始時間
        Dim dblMeasVolt As Double   '計測ファイル記録 計測電圧(V)
        Dim dblMeasCurr As Double   '計測ファイル記録 計測電流(A)
        Dim dblMeasPow As Double    '計測ファイル記録 計測電力(W)
        Dim lngStatus As Long   '計測ファイル記録 状態(STAT_CV_STS～の16進値加算)
    End Structure
    '計測ファイル記録用構造体
    Public Structure ProgramManage
        ''' <summary>
        ''' Request flag: ProgramStart, ProgramStop and ProgramPause set it, and ControlManager acts
        ''' on it and puts it back to CTRL_NONE.
        ''' </summary>
        Dim pcProgramCtrl As ProgramCtrlNum '--- 制御フラグ
        Dim intMode As Integer   '--- MODE_CC / MODE_CV
        ''' <summary>
        ''' Zero-based row being executed; the last row run is intIndexEnd - 1, so intIndexEnd is
        ''' the row count.
        ''' </summary>
        Dim intIndex As Integer  '--- プログラム行数
        Dim intIndexEnd As Integer '--- 終了行数
        ''' <summary>
        ''' Pass counter starting at 1; with lngLoopEnd at 0 ProgramRun keeps incrementing it up to
        ''' Long.MaxValue and never ends the program by itself.
        ''' </summary>
        Dim lngLoop As Long '--- ループ数 : 0～
        Dim lngLoopEnd As Long   '--- ループ数 : 0～(0=無限ループ)
        ''' <summary>
        ''' swProgram reading, in milliseconds, at the last software sweep step; ProgramRun steps
        ''' again once more than 95 ms have passed since it.
        ''' </summary>
        Dim lngLap As Long   '---    ラップタイム
        ''' <summary>
        ''' Slew rate chosen in ProgramControl: units per second when the device ramps by itself, a
        ''' signed change per millisecond otherwise.
        ''' </summary>
        Dim dblSlew As Double    '---    スルーレート
        Dim blnSrpgStop As Boolean  'プログラム停止ステータス
    End Structure
    '内部プログラムビューア制御管理
    Public Structure ProgramRow
        Dim dblVolt As Double '--- 設定電圧
        Dim dblCurr As Double '--- 設定電流
        Dim intCtrl As Integer   '--- PRG_OFF / PRG_STEP / PRG_SWEEP
        ''' <summary>
        ''' Row duration in seconds; it is turned into ticks with TimeSpan.TicksPerSecond, so 1.5
        ''' becomes 15,000,000 ticks, and into milliseconds by multiplying by 1000.
        ''' </summary>
        Dim dblTime As Double
    End Structure
    '内部プログラムデータ構造体
    Public Structure PowerSupplyProperty
        Dim intAddr As Integer      'アドレス(初期値は-1。アドレスは0以上設定可能)
        Dim dblVolt As Double   '設定電圧（物理量）
        Dim dblCurr As Double   '設定電流（物理量）
        Dim dblOvp As Double    '設定OVP（過電圧保護） （物理量）
        Dim dblOcp As Double    '設定OCP（過電流保護） （物理量）
        Dim dblDeltaR As Double '設定REG（内部抵抗） （物理量）
        ''' <summary>
        ''' intOutput is the state last commanded or read back; intOutputOld is the state Timer_Tick
        ''' last acted on, so a difference between them is an output edge. frmMain_Closing checks
        ''' intOutputOld to warn before leaving the output on.
        ''' </summary>
        Dim intOutput As Integer    'OUT0出力 0=OFF 1=ON
        Dim intOutputOld As Integer    'OUT0出力 0=OFF 1=ON
        Dim intOutMode As Integer   'OUT0出力モード MODE_CV / MODE_CC
        ''' <summary>
        ''' Decimals used with the "F" format for each value sent or shown; with 2 digits 12.5 is
        ''' sent as "12.50". GetTypeParam sets them per model.
        ''' </summary>
        Dim intVolt_Digit As Integer    '設定電圧有効桁数
        Dim intCurr_Digit As Integer    '設定電流有効桁数
        Dim intOvp_Digit As Integer '設定OVP有効桁数
        Dim intOcp_Digit As Integer '設定OCP有効桁数
        Dim intDeltaR_Digit As Integer  '設定REG 有効桁数
        ''' <summary>
        ''' InitPsParam puts 9999.999 here as a placeholder range until GetTypeParam computes the
        ''' real limits for the connected model.
        ''' </summary>
        Dim dblVolt_MAX As Double   '設定電圧MAXリミット(CV) 初期値：9999.999
        Dim dblCurr_MAX As Double   '設定電流MAXリミット(CC) 初期値：9999.999
        Dim dblOvp_MAX As Double    '設定OVPMAXリミット(OVP) 初期値：9999.999
        Dim dblOcp_MAX As Double    '設定OCPMAXリミット(OCP) 初期値：9999.999
        Dim dblDeltaR_MAX As Double '設定REGMAXリミット(REG) 初期値：9999.999
        Dim dblVoltSlew_MAX As Double   '設定スルーレート：電圧(CV) 初期値：9999.999
        Dim dblCurrSlew_MAX As Double   '設定スルーレート：電流(CC) 初期値：9999.999
        Dim dblVolt_min As Double   '設定電圧最小 0V
        Dim dblCurr_min As Double   '設定電流最小 0A
        Dim dblOvp_min As Double    '設定OVP最小値(初期値は装置により異なる)
        Dim dblOcp_min As Double    '設定OCP最小値(初期値は装置により異なる)
        Dim dblDeltaR_min As Double '設定REG最小値 0Ω
        Dim dblVoltSlew_min As Double   '設定電圧スルーレート：最小(CV) 初期値：0
        Dim dblCurrSlew_min As Double   '設定電流スルーレート：最小(CC) 初期値：0
        ''' <summary>
        ''' Parallel unit count from the last comma field of the STAT:MEAS:PAR? reply; GetTypeParam
        ''' multiplies the current limits by it.
        ''' </summary>
        Dim intPara As Integer  '並列台数
        ''' <summary>
        ''' Holds the raw *IDN? reply until GetTypeParam cuts it down to the text between its first
        ''' and second commas.
        ''' </summary>
        Dim strName As String   '機器名称
        ''' <summary>
        ''' Each becomes True only when its query (RES? or OUTP:MODE?) returns a number; blnSlew_Ena
        ''' then steers how ProgramControl and the stop helpers build their commands.
        ''' </summary>
        Dim blnDeltaR_Ena As Boolean    'ΔR機能 有り=1 無し=0
        Dim blnSlew_Ena As Boolean  'スルーレート機能 有り=1 無し=0
        '----------------------------------
        Dim dblMeasVolt As Double   '計測値：電圧
        Dim dblMeasCurr As Double   '計測値：電流
        Dim dblMeasPow As Double    '計測値：電力
        Dim lngStatus As Long   '計測状態(STAT_CV_STS～の16進値加算)
    End Structure
    '装置情報管理
    Public Structure StopEvent
        ''' <summary>
        ''' Master switch for CheckStopEvent; the per-condition enables below stay set between runs
        ''' and only take effect while this is True.
        ''' </summary>
        Dim blnStopEvent_Ena As Boolean '停止イベント 有効
        ''' <summary>
        ''' Set by SetOutput each time the output is switched on.
        ''' </summary>
        Dim dtStartTime As DateTime '停止イベント 実行開始時間
        Dim blnVoltUpper_Ena As Boolean '電圧上限 [V]
        Dim dblVoltUpper As Double  '電圧上限
        Dim blnVoltLower_Ena As Boolean '電圧下限 [V]
        ''' <summary>
        ''' Arms the lower-voltage stop: it becomes True only after the measured voltage has once
        ''' risen above dblVoltLower, so a run starting from 0 V is not stopped at once.
        ''' </summary>
        Dim blnVoltLower_Act As Boolean 'ランプアップ条件
        Dim dblVoltLower As Double  '電圧下限
        Dim blnCurrUpper_Ena As Boolean '電流上限 [A]
        Dim dblCurrUpper As Double  '電流上限
        ''' <summary>
        ''' lngElapsedTime is the limit in milliseconds, compared with
        ''' tspnElapsedTime.TotalMilliseconds; swElapsedTime is restarted on an output ON edge and
        ''' passed to the monitor window.
        ''' </summary>
        Dim blnElapsedTime_Ena As Boolean   '有効経過時間 [min]
        Dim tsElapsedTime As TimeSpan   '有効経過時間
        Dim swElapsedTime As Stopwatch  '有効経過時間Watch
        Dim lngElapsedTime As Long  '有効経過時間
    End Structure
    '動作停止イベント
    Public Structure TimeManager
        ''' <summary>
        ''' Ticks left until the next measurement query; zero pauses polling, which keeps it off
        ''' until initialisation finishes.
        ''' </summary>
        Dim lngMeas As Long '計測間隔
        ''' <summary>
        ''' Ticks left before the command DataSend is waiting on counts as unanswered.
        ''' </summary>
        Dim lngTmo As Long  '受信タイムアウト
        ''' <summary>
        ''' Tick counter for refreshing the debug window; Timer_Tick refreshes it once every 52
        ''' ticks.
        ''' </summary>
        Dim lngDebug As Long
    End Structure
    '時間管理構造体
    Public Structure SoftwareLimit
        ''' <summary>
        ''' Loaded in LoadConfig and shown next to the device range in the status label.
        ''' </summary>
        Dim blnSoftVoltLim As Boolean    'ソフトリミット 電圧 有効
        Dim dblSoftVoltMAX As Double   'ソフトリミット 電圧 MAX
        Dim dblSoftVoltmin As Double   'ソフトリミット 電圧 min
        Dim blnSoftCurrLim As Boolean    'ソフトリミット 電流 有効
        Dim dblSoftCurrMAX As Double   'ソフトリミット 電流 MAX
        Dim dblSoftCurrmin As Double   'ソフトリミット 電流 min
    End Structure
    '--- ソフトウェアリミット
#End Region
#Region "列挙体"
    ''' <summary>
    ''' Application state shared by all threads. InitialSequence moves INIT to PROGRAM_STOP,
    ''' ControlManager moves between STOP, RUN and PAUSE, and the DataSend, ControlManager and
    ''' MeasFile loops end when they see OFFLINE.
    ''' </summary>
    Public Enum AppStateNum As Integer
        APP_INIT
        APP_PROGRAM_STOP
        APP_PROGRAM_RUN
        APP_PROGRAM_PAUSE
        APP_ALARM
        APP_OFFLINE
    End Enum

    ''' <summary>
    ''' Values below 80 form the range DataAnalyze forwards to frmFunction (FW_VER to ALM_CONT_PL is
    ''' 0 to 76), while the values from 100 up are handled one by one, so a new member has to land
    ''' on the right side of that split. States with no case in DataAnalyze, such as WAIT_ACK, only
    ''' end DataSend's wait.
    ''' </summary>
    Public Enum SendStateNum As Integer
        FW_VER
        SYST_SINK
        OUTP_MODE
        VOLT_SLEW_RIS
        VOLT_SLEW_FALL
        CURR_SLEW_RIS
        CURR_SLEW_FALL
        OUTP_DEL_ON = 8
        OUTP_DEL_OFF
        SYST_TRIP_MODE
        OUTP_EXT_MODE
        MEAS_MVAV
        MEAS_CORR_MODE
        SYST_FAN
        SYST_PRES_MODE = 50
        OUTP_HOT
        SYST_MON_MODE
        SYST_KEYL_MODE
        MEM_REC_MODE
        DEV_ADDR = 60
        SYST_COMM_SER_BAUD
        SYST_COMM_SER_PAR
        SYST_CONT_VOLT_MODE = 70 '--- 0=OUTP:MODE MODE_CV ¥n:VOLT # ¥n
        SYST_CONT_CURR_MODE '--- 1=OUTP:MODE MODE_CC ¥n:CURR # ¥n
        RES
        SYST_SER
        ALM_CONT_CV
        ALM_CONT_CC
        ALM_CONT_PL
        FUNCTION_END = 80
        WAIT_ACK_ADDR = 100
        WAIT_ACK
        REQ_MEAS_VOLT
        REQ_MEAS_CURR
        REQ_MEAS_STAT
        REQ_IDN
        REQ_DELTA_R
        REQ_PARA
        REQ_VOLT
        REQ_CURR
        REQ_OVP
        REQ_OCP
        REQ_OUT
        REQ_MODE
        REQ_FREE
        NOT_WAIT
        ACK_ON
        ACK_OFF
        REQ_MEAS_POW
        REQ_SEQ_RESET = 120      '制御シーケンスリセット
        REQ_SEQ_STAT_INIT  '制御シーケンスステータス 初回
        REQ_SEQ_STAT       '制御シーケンスステータス
        REQ_SEQ_MODE
        REQ_SEQ_OFF        '制御シーケンス OFF
        REQ_SEQ_OUTP
    End Enum

    ''' <summary>
    ''' Same values as the MODE_CV and MODE_CC constants.
    ''' </summary>
    Public Enum ProgramModeNum As Integer
        MODE_CV = frmMain.MODE_CV
        MODE_CC = frmMain.MODE_CC
    End Enum

    Public Enum WorkingModeNum As Integer
        MODE_OFF = PRG_OFF
        MODE_STEP = PRG_STEP
        MODE_SWEEP = PRG_SWEEP
    End Enum

    ''' <summary>
    ''' CTRL_NONE means no request is pending.
    ''' </summary>
    Public Enum ProgramCtrlNum As Integer
        CTRL_NONE
        CTRL_START
        CTRL_STOP
        CTRL_PAUSE
    End Enum
#End Region

#Region "デリゲート"
    ''' <summary>
    ''' These delegates are passed to BeginInvoke so that work started on the receive, DataSend and
    ''' ControlManager threads runs on the UI thread.
    ''' </summary>
    Private Delegate Sub DataAnalyzeDelegate(ByVal str As String)
    Public Delegate Sub FreeCmdDelegate(ByVal str As String)
    Private Delegate Sub ProgramEndDelegate()
    Private Delegate Sub frmControlcmbAddrDelegate()
#End Region

#Region "定数の宣言"
    ''' <summary>
    ''' The UTF-8 bytes of these strings are the IV and key of Encrypt and Decrypt; with KeySize and
    ''' BlockSize at 128 each must encode to exactly 16 bytes.
    ''' </summary>
    Const AES_IV As String = "YOUR_AES_IV_16CH"
    Const AES_KEY As String = "YOUR_AES_KEY_16C"
#End Region
#Region "グローバル変数の宣言"
    ''' <summary>
    ''' True while an output-on period or a program run has locked the control inputs; Timer_Tick
    ''' sets and clears it around output edges and runs.
    ''' </summary>
    Public blnControl_Ena As Boolean = False
    ''' <summary>
    ''' Saved into My.Settings by frmMain_Closing.
    ''' </summary>
    Public dblVoltStep As Decimal
    Public dblCurrStep As Decimal
    ''' <summary>
    ''' Read once from the chkProgStop setting when the form is created and updated by
    ''' chkProgStop_CheckedChanged; ProgramEndTofrmControl switches the output off at program end
    ''' only when it is True.
    ''' </summary>
    Public blnProgOutp As Boolean = CBool(My.Settings("chkProgStop"))
#End Region

#Region "ローカル変数の宣言"
    Private epHost As IPEndPoint
    Private sockClient As Socket
    ''' <summary>
    ''' Receive buffer for the socket; ReceiveCallback decodes up to the byte count that EndReceive
    ''' returns.
    ''' </summary>
    Private soClientRcv As StateObject = New StateObject
    Private soClientSnd As StateObject = New StateObject
    ''' <summary>
    ''' Assembles received text across chunks; callers dispatch to DataAnalyze only when SetData
    ''' returns something other than vbNullChar.
    ''' </summary>
    Private sbRcvData As MyStringBuilder = New MyStringBuilder
    ''' <summary>
    ''' Enqueued from the UI thread, ControlManager and InitialSequence and drained only by
    ''' DataSend, so commands go out in the order they were queued.
    ''' </summary>
    Private qSend As ConcurrentQueue(Of SendReq) = New ConcurrentQueue(Of SendReq)
    ''' <summary>
    ''' State of the command last written by DataSend; DataAnalyze reads it to decide what a reply
    ''' means.
    ''' </summary>
    Private ssnStat As SendStateNum
    ''' <summary>
    ''' Next query in the measurement rotation run by Timer_Tick.
    ''' </summary>
    Private ssnMeas As SendStateNum = SendStateNum.REQ_MEAS_VOLT
    Private intRetry As Integer = 0
    ''' <summary>
    ''' Set by Timer_Tick when the countdown expires and cleared by DataSend before each wait and by
    ''' DataAnalyze on a reply; InitialSequence reads it after respDevice to tell a reply from
    ''' exhausted retries.
    ''' </summary>
    Private blnRcvTimeOut As Boolean = False
    ''' <summary>
    ''' DataSend blocks on this after each write; DataAnalyze, the Timer_Tick timeout and the
    ''' shutdown paths set it.
    ''' </summary>
    Private receiveDone As ManualResetEvent = New ManualResetEvent(False)
    Private sendReady As ManualResetEvent = New ManualResetEvent(False)
    ''' <summary>
    ''' InitialSequence waits on this for the ADDR result; DataAnalyze sets it on the ADDR reply and
    ''' DataSend sets it when the retries run out.
    ''' </summary>
    Private respDevice As ManualResetEvent = New ManualResetEvent(False)
    ''' <summary>
    ''' MeasFile waits on this; Timer_Tick sets it once per due row and frmMain_FormClosed sets it
    ''' so the thread can see OFFLINE and leave.
    ''' </summary>
    Private fileReady As ManualResetEvent = New ManualResetEvent(False)
    ''' <summary>
    ''' Created with the form; Reconnect makes new Thread objects because a thread that has ended
    ''' cannot be started again.
    ''' </summary>
    Private thDataSend As System.Threading.Thread = New Thread(AddressOf DataSend)
    Private thCtrlMan As Thread = New Thread(AddressOf ControlManager)
    Private thInitSeq As Thread = New Thread(AddressOf InitialSequence)
    Private thMeasFile As Thread = New Thread(AddressOf MeasFile)
    Private pspPS(DEV_ADDR_MAX) As PowerSupplyProperty
    ''' <summary>
    ''' Five-digit hex text of the last status reply, written as the CSV status column.
    ''' </summary>
    Private sbPsStatus As StringBuilder = New StringBuilder(64)
    ''' <summary>
    ''' Device address sent with ADDR and the index of the pspPS entry in use; InitPsParam sets it
    ''' to 1.
    ''' </summary>
    Private intDevAddr As Integer = 1
    Private prPrgData(PRG_ROW_MAX) As ProgramRow
    Private pmPrgManage As ProgramManage
    Private tmManage As TimeManager
    ''' <summary>
    ''' Read and written by every thread without locking.
    ''' </summary>
    Public intAppStat As AppStateNum = AppStateNum.APP_INIT
    ''' <summary>
    ''' Nothing gives the structure its default field values.
    ''' </summary>
    Private cpConfig As ConfigParam = Nothing
    Public mfLogData As MeasureFile = Nothing
    Private seStopEvent As StopEvent = Nothing
    Public SWLimit As SoftwareLimit = Nothing
    Public Function_Num As SendStateNum = SendStateNum.FW_VER
    Public intFunction_Addr As Integer
    Public strSlewVolt_Max As String = "0"
    Public strSlewCurr_Max As String = "0"
    Public strRes_Max As String = "0"
    Public blnFOption_Ena As Boolean = False
    Public blnIOption_Ena As Boolean = False
    Public bln400NFnc_Ena As Boolean = False
    ''' <summary>
    ''' Keeps the full *IDN? text after GetTypeParam has shortened strName.
    ''' </summary>
    Public strDevice_Info As String = ""
    ''' <summary>
    ''' Path of the current measurement file; MeasFile works on this same StringBuilder through
    ''' strTempPath.
    ''' </summary>
    Private strfilepath As StringBuilder = New StringBuilder(1024)
    ''' <summary>
    ''' Milliseconds since the current program row began; reset on every row and stopped during a
    ''' pause.
    ''' </summary>
    Private swProgram As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()
    ''' <summary>
    ''' Measures one Timer_Tick run; the result is kept in sbMainTimer and returned by TP06.
    ''' </summary>
    Private swMainTimer As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()
    Private sbMainTimer As StringBuilder = New StringBuilder(256)
    Private sbProgramFileName As StringBuilder = New StringBuilder(1024)
    ''' <summary>
    ''' True after the device answers the ACK_OFF command; while set, DataSend writes commands
    ''' without waiting for replies.
    ''' </summary>
    Private blnAckOff As Boolean = False

    Private swDebugTimer As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()

    Public strTrialInst As String
    ''' <summary>
    ''' Compared with the elapsed-time limit in CheckStopEvent, and a zero value makes
    ''' ProgramRunOnce reset the log start time.
    ''' </summary>
    Public tspnElapsedTime As TimeSpan
    ''' <summary>
    ''' DateTime tick at which the next measurement row is due.
    ''' </summary>
    Public lngsaveDateTime As Long
    ''' <summary>
    ''' DateTime tick at which the current program row ends.
    ''' </summary>
    Private lngpreDateTime As Long
    ''' <summary>
    ''' blnSeqMode comes from the SEQ:MODE? reply and adds SEQ:STAT? to the measurement rotation;
    ''' blnSeqRun holds the last SEQ:STAT? reply as a Boolean.
    ''' </summary>
    Public blnSeqMode As Boolean
    Public blnSeqRun As Boolean
    Public blnSeqStopOff As Boolean
#End Region

#Region "初期処理"
    ''' <summary>
    ''' メインフォーム初期化処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Startup checks the runtime and the license before anything connects; only a passing
        ' check reaches InitializeSequence, which enables the menus disabled below and starts the
        ' threads.
        Me.Text = "LinkAnyArts-SC ZX - (新規作成)"
        ' Names the UI thread so it can be told apart from the worker threads named in
        ' InitializeSequence.
        If (Thread.CurrentThread.Name Is Nothing) Then
            Thread.CurrentThread.Name = "MainThread"
        End If

        ' The license values are read here because frmMain_Closing also looks at strLicenseKey.
        cpConfig.strLicenseKey = My.Settings.LicenseKey
        cpConfig.strHddLabel = My.Settings.Label
        cpConfig.strInstDate = My.Settings.Build
        ' The menus stay disabled until InitializeSequence turns them on, so a failed check leaves
        ' them unusable.
        tsmiFile.Enabled = False
        tsmiOption.Enabled = False
        tsmiHelp.Enabled = False
        tsmiAbout.Enabled = False
        tsmiWindow.Enabled = False

        Dim strClrVersion As String = ""
        strClrVersion = Assembly.GetExecutingAssembly().ImageRuntimeVersion

        ' Comparison operators bind left to right, so this reads as (0 <= IndexOf("v4")) = False
        ' and is True only when "v4" does not occur in the runtime version string.
        If (0 <= strClrVersion.IndexOf("v4") = False) Then
            MessageBox.Show("本ソフトウェアの動作には、.NET Framework 4 以上が必要です。" & vbNewLine _
                            & "お手数ですがCD-ROMから、.NET Framework をインストールして下さい。", Me.GetType().Assembly.GetName().Name, _
                            MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' Leaving here skips the license check, so no link is opened and no thread is started.
            Exit Sub
        End If

        If cpConfig.strLicenseKey = "" Then
            frmLicenseKey.StartPosition = FormStartPosition.CenterScreen
            frmLicenseKey.MdiParent = Me
            frmLicenseKey.Show()
        Else
            ' Both the key and the stored volume label must match; otherwise the state becomes
            ' APP_OFFLINE, which lets the form close past the init guard and makes FormClosed skip
            ' closing the link.
            If frmLicenseKey.KeyCheck(cpConfig.strLicenseKey) Then
                If frmLicenseKey.GetHddLabel() = cpConfig.strHddLabel Then
                    InitializeSequence()
                Else
                    MessageBox.Show("ソフトウェアの不正コピーを検知しました。" & vbNewLine _
                                    & "誤検知の恐れがある場合は、お手数ですが弊社までご連絡ください。", Me.GetType().Assembly.GetName().Name, _
                                    MessageBoxButtons.OK, MessageBoxIcon.Error)
                    intAppStat = AppStateNum.APP_OFFLINE
                End If
            Else
                MessageBox.Show("ライセンスキーが正しく認識できませんでした。" & vbNewLine _
                                & "誤認識の恐れがある場合は、お手数ですが弊社までご連絡ください。", Me.GetType().Assembly.GetName().Name, _
                                MessageBoxButtons.OK, MessageBoxIcon.Error)
                intAppStat = AppStateNum.APP_OFFLINE
            End If
        End If
    End Sub

    ''' <summary>
    ''' 暗号化アルゴリズム
    ''' </summary>
    ''' <param name="text"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Encrypt(ByVal text As String) As String
        ' AES-128 in CBC mode with PKCS7 padding over the UTF-16 bytes of the text, returned as
        ' Base64; "AB" is 4 bytes, padded to one 16-byte block and encoded as 24 characters. Any
        ' exception returns a fixed Base64 string instead of throwing.
        Try
            Dim aes = New AesCryptoServiceProvider()
            aes.BlockSize = 128
            aes.KeySize = 128
            aes.IV = Encoding.UTF8.GetBytes(AES_IV)
            aes.Key = Encoding.UTF8.GetBytes(AES_KEY)
            aes.Mode = CipherMode.CBC
            aes.Padding = PaddingMode.PKCS7

            ' Encoding.Unicode here must match GetString in Decrypt, or the decrypted text comes
            ' back garbled.
            Dim src = Encoding.Unicode.GetBytes(text)
            Using encryptor = aes.CreateEncryptor()
                Dim dest = encryptor.TransformFinalBlock(src, 0, src.Length)
                Return Convert.ToBase64String(dest)
            End Using

        Catch ex As Exception
            Return "7PaBJvddd2h7LtKCEE8GCQ=="

        End Try
    End Function

    ''' <summary>
    ''' 暗号解読アルゴリズム
    ''' </summary>
    ''' <param name="text"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function Decrypt(ByVal text As String) As String
        ' Reverses Encrypt with the same key, IV, mode and padding; bad Base64, a wrong length or
        ' bad padding all end in the Catch and return "0".
        Try
            Dim aes = New AesCryptoServiceProvider()
            aes.BlockSize = 128
            aes.KeySize = 128
            aes.IV = Encoding.UTF8.GetBytes(AES_IV)
            aes.Key = Encoding.UTF8.GetBytes(AES_KEY)
            aes.Mode = CipherMode.CBC
            aes.Padding = PaddingMode.PKCS7

            Dim src = Convert.FromBase64String(text)
            Using decryptor = aes.CreateDecryptor()
                Dim dest = decryptor.TransformFinalBlock(src, 0, src.Length)
                Return Encoding.Unicode.GetString(dest)
            End Using
        Catch ex As Exception
            Return "0"
        End Try
    End Function

    ''' <summary>
    ''' 保存されている環境設定を cpConfig と SWLimit に読み込む
    ''' </summary>
    Public Sub LoadConfig()

        ' Only the in-memory cpConfig and SWLimit change here; nothing is written back to
        ' My.Settings.
        cpConfig.intInterface = My.Settings.UseIF
        cpConfig.strComName = My.Settings.ComName
        cpConfig.intComRateIndex = My.Settings.ComRate
        cpConfig.intComParity = My.Settings.ComParity
        cpConfig.strHostIp = My.Settings.HostIp
        cpConfig.intHostPort = My.Settings.HostPort
        cpConfig.strFilePath = My.Settings.FilePath
        cpConfig.blnFileSave = My.Settings.FileSave

        ' An empty port name falls back to COM1.
        If cpConfig.strComName = "" Then
            cpConfig.strComName = "COM1"
        End If

        ' These use the string indexer of My.Settings, so each named setting has to exist or the
        ' read throws.
        SWLimit.blnSoftVoltLim = CBool(My.Settings("chkSoftVoltLim"))
        SWLimit.dblSoftVoltMAX = CDbl(My.Settings("SoftVoltMAX"))
        SWLimit.dblSoftVoltmin = CDbl(My.Settings("SoftVoltmin"))
        SWLimit.blnSoftCurrLim = CBool(My.Settings("chkSoftCurrLim"))
        SWLimit.dblSoftCurrMAX = CDbl(My.Settings("SoftCurrMAX"))
        SWLimit.dblSoftCurrmin = CDbl(My.Settings("SoftCurrmin"))

        Select Case cpConfig.intComRateIndex
            Case COM_RATE2400
                cpConfig.intComRate = 2400
            Case COM_RATE9600
                cpConfig.intComRate = 9600
            Case COM_RATE19200
                cpConfig.intComRate = 19200
            Case COM_RATE38400
                cpConfig.intComRate = 38400
            Case Else
                cpConfig.intComRate = 9600
        End Select

        ' A missing folder is replaced by the user's documents folder, so MeasFile starts with a
        ' folder that existed at load time.
        If IO.Directory.Exists(cpConfig.strFilePath) = False Then
            cpConfig.strFilePath = System.Environment.GetFolderPath(Environment.SpecialFolder.Personal).ToString
        End If

    End Sub

    ''' <summary>
    ''' 初期処理
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub InitializeSequence()

        ' Called once the license passes; the menus are enabled and the link settings loaded
        ' before the port or socket is opened.
        tsmiFile.Enabled = True
        tsmiOption.Enabled = True
        tsmiHelp.Enabled = True
        tsmiAbout.Enabled = True
        tsmiWindow.Enabled = True

        LoadConfig()

        'RS232C / TCPIP コネクション作成処理
        Select Case cpConfig.intInterface
            ' If the port or socket fails to open, the sequence still goes on: DataSend then times
            ' out on ADDR, sets APP_OFFLINE and shows "(未接続)", and clicking that label calls
            ' Reconnect.
            Case IF_RS232C  'RS232C
                '############################################
                SerialPort_Initialize(cpConfig.strComName, cpConfig.intComRate, cpConfig.intComParity)
                '############################################

            Case IF_TCPIP   'TCPIP
                '############################################
                TcpClient_Initialize(cpConfig.strHostIp, cpConfig.intHostPort)
                '############################################

        End Select

        '############################################
        Call InitPsParam()
        ' The control window gets the InitPsParam defaults now and is initialised again with the
        ' device values when the SEQ:MODE? reply arrives.
        Call frmControl.frmControlInitialize(pspPS(intDevAddr))
        ' One unit until the STAT:MEAS:PAR? reply gives the real parallel count.
        Call frmMonitor.Para_Dev_Set(1)

        ' InitialSequence's first wait on respDevice is released only through DataSend and
        ' DataAnalyze, so DataSend has to be running for the handshake to finish.
        thCtrlMan.Priority = ThreadPriority.AboveNormal
        thCtrlMan.Name = "thCtrlMan"
        thCtrlMan.Start()

        thDataSend.Priority = ThreadPriority.Highest
        thDataSend.Name = "thDataSend"
        thDataSend.Start()

        thInitSeq.Name = "thInitSeq"
        thInitSeq.Start()

        thMeasFile.Name = "thMeasFile"
        thMeasFile.Start()

        ' The Timer drives the reply timeouts, so without it an unanswered command would leave
        ' DataSend waiting for ever.
        Timer.Enabled = True
        '############################################

        tmManage.lngMeas = 0
        ' With tmManage.lngMeas at 0 just above, polling waits until DataAnalyze starts it;
        ' blnInitDone False makes the next logging tick start a new file set.
        mfLogData.blnInitDone = False

        pmPrgManage.pcProgramCtrl = ProgramCtrlNum.CTRL_NONE
        seStopEvent.blnStopEvent_Ena = False
        seStopEvent.blnVoltLower_Ena = False
        seStopEvent.blnVoltUpper_Ena = False
        seStopEvent.blnVoltLower_Act = False
        ' A new Stopwatch per session; Timer_Tick restarts it on each output ON edge and
        ' MonitorRenewal passes it to the monitor.
        seStopEvent.swElapsedTime = New Stopwatch()

        frmMonitor.MdiParent = Me
        frmMonitor.Show()

        frmControl.MdiParent = Me
        frmControl.Show()

        ' The program view and the real-time viewer reopen according to their saved check states.
        chkProgview.Checked = My.Settings.chkProgWindow
        If chkProgview.Checked Then
            frmControl.intProgEnd = -1
            frmProgView.MdiParent = Me
            frmProgView.Show()
        End If

        chkRealview.Checked = My.Settings.chkRealWindow
        If chkRealview.Checked Then
            frmRealTimeViewer.MdiParent = Me
            frmRealTimeViewer.Show()
        End If

    End Sub

    ''' <summary>
    ''' Shows only the text after the last backslash, so "C:\data\p.csv" gives the prefix followed
    ''' by "p.csv". A path with no backslash, or one only at index 0, shows "( )"; tsmiNew passes "
    ''' \(新規作成)", whose backslash at index 1 leaves "(新規作成)".
    ''' </summary>
    Private Sub FormRename(ByVal str As String)
        Dim intFind As Integer = str.LastIndexOf("\")
        If 0 < intFind Then
            Me.Text = APP_NAME & str.Remove(0, intFind + 1)
        Else
            Me.Text = APP_NAME & "( )"
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the range part of the status label. Everything from the space before the first "/"
    ''' on is cut, so the connection name set by DataAnalyze stays and the ranges are replaced
    ''' rather than appended again; with an 80 V rating and 2 voltage digits the voltage part reads
    ''' " / 0.00～84.00V".
    ''' </summary>
    Public Sub ToolStripStatusLabel1_change()
        If intAppStat <> AppStateNum.APP_OFFLINE Then
            If ToolStripStatusLabel1.Text.Contains("/") Then
                ToolStripStatusLabel1.Text = ToolStripStatusLabel1.Text.Substring(0, ToolStripStatusLabel1.Text.IndexOf("/") - 1)
            End If
            ToolStripStatusLabel1.Text = ToolStripStatusLabel1.Text & " / " & pspPS(intDevAddr).dblVolt_min.ToString("F" & (pspPS(intDevAddr).intVolt_Digit).ToString) _
                & "～" & pspPS(intDevAddr).dblVolt_MAX.ToString("F" & (pspPS(intDevAddr).intVolt_Digit).ToString) & "V"
            If SWLimit.blnSoftVoltLim Then
                ToolStripStatusLabel1.Text = ToolStripStatusLabel1.Text & "(" & SWLimit.dblSoftVoltmin.ToString("F3") _
                & "～" & SWLimit.dblSoftVoltMAX.ToString("F3") & "V), "
            Else
                ToolStripStatusLabel1.Text = ToolStripStatusLabel1.Text & ", "

            End If
            ToolStripStatusLabel1.Text = ToolStripStatusLabel1.Text & pspPS(intDevAddr).dblCurr_min.ToString("F" & (pspPS(intDevAddr).intCurr_Digit).ToString) _
                & "～" & pspPS(intDevAddr).dblCurr_MAX.ToString("F" & (pspPS(intDevAddr).intCurr_Digit).ToString) & "A"
            If SWLimit.blnSoftCurrLim Then
                ToolStripStatusLabel1.Text = ToolStripStatusLabel1.Text & "(" & SWLimit.dblSoftCurrmin.ToString("F3") _
                & "～" & SWLimit.dblSoftCurrMAX.ToString("F3") & "A)"
            End If
        End If
    End Sub

    Public Sub FWUpdata_Enabled_True()
    End Sub

    ''' <summary>
    ''' フォームクロージング時処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmMain_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        ' While a licensed start is still in APP_INIT, closing is refused.
        If intAppStat = AppStateNum.APP_INIT And cpConfig.strLicenseKey <> "" Then
            e.Cancel = True
        End If

        ' During a program run the only button is OK, so closing is always refused.
        If intAppStat = AppStateNum.APP_PROGRAM_RUN Then
            If DialogResult.OK = MessageBox.Show("現在、アプリケーションが『プログラム制御中』です。" & vbNewLine _
                & "『プログラム制御中』はアプリケーションを終了できません。", Me.GetType().Assembly.GetName().Name, _
                MessageBoxButtons.OK, MessageBoxIcon.Warning) Then
                e.Cancel = True
            End If
        Else
            ' An output left on needs confirmation, and Cancel keeps the application open; the
            ' settings below are saved whether or not the close then goes ahead.
            If pspPS(intDevAddr).intOutputOld = OUT_ON Then
                If DialogResult.OK <> MessageBox.Show("制御対象の電源装置が『OUT ON』中です。" & vbNewLine _
                    & "『OUT ON』継続で、アプリケーションを終了しますか？" & vbNewLine & vbNewLine _
                    & "[OK]    :『OUT ON』を継続し、アプリケーションを終了する。" & vbNewLine _
                    & "[ｷｬﾝｾﾙ]：アプリケーションの終了をキャンセルする。", Me.GetType().Assembly.GetName().Name, _
                    MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) Then
                    e.Cancel = True
                End If
            End If
            My.Settings("VoltStep") = dblVoltStep
            My.Settings("CurrStep") = dblCurrStep
            My.Settings("chkProgStop") = frmControl.chkProgStop.Checked
            My.Settings("chkGrobalOutp") = frmControl.CheckBox1.Checked
            My.Settings("chkProgWindow") = chkProgview.Checked
            My.Settings("chkRealWindow") = chkRealview.Checked
            ' Positions of minimized windows are not stored.
            If frmControl.WindowState <> FormWindowState.Minimized Then
                My.Settings("frmControlLocation") = frmControl.Location
            End If
            If frmMonitor.WindowState <> FormWindowState.Minimized Then
                My.Settings("frmMonitorLocation") = frmMonitor.Location
            End If
            My.Settings.Save()
        End If

    End Sub

    ''' <summary>
    ''' フォームクローズ処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmMain_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

        ' Setting APP_OFFLINE first is what ends the DataSend, ControlManager and MeasFile loops;
        ' errors from closing the link are ignored.
        If intAppStat <> AppStateNum.APP_OFFLINE Then
            intAppStat = AppStateNum.APP_OFFLINE
            Try
                Select Case cpConfig.intInterface
                    Case IF_RS232C
                        SerialPort.Close()
                    Case IF_TCPIP
                        sockClient.Close()
                End Select
            Catch ex As Exception

            End Try
        End If

        ' DataSend may be blocked on receiveDone, so it is released before its Join, and MeasFile
        ' is woken through fileReady to see the state. Threads that never started are skipped
        ' because Join throws on an unstarted thread, which is the case when the license check
        ' stopped startup.
        receiveDone.Set()
        If Not thDataSend.ThreadState = Threading.ThreadState.Unstarted Then thDataSend.Join()
        If Not thInitSeq.ThreadState = Threading.ThreadState.Unstarted Then thInitSeq.Join()
        fileReady.Set()
        If Not thMeasFile.ThreadState = Threading.ThreadState.Unstarted Then thMeasFile.Join()
        If Not thCtrlMan.ThreadState = Threading.ThreadState.Unstarted Then thCtrlMan.Join()

    End Sub

    ''' <summary>
    ''' 装置要素を初期化
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub InitPsParam()

        ' Resets address 1 to defaults: 3 digits everywhere, placeholder maxima of 9999.999, zero
        ' minima, one unit and no ΔR or slew support. blnAckOff is cleared so DataSend waits for
        ' replies again.
        intDevAddr = 1
        pspPS(intDevAddr).dblVolt = 0
        pspPS(intDevAddr).dblCurr = 0
        pspPS(intDevAddr).dblOvp = 0
        pspPS(intDevAddr).dblOcp = 0
        pspPS(intDevAddr).dblDeltaR = 0
        pspPS(intDevAddr).intOutput = OUT_OFF
        pspPS(intDevAddr).intOutputOld = OUT_OFF
        pspPS(intDevAddr).intOutMode = MODE_CV
        pspPS(intDevAddr).intVolt_Digit = 3
        pspPS(intDevAddr).intCurr_Digit = 3
        pspPS(intDevAddr).intOvp_Digit = 3
        pspPS(intDevAddr).intOcp_Digit = 3
        pspPS(intDevAddr).intDeltaR_Digit = 3
        pspPS(intDevAddr).dblVolt_MAX = 9999.999
        pspPS(intDevAddr).dblCurr_MAX = 9999.999
        pspPS(intDevAddr).dblOvp_MAX = 9999.999
        pspPS(intDevAddr).dblOcp_MAX = 9999.999
        pspPS(intDevAddr).dblDeltaR_MAX = 9999.999
        pspPS(intDevAddr).dblVoltSlew_MAX = 9999.999
        pspPS(intDevAddr).dblCurrSlew_MAX = 9999.999
        pspPS(intDevAddr).dblVolt_min = 0
        pspPS(intDevAddr).dblCurr_min = 0
        pspPS(intDevAddr).dblOvp_min = 0
        pspPS(intDevAddr).dblOcp_min = 0
        pspPS(intDevAddr).dblDeltaR_min = 0
        pspPS(intDevAddr).dblVoltSlew_min = 0
        pspPS(intDevAddr).dblCurrSlew_min = 0
        pspPS(intDevAddr).intPara = 1
        pspPS(intDevAddr).strName = "NON"
        pspPS(intDevAddr).blnDeltaR_Ena = False
        pspPS(intDevAddr).blnSlew_Ena = False
        blnAckOff = False

    End Sub

    ''' <summary>
    ''' 引数の装置要素構造体を、内部の装置要素構造体にコピー
    ''' </summary>
    ''' <param name="obj"></param>
    ''' <remarks></remarks>
    Public Sub SetPsParam(ByVal obj As PowerSupplyProperty)
        ' Structure assignment copies every field, so later changes to the caller's copy do not
        ' reach pspPS; GetPsParam hands out a copy the same way.
        pspPS(intDevAddr) = obj
    End Sub

    ''' <summary>
    ''' 引数の装置要素構造体に、内部の装置要素構造体をコピーする
    ''' </summary>
    ''' <param name="obj"></param>
    ''' <remarks></remarks>
    Public Sub GetPsParam(ByRef obj As PowerSupplyProperty)
        obj = pspPS(intDevAddr)
    End Sub

    ''' <summary>
    ''' コンフィグパラメーターをセット
    ''' </summary>
    ''' <param name="obj"></param>
    ''' <remarks></remarks>
    Public Sub SetConfig(ByVal obj As ConfigParam)
        ' Replaces the whole configuration, including the license fields; it does not reopen the
        ' link.
        cpConfig = obj
    End Sub

    ''' <summary>
    ''' コンフィグパラメーターを取得
    ''' </summary>
    ''' <param name="obj"></param>
    ''' <remarks></remarks>
    Public Sub GetConfig(ByRef obj As ConfigParam)
        obj = cpConfig
    End Sub

    ''' <summary>
    ''' 終了イベントパラメーターをセット
    ''' </summary>
    ''' <param name="obj"></param>
    ''' <remarks></remarks>
    Public Sub SetStopEvent(ByVal obj As StopEvent)
        ' Copies only the limits and their enables; blnStopEvent_Ena, dtStartTime, swElapsedTime
        ' and blnVoltLower_Act stay under the control of Timer_Tick and CheckStopEvent.
        seStopEvent.blnVoltUpper_Ena = obj.blnVoltUpper_Ena
        seStopEvent.dblVoltUpper = obj.dblVoltUpper
        seStopEvent.blnVoltLower_Ena = obj.blnVoltLower_Ena
        seStopEvent.dblVoltLower = obj.dblVoltLower
        seStopEvent.blnCurrUpper_Ena = obj.blnCurrUpper_Ena
        seStopEvent.dblCurrUpper = obj.dblCurrUpper
        seStopEvent.blnElapsedTime_Ena = obj.blnElapsedTime_Ena
        seStopEvent.tsElapsedTime = obj.tsElapsedTime
        seStopEvent.lngElapsedTime = obj.lngElapsedTime

    End Sub

    ''' <summary>
    ''' 停止イベントパラメーターを呼出し元に返却
    ''' </summary>
    ''' <param name="obj"></param>
    ''' <remarks></remarks>
    Public Sub GetStopEvent(ByRef obj As StopEvent)
        obj = seStopEvent
    End Sub

    ''' <summary>
    ''' モニター用画面更新
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub MonitorRenewal()
        ' DataAnalyze calls this after every measurement reply, so the monitor is redrawn once per
        ' query.
        frmMonitor.MonitorRenewal(intAppStat, pspPS(intDevAddr), pmPrgManage, seStopEvent.swElapsedTime)
    End Sub

    ''' <summary>
    ''' アプリケーションのプログラム制御の状態を呼出し元に返却
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetAppStat() As AppStateNum
        Return intAppStat
    End Function
#End Region

#Region "通信関係"
    ''' <summary>
    ''' SERIALポート　初期化処理
    ''' </summary>
    ''' <param name="portname"></param>
    ''' <param name="rate"></param>
    ''' <param name="pari"></param>
    ''' <remarks></remarks>
    Private Sub SerialPort_Initialize(ByVal portname As String, ByVal rate As Integer, ByVal pari As Integer)

        ' Fixed framing of 8 data bits, one stop bit, no handshake and RTS raised; only port, rate
        ' and parity come from the configuration.
        SerialPort.PortName = portname
        SerialPort.BaudRate = rate
        SerialPort.Parity = pari
        SerialPort.DataBits = 8
        SerialPort.StopBits = IO.Ports.StopBits.One
        SerialPort.Handshake = IO.Ports.Handshake.None
        SerialPort.RtsEnable = True
        SerialPort.ReadBufferSize = 1024

        Try
            ' If Open fails the port stays closed; DataSend then skips the write but still waits,
            ' so the ADDR retries time out.
            SerialPort.Open()
            ToolStripStatusLabel1.Text = "(接続処理...)"
        Catch ex As Exception

            MessageBox.Show(ex.Message & " " & portname & "のオープンに失敗しました", Me.GetType().Assembly.GetName().Name, _
            MessageBoxButtons.OK, MessageBoxIcon.Error)
            ToolStripStatusLabel1.Text = "(未接続)"
        End Try

    End Sub

    ''' <summary>
    ''' SERIALポートのデータ受信処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub SerialPort_DataReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) _
    Handles SerialPort.DataReceived
        ' SerialPort raises this event on a worker thread, so the assembled reply is passed to the
        ' UI thread with BeginInvoke, which returns without waiting for DataAnalyze.
        Try

            Dim daad As DataAnalyzeDelegate = AddressOf DataAnalyze
            ' ReadExisting returns whatever is buffered, which can be part of a reply or more than
            ' one; sbRcvData joins the pieces.
            Dim strData As String = sbRcvData.SetData(SerialPort.ReadExisting())

            If strData <> vbNullChar Then
                Me.BeginInvoke(daad, New Object() {strData})
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message & " SerialPort_DataReceived", Me.GetType().Assembly.GetName().Name, _
            MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' TCPIPポート　初期化処理
    ''' </summary>
    ''' <param name="host"></param>
    ''' <param name="port"></param>
    ''' <remarks></remarks>
    Private Sub TcpClient_Initialize(ByVal host As String, ByVal port As Integer)
        Try
            ' IPAddress.Parse accepts only a literal address, not a host name, and the socket is
            ' IPv4; a failure here is shown in a message. The connect finishes in ConnectCallback.
            epHost = New IPEndPoint(IPAddress.Parse(host), port)
            sockClient = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
            sockClient.BeginConnect(epHost, New AsyncCallback(AddressOf ConnectCallback), sockClient)
            ToolStripStatusLabel1.Text = "(接続処理...)"
        Catch ex As Exception
            MessageBox.Show(ex.Message & " TcpClient_Initialize", Me.GetType().Assembly.GetName().Name, _
            MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' TCPIP接続コールバック処理
    ''' </summary>
    ''' <param name="ar"></param>
    ''' <remarks></remarks>
    Private Sub ConnectCallback(ByVal ar As IAsyncResult)

        ' Starts the receive loop only on success; after a failed connect nothing is received and
        ' DataSend's waits run into their timeouts.
        If sockClient.Connected Then
            sockClient.BeginReceive(soClientRcv.bytBuff, 0, StateObject.buffsize, SocketFlags.None, New AsyncCallback(AddressOf ReceiveCallback), sockClient)
        End If
    End Sub

    ''' <summary>
    ''' TCPIP受信完了コールバック処理
    ''' </summary>
    ''' <param name="ar"></param>
    ''' <remarks></remarks>
    Private Sub ReceiveCallback(ByVal ar As IAsyncResult)
        Try
            ' EndReceive returns 0 when the peer closes the connection, which closes the socket
            ' here and ends the loop; after a close, EndReceive throws and the empty Catch ends
            ' the loop quietly.
            Dim intRecByte As Integer = CType(ar.AsyncState, Socket).EndReceive(ar)
            Dim daad As DataAnalyzeDelegate = AddressOf DataAnalyze

            If 0 < intRecByte Then
                Dim strData As String = sbRcvData.SetData(Encoding.ASCII.GetString(soClientRcv.bytBuff, 0, intRecByte))

                soClientRcv.sb.Length = 0
                ' The next receive is started before dispatching so data arriving while the UI
                ' thread parses is still picked up.
                Me.sockClient.BeginReceive(soClientRcv.bytBuff, 0, StateObject.buffsize, SocketFlags.None, New AsyncCallback(AddressOf ReceiveCallback), Me.sockClient)

                If strData <> vbNullChar Then
                    Me.BeginInvoke(daad, New Object() {strData})
                End If
            Else
                sockClient.Close()
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' 受信データ解析処理
    ''' </summary>
    ''' <param name="str"></param>
    ''' <remarks>UIスレッドで、DataSendが最後に送信した指令の状態(ssnStat)に従って応答を読む</remarks>
    Private Sub DataAnalyze(ByVal str As String)
        ' The reply belongs to ssnStat because DataSend writes the next command only after
        ' receiveDone is set; while blnAckOff is True there is no such wait.
        Dim dblValue As Double
        Dim lngValue As Long
        Dim strData() As String

        Select Case ssnStat
            ' The ADDR reply shows the connection name in the status label and releases
            ' InitialSequence.
            Case SendStateNum.WAIT_ACK_ADDR
                Select Case cpConfig.intInterface
                    Case IF_RS232C
                        ToolStripStatusLabel1.Text = cpConfig.strComName
                    Case IF_TCPIP
                        ToolStripStatusLabel1.Text = cpConfig.strHostIp & ":" & cpConfig.intHostPort.ToString
                End Select
                respDevice.Set()
            ' From here on DataSend writes commands without waiting, until an ACK_ON command
            ' clears the flag.
            Case SendStateNum.ACK_OFF
                blnAckOff = True
            Case SendStateNum.REQ_IDN
                pspPS(intDevAddr).strName = str
            ' "a,b,3" gives a parallel count of 3. GetTypeParam runs here and reads strName, so
            ' *IDN? has to be queued before STAT:MEAS:PAR?; pspPS(intDevAddr) is passed ByRef, so
            ' its changes land in the array.
            Case SendStateNum.REQ_PARA
                strData = str.Split(","c)
                If Long.TryParse(strData(strData.Length - 1), lngValue) Then pspPS(intDevAddr).intPara = CInt(lngValue)
                GetTypeParam(pspPS(intDevAddr))
            Case SendStateNum.REQ_VOLT
                If Double.TryParse(str, dblValue) Then pspPS(intDevAddr).dblVolt = dblValue
            Case SendStateNum.REQ_CURR
                If Double.TryParse(str, dblValue) Then pspPS(intDevAddr).dblCurr = dblValue
            Case SendStateNum.REQ_OVP
                If Double.TryParse(str, dblValue) Then pspPS(intDevAddr).dblOvp = dblValue
            Case SendStateNum.REQ_OCP
                If Double.TryParse(str, dblValue) Then pspPS(intDevAddr).dblOcp = dblValue
            ' A numeric RES? reply also marks the ΔR feature as present.
            Case SendStateNum.REQ_DELTA_R
                If Double.TryParse(str, dblValue) Then
                    pspPS(intDevAddr).dblDeltaR = dblValue
                    pspPS(intDevAddr).blnDeltaR_Ena = True
                End If
            Case SendStateNum.REQ_OUT
                If Long.TryParse(str, lngValue) Then pspPS(intDevAddr).intOutput = CInt(lngValue)
            ' A numeric OUTP:MODE? reply also marks slew-rate control as present.
            Case SendStateNum.REQ_MODE
                If Long.TryParse(str, lngValue) Then
                    pspPS(intDevAddr).intOutMode = CInt(lngValue)
                    pspPS(intDevAddr).blnSlew_Ena = True
                End If
            Case SendStateNum.REQ_SEQ_MODE
                ' 初期処理の最後の応答。コントロール画面に装置の設定値とリミットを渡し、計測を開始する
                If Long.TryParse(str, lngValue) Then blnSeqMode = (lngValue <> 0)
                frmControl.frmControlInitialize(pspPS(intDevAddr))
                tmManage.lngMeas = TIM_MEAS
            ' A reply that does not parse keeps the previous value, but the monitor is refreshed
            ' anyway.
            Case SendStateNum.REQ_MEAS_VOLT
                If Double.TryParse(str, dblValue) Then pspPS(intDevAddr).dblMeasVolt = dblValue
                MonitorRenewal()
            Case SendStateNum.REQ_MEAS_CURR
                If Double.TryParse(str, dblValue) Then pspPS(intDevAddr).dblMeasCurr = dblValue
                MonitorRenewal()
            Case SendStateNum.REQ_MEAS_POW
                If Double.TryParse(str, dblValue) Then pspPS(intDevAddr).dblMeasPow = dblValue
                MonitorRenewal()
            Case SendStateNum.REQ_MEAS_STAT
                If Long.TryParse(str, lngValue) Then
                    pspPS(intDevAddr).lngStatus = lngValue
                    ' 計測ファイルの装置ステータス欄（STAT_CV_STS～の16進値加算）
                    sbPsStatus.Clear()
                    ' Status 2, the CC bit alone, is written as "00002".
                    sbPsStatus.Append(lngValue.ToString("X5"))
                End If
                MonitorRenewal()
            Case SendStateNum.REQ_SEQ_STAT
                If Long.TryParse(str, lngValue) Then blnSeqRun = (lngValue <> 0)
            Case SendStateNum.REQ_SEQ_RESET
                ' Stores the output state, copies the current OVP and OCP into the control
                ' window's copy and lets it reset its CV/CC display.
                If Long.TryParse(str, lngValue) Then pspPS(intDevAddr).intOutput = CInt(lngValue)
                frmControl.pspCtrl.dblOvp = pspPS(intDevAddr).dblOvp
                frmControl.pspCtrl.dblOcp = pspPS(intDevAddr).dblOcp
                frmControl.ResetCVCC()
            Case SendStateNum.REQ_FREE
                ' frmFreeCmd.ReceiveData is queued again on the UI thread rather than called
                ' directly.
                Dim fcd As FreeCmdDelegate = AddressOf frmFreeCmd.ReceiveData
                Me.BeginInvoke(fcd, New Object() {str})
            ' SYST_FAN from InitialSequence falls in this range, so its reply is passed on only
            ' when frmFunction is open.
            Case SendStateNum.FW_VER To SendStateNum.ALM_CONT_PL
                If frmFunction.Visible Then frmFunction.FunctionData(ssnStat, str)
        End Select

        ' DataSendの応答待ちを終了する（応答があったのでタイムアウトではない）
        tmManage.lngTmo = 0
        blnRcvTimeOut = False
        ' Every reply that reaches here ends DataSend's wait, including those whose state has no
        ' case above.
        receiveDone.Set()
    End Sub

    ''' <summary>
    ''' TCPIP送信完了コールバック処理
    ''' </summary>
    ''' <param name="ar"></param>
    ''' <remarks></remarks>
    Private Sub SendCallback(ByVal ar As IAsyncResult)
        Try
        Catch ex As Exception
            MessageBox.Show(ex.Message & " SendCallback", Me.GetType().Assembly.GetName().Name, _
            MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' 送信キューイング処理
    ''' </summary>
    ''' <param name="data"></param>
    ''' <param name="id"></param>
    ''' <remarks></remarks>
    Public Sub EnqueSend(ByVal data As String, ByVal id As SendStateNum)
        ' Can be called from any thread; ConcurrentQueue takes concurrent enqueues, and DataSend
        ' writes the commands in queue order.
        Dim req As SendReq
        req.Cmd = data
        req.State = id
        qSend.Enqueue(req)
    End Sub

    ''' <summary>
    ''' 計測ファイル保存処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub MeasFile()
        ' Writes one CSV row per fileReady signal until the state is APP_OFFLINE. The row count
        ' decides when to write a header and when to start a new file, and each file is writable
        ' only while a row is appended and read-only again afterwards.
        Dim strCsvHead As String
        Dim strCsvField As String = ","
        Dim strEvent As StringBuilder

        Dim strFileName As StringBuilder
        Dim strTempPath As StringBuilder
        Dim strCsvData As StringBuilder
        Dim intFileAttr As FileAttributes
        Dim swFileOut As StreamWriter = Nothing
        Dim blnFileHeadOut As Boolean = True
        Dim tsElapsed As TimeSpan

        ' Header columns: time, elapsed time, address, measured voltage, current, power, CV/CC and
        ' status.
        strCsvHead = "時刻,経過時間,アドレス,計測電圧,計測電流,計測電力,CVCC,状態,"
        strFileName = New StringBuilder(1024)
        strCsvData = New StringBuilder(1024)
        strEvent = New StringBuilder(32)
        strTempPath = strfilepath

        Try
            Do
                Try
                    ' Reset before WaitOne drops a signal that arrived while the previous row was
                    ' being written.
                    fileReady.Reset()
                    fileReady.WaitOne()
                    If intAppStat = AppStateNum.APP_OFFLINE Then Exit Sub
                    ' Nothing is written during APP_INIT.
                    If intAppStat <> AppStateNum.APP_INIT Then

                        If mfLogData.lngCount = 0 Then
                            blnFileHeadOut = True
                        End If

                        ' Count 64999 becomes 65000 and stays in the file; the next row finds
                        ' 65000, starts a new file with count 1 and the next index, so each file
                        ' holds 65000 rows.
                        If mfLogData.lngCount < MEAS_COUNT_MAX Then
                            mfLogData.lngCount = mfLogData.lngCount + 1
                        Else
                            blnFileHeadOut = True
                            mfLogData.lngCount = 1
                            ' At index 9999 the index restarts at 1 with a new start time, so the
                            ' new names differ from the earlier ones.
                            If mfLogData.intFileIndex < PRG_LOOP_MAX Then
                                mfLogData.intFileIndex = mfLogData.intFileIndex + 1
                            Else
                                mfLogData.intFileIndex = 1
                                mfLogData.dtStartDate = DateTime.Now    'ログ記録開始時刻更新
                            End If
                        End If

                        If blnFileHeadOut Then
                            ' The finished file's read-only flag is cleared before the path moves
                            ' on.
                            If IO.File.Exists(strTempPath.ToString) Then
                                intFileAttr = IO.File.GetAttributes(strTempPath.ToString)
                                intFileAttr = intFileAttr And (Not FileAttributes.ReadOnly)
                                File.SetAttributes(strTempPath.ToString, intFileAttr)
                            End If

                            strFileName.Clear()
                            ' The name is the start time as yyyyMMdd_HHmmss followed by a
                            ' four-digit index, so index 12 ends in "_0012.csv".
                            strFileName.Append(mfLogData.dtStartDate.ToString("yyyyMMdd_HHmmss_"))
                            strFileName.Append(mfLogData.intFileIndex.ToString("0000"))
                            strFileName.Append(".csv")
                            strTempPath.Clear()
                            strTempPath.Append(cpConfig.strFilePath)
                            strTempPath.Append("\")
                            strTempPath.Append(strFileName.ToString)
                            strfilepath = strTempPath

                        End If

                        strEvent.Clear()
                        ' Both bits give "CVCC" and neither gives "--".
                        If 0 < (mfLogData.lngStatus And STAT_CV_STS) Then
                            strEvent.Append("CV")
                        End If
                        If 0 < (mfLogData.lngStatus And STAT_CC_STS) Then
                            strEvent.Append("CC")
                        End If
                        If strEvent.Length = 0 Then
                            strEvent.Append("--")
                        End If

                        '----------------

                        tsElapsed = mfLogData.dtSamplingDate.Subtract(mfLogData.dtStartDate)
                        strCsvData.Clear()
                        strCsvData.Append(mfLogData.dtSamplingDate.ToString("yyyy/MM/dd HH:mm:ss"))     '年月日時分秒
                        strCsvData.Append(strCsvField)
                        ' Hours include whole days, so 1 day 2 h 3 min 4 s is written as 26:03:04.
                        strCsvData.Append((tsElapsed.Hours + 24 * tsElapsed.Days).ToString)     '時間
                        strCsvData.Append(":")
                        strCsvData.Append(tsElapsed.Minutes.ToString("00"))
                        strCsvData.Append(":")
                        strCsvData.Append(tsElapsed.Seconds.ToString("00"))
                        strCsvData.Append(strCsvField)
                        strCsvData.Append(intDevAddr)       'アドレス
                        strCsvData.Append(strCsvField)
                        strCsvData.Append(mfLogData.dblMeasVolt.ToString("F" & (pspPS(intDevAddr).intVolt_Digit).ToString)) '計測電圧
                        strCsvData.Append(strCsvField)
                        strCsvData.Append(mfLogData.dblMeasCurr.ToString("F" & (pspPS(intDevAddr).intCurr_Digit).ToString)) '計測電流
                        strCsvData.Append(strCsvField)
                        ' Power is formatted with the voltage digit count.
                        strCsvData.Append(mfLogData.dblMeasPow.ToString("F" & (pspPS(intDevAddr).intVolt_Digit).ToString)) '計測電力
                        strCsvData.Append(strCsvField)
                        strCsvData.Append(strEvent.ToString)    'イベント情報
                        strCsvData.Append(strCsvField)
                        ' The status text comes from the latest STAT:MEAS:COND? reply, while the
                        ' CV/CC column uses the snapshot taken by Timer_Tick.
                        strCsvData.Append(sbPsStatus.ToString)  '装置ステータス

                        '----------------
                        If IO.File.Exists(strTempPath.ToString) Then
                            intFileAttr = IO.File.GetAttributes(strTempPath.ToString)
                            intFileAttr = intFileAttr And (Not FileAttributes.ReadOnly)
                            File.SetAttributes(strTempPath.ToString, intFileAttr)
                        End If

                        ' Opened in append mode, so a row is added to an existing file and the
                        ' file is created on its first row.
                        swFileOut = New StreamWriter(strTempPath.ToString, True, System.Text.Encoding.UTF8)

                        If blnFileHeadOut Then
                            swFileOut.WriteLine(strCsvHead)     'ヘッダライン
                        End If
                        swFileOut.WriteLine(strCsvData.ToString)
                        swFileOut.Close()
                        swFileOut.Dispose()
                        ' The file is set read-only between rows.
                        intFileAttr = intFileAttr Or FileAttributes.ReadOnly

                        File.SetAttributes(strTempPath.ToString, intFileAttr)
                        blnFileHeadOut = False
                    End If

                Catch ex As ThreadAbortException
                    ' An abort is not a write error. It is raised again at the end of this Catch.
                Catch ex As Exception
                    ' A row that cannot be written is reported in the monitor window, and the writer
                    ' is closed even when its flush fails, so the file is not left open and locked.
                    Me.BeginInvoke(New MethodInvoker(Sub() frmMonitor.AddLog("計測ファイル保存エラー " & ex.Message, Color.Red)))
                    Try
                        If Not swFileOut Is Nothing Then swFileOut.Close()
                    Catch
                    End Try
                End Try
            Loop
        Finally
            ' On exit, including a thread abort, the last file is left writable.
            If IO.File.Exists(strTempPath.ToString) Then
                intFileAttr = IO.File.GetAttributes(strTempPath.ToString)
                intFileAttr = intFileAttr And (Not FileAttributes.ReadOnly)
                File.SetAttributes(strTempPath.ToString, intFileAttr)
            End If
            If Not swFileOut Is Nothing Then
                swFileOut.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' プログラム制御データを保存する
    ''' </summary>
    ''' <param name="filename"></param>
    ''' <remarks></remarks>
    Private Sub SaveEditFile(ByVal filename As String)

        ' Writes a tab-separated file despite the .csv name: a marker line with "VER1" after a
        ' tab, eight lines taken from the control window's text boxes and mode index, then 100
        ' grid rows of four tab-separated cells. OpenEditFile reads the same lines in the same
        ' order, so the two must change together.
        Dim intRow As Integer
        Dim strCsvField As String = vbTab
        Dim strCsvData As StringBuilder
        Dim swFileOut As StreamWriter = Nothing

        strCsvData = New StringBuilder(1024)
        Try
            If IO.File.Exists(filename) Then
                ' Deleting first means append mode starts from an empty file.
                File.Delete(filename)
            End If
            swFileOut = New StreamWriter(filename, True, System.Text.Encoding.UTF8)
            strCsvData.Clear()
            strCsvData.Append("プログラム制御データファイル")
            strCsvData.Append(strCsvField)
            strCsvData.Append("VER1")
            swFileOut.WriteLine(strCsvData.ToString)

            swFileOut.WriteLine(frmControl.txtOvp.Text)
            swFileOut.WriteLine(frmControl.txtOcp.Text)
            swFileOut.WriteLine(frmControl.txtPrgLoop.Text)
            swFileOut.WriteLine(frmControl.cmbPrgMode.SelectedIndex.ToString)
            swFileOut.WriteLine(frmControl.txtElapsedTime.Text)
            swFileOut.WriteLine(frmControl.txtVoltUp.Text)
            swFileOut.WriteLine(frmControl.txtVoltLo.Text)
            swFileOut.WriteLine(frmControl.txtCurrUp.Text)

            intRow = 0

            Do
                strCsvData.Clear()
                ' An empty cell appends nothing, giving an empty field.
                strCsvData.Append(frmControl.DataGridView1(0, intRow).Value)
                strCsvData.Append(strCsvField)
                strCsvData.Append(frmControl.DataGridView1(1, intRow).Value)
                strCsvData.Append(strCsvField)
                strCsvData.Append(frmControl.DataGridView1(2, intRow).Value)
                strCsvData.Append(strCsvField)
                strCsvData.Append(frmControl.DataGridView1(3, intRow).Value)
                swFileOut.WriteLine(strCsvData.ToString)
                intRow += 1
            Loop Until intRow > PRG_ROW_MAX

        Catch ex As Exception
            MessageBox.Show(ex.Message & " SaveEditFile:Exception", Me.GetType().Assembly.GetName().Name, _
            MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not swFileOut Is Nothing Then
                swFileOut.Close()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' プログラム制御データを開く
    ''' </summary>
    ''' <param name="filename"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function OpenEditFile(ByVal filename As String) As Boolean

        ' Fills the control window from a file written by SaveEditFile. It returns False only when
        ' the first line lacks "VER1"; a shorter file, or one that throws, still returns True
        ' after the window has been filled as far as the file goes.
        Dim intRow As Integer
        Dim intFind As Integer
        Dim intLastFind As Integer
        Dim strCsvField As String = vbTab
        Dim strCsvData As StringBuilder
        Dim strOneLine As StringBuilder
        Dim srFileIn As StreamReader = Nothing

        strOneLine = New StringBuilder(1024)
        strCsvData = New StringBuilder(1024)
        intLastFind = 0
        intFind = 0
        frmControl.blnCheckCell = False

        Try
            srFileIn = New StreamReader(filename, System.Text.Encoding.UTF8)
            If srFileIn.Peek() >= 0 Then
                strOneLine.Clear()
                strOneLine.Append(srFileIn.ReadLine)
                ' The marker has to be found after position 0, as SaveEditFile writes a title and
                ' a tab before it.
                If 0 < strOneLine.ToString.IndexOf("VER1") Then    'Root Line
                Else
                    OpenEditFile = False
                    frmControl.blnCheckCell = True
                    Exit Function
                End If
            Else
                GoTo EXITPOINT
            End If

            If srFileIn.Peek() >= 0 Then
                strOneLine.Clear()
                strOneLine.Append(srFileIn.ReadLine)
                frmControl.txtOvp.Text = strOneLine.ToString  'Ovp
            Else
                GoTo EXITPOINT
            End If

            If srFileIn.Peek() >= 0 Then
                strOneLine.Clear()
                strOneLine.Append(srFileIn.ReadLine)
                frmControl.txtOcp.Text = strOneLine.ToString  'Ocp
            Else
                GoTo EXITPOINT
            End If

            If srFileIn.Peek() >= 0 Then
                strOneLine.Clear()
                strOneLine.Append(srFileIn.ReadLine)
                frmControl.txtPrgLoop.Text = strOneLine.ToString  'LOOP
            Else
                GoTo EXITPOINT
            End If

            If srFileIn.Peek() >= 0 Then
                strOneLine.Clear()
                strOneLine.Append(srFileIn.ReadLine)
                ' A mode line that is not a number throws, which shows the error and still returns
                ' True.
                frmControl.cmbPrgMode.SelectedIndex = CInt(strOneLine.ToString)  'Mode(0=CV 1=CC)
            Else
                GoTo EXITPOINT
            End If

            If srFileIn.Peek() >= 0 Then
                strOneLine.Clear()
                strOneLine.Append(srFileIn.ReadLine)
                frmControl.txtElapsedTime.Text = strOneLine.ToString  'Limit time
            Else
                GoTo EXITPOINT
            End If

            If srFileIn.Peek() >= 0 Then
                strOneLine.Clear()
                strOneLine.Append(srFileIn.ReadLine)
                frmControl.txtVoltUp.Text = strOneLine.ToString  'Volt up
            Else
                GoTo EXITPOINT
            End If

            If srFileIn.Peek() >= 0 Then
                strOneLine.Clear()
                strOneLine.Append(srFileIn.ReadLine)
                frmControl.txtVoltLo.Text = strOneLine.ToString  'Volt down
            Else
                GoTo EXITPOINT
            End If

            If srFileIn.Peek() >= 0 Then
                strOneLine.Clear()
                strOneLine.Append(srFileIn.ReadLine)
                frmControl.txtCurrUp.Text = strOneLine.ToString  'Curr up
            Else
                GoTo EXITPOINT
            End If

            intRow = 0
            Do
                If srFileIn.Peek() >= 0 Then
                    strOneLine.Clear()
                    strOneLine.Append(srFileIn.ReadLine)

                    intLastFind = 0
                    ' A row "1.00<tab>2.00<tab>0.5<tab>ステップ" fills column 0 with "1.00", the tabs
                    ' at 9 and 13 then give "2.00" and "0.5", and the rest of the line becomes
                    ' column 3. A row that begins with a tab leaves column 0 unchanged.
                    intFind = strOneLine.ToString.IndexOf(strCsvField)
                    If 0 < intFind Then
                        frmControl.DataGridView1(0, intRow).Value = strOneLine.ToString.Substring(intLastFind, intFind - intLastFind)
                        ' intCol and intRow tell CellDataCheck which cell was just written.
                        frmControl.intCol = 0
                        frmControl.intRow = intRow
                        frmControl.CellDataCheck()
                    End If

                    intLastFind = intFind + 1
                    intFind = strOneLine.ToString.IndexOfAny(strCsvField.ToCharArray, intLastFind)
                    If 0 < intFind Then
                        frmControl.DataGridView1(1, intRow).Value = strOneLine.ToString.Substring(intLastFind, intFind - intLastFind)
                        frmControl.intCol = 1
                        frmControl.intRow = intRow
                        frmControl.CellDataCheck()
                    End If

                    intLastFind = intFind + 1
                    intFind = strOneLine.ToString.IndexOfAny(strCsvField.ToCharArray, intLastFind)
                    If 0 < intFind Then
                        frmControl.DataGridView1(2, intRow).Value = strOneLine.ToString.Substring(intLastFind, intFind - intLastFind)
                        frmControl.intCol = 2
                        frmControl.intRow = intRow
                        frmControl.CellDataCheck()
                    End If

                    intLastFind = intFind + 1
                    ' The fourth cell is matched by the label it contains; anything other than the
                    ' three labels becomes empty.
                    intFind = strOneLine.ToString.Length
                    If 0 < intFind Then
                        strCsvData.Clear()
                        strCsvData.Append(strOneLine.ToString.Substring(intLastFind, intFind - intLastFind))
                        If 0 <= strCsvData.ToString.IndexOf("ステップ") Then
                            frmControl.DataGridView1(3, intRow).Value = "ステップ"
                        ElseIf 0 <= strCsvData.ToString.IndexOf("スイープ") Then
                            frmControl.DataGridView1(3, intRow).Value = "スイープ"
                        ElseIf 0 <= strCsvData.ToString.IndexOf("OUT OFF") Then
                            frmControl.DataGridView1(3, intRow).Value = "OUT OFF"
                        Else
                            frmControl.DataGridView1(3, intRow).Value = ""
                        End If
                    End If

                Else
                    ' When the file ends early, the remaining grid rows keep their earlier
                    ' contents.
                    GoTo EXITPOINT
                End If
                intRow += 1
            Loop Until intRow > PRG_ROW_MAX
EXITPOINT:
        Catch ex As Exception
            MessageBox.Show(ex.Message & " OpenEditFile:Exception", Me.GetType().Assembly.GetName().Name, _
            MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not srFileIn Is Nothing Then
                srFileIn.Close()
            End If
        End Try

        ' Runs for every outcome that reaches EXITPOINT or the Catch.
        Call frmControl.TextBoxDataCheck()
        frmControl.blnCheckCell = True
        Return True

    End Function

    ''' <summary>
    ''' 接続装置の型式から装置要素を設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GetTypeParam(ByRef psp As PowerSupplyProperty)

        ' Sets digits and OVP/OCP minima per model and derives the limits from the rated voltage
        ' and current. For a model rated 80 V and 40 A with one unit: slew maxima 160 V/s and 80
        ' A/s, setting maxima 84 V and 42 A, protection maxima 88 V and 44 A, and a ΔR maximum of
        ' 80 / 40 = 2.
        Dim dblDeltaDigit As Double = 0
        Dim dblDevVoltMax As Double = 0
        Dim dblDevCurrMax As Double = 0

        Dim intFirstIndex As Integer = 0
        Dim intsecondIndex As Integer = 0
        Dim blnVolt As Boolean

        blnVolt = False

        ' Only identity strings of a model listed below are accepted. Any other string takes the
        ' Else branch further down, which takes the link offline.
        If psp.strName.Contains("TORTENO,ZX") Then

            ' The model checks are separate Ifs, not ElseIf, so a name matching two patterns would
            ' take the later block.
            If psp.strName.Contains("TORTENO,ZX400L") OrElse psp.strName.Contains("TORTENO,ZX-S-400L") Then
                ' Rated voltage and current of one unit; the parallel count is applied further
                ' down.
                dblDevVoltMax = 80
                dblDevCurrMax = 40
                psp.intVolt_Digit = 2
                psp.intCurr_Digit = 2
                psp.intOvp_Digit = 1
                psp.intOcp_Digit = 1
                psp.dblOvp_min = 1
                psp.dblOcp_min = 0.5
                blnVolt = True

            End If

            If psp.strName.Contains("TORTENO,ZX800L") OrElse psp.strName.Contains("TORTENO,ZX-S-800L") Then
                dblDevVoltMax = 80
                dblDevCurrMax = 80
                psp.intVolt_Digit = 2
                psp.intCurr_Digit = 2
                psp.intOvp_Digit = 1
                psp.intOcp_Digit = 1
                psp.dblOvp_min = 1
                psp.dblOcp_min = 1
                blnVolt = True
            End If

            If psp.strName.Contains("TORTENO,ZX1600L") OrElse psp.strName.Contains("TORTENO,ZX-S-1600L") Then
                dblDevVoltMax = 80
                dblDevCurrMax = 160
                psp.intVolt_Digit = 2
                psp.intCurr_Digit = 1
                psp.intOvp_Digit = 1
                psp.intOcp_Digit = 1
                psp.dblOvp_min = 1
                psp.dblOcp_min = 2
                blnVolt = True
            End If

            If psp.strName.Contains("TORTENO,ZX400M") OrElse psp.strName.Contains("TORTENO,ZX-S-400M") Then
                dblDevVoltMax = 320
                dblDevCurrMax = 5
                psp.intVolt_Digit = 1
                psp.intCurr_Digit = 3
                psp.intOvp_Digit = 0
                psp.intOcp_Digit = 1
                psp.dblOvp_min = 10
                psp.dblOcp_min = 0.1
                blnVolt = True
            End If

            If psp.strName.Contains("TORTENO,ZX800M") OrElse psp.strName.Contains("TORTENO,ZX-S-800M") Then
                dblDevVoltMax = 320
                dblDevCurrMax = 10
                psp.intVolt_Digit = 1
                psp.intCurr_Digit = 2
                psp.intOvp_Digit = 0
                psp.intOcp_Digit = 1
                psp.dblOvp_min = 10
                psp.dblOcp_min = 0.2
                blnVolt = True
            End If

            If psp.strName.Contains("TORTENO,ZX1600M") OrElse psp.strName.Contains("TORTENO,ZX-S-1600M") Then
                dblDevVoltMax = 320
                dblDevCurrMax = 20
                psp.intVolt_Digit = 1
                psp.intCurr_Digit = 2
                psp.intOvp_Digit = 0
                psp.intOcp_Digit = 1
                psp.dblOvp_min = 10
                psp.dblOcp_min = 0.4
                blnVolt = True
            End If

            If psp.strName.Contains("TORTENO,ZX400H") OrElse psp.strName.Contains("TORTENO,ZX-S-400H") Then
                dblDevVoltMax = 640
                dblDevCurrMax = 5
                psp.intVolt_Digit = 1
                psp.intCurr_Digit = 3
                psp.intOvp_Digit = 0
                psp.intOcp_Digit = 1
                psp.dblOvp_min = 10
                psp.dblOcp_min = 0.1
                blnVolt = True
            End If

            If psp.strName.Contains("TORTENO,ZX800H") OrElse psp.strName.Contains("TORTENO,ZX-S-800H") Then
                dblDevVoltMax = 640
                dblDevCurrMax = 10
                psp.intVolt_Digit = 1
                psp.intCurr_Digit = 2
                psp.intOvp_Digit = 0
                psp.intOcp_Digit = 1
                psp.dblOvp_min = 10
                psp.dblOcp_min = 0.2
                blnVolt = True
            End If

            If psp.strName.Contains("TORTENO,ZX1600H") OrElse psp.strName.Contains("TORTENO,ZX-S-1600H") Then
                dblDevVoltMax = 640
                dblDevCurrMax = 20
                psp.intVolt_Digit = 1
                psp.intCurr_Digit = 2
                psp.intOvp_Digit = 0
                psp.intOcp_Digit = 1
                psp.dblOvp_min = 10
                psp.dblOcp_min = 0.4
                blnVolt = True
            End If
        End If

        ' A model that is not listed above has no rating, so it is refused like any other unit.
        If blnVolt = True Then

            ' strDevice_Info keeps the full reply before strName is shortened.
            strDevice_Info = psp.strName

            If blnVolt = True Then

                ' Keeps the text between the first and second commas, so "a,b,c" becomes "b".
                intFirstIndex = psp.strName.IndexOf(",")
                intsecondIndex = psp.strName.IndexOf(",", intFirstIndex + 1)
                psp.strName = psp.strName.Substring(intFirstIndex + 1, intsecondIndex - intFirstIndex - 1)

            End If

            psp.dblVolt_min = 0
            psp.dblCurr_min = 0
            psp.dblDeltaR_min = 0
            psp.dblVoltSlew_MAX = dblDevVoltMax * 2
            psp.dblCurrSlew_MAX = dblDevCurrMax * 2 * psp.intPara

            psp.dblVolt_MAX = dblDevVoltMax * 1.05
            ' Current limits scale with the parallel count: two units rated 40 A give a setting
            ' maximum of 84 A.
            psp.dblCurr_MAX = dblDevCurrMax * 1.05 * psp.intPara
            psp.dblOvp_MAX = dblDevVoltMax * 1.1
            psp.dblOcp_MAX = dblDevCurrMax * 1.1 * psp.intPara

            psp.dblDeltaR_MAX = dblDevVoltMax / dblDevCurrMax / psp.intPara
            ' Decimals for ΔR: with a maximum of 2, Int(Log10 2) = 0 and 0 + 2 - 4 = -2, giving 2
            ' digits; a positive result is clamped to 0 digits.
            dblDeltaDigit = Int(Math.Log10(psp.dblDeltaR_MAX)) + 2 - 4
            If dblDeltaDigit > 0 Then
                dblDeltaDigit = 0
            Else
                dblDeltaDigit = Math.Abs(dblDeltaDigit)
            End If
            psp.intDeltaR_Digit = dblDeltaDigit


            ' The minimum slew is one step of the fourth significant digit of the slew maximum:
            ' 160 gives Int(2.2) + 1 - 4 = -1, so 0.1 V/s; a positive result gives 1.
            dblDeltaDigit = Int(Math.Log10(dblDevVoltMax * 2)) + 1 - 4
            If dblDeltaDigit > 0 Then
                psp.dblVoltSlew_min = 1
            Else
                psp.dblVoltSlew_min = 10 ^ dblDeltaDigit
            End If


            ' Same rule for current including the parallel count: 80 A/s gives Int(1.9) + 1 - 4 =
            ' -2, so 0.01 A/s.
            dblDeltaDigit = Int(Math.Log10(dblDevCurrMax * 2 * psp.intPara)) + 1 - 4
            If dblDeltaDigit > 0 Then
                psp.dblCurrSlew_min = 1
            Else
                psp.dblCurrSlew_min = 10 ^ dblDeltaDigit
            End If


            ' The address box, the status label range and the monitor's unit count are updated
            ' from the new limits.
            frmControl.cmbAddr.Enabled = True
            ToolStripStatusLabel1_change()

            tsmFwverUpdata.Enabled = False

            frmMonitor.Para_Dev_Set(psp.intPara)

        Else
            If blnVolt = False Then

                ' An unrecognised model ends the session on the UI thread, where DataAnalyze
                ' called this: the link is closed and DataSend is released and joined along with
                ' the control and init threads.
                intAppStat = AppStateNum.APP_OFFLINE
                Select Case cpConfig.intInterface
                    Case IF_RS232C
                        If SerialPort.IsOpen Then
                            SerialPort.Close()
                        End If
                    Case IF_TCPIP
                        Try
                            sockClient.Close()
                        Catch ex As Exception
                        End Try
                End Select
                receiveDone.Set()
                thDataSend.Join()

                thCtrlMan.Join()
                thInitSeq.Join()
                ' MeasFile waits on fileReady, which nothing sets here, so it is aborted; its
                ' Finally still clears the read-only flag of the last file.
                thMeasFile.Abort()

                MessageBox.Show("本ソフトウェアはZXシリーズ専用です。" & vbNewLine _
                            & "現在接続中の電源装置ではご使用になれません。", Me.GetType().Assembly.GetName().Name, _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
                ToolStripStatusLabel1.Text = "(未接続)"
                frmControl.cmbAddr.Enabled = True
                Exit Sub
            End If

            psp.dblVolt_min = 0
            psp.dblCurr_min = 0
            psp.dblDeltaR_min = 0
            psp.dblVolt_MAX = dblDevVoltMax * 1.05
            psp.dblCurr_MAX = dblDevCurrMax * 1.05 * psp.intPara
            psp.dblOvp_MAX = dblDevVoltMax * 1.1
            psp.dblOcp_MAX = dblDevCurrMax * 1.1 * psp.intPara
            psp.dblDeltaR_MAX = dblDevVoltMax / dblDevCurrMax / psp.intPara

            psp.dblOvp_min = dblDevVoltMax / 100
            psp.dblOcp_min = dblDevCurrMax / 100 * psp.intPara
            psp.dblVoltSlew_MAX = dblDevVoltMax * 2
            psp.dblCurrSlew_MAX = dblDevCurrMax * 2 * psp.intPara

            dblDeltaDigit = Int(Math.Log10(psp.dblVolt_MAX)) + 1 - 4
            If dblDeltaDigit > 0 Then
                dblDeltaDigit = 0
            Else
                dblDeltaDigit = Math.Abs(dblDeltaDigit)
            End If
            psp.intVolt_Digit = dblDeltaDigit
            psp.intOvp_Digit = dblDeltaDigit

            dblDeltaDigit = Int(Math.Log10(psp.dblCurr_MAX)) + 1 - 4
            If dblDeltaDigit > 0 Then
                dblDeltaDigit = 0
            Else
                dblDeltaDigit = Math.Abs(dblDeltaDigit)
            End If
            psp.intCurr_Digit = dblDeltaDigit
            psp.intOcp_Digit = dblDeltaDigit

            dblDeltaDigit = Int(Math.Log10(psp.dblDeltaR_MAX)) + 2 - 4
            If dblDeltaDigit > 0 Then
                dblDeltaDigit = 0
            Else
                dblDeltaDigit = Math.Abs(dblDeltaDigit)
            End If
            psp.intDeltaR_Digit = dblDeltaDigit


            dblDeltaDigit = Int(Math.Log10(dblDevVoltMax * 2)) + 1 - 4
            If dblDeltaDigit > 0 Then
                psp.dblVoltSlew_min = 1
            Else
                psp.dblVoltSlew_min = 10 ^ dblDeltaDigit
            End If

            dblDeltaDigit = Int(Math.Log10(dblDevCurrMax * 2 * psp.intPara)) + 1 - 4
            If dblDeltaDigit > 0 Then
                psp.dblCurrSlew_min = 1
            Else
                psp.dblCurrSlew_min = 10 ^ dblDeltaDigit
            End If

            frmControl.cmbAddr.Enabled = True
            ToolStripStatusLabel1_change()

            tsmFwverUpdata.Enabled = False
        End If

    End Sub
#End Region

#Region "経過時間処理"

    ''' <summary>
    ''' Worker loop that sends one queued command at a time and, unless blnAckOff is set, waits for
    ''' its reply or timeout before the next. It exits when the state becomes APP_OFFLINE, and on
    ''' exhausted retries it takes the link offline itself.
    ''' </summary>
    Private Sub DataSend()

        Dim sndreq As SendReq = New SendReq

        Dim strCmd As String
        Dim strPreCmd As String = ""
        Try
            Do
                If intAppStat = AppStateNum.APP_OFFLINE Then
                    Exit Do
                End If

                If 0 < qSend.Count Then
                    ' DataSend is the only consumer, so a positive Count means the dequeue finds
                    ' an item.
                    qSend.TryDequeue(sndreq)

                    ' vbNewLine is CR LF.
                    strCmd = sndreq.Cmd & vbNewLine
                    ' ssnStat is set before the write so a fast reply is read with the right
                    ' state.
                    ssnStat = sndreq.State

                    If ssnStat = SendStateNum.WAIT_ACK_ADDR Then
                        intRetry = SEND_RETRY_MAX_ADDR      'ADDR指令のみリトライを４回に設定
                    Else
                        intRetry = SEND_RETRY_MAX           'その他の指令は、リトライを５回に設定
                    End If

                    Do
                        '各装置にデータ送信
                        Select Case cpConfig.intInterface
                            Case IF_RS232C
                                If SerialPort.IsOpen Then
                                    SerialPort.Write(strCmd)
                                End If
                            Case IF_TCPIP
                                Try
                                    ' With ASCII each character is one byte, so strCmd.Length
                                    ' equals the byte count. A send error is ignored and the wait
                                    ' then runs into its timeout.
                                    sockClient.BeginSend(System.Text.Encoding.ASCII.GetBytes(strCmd), 0, strCmd.Length, SocketFlags.None, AddressOf SendCallback, sockClient)
                                Catch ex As Exception
                                End Try
                        End Select

                        ' In no-ack mode every command except ACK_ON is written without a wait.
                        ' ACK_ON decides whether waits resume: if the last status word has
                        ' STAT_SYS_ALM set, as &H801 does, the flag stays True.
                        If blnAckOff Then
                            If ssnStat <> SendStateNum.ACK_ON Then
                                Exit Do
                            Else
                                If 0 < (pspPS(intDevAddr).lngStatus And STAT_SYS_ALM) Then
                                    blnAckOff = True
                                Else
                                    blnAckOff = False
                                End If
                                Exit Do
                            End If
                        End If
                        ' The timeout is counted in Timer ticks: 10 for ADDR and 100
                        ' (TIM_TMO) for other commands. At the 10 ms Timer interval that is
                        ' about 0.1 s and 1 s.
                        If ssnStat = SendStateNum.WAIT_ACK_ADDR Then
                            blnRcvTimeOut = False
                            tmManage.lngTmo = TIM_TMO_ADDR     'ADDR指令のみタイムアウト時間を短く設定、許容値１回時間
                        Else
                            blnRcvTimeOut = False
                            tmManage.lngTmo = TIM_TMO
                        End If
                        ' Reset clears a signal left by an earlier reply before this command's
                        ' wait.
                        receiveDone.Reset()
                        receiveDone.WaitOne()
                        If blnRcvTimeOut Then
                            If 0 < intRetry Then
                                intRetry = intRetry - 1

                                ' ADDR retry sequence: the first timeout leaves intRetry at 3 and
                                ' the resend is "SYST:COMM:SER:PACE ACK" instead, and later
                                ' resends restore the ADDR text saved in strPreCmd, so the five
                                ' sends are ADDR, PACE ACK, ADDR, ADDR, ADDR.
                                If ssnStat = SendStateNum.WAIT_ACK_ADDR Then
                                    If intRetry = SEND_RETRY_MAX_ADDR - 1 Then '３回目の送信では、デバイスアドレスを変更してパラメータデバイスチェックを行う

                                        strPreCmd = strCmd
                                        strCmd = "SYST:COMM:SER:PACE ACK" & vbNewLine

                                    Else
                                        strCmd = strPreCmd
                                    End If
                                End If
                                Continue Do
                            Else
                                ' Retries used up: respDevice is set with blnRcvTimeOut still
                                ' True, so InitialSequence queues nothing more, and the thread
                                ' ends after setting APP_OFFLINE.
                                respDevice.Set()
                                intAppStat = AppStateNum.APP_OFFLINE
                                Me.BeginInvoke(New MethodInvoker(Sub() ToolStripStatusLabel1.Text = "(未接続)"))
                                Dim cad As frmControlcmbAddrDelegate = AddressOf cmbAddr_Access
                                ' The status label and cmbAddr_Access are run through BeginInvoke, so
                                ' they are touched on the UI thread and not on this worker thread.
                                Me.BeginInvoke(cad)
                                Exit Sub
                            End If
                        End If
                        ' A reply arrived, so the next queued command is taken.
                        Exit Do
                    Loop
                Else
                    ' An empty queue is polled every 10 ms.
                    Thread.Sleep(10)
                    Application.DoEvents()
                End If
            Loop
        Catch ex As Exception
            MessageBox.Show(ex.Message, "DataSend", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Run on the UI thread through BeginInvoke from DataSend.
    ''' </summary>
    Private Sub cmbAddr_Access()

        Call frmControl.cmbAddr_Enab_True()

    End Sub

    ''' <summary>
    ''' Runs one pass only: in APP_INIT it sends ADDR, waits for the result and, if the device
    ''' answered, queues the setting queries and moves to APP_PROGRAM_STOP.
    ''' </summary>
    Private Sub InitialSequence()

        Do
            If intAppStat = AppStateNum.APP_INIT Then
                ' Reset before queueing ADDR so only this handshake's result releases the wait.
                respDevice.Reset()
                If intAppStat = AppStateNum.APP_OFFLINE Then
                    Exit Do
                End If
                EnqueSend("ADDR " & intDevAddr.ToString, SendStateNum.WAIT_ACK_ADDR)        'パワーサプライデバイスのアドレス指定 1-99
                respDevice.WaitOne()
                If blnRcvTimeOut = False Then

                    ' Order matters: *IDN? comes before STAT:MEAS:PAR? because GetTypeParam runs
                    ' on the PAR reply and reads strName, and SEQ:MODE? is last because its reply
                    ' starts measurement polling.
                    EnqueSend("ALM:CLE", SendStateNum.WAIT_ACK)                     'アラームクリア
                    EnqueSend("SYST:COMM:SER:UNIT 1", SendStateNum.WAIT_ACK)        'リターンRTN1 Default
                    EnqueSend("*IDN?", SendStateNum.REQ_IDN)                        '装置型式情報要求 ベンダー・製品型式・シリアル番号・ソフトウェア版数
                    EnqueSend("STAT:MEAS:PAR?", SendStateNum.REQ_PARA)              'machineIDおよび並列数
                    EnqueSend("VOLT?", SendStateNum.REQ_VOLT)                       'ボルト情報要求
                    EnqueSend("CURR?", SendStateNum.REQ_CURR)                       'カレント情報要求
                    EnqueSend("VOLT:PROT?", SendStateNum.REQ_OVP)                   'オーバーボルトプロテクション情報要求
                    EnqueSend("CURR:PROT?", SendStateNum.REQ_OCP)                   'オーバーカレントプロテクション情報要求
                    EnqueSend("RES?", SendStateNum.REQ_DELTA_R)                     '内部抵抗設定情報要求
                    EnqueSend("SYST:FAN?", SendStateNum.SYST_FAN)                   'ファン設定情報要求
                    EnqueSend("OUTP?", SendStateNum.REQ_OUT)                        '出力設定情報要求
                    EnqueSend("OUTP:MODE?", SendStateNum.REQ_MODE)                  '出力モード情報要求
                    EnqueSend("SEQ:MODE?", SendStateNum.REQ_SEQ_MODE)
                    ' The state changes as soon as the queries are queued, before their replies
                    ' arrive; polling stays off until the SEQ:MODE? reply.
                    intAppStat = AppStateNum.APP_PROGRAM_STOP

                End If

            End If
            Exit Do
        Loop

    End Sub

    ''' <summary>
    ''' Tears the session down and starts a new one; in APP_INIT it does nothing. pspPS is not
    ''' reset, so it keeps the previous values until the new replies overwrite them.
    ''' </summary>
    Public Sub Reconnect()
        Dim sndreq As SendReq = New SendReq

        If intAppStat = AppStateNum.APP_INIT Then
        Else
            frmControl.cmbAddr.Enabled = False
            ' APP_OFFLINE together with receiveDone ends DataSend and ControlManager so they can
            ' be joined.
            intAppStat = AppStateNum.APP_OFFLINE
            Select Case cpConfig.intInterface
                Case IF_RS232C
                    If SerialPort.IsOpen Then
                        SerialPort.Close()
                    End If
                Case IF_TCPIP
                    Try
                        sockClient.Close()
                    Catch ex As Exception

                    End Try
            End Select
            receiveDone.Set()
            thDataSend.Join()
            thCtrlMan.Join()
            thInitSeq.Join()
            ' APP_INIT is set before the new threads start so InitialSequence runs the ADDR
            ' handshake again.
            intAppStat = AppStateNum.APP_INIT
            thCtrlMan = New Thread(AddressOf ControlManager)
            thDataSend = New Thread(AddressOf DataSend)
            thInitSeq = New Thread(AddressOf InitialSequence)
            ' MeasFile is normally still alive, waiting on fileReady, which is not set here, so
            ' the old thread is kept; it checks the state only after its next signal, by which
            ' time the state is no longer OFFLINE.
            If Not thMeasFile.IsAlive Then
                thMeasFile = New Thread(AddressOf MeasFile)
            End If

            Select Case cpConfig.intInterface
                Case IF_RS232C
                    SerialPort_Initialize(cpConfig.strComName, cpConfig.intComRate, cpConfig.intComParity)
                Case IF_TCPIP
                    TcpClient_Initialize(cpConfig.strHostIp, cpConfig.intHostPort)
            End Select

            ' Commands left from the old session are discarded; TryDequeue on an empty queue just
            ' returns False.
            Do
                qSend.TryDequeue(sndreq)
            Loop Until qSend.Count = 0

            thCtrlMan.Priority = ThreadPriority.AboveNormal
            thCtrlMan.Name = "thCtrlMan"
            thCtrlMan.Start()

            thDataSend.Priority = ThreadPriority.Highest
            thDataSend.Name = "thDataSend"
            thDataSend.Start()

            thInitSeq.Name = "thInitSeq"
            thInitSeq.Start()

            If Not thMeasFile.IsAlive Then
                thMeasFile.Name = "thMeasFile"
                thMeasFile.Start()
                mfLogData.blnInitDone = False
            End If

            Timer.Enabled = True

            ' Polling waits again for the SEQ:MODE? reply.
            tmManage.lngMeas = 0

            pmPrgManage.pcProgramCtrl = ProgramCtrlNum.CTRL_NONE
            seStopEvent.blnStopEvent_Ena = False
            seStopEvent.blnVoltLower_Ena = False
            seStopEvent.blnVoltUpper_Ena = False
            seStopEvent.blnVoltLower_Act = False
            seStopEvent.swElapsedTime = New Stopwatch()

            Exit Sub

        End If


    End Sub

    ''' <summary>
    ''' Only changes which pspPS entry is used; no ADDR command is sent here.
    ''' </summary>
    Public Sub SetDevAddr(ByVal addr As Integer)
        intDevAddr = addr
    End Sub

    Public Sub SetCv(ByVal volt As Double)
        ' Each setter stores the value first and queues the command with that quantity's digit
        ' count, so 12.5 V with 2 voltage digits is sent as "VOLT 12.50".
        pspPS(intDevAddr).dblVolt = volt
        EnqueSend("VOLT " & volt.ToString("F" & (pspPS(intDevAddr).intVolt_Digit).ToString), SendStateNum.WAIT_ACK)
    End Sub

    Public Sub SetCc(ByVal curr As Double)
        pspPS(intDevAddr).dblCurr = curr
        EnqueSend("CURR " & curr.ToString("F" & (pspPS(intDevAddr).intCurr_Digit).ToString), SendStateNum.WAIT_ACK)
    End Sub

    Public Sub SetOvp(ByVal ovp As Double)
        pspPS(intDevAddr).dblOvp = ovp
        EnqueSend("VOLT:PROT " & ovp.ToString("F" & (pspPS(intDevAddr).intOvp_Digit).ToString), SendStateNum.WAIT_ACK)
    End Sub

    Public Sub SetOcp(ByVal ocp As Double)
        pspPS(intDevAddr).dblOcp = ocp
        EnqueSend("CURR:PROT " & ocp.ToString("F" & (pspPS(intDevAddr).intOcp_Digit).ToString), SendStateNum.WAIT_ACK)
    End Sub

    Public Sub SetOutput(ByVal out As Integer)
        pspPS(intDevAddr).intOutput = out
        If out = OUT_OFF Then
            If frmControl.blnGlobalOutp Then
                ' With global output the same line selects address 0, switches the output and
                ' selects intDevAddr again, so later commands still reach this unit.
                EnqueSend("ADDR 0;:OUTP OFF;:ADDR " & intDevAddr.ToString, SendStateNum.WAIT_ACK)
            Else
                EnqueSend("OUTP OFF", SendStateNum.WAIT_ACK)
            End If
        Else
            If frmControl.blnGlobalOutp Then
                EnqueSend("ADDR 0;:OUTP ON;:ADDR " & intDevAddr.ToString, SendStateNum.WAIT_ACK)
            Else
                EnqueSend("OUTP ON", SendStateNum.WAIT_ACK)
            End If
            ' The ON time is recorded for the stop-event code.
            seStopEvent.dtStartTime = DateTime.Now
        End If
    End Sub

    Public Sub SetDeltaR(ByVal r As Double)
        pspPS(intDevAddr).dblDeltaR = r
        EnqueSend("RES " & r.ToString("F" & (pspPS(intDevAddr).intDeltaR_Digit).ToString), SendStateNum.WAIT_ACK)
    End Sub

    Public Sub SetAlmCle()
        EnqueSend("ALM:CLE", SendStateNum.WAIT_ACK)
        ' ACK_ON lets DataSend decide from STAT_SYS_ALM whether to wait for replies again.
        EnqueSend("SYST:COMM:SER:PACE ACK", SendStateNum.ACK_ON)
    End Sub

    Public Function ResetCv() As Double
        Return pspPS(intDevAddr).dblVolt
    End Function

    Public Function ResetCc() As Double
        Return pspPS(intDevAddr).dblCurr
    End Function

    Public Function ResetDr() As Double
        Return pspPS(intDevAddr).dblDeltaR
    End Function

    Public Sub SetFreeCmd(ByVal cmd As String)
        ' REQ_FREE makes DataAnalyze hand the reply to frmFreeCmd.
        EnqueSend(cmd, SendStateNum.REQ_FREE)
    End Sub

    Public Sub SetProgramParam(ByVal pm As ProgramManage, ByVal pr As ProgramRow())

        pmPrgManage = pm
        Dim i As Integer
        ' Copies rows 0 to intIndexEnd - 1; intIndexEnd must not exceed the length of pr or the
        ' 100 rows of prPrgData, and 0 copies nothing.
        For i = 0 To pm.intIndexEnd - 1
            prPrgData(i) = pr(i)
        Next

    End Sub

    ''' <summary>
    ''' Called on every Timer tick. When a condition is met the program is stopped, this unit's
    ''' output is switched off, the control window is unlocked and logging ends; clearing
    ''' blnStopEvent_Ena stops further checks.
    ''' </summary>
    Public Sub CheckStopEvent()

        If seStopEvent.blnStopEvent_Ena Then

            If seStopEvent.blnElapsedTime_Ena Then
                ' With lngElapsedTime at 600000 the stop fires once tspnElapsedTime reaches 10
                ' minutes.
                If seStopEvent.lngElapsedTime <= tspnElapsedTime.TotalMilliseconds Then
                    seStopEvent.blnElapsedTime_Ena = False
                    seStopEvent.blnStopEvent_Ena = False
                    If intAppStat = AppStateNum.APP_PROGRAM_RUN Then
                        ProgramStop()
                    End If
                    ' blnGlobalOutp is cleared around SetOutput so only this unit's "OUTP OFF" is
                    ' sent, then restored.
                    Dim blnStatus As Boolean = frmControl.blnGlobalOutp
                    frmControl.blnGlobalOutp = False
                    Call SetOutput(OUT_OFF)
                    frmControl.blnGlobalOutp = blnStatus
                    Call frmControl.Control_Enable_True()
                    Call frmControl.Get_PrgStop()
                    frmMonitor.AddLog("最大実行時間", Color.Black)
                    mfLogData.blnMeasFileEna = False
                End If
                ' The enable is set back after each check so the limit stays configured for the
                ' next run; only the master flag keeps it from firing again.
                seStopEvent.blnElapsedTime_Ena = True
            End If

            If seStopEvent.blnVoltUpper_Ena Then
                ' Strictly above the limit: 10.0 V measured against a 10.0 V limit does not stop.
                If seStopEvent.dblVoltUpper < pspPS(intDevAddr).dblMeasVolt Then
                    seStopEvent.blnVoltUpper_Ena = False
                    seStopEvent.blnStopEvent_Ena = False
                    If intAppStat = AppStateNum.APP_PROGRAM_RUN Then
                        ProgramStop()
                    End If
                    Dim blnStatus As Boolean = frmControl.blnGlobalOutp
                    frmControl.blnGlobalOutp = False
                    Call SetOutput(OUT_OFF)
                    frmControl.blnGlobalOutp = blnStatus
                    Call frmControl.Control_Enable_True()
                    Call frmControl.Get_PrgStop()
                    blnControl_Ena = False
                    frmMonitor.AddLog("電圧上限", Color.Black)
                    mfLogData.blnMeasFileEna = False
                End If
                seStopEvent.blnVoltUpper_Ena = True
            End If

            If seStopEvent.blnVoltLower_Ena Then
                ' With a 5 V limit, a run from 0 V is armed once 5.1 V is measured and stops when
                ' it drops to 4.9 V.
                If seStopEvent.blnVoltLower_Act = False Then
                    If seStopEvent.dblVoltLower < pspPS(intDevAddr).dblMeasVolt Then
                        seStopEvent.blnVoltLower_Act = True
                    End If
                Else
                    If pspPS(intDevAddr).dblMeasVolt < seStopEvent.dblVoltLower Then
                        seStopEvent.blnVoltLower_Act = False
                        seStopEvent.blnVoltLower_Ena = False
                        seStopEvent.blnStopEvent_Ena = False
                        If intAppStat = AppStateNum.APP_PROGRAM_RUN Then
                            ProgramStop()
                        End If
                        Dim blnStatus As Boolean = frmControl.blnGlobalOutp
                        frmControl.blnGlobalOutp = False
                        Call SetOutput(OUT_OFF)
                        frmControl.blnGlobalOutp = blnStatus
                        Call frmControl.Control_Enable_True()
                        Call frmControl.Get_PrgStop()
                        frmMonitor.AddLog("電圧下限", Color.Black)
                        mfLogData.blnMeasFileEna = False
                    End If
                End If
                seStopEvent.blnVoltLower_Ena = True
            End If

            If seStopEvent.blnCurrUpper_Ena Then
                ' Strictly above the current limit.
                If seStopEvent.dblCurrUpper < pspPS(intDevAddr).dblMeasCurr Then
                    seStopEvent.blnCurrUpper_Ena = False
                    seStopEvent.blnStopEvent_Ena = False
                    If intAppStat = AppStateNum.APP_PROGRAM_RUN Then
                        ProgramStop()
                    End If
                    Dim blnStatus As Boolean = frmControl.blnGlobalOutp
                    frmControl.blnGlobalOutp = False
                    Call SetOutput(OUT_OFF)
                    frmControl.blnGlobalOutp = blnStatus
                    Call frmControl.Control_Enable_True()
                    Call frmControl.Get_PrgStop()
                    frmMonitor.AddLog("電流上限", Color.Black)
                    mfLogData.blnMeasFileEna = False
                End If
                seStopEvent.blnCurrUpper_Ena = True
            End If

        End If

    End Sub

    Public Sub ProgramStart()

        ' These only post a request that ControlManager carries out; START is posted only from
        ' STOP or PAUSE, and any other state ignores it.
        Select Case intAppStat
            Case AppStateNum.APP_INIT
            Case AppStateNum.APP_PROGRAM_STOP
                pmPrgManage.pcProgramCtrl = ProgramCtrlNum.CTRL_START
            Case AppStateNum.APP_PROGRAM_RUN
            Case AppStateNum.APP_PROGRAM_PAUSE
                pmPrgManage.pcProgramCtrl = ProgramCtrlNum.CTRL_START
            Case AppStateNum.APP_ALARM
        End Select

    End Sub

    Public Sub ProgramStop()

        ' A stop is posted only from RUN or PAUSE.
        Select Case intAppStat
            Case AppStateNum.APP_INIT
            Case AppStateNum.APP_PROGRAM_STOP
            Case AppStateNum.APP_PROGRAM_RUN
                pmPrgManage.pcProgramCtrl = ProgramCtrlNum.CTRL_STOP
            Case AppStateNum.APP_PROGRAM_PAUSE
                pmPrgManage.pcProgramCtrl = ProgramCtrlNum.CTRL_STOP
            Case AppStateNum.APP_ALARM
        End Select

    End Sub

    Public Sub ProgramPause()

        ' A pause is posted only from RUN.
        Select Case intAppStat
            Case AppStateNum.APP_INIT
            Case AppStateNum.APP_PROGRAM_STOP
            Case AppStateNum.APP_PROGRAM_RUN
                pmPrgManage.pcProgramCtrl = ProgramCtrlNum.CTRL_PAUSE
            Case AppStateNum.APP_PROGRAM_PAUSE
            Case AppStateNum.APP_ALARM
        End Select

    End Sub

    ''' <summary>
    ''' Turns one row into queued commands and updates the stored setpoints.
    ''' </summary>
    Public Sub ProgramControl(ByVal row As ProgramRow)

        Select Case row.intCtrl

            ' OFF switches the output off first, then loads the row's voltage and current for
            ' later rows.
            Case PRG_OFF
                pspPS(intDevAddr).dblVolt = row.dblVolt
                pspPS(intDevAddr).dblCurr = row.dblCurr
                pspPS(intDevAddr).intOutput = OUT_OFF
                EnqueSend("OUTP OFF", SendStateNum.WAIT_ACK)
                EnqueSend("VOLT " & row.dblVolt.ToString("F" & (pspPS(intDevAddr).intVolt_Digit).ToString), SendStateNum.WAIT_ACK)
                EnqueSend("CURR " & row.dblCurr.ToString("F" & (pspPS(intDevAddr).intCurr_Digit).ToString), SendStateNum.WAIT_ACK)
            Case PRG_STEP
                pspPS(intDevAddr).dblVolt = row.dblVolt
                pspPS(intDevAddr).dblCurr = row.dblCurr
                pspPS(intDevAddr).intOutput = OUT_ON
                ' In CV the voltage is sent before the current and in CC the current first;
                ' OUTP:MODE is sent only when slew-rate control was detected.
                If pmPrgManage.intMode = MODE_CV Then
                    If pspPS(intDevAddr).blnSlew_Ena Then
                        EnqueSend("OUTP:MODE 0", SendStateNum.WAIT_ACK)
                    End If
                    EnqueSend("VOLT " & row.dblVolt.ToString("F" & (pspPS(intDevAddr).intVolt_Digit).ToString), SendStateNum.WAIT_ACK)
                    EnqueSend("CURR " & row.dblCurr.ToString("F" & (pspPS(intDevAddr).intCurr_Digit).ToString), SendStateNum.WAIT_ACK)
                    EnqueSend("OUTP ON", SendStateNum.WAIT_ACK)
                Else    'MODE_CC
                    If pspPS(intDevAddr).blnSlew_Ena Then
                        EnqueSend("OUTP:MODE 1", SendStateNum.WAIT_ACK)
                    End If
                    EnqueSend("CURR " & row.dblCurr.ToString("F" & (pspPS(intDevAddr).intCurr_Digit).ToString), SendStateNum.WAIT_ACK)
                    EnqueSend("VOLT " & row.dblVolt.ToString("F" & (pspPS(intDevAddr).intVolt_Digit).ToString), SendStateNum.WAIT_ACK)
                    EnqueSend("OUTP ON", SendStateNum.WAIT_ACK)
                End If

            Case PRG_SWEEP
                ' With device slew control the rate is the distance over the row time, then
                ' clamped: 0 V to 10 V in 5 s gives 2 V/s, and a zero time gives 0, which the
                ' minimum clamp raises. After the rise and fall rates and the target are sent, the
                ' device ramps by itself.
                If pspPS(intDevAddr).blnSlew_Ena Then
                    If pmPrgManage.intMode = MODE_CV Then
                        If 0 = row.dblTime Then
                            pmPrgManage.dblSlew = 0
                        Else
                            pmPrgManage.dblSlew = Math.Abs((pspPS(intDevAddr).dblVolt - row.dblVolt) / row.dblTime)
                        End If

                        If pspPS(intDevAddr).dblVoltSlew_MAX < pmPrgManage.dblSlew Then
                            pmPrgManage.dblSlew = pspPS(intDevAddr).dblVoltSlew_MAX
                        End If
                        If pmPrgManage.dblSlew < pspPS(intDevAddr).dblVoltSlew_min Then
                            pmPrgManage.dblSlew = pspPS(intDevAddr).dblVoltSlew_min
                        End If

                        EnqueSend("OUTP:MODE 2", SendStateNum.WAIT_ACK)
                        EnqueSend("VOLT:SLEW:RIS " & pmPrgManage.dblSlew.ToString("F" & (pspPS(intDevAddr).intVolt_Digit).ToString), SendStateNum.WAIT_ACK)
                        EnqueSend("VOLT:SLEW:FALL " & pmPrgManage.dblSlew.ToString("F" & (pspPS(intDevAddr).intVolt_Digit).ToString), SendStateNum.WAIT_ACK)
                        EnqueSend("VOLT " & row.dblVolt.ToString("F" & (pspPS(intDevAddr).intVolt_Digit).ToString), SendStateNum.WAIT_ACK)
                        EnqueSend("CURR " & row.dblCurr.ToString("F" & (pspPS(intDevAddr).intCurr_Digit).ToString), SendStateNum.WAIT_ACK)
                        EnqueSend("OUTP ON", SendStateNum.WAIT_ACK)

                        ' The stored setpoints take the target at once, as the device does the
                        ' ramp.
                        pspPS(intDevAddr).dblVolt = row.dblVolt
                        pspPS(intDevAddr).dblCurr = row.dblCurr
                        pspPS(intDevAddr).intOutput = OUT_ON
                    Else
                        If 0 = row.dblTime Then
                            pmPrgManage.dblSlew = 0
                        Else
                            pmPrgManage.dblSlew = Math.Abs((pspPS(intDevAddr).dblCurr - row.dblCurr) / row.dblTime)
                        End If

                        If pspPS(intDevAddr).dblCurrSlew_MAX < pmPrgManage.dblSlew Then
                            pmPrgManage.dblSlew = pspPS(intDevAddr).dblCurrSlew_MAX
                        End If
                        If pmPrgManage.dblSlew < pspPS(intDevAddr).dblCurrSlew_min Then
                            pmPrgManage.dblSlew = pspPS(intDevAddr).dblCurrSlew_min
                        End If

                        EnqueSend("OUTP:MODE 3", SendStateNum.WAIT_ACK)
                        EnqueSend("CURR:SLEW:RIS " & pmPrgManage.dblSlew.ToString("F" & (pspPS(intDevAddr).intCurr_Digit).ToString), SendStateNum.WAIT_ACK)
                        EnqueSend("CURR:SLEW:FALL " & pmPrgManage.dblSlew.ToString("F" & (pspPS(intDevAddr).intCurr_Digit).ToString), SendStateNum.WAIT_ACK)
                        EnqueSend("CURR " & row.dblCurr.ToString("F" & (pspPS(intDevAddr).intCurr_Digit).ToString), SendStateNum.WAIT_ACK)
                        EnqueSend("VOLT " & row.dblVolt.ToString("F" & (pspPS(intDevAddr).intVolt_Digit).ToString), SendStateNum.WAIT_ACK)
                        EnqueSend("OUTP ON", SendStateNum.WAIT_ACK)

                        pspPS(intDevAddr).dblVolt = row.dblVolt
                        pspPS(intDevAddr).dblCurr = row.dblCurr
                        pspPS(intDevAddr).intOutput = OUT_ON
                    End If
                Else
                    ' Without device slew control the output is turned on at the present setpoint
                    ' and ProgramRun steps it toward the target; dblSlew here is a signed change
                    ' per millisecond, so 0 V to 10 V over 5 s gives 0.002.
                    If pmPrgManage.intMode = MODE_CV Then
                        If 0 = row.dblTime * 1000 Then
                            pmPrgManage.dblSlew = 0
                        Else
                            pmPrgManage.dblSlew = (row.dblVolt - pspPS(intDevAddr).dblVolt) / (row.dblTime * 1000)
                        End If
                        pspPS(intDevAddr).dblCurr = row.dblCurr
                        pspPS(intDevAddr).intOutput = OUT_ON
                        EnqueSend("OUTP:MODE 0", SendStateNum.WAIT_ACK)
                        EnqueSend("VOLT " & pspPS(intDevAddr).dblVolt.ToString("F" & (pspPS(intDevAddr).intVolt_Digit).ToString), SendStateNum.WAIT_ACK)
                        EnqueSend("CURR " & row.dblCurr.ToString("F" & (pspPS(intDevAddr).intCurr_Digit).ToString), SendStateNum.WAIT_ACK)
                        EnqueSend("OUTP ON", SendStateNum.WAIT_ACK)
                    Else    'MODE_CC
                        If 0 = row.dblTime * 1000 Then
                            pmPrgManage.dblSlew = 0
                        Else
                            pmPrgManage.dblSlew = (row.dblCurr - pspPS(intDevAddr).dblCurr) / (row.dblTime * 1000)
                        End If
                        pspPS(intDevAddr).dblVolt = row.dblVolt
                        pspPS(intDevAddr).intOutput = OUT_ON
                        EnqueSend("OUTP:MODE 1", SendStateNum.WAIT_ACK)
                        EnqueSend("CURR " & pspPS(intDevAddr).dblCurr.ToString("F" & (pspPS(intDevAddr).intCurr_Digit).ToString), SendStateNum.WAIT_ACK)
                        EnqueSend("VOLT " & row.dblVolt.ToString("F" & (pspPS(intDevAddr).intVolt_Digit).ToString), SendStateNum.WAIT_ACK)
                        EnqueSend("OUTP ON", SendStateNum.WAIT_ACK)
                    End If
                End If

        End Select

    End Sub

    Private Sub ProgramControlSweep(ByVal row As ProgramRow)
        Dim dblStep As Double

        If pmPrgManage.intMode = MODE_CV Then
            ' (row time in ms minus elapsed ms) / 100 is the number of 100 ms steps left; at or
            ' below zero the setpoint jumps straight to the target.
            If 0 = (row.dblTime * 1000 - swProgram.ElapsedMilliseconds) / 100 Or (row.dblTime * 1000 - swProgram.ElapsedMilliseconds) / 100 <= 0 Then
                pspPS(intDevAddr).dblVolt = row.dblVolt
            Else
                ' Each call moves the setpoint by the remaining distance divided by the remaining
                ' steps. From 0 V to 10 V with 4 s left there are 40 steps, so this step is 0.25
                ' V. With less than one step left the step is larger than the distance, so rising
                ' and falling values are both clamped at the target.
                dblStep = (row.dblVolt - pspPS(intDevAddr).dblVolt) / ((row.dblTime * 1000 - swProgram.ElapsedMilliseconds) / 100)
                If pspPS(intDevAddr).dblVolt <= row.dblVolt Then
                    pspPS(intDevAddr).dblVolt += dblStep
                    If row.dblVolt < pspPS(intDevAddr).dblVolt Then
                        pspPS(intDevAddr).dblVolt = row.dblVolt
                    End If
                Else
                    pspPS(intDevAddr).dblVolt += dblStep
                    If pspPS(intDevAddr).dblVolt < row.dblVolt Then
                        pspPS(intDevAddr).dblVolt = row.dblVolt
                    End If
                End If
            End If
            ' One VOLT command per call.
            EnqueSend("VOLT " & pspPS(intDevAddr).dblVolt.ToString("F" & (pspPS(intDevAddr).intVolt_Digit).ToString), SendStateNum.WAIT_ACK)
        Else    'MODE_CC

            If 0 = (row.dblTime * 1000 - swProgram.ElapsedMilliseconds) / 100 Or (row.dblTime * 1000 - swProgram.ElapsedMilliseconds) / 100 <= 0 Then
                pspPS(intDevAddr).dblCurr = row.dblCurr
            Else
                dblStep = (row.dblCurr - pspPS(intDevAddr).dblCurr) / ((row.dblTime * 1000 - swProgram.ElapsedMilliseconds) / 100)
                If pspPS(intDevAddr).dblCurr <= row.dblCurr Then
                    pspPS(intDevAddr).dblCurr += dblStep
                    If row.dblCurr < pspPS(intDevAddr).dblCurr Then
                        pspPS(intDevAddr).dblCurr = row.dblCurr
                    End If
                Else
                    pspPS(intDevAddr).dblCurr += dblStep
                    If pspPS(intDevAddr).dblCurr < row.dblCurr Then
                        pspPS(intDevAddr).dblCurr = row.dblCurr
                    End If
                End If
            End If
            EnqueSend("CURR " & pspPS(intDevAddr).dblCurr.ToString("F" & (pspPS(intDevAddr).intCurr_Digit).ToString), SendStateNum.WAIT_ACK)
        End If

    End Sub

    Private Sub ProgramRunToPause()

        ' Stop, not Reset, so resuming keeps the elapsed time of the current row. While paused,
        ' lngpreDateTime holds the ticks left in the row, and resuming makes it absolute again.
        swProgram.Stop()
        lngpreDateTime -= DateTime.Now.Ticks
        ' A device-side ramp is frozen by making the measured value the new setpoint.
        If (prPrgData(pmPrgManage.intIndex).intCtrl = PRG_SWEEP) AndAlso pspPS(intDevAddr).blnSlew_Ena Then
            If pmPrgManage.intMode = MODE_CV Then
                EnqueSend("VOLT " & pspPS(intDevAddr).dblMeasVolt.ToString("F" & (pspPS(intDevAddr).intVolt_Digit).ToString), SendStateNum.WAIT_ACK)
                pspPS(intDevAddr).dblVolt = pspPS(intDevAddr).dblMeasVolt
            Else
                EnqueSend("CURR " & pspPS(intDevAddr).dblMeasCurr.ToString("F" & (pspPS(intDevAddr).intCurr_Digit).ToString), SendStateNum.WAIT_ACK)
                pspPS(intDevAddr).dblCurr = pspPS(intDevAddr).dblMeasCurr
            End If
        End If
    End Sub

    Private Sub ProgramRunToStop()

        ' After the stopwatch reset, a device-side ramp is ended by returning to the plain mode
        ' and holding the measured value; ControlManager then queues PACE ACK and OUTP:MODE 0.
        swProgram.Reset()
        If (prPrgData(pmPrgManage.intIndex).intCtrl = PRG_SWEEP) AndAlso pspPS(intDevAddr).blnSlew_Ena Then
            If pmPrgManage.intMode = MODE_CV Then
                EnqueSend("OUTP:MODE 0", SendStateNum.WAIT_ACK)
                EnqueSend("VOLT " & pspPS(intDevAddr).dblMeasVolt.ToString("F" & (pspPS(intDevAddr).intVolt_Digit).ToString), SendStateNum.WAIT_ACK)
                pspPS(intDevAddr).dblVolt = pspPS(intDevAddr).dblMeasVolt
            Else
                EnqueSend("OUTP:MODE 1", SendStateNum.WAIT_ACK)
                EnqueSend("CURR " & pspPS(intDevAddr).dblMeasCurr.ToString("F" & (pspPS(intDevAddr).intCurr_Digit).ToString), SendStateNum.WAIT_ACK)
                pspPS(intDevAddr).dblCurr = pspPS(intDevAddr).dblMeasCurr
            End If
        End If

    End Sub

    Private Sub ProgramRunOnce()

        ' A zero tspnElapsedTime is taken as a fresh start, so the log start time is reset.
        ' Otherwise the row timing starts from Now and the log keeps its start time. The first row
        ' is selected before its end time is taken.
        pmPrgManage.intIndex = 0
        If tspnElapsedTime = TimeSpan.Zero Then
            mfLogData.dtStartDate = DateTime.Now
            lngpreDateTime = mfLogData.dtStartDate.Ticks + CLng(prPrgData(pmPrgManage.intIndex).dblTime * TimeSpan.TicksPerSecond)
        Else
            lngpreDateTime = DateTime.Now.Ticks + CLng(prPrgData(pmPrgManage.intIndex).dblTime * TimeSpan.TicksPerSecond)
        End If

        ' The first pass is 1, and the first row is applied at once with a fresh row stopwatch.
        pmPrgManage.lngLoop = 1
        swProgram.Reset()
        swProgram.Start()
        pmPrgManage.lngLap = swProgram.ElapsedMilliseconds
        ProgramControl(prPrgData(pmPrgManage.intIndex))

    End Sub

    Private Sub ProgramRun()
        Dim padl As ProgramEndDelegate

        ' Called on every ControlManager pass while running; it moves on once the row's end tick
        ' has passed, and otherwise steps a software sweep.
        If lngpreDateTime <= DateTime.Now.Ticks Then

            ' With 3 rows and lngLoopEnd 2 the rows run 0, 1, 2, 0, 1, 2; at the end of row 2 in
            ' pass 2 the last row's values are queued, the state becomes STOP and
            ' ProgramEndTofrmControl is queued on the UI thread.
            If pmPrgManage.intIndex = pmPrgManage.intIndexEnd - 1 Then
                If 0 < pmPrgManage.lngLoopEnd Then
                    If pmPrgManage.lngLoop = pmPrgManage.lngLoopEnd Then
                        intAppStat = AppStateNum.APP_PROGRAM_STOP
                        pspPS(intDevAddr).dblVolt = prPrgData(pmPrgManage.intIndex).dblVolt
                        pspPS(intDevAddr).dblCurr = prPrgData(pmPrgManage.intIndex).dblCurr
                        EnqueSend("VOLT " & pspPS(intDevAddr).dblVolt.ToString("F" & (pspPS(intDevAddr).intVolt_Digit).ToString), SendStateNum.WAIT_ACK)
                        EnqueSend("CURR " & pspPS(intDevAddr).dblCurr.ToString("F" & (pspPS(intDevAddr).intCurr_Digit).ToString), SendStateNum.WAIT_ACK)
                        blnControl_Ena = False
                        padl = AddressOf ProgramEndTofrmControl
                        Me.BeginInvoke(padl)
                        Exit Sub
                    Else
                        pmPrgManage.lngLoop += 1
                    End If
                Else
                    If pmPrgManage.lngLoop < Long.MaxValue Then
                        pmPrgManage.lngLoop += 1
                    End If
                End If
                pmPrgManage.intIndex = 0
            Else
                ' The finished row's values become the stored setpoints before the index moves on.
                pspPS(intDevAddr).dblVolt = prPrgData(pmPrgManage.intIndex).dblVolt
                pspPS(intDevAddr).dblCurr = prPrgData(pmPrgManage.intIndex).dblCurr
                pmPrgManage.intIndex += 1
            End If
            ' The next end is added to the previous end rather than to Now, so a late 10 ms poll
            ' does not push later rows back; rows of 1 s end at start + 1 s, + 2 s and so on.
            lngpreDateTime += CLng(prPrgData(pmPrgManage.intIndex).dblTime * TimeSpan.TicksPerSecond)
            swProgram.Reset()
            swProgram.Start()
            pmPrgManage.lngLap = swProgram.ElapsedMilliseconds
            ProgramControl(prPrgData(pmPrgManage.intIndex))
        Else
            If pspPS(intDevAddr).blnSlew_Ena = False And prPrgData(pmPrgManage.intIndex).intCtrl = PRG_SWEEP Then
                ' A sweep step is taken once more than 95 ms have passed since the last one.
                If 95 < swProgram.ElapsedMilliseconds - pmPrgManage.lngLap Then
                    ProgramControlSweep(prPrgData(pmPrgManage.intIndex))
                    pmPrgManage.lngLap = swProgram.ElapsedMilliseconds
                End If
            End If
        End If
    End Sub

    Private Sub ProgramEndTofrmControl()

        ' Runs on the UI thread through BeginInvoke from ProgramRun.
        Call frmControl.Control_Enable_True()
        If blnProgOutp Then
            Call SetOutput(OUT_OFF)
        End If
        Call frmControl.Get_PrgStop()

    End Sub

    Public Sub chkProgStop_CheckedChanged(ByVal bln As Boolean)
        blnProgOutp = bln

    End Sub

    Private Sub ProgramPauseToRun()

        ' lngpreDateTime held the ticks left; adding Now makes it absolute again, so a row paused
        ' with 3 s left ends 3 s after the resume.
        lngpreDateTime += DateTime.Now.Ticks
        swProgram.Start()

    End Sub

    Private Sub ProgramPauseToStop()

        swProgram.Reset()
        ' Only the mode is set back here; the setpoint held at the pause stays.
        If (prPrgData(pmPrgManage.intIndex).intCtrl = PRG_SWEEP) AndAlso pspPS(intDevAddr).blnSlew_Ena Then
            If pmPrgManage.intMode = MODE_CV Then
                EnqueSend("OUTP:MODE 0", SendStateNum.WAIT_ACK)
            Else
                EnqueSend("OUTP:MODE 1", SendStateNum.WAIT_ACK)
            End If
        End If

    End Sub


#End Region

#Region "装置操作"
    '各タイミング処理
    Private Sub Timer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer.Tick

        ' Times this handler; the result goes to sbMainTimer at the end.
        swMainTimer.Reset()
        swMainTimer.Start()

        ' Polling pauses while lngMeas is 0 or the app is in APP_INIT. DataAnalyze starts it when the
        ' last answer of InitialSequence arrives, and this handler reloads it after each query.
        If 0 < tmManage.lngMeas And intAppStat <> AppStateNum.APP_INIT Then
            tmManage.lngMeas = tmManage.lngMeas - 1
            If tmManage.lngMeas <= 0 Then
                ' Queries rotate voltage, current, power, status and, when blnSeqMode is set,
                ' SEQ:STAT?; with one query every 5 ticks a full cycle takes 20 or 25 ticks.
                Select Case ssnMeas
                    Case SendStateNum.REQ_MEAS_VOLT
                        EnqueSend("MEAS:VOLT?", SendStateNum.REQ_MEAS_VOLT)     'ボルト情報要求
                        ssnMeas = SendStateNum.REQ_MEAS_CURR
                    Case SendStateNum.REQ_MEAS_CURR
                        EnqueSend("MEAS:CURR?", SendStateNum.REQ_MEAS_CURR)     'カレント情報要求
                        ssnMeas = SendStateNum.REQ_MEAS_POW
                    Case SendStateNum.REQ_MEAS_POW
                        EnqueSend("MEAS:POW?", SendStateNum.REQ_MEAS_POW)       '電力情報要求
                        ssnMeas = SendStateNum.REQ_MEAS_STAT
                    Case SendStateNum.REQ_MEAS_STAT
                        EnqueSend("STAT:MEAS:COND?", SendStateNum.REQ_MEAS_STAT) 'ステータス情報要求
                        If blnSeqMode = True Then
                            ssnMeas = SendStateNum.REQ_SEQ_STAT
                        Else
                            ssnMeas = SendStateNum.REQ_MEAS_VOLT
                        End If
                    Case SendStateNum.REQ_SEQ_STAT
                        EnqueSend("SEQ:STAT?", SendStateNum.REQ_SEQ_STAT)
                        ssnMeas = SendStateNum.REQ_MEAS_VOLT
                End Select
                tmManage.lngMeas = TIM_MEAS
            End If
        End If

        ' DataAnalyze zeroes lngTmo on a reply, so this fires only for unanswered commands and
        ' wakes DataSend with the timeout flag set.
        If 0 < tmManage.lngTmo Then
            tmManage.lngTmo = tmManage.lngTmo - 1
            If tmManage.lngTmo <= 0 Then
                blnRcvTimeOut = True
                receiveDone.Set()
            End If
        End If
        '------------------------------------------
        If mfLogData.blnMeasFileEna AndAlso cpConfig.blnFileSave Then
            ' The first tick with logging on restarts the file index at 1 and the row count at 0, and
            ' takes the start time that names the file and counts the elapsed time.
            If Not mfLogData.blnInitDone Then
                mfLogData.blnInitDone = True
                mfLogData.dtStartDate = DateTime.Now
                mfLogData.intFileIndex = 1
                mfLogData.lngCount = 0
            End If

            ' Rows are scheduled from the previous due time, so they stay on a 1 s grid; the
            ' measurements are copied before MeasFile is signalled.
            If lngsaveDateTime <= DateTime.Now.Ticks Then
                mfLogData.dtSamplingDate = DateTime.Now
                lngsaveDateTime += TIM_MEAS_FILE * 1000 * 10
                mfLogData.dblMeasVolt = pspPS(intDevAddr).dblMeasVolt
                mfLogData.dblMeasCurr = pspPS(intDevAddr).dblMeasCurr
                mfLogData.dblMeasPow = pspPS(intDevAddr).dblMeasPow
                mfLogData.lngStatus = pspPS(intDevAddr).lngStatus

                fileReady.Set()

            End If
        Else
            ' While logging is off the first row is kept 0.1 s ahead, a new file set is prepared
            ' and a pending signal is cleared.
            lngsaveDateTime = DateTime.Now.Ticks + TIM_MEAS_FILE * 1000
            mfLogData.blnInitDone = False
            fileReady.Reset()
        End If

        CheckStopEvent()

        ' intOutput is the commanded or read-back state, not a measurement. On the ON edge logging
        ' starts, and unless a control session is already active the elapsed stopwatch restarts,
        ' the stop events are armed and the control inputs are locked.
        If pspPS(intDevAddr).intOutput = OUT_ON Then
            frmControl.Get_OutOn()
            If pspPS(intDevAddr).intOutputOld <> pspPS(intDevAddr).intOutput Then
                pspPS(intDevAddr).intOutputOld = OUT_ON
                mfLogData.blnMeasFileEna = True

                If Not blnControl_Ena Then
                    seStopEvent.swElapsedTime.Reset()
                    seStopEvent.swElapsedTime.Start()
                    seStopEvent.blnStopEvent_Ena = True
                    seStopEvent.blnVoltLower_Act = False
                    Call frmControl.Control_Enable_False()
                End If
                ' During a program run the program editing inputs and file menus are locked too.
                If intAppStat = AppStateNum.APP_PROGRAM_RUN AndAlso Not blnControl_Ena Then
                    Call frmControl.Control_Enable_False()
                    blnControl_Ena = True
                    ProgCont_Enable_False()
                End If

            End If
        Else
            frmControl.Get_OutOff()
            ' On the OFF edge the condition below holds in APP_PROGRAM_STOP whatever
            ' blnControl_Ena is, and the session is closed: inputs unlocked, stopwatch stopped,
            ' stop events and logging off.
            If pspPS(intDevAddr).intOutputOld <> pspPS(intDevAddr).intOutput Then
                pspPS(intDevAddr).intOutputOld = OUT_OFF
                If (intAppStat = AppStateNum.APP_PROGRAM_STOP And blnControl_Ena) OrElse (intAppStat = AppStateNum.APP_PROGRAM_STOP And Not blnControl_Ena) Then
                    Call frmControl.Control_Enable_True()
                    blnControl_Ena = False
                    seStopEvent.swElapsedTime.Stop()
                    seStopEvent.blnStopEvent_Ena = False
                    seStopEvent.blnVoltLower_Act = False
                    frmControl.Get_OutOff()
                    Call frmControl.Get_PrgStop()
                    mfLogData.blnMeasFileEna = False

                End If
            End If
        End If

        ' A run whose first row is OFF has no ON edge, so the stop events and the lock are started
        ' here.
        If intAppStat = AppStateNum.APP_PROGRAM_RUN AndAlso Not blnControl_Ena Then

            If frmControl.prCtrl(0).intCtrl = PRG_OFF Then
                If pspPS(intDevAddr).intOutputOld = OUT_OFF Then
                    seStopEvent.swElapsedTime.Reset()
                    seStopEvent.swElapsedTime.Start()
                End If
                seStopEvent.blnStopEvent_Ena = True
                seStopEvent.blnVoltLower_Act = False
                Call frmControl.Control_Enable_False()
                blnControl_Ena = True
            End If

            If seStopEvent.blnStopEvent_Ena Then
                Call frmControl.Control_Enable_False()
                blnControl_Ena = True
            End If

            ProgCont_Enable_False()

        End If

        ' A program that ended with the output still on unlocks program editing.
        If blnControl_Ena Then
            If intAppStat = AppStateNum.APP_PROGRAM_STOP AndAlso seStopEvent.blnStopEvent_Ena = True AndAlso pspPS(intDevAddr).intOutputOld = OUT_ON Then
                ProgCont_Enable_True()
                blnControl_Ena = False
            End If
        End If

        ' Stop events still armed while stopped with the output off are disarmed.
        If seStopEvent.blnStopEvent_Ena = True Then
            If intAppStat = AppStateNum.APP_PROGRAM_STOP AndAlso pspPS(intDevAddr).intOutputOld = OUT_OFF Then
                Call frmControl.Control_Enable_True()
                seStopEvent.swElapsedTime.Stop()
                seStopEvent.blnStopEvent_Ena = False
                seStopEvent.blnVoltLower_Act = False
                mfLogData.blnMeasFileEna = False
                If blnControl_Ena Then
                    blnControl_Ena = False
                End If
            End If
        End If

        ' Debug window refresh every 52 ticks.
        If 50 < tmManage.lngDebug Then
            tmManage.lngDebug = 0
            Call frmDebug.RenewalTextBox()
        Else
            tmManage.lngDebug += 1
        End If

        ' Handler duration in milliseconds for TP06.
        sbMainTimer.Clear()
        sbMainTimer.Append(swMainTimer.ElapsedMilliseconds.ToString)
    End Sub

    '制御マネージャーによる初期操作
    Private Sub ControlManager()
        ' Worker loop, every 10 ms, that acts on pmPrgManage.pcProgramCtrl for the current state
        ' and advances the running program; it ends on APP_OFFLINE.
        Try
            Do
                If intAppStat = AppStateNum.APP_OFFLINE Then   'ソフトウェアの終了処理へジャンプ
                    Exit Do
                End If

                Select Case intAppStat
                    Case AppStateNum.APP_INIT
                    Case AppStateNum.APP_ALARM
                    Case AppStateNum.APP_PROGRAM_STOP
                        ' START moves to RUN and sends PACE OFF, whose reply sets blnAckOff so
                        ' commands during the run are written without waiting. The START flag
                        ' stays set, so the next pass in RUN calls ProgramRunOnce.
                        If pmPrgManage.pcProgramCtrl = ProgramCtrlNum.CTRL_START Then
                            intAppStat = AppStateNum.APP_PROGRAM_RUN
                            EnqueSend("SYST:COMM:SER:PACE OFF", SendStateNum.ACK_OFF)
                        Else
                            ' Any other request in STOP is discarded.
                            pmPrgManage.pcProgramCtrl = ProgramCtrlNum.CTRL_NONE
                        End If
                    Case AppStateNum.APP_PROGRAM_RUN
                        If pmPrgManage.pcProgramCtrl = ProgramCtrlNum.CTRL_PAUSE Then
                            pmPrgManage.pcProgramCtrl = ProgramCtrlNum.CTRL_NONE
                            intAppStat = AppStateNum.APP_PROGRAM_PAUSE
                            ProgramRunToPause()
                        End If

                        ' After a stop, the ElseIf below sees APP_PROGRAM_STOP and does not call
                        ' ProgramRun.
                        If pmPrgManage.pcProgramCtrl = ProgramCtrlNum.CTRL_STOP Then
                            pmPrgManage.pcProgramCtrl = ProgramCtrlNum.CTRL_NONE
                            intAppStat = AppStateNum.APP_PROGRAM_STOP
                            ProgramRunToStop()
                            ' ACK_ON restores acknowledged sending unless the status shows a
                            ' system alarm.
                            EnqueSend("SYST:COMM:SER:PACE ACK", SendStateNum.ACK_ON)   'エコーバックON
                            EnqueSend("OUTP:MODE 0", SendStateNum.WAIT_ACK)        '出力モード設定
                        End If

                        If pmPrgManage.pcProgramCtrl = ProgramCtrlNum.CTRL_START Then
                            pmPrgManage.pcProgramCtrl = ProgramCtrlNum.CTRL_NONE
                            ProgramRunOnce()
                        ElseIf intAppStat = AppStateNum.APP_PROGRAM_RUN Then
                            ProgramRun()
                        End If

                    Case AppStateNum.APP_PROGRAM_PAUSE
                        If pmPrgManage.pcProgramCtrl = ProgramCtrlNum.CTRL_START Then
                            pmPrgManage.pcProgramCtrl = ProgramCtrlNum.CTRL_NONE
                            intAppStat = AppStateNum.APP_PROGRAM_RUN
                            ProgramPauseToRun()
                        End If
                        ' Stopping from PAUSE also restores acknowledged sending, without the
                        ' OUTP:MODE 0 sent when stopping from RUN.
                        If pmPrgManage.pcProgramCtrl = ProgramCtrlNum.CTRL_STOP Then
                            pmPrgManage.pcProgramCtrl = ProgramCtrlNum.CTRL_NONE
                            intAppStat = AppStateNum.APP_PROGRAM_STOP
                            ProgramPauseToStop()
                            EnqueSend("SYST:COMM:SER:PACE ACK", SendStateNum.ACK_ON)   'エコーバックON
                        End If

                End Select
                Thread.Sleep(10)
                Application.DoEvents()

            Loop
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CtrlMan", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Sub

#End Region

#Region "画面処理"
    Private Sub tsmiAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiAbout.Click
        frmAbout.StartPosition = FormStartPosition.CenterScreen
        frmAbout.MdiParent = Me
        frmAbout.Show()
    End Sub

    '環境設定画面呼び出し処理
    Private Sub tsmiConfig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiConfig.Click
        frmConfig.StartPosition = FormStartPosition.CenterScreen
        frmConfig.Show()
    End Sub

    '接続装置のFUNCTION設定
    Private Sub tsmiFunction_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiFunction.Click

        ' blnFOption_Ena follows the ΔR detection, and frmFunction gets the current address.
        If pspPS(intDevAddr).blnDeltaR_Ena Then blnFOption_Ena = True Else blnFOption_Ena = False
        intFunction_Addr = intDevAddr
        With frmFunction
            .StartPosition = FormStartPosition.CenterScreen
            .Show()
        End With

    End Sub

    ''' <summary>
    ''' Loads a fixed test program with slew control off: four rows are filled, but intIndexEnd 3
    ''' runs rows 0 to 2, and lngLoopEnd 0 repeats them until stopped.
    ''' </summary>
    Public Sub TP01()

        pspPS(intDevAddr).blnSlew_Ena = False       'スルーレートFLAG：無効
        pspPS(intDevAddr).dblVolt = 0               '電圧初期表示：0V
        pspPS(intDevAddr).dblCurr = 42              '電流初期表示：42A
        pspPS(intDevAddr).dblVoltSlew_MAX = 160     '電圧スルーレート：160V/S MAX
        pspPS(intDevAddr).dblVoltSlew_min = 0       '電圧スルーレート：0V/S min
        pspPS(intDevAddr).dblCurrSlew_MAX = 80      '電流スルーレート：80A/S MAX
        pspPS(intDevAddr).dblCurrSlew_min = 0       '電流スルーレート: 0A/S min

        prPrgData(0).dblVolt = 10
        prPrgData(0).dblCurr = 42
        prPrgData(0).intCtrl = PRG_SWEEP
        prPrgData(0).dblTime = 5

        prPrgData(1).dblVolt = 0
        prPrgData(1).dblCurr = 42
        prPrgData(1).intCtrl = PRG_STEP
        prPrgData(1).dblTime = 5

        prPrgData(2).dblVolt = 10
        prPrgData(2).dblCurr = 42
        prPrgData(2).intCtrl = PRG_SWEEP
        prPrgData(2).dblTime = 5

        prPrgData(3).dblVolt = 0
        prPrgData(3).dblCurr = 42
        prPrgData(3).intCtrl = PRG_STEP
        prPrgData(3).dblTime = 5

        pmPrgManage.intIndex = 0
        pmPrgManage.intIndexEnd = 3
        pmPrgManage.lngLoop = 1
        pmPrgManage.lngLoopEnd = 0
        pmPrgManage.intMode = MODE_CV
        pmPrgManage.lngLap = 0
    End Sub

    Public Sub TP05()
        ' Toggles measurement logging by hand.
        If mfLogData.blnMeasFileEna = False Then
            mfLogData.blnMeasFileEna = True
        Else
            mfLogData.blnMeasFileEna = False
        End If
    End Sub

    Public Function TP06() As String
        ' Last Timer_Tick duration in milliseconds, as text.
        Return sbMainTimer.ToString
    End Function


    ''' <summary>
    ''' 新規ファイル作成処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tsmiNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiNew.Click
        ' Ignored until initialisation has finished.
        If intAppStat = AppStateNum.APP_INIT Then
            Exit Sub
        End If
        ' The save prompt is skipped while frmFunction is open, and the edit flag is cleared
        ' either way.
        If frmControl.mblnEdit AndAlso Not frmFunction.Visible Then
            Dim res As DialogResult = MessageBox.Show("編集されたプログラム制御データを保存しますか？", Me.GetType().Assembly.GetName().Name, _
                 MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If res = DialogResult.Yes Then
                tsmiSave_Click(sender, e)
            End If
            frmControl.mblnEdit = False
        End If
        frmControl.ProgramEditNew()
        ' The leading " \" makes FormRename show only "(新規作成)".
        FormRename(" \(新規作成)")
    End Sub

    '''<summary>
    ''' 開く処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tsmiOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiOpen.Click
        If intAppStat = AppStateNum.APP_INIT Then
            Exit Sub
        End If
        Dim OpenFileDialog1 As New OpenFileDialog

        If frmControl.mblnEdit Then
            Dim res As DialogResult = MessageBox.Show("編集されたプログラム制御データを保存しますか？", Me.GetType().Assembly.GetName().Name, _
                 MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If res = DialogResult.Yes Then
                tsmiSave_Click(sender, e)
            Else
            End If
        End If

        Try
            OpenFileDialog1.FileName = "" 'ファイル名
            OpenFileDialog1.InitialDirectory = cpConfig.strFilePath   'デフォルトディレクトリ
            OpenFileDialog1.Filter = "プログラム制御データ(*.csv)|*.csv|すべてのファイル(*.*)|*.*" '拡張子,種類
            OpenFileDialog1.FilterIndex = 1    'はじめに表示するフィルタのインデックス
            OpenFileDialog1.Title = "プログラム制御データを開く"  'タイトル
            OpenFileDialog1.RestoreDirectory = True     '元のカレントディレクトリに戻す
            OpenFileDialog1.CheckFileExists = True      '存在しないファイルは警告
            OpenFileDialog1.CheckPathExists = True      '存在しないパスは警告

            If OpenFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                ' The title changes only when OpenEditFile returns True; the edit flag below is
                ' cleared even when the dialog is cancelled.
                If OpenEditFile(OpenFileDialog1.FileName) Then
                    sbProgramFileName.Clear()
                    sbProgramFileName.Append(OpenFileDialog1.FileName)
                    FormRename(sbProgramFileName.ToString)
                Else
                    MessageBox.Show("プログラム制御データの読み込みに失敗しました。" & vbNewLine _
                    & "プログラム制御データの内容が不正です。", Me.GetType().Assembly.GetName().Name, _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If
            frmControl.mblnEdit = False
        Catch ex As Exception
            MessageBox.Show(ex.Message & " OpenFile:Exception", Me.GetType().Assembly.GetName().Name, _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Sub

    ''' <summary>
    ''' 名前をつけて保存
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tsmiSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiSave.Click
        If intAppStat = AppStateNum.APP_INIT Then
            Exit Sub
        End If
        Dim SaveFileDialog1 As New SaveFileDialog
        Try
            ' The suggested name carries the current time as yyyyMMdd_HHmmss.
            SaveFileDialog1.FileName = "プログラム制御データ" & DateTime.Now.ToString("yyyyMMdd_HHmmss") & ".csv"   'ファイル名
            SaveFileDialog1.InitialDirectory = cpConfig.strFilePath         'デフォルトディレクトリ
            SaveFileDialog1.Filter = "プログラム制御データ(*.csv)|*.csv|すべてのファイル(*.*)|*.*" '拡張子,種類
            SaveFileDialog1.FilterIndex = 1         'はじめに表示するフィルタのインデックス
            SaveFileDialog1.Title = "プログラム制御データを名前を付けて保存"   'タイトル
            SaveFileDialog1.RestoreDirectory = True     '元のカレントディレクトリに戻す
            SaveFileDialog1.OverwritePrompt = True      '上書き時は警告
            SaveFileDialog1.CheckPathExists = True      '存在しないパスは警告

            If SaveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                ' SaveEditFile reports its own errors.
                SaveEditFile(SaveFileDialog1.FileName)
                sbProgramFileName.Clear()
                sbProgramFileName.Append(SaveFileDialog1.FileName)
                FormRename(sbProgramFileName.ToString)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message & " SaveFile:Exception", Me.GetType().Assembly.GetName().Name, _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Sub

    Public Sub ProgCont_Enable_True()

        ' Counterpart of ProgCont_Enable_False: unlocks the loop count, grid, mode, address and
        ' the New, Open and Save menus.
        frmControl.txtPrgLoop.Enabled = True
        frmControl.DataGridView1.ReadOnly = False
        frmControl.cmbPrgMode.Enabled = True
        frmControl.cmbAddr.Enabled = True
        tsmiNew.Enabled = True
        tsmiOpen.Enabled = True
        tsmiSave.Enabled = True
    End Sub

    Public Sub ProgCont_Enable_False()
        frmControl.txtPrgLoop.Enabled = False
        frmControl.DataGridView1.ReadOnly = True
        frmControl.cmbPrgMode.Enabled = False
        frmControl.cmbAddr.Enabled = False
        tsmiNew.Enabled = False
        tsmiOpen.Enabled = False
        tsmiSave.Enabled = False
    End Sub

    Private Sub chkRealview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRealview.Click

        If chkRealview.CheckState = CheckState.Checked Then
            chkRealview.Checked = True
            frmRealTimeViewer.MdiParent = Me
            frmRealTimeViewer.Show()
        Else
            chkRealview.Checked = False
            frmRealTimeViewer.Close()
        End If

    End Sub

    Private Sub chkProgview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkProgview.Click

        If chkProgview.CheckState = CheckState.Checked Then
            chkProgview.Checked = True
            Call frmControl.Check_Prog()
        Else
            chkProgview.Checked = False
            Call frmProgView.Close()
        End If

    End Sub

    Private Sub chkMontor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMontor.Click

        ' Showing restores the saved position; hiding saves it unless the window is minimized.
        If chkMontor.CheckState = CheckState.Checked Then
            chkMontor.Checked = True
            frmMonitor.MdiParent = Me
            frmMonitor.Show()
            frmMonitor.Location = My.Settings.frmMonitorLocation

        Else
            chkMontor.Checked = False
            If frmMonitor.WindowState <> FormWindowState.Minimized Then
                My.Settings("frmMonitorLocation") = frmMonitor.Location
                My.Settings.Save()
            End If
            frmMonitor.Hide()
        End If

    End Sub

    Private Sub chkControl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkControl.Click

        If chkControl.CheckState = CheckState.Checked Then
            chkControl.Checked = True
            frmControl.MdiParent = Me
            frmControl.Show()
            frmControl.Location = My.Settings.frmControlLocation

        Else
            chkControl.Checked = False
            If frmControl.WindowState <> FormWindowState.Minimized Then
                My.Settings("frmControlLocation") = frmControl.Location
                My.Settings.Save()
            End If
            frmControl.Hide()
        End If

    End Sub

    Private Sub tsmiManual_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiManual.Click
        Dim ps As ProcessStartInfo = New ProcessStartInfo()
        Dim p As Process = New Process()
        ' The manual is looked up in the process's current directory, which need not be the
        ' program folder.
        Dim myCurrentPass As String = Directory.GetCurrentDirectory()
        Dim strFilePass As String = myCurrentPass + "\Manual.pdf"

        Dim rk As RegistryKey = _
        Registry.LocalMachine.OpenSubKey(
        "SOFTWARE\Microsoft\Windows\CurrentVersion\App Paths\AcroRd32.exe")

        Dim rk2 As RegistryKey = _
        Registry.LocalMachine.OpenSubKey(
        "SOFTWARE\Microsoft\Windows\CurrentVersion\App Paths\Acrobat.exe")

        ' The manual opens only if one of two App Paths registry entries of a PDF reader exists;
        ' otherwise an information message is shown.
        If rk Is Nothing And rk2 Is Nothing Then
            MessageBox.Show("Adobe Readerがインストールされていません。" & vbNewLine _
            & "マニュアルはPDF形式のため、Adobe Readerのインストールが必要です。" & vbNewLine & vbNewLine _
            & "Adobe、Acrobat、Adobe Reader、Acrobat Reader、" _
            & "Adobe ロゴは、Adobe Systems Incorporatedの米国ならびに他の国における商標または登録商標です。", _
            Me.GetType().Assembly.GetName().Name, _
            MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        Try
            With ps
                .FileName = strFilePass
                .CreateNoWindow = False
                .WindowStyle = ProcessWindowStyle.Normal
            End With
            ' UseShellExecute keeps its .NET Framework default, so the PDF opens with the program
            ' associated with it.
            p.StartInfo = ps
            Try
                p.Start()
            Catch ex As Exception
                MessageBox.Show("マニュアルのオープンに失敗しました。", Me.GetType().Assembly.GetName().Name, _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try

        Catch ex As InvalidOperationException
            MessageBox.Show(ex.Message, Me.GetType().Assembly.GetName().Name, _
                                        MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    'ファームウェアアップデータークリック時処理[ZX400L]
    Private Sub tsmZX400LUpdater_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmZX400LUpdater.Click
        ' Each updater item passes its own executable name to FW_Updataer_Boot.
        Call FW_Updataer_Boot("\Zx4l_v0155.exe")
    End Sub

    'ファームウェアアップデータークリック時処理[ZX400M]
    Private Sub tsmZX400MUpdater_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmZX400MUpdater.Click
        Call FW_Updataer_Boot("\Zx4m_v0155.exe")
    End Sub

    'ファームウェアアップデータークリック時処理[ZX400H]
    Private Sub tsmZX400HUpdater_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmZX400HUpdater.Click
        Call FW_Updataer_Boot("\Zx4h_v0121.exe")
    End Sub

    'ファームウェアアップデータークリック時処理[ZX800L]
    Private Sub tsmZX800LUpdater_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmZX800LUpdater.Click
        Call FW_Updataer_Boot("\Zx8l_v0155.exe")
    End Sub

    'ファームウェアアップデータークリック時処理[ZX800M]
    Private Sub tsmZX800MUpdater_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmZX800MUpdater.Click
        Call FW_Updataer_Boot("\Zx8m_v0155.exe")
    End Sub

    'ファームウェアアップデータークリック時処理[ZX800H]
    Private Sub tsmZX800HUpdater_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmZX800HUpdater.Click
        Call FW_Updataer_Boot("\Zx8h_v0121.exe")
    End Sub

    'ファームウェアアップデータークリック時処理[ZX1600L]
    Private Sub tsmZX1600LUpdater_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmZX1600LUpdater.Click
        Call FW_Updataer_Boot("\Zx16l_v0155.exe")
    End Sub

    'ファームウェアアップデータークリック時処理[ZX1600M]
    Private Sub tsmZX1600MUpdater_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmZX1600MUpdater.Click
        Call FW_Updataer_Boot("\Zx16m_v0155.exe")
    End Sub

    'ファームウェアアップデータークリック時処理[ZX1600H]
    Private Sub tsmZX1600HUpdater_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmZX1600HUpdater.Click
        Call FW_Updataer_Boot("\Zx16h_v0121.exe")
    End Sub

    'ファームウェアアップデーターファイルパス代入と起動処理
    Private Sub FW_Updataer_Boot(ByVal FilePass As String)

        Dim ps As ProcessStartInfo = New ProcessStartInfo()
        Dim p As Process = New Process()
        Dim myCurrentPass As String = Directory.GetCurrentDirectory()
        Dim strFilePass As String = myCurrentPass + FilePass

        Try
            ' The port is closed first only when offline over RS232C, since a COM port can be held
            ' open by one process at a time; while online it stays open.
            If intAppStat = AppStateNum.APP_OFFLINE Then
                Select Case cpConfig.intInterface
                    Case IF_RS232C
                        SerialPort.Close()
                    Case IF_TCPIP
                End Select
            End If

            With ps
                .FileName = strFilePass
                .CreateNoWindow = False
                .WindowStyle = ProcessWindowStyle.Normal
            End With

            p.StartInfo = ps

            Try
                p.Start()
            Catch ex As Exception
                MessageBox.Show("アップデータの起動に失敗しました。", Me.GetType().Assembly.GetName().Name, _
            MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try

        Catch ex As InvalidOperationException
            MessageBox.Show(ex.Message, Me.GetType().Assembly.GetName().Name, _
                                        MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub DefaultLocation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DefaultLocation.Click
        frmControl.DefaultLocation()
        frmMonitor.DefaultLocation()
        If frmProgView.Visible Then
            ' Viewer windows are sized to half the client width minus 2 pixels, so 1000 gives 498,
            ' and then closed.
            frmProgView.Size = New Size(CInt(Me.ClientRectangle.Width / 2) - 2, Me.ClientRectangle.Height - StatusStrip.Height - MenuStrip.Height - 4)
            frmProgView.Location = New Point(0, 0)
            frmProgView.Close()
        End If
        If frmRealTimeViewer.Visible Then
            frmRealTimeViewer.Size = New Size(CInt(Me.ClientRectangle.Width / 2) - 2, Me.ClientRectangle.Height - StatusStrip.Height - MenuStrip.Height - 4)
            frmRealTimeViewer.Location = New Point(CInt(Me.ClientRectangle.Width / 2) - 2, 0)
            frmRealTimeViewer.Close()
        End If

    End Sub

    Private Sub tsmiQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiQuit.Click
        ' Close runs the checks in frmMain_Closing.
        Me.Close()
    End Sub

    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        frmFreeCmd.MdiParent = Me
        frmFreeCmd.Show()
    End Sub

    Private Sub DGB_IntervalDump()
        swDebugTimer.Reset()
        swDebugTimer.Start()
    End Sub

    Private Sub ToolStripStatusLabel1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripStatusLabel1.Click
        ' The "(未接続)" text is set when retries run out, when the serial port fails to open or when
        ' an unsupported device is found; clicking it calls Reconnect.
        If ToolStripStatusLabel1.Text.Contains("(未接続)") Then
            Call Reconnect()
        End If
    End Sub

#End Region

End Class
