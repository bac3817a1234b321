' 実験用直流電源装置(デバイス)の代役。装置が無くてもプログラムを動かし試験できるよう、
' 127.0.0.1 の TCP で電源の行プロトコル(GUIDE.md)に 1 台分として応答する。
' Stands in for the laboratory DC power supply (a device), so the program can be run and tested
' without one. Every answer comes from the settings it was sent and a resistive load.

Public Class Unit

#Region "定数・変数"
    Public Const DEFAULT_IDN As String = "TORTENO,ZX400L,00000001,1.00"
    Public Const POWER_ON_OVP As String = "88"                '電源投入時の OVP/OCP (既定機種 ZX400L の範囲の上限)
    Public Const POWER_ON_OCP As String = "44"
    Public Const STAT_CV_STS As Integer = &H1
    Public Const STAT_CC_STS As Integer = &H2
    Public Const STAT_OVP_ALM As Integer = &H8
    Public Const STAT_OCP_ALM As Integer = &H10

    Private objLock As New Object
    Private dicSet As New Dictionary(Of String, String)      '設定値 (ヘッダー → 値)
    Private lstCmd As New List(Of String)                     '受信コマンド(順番通り)
    Private intAddr As Integer
    Private intSel As Integer = -1                            '選択中のアドレス(起動時は未選択)
    Private blnAck As Boolean = True                          'ACKモード(電源投入時ON)
    Private strIdn As String
    Private dblLoad As Double
    Private dblVolt As Double
    Private dblCurr As Double
    Private intStat As Integer
    Private intAlarm As Integer
    Private tlListener As TcpListener
    Private tcClient As TcpClient
    Private thAccept As Thread
#End Region

    Public Sub New(ByVal port As Integer, Optional ByVal address As Integer = 1, Optional ByVal identity As String = DEFAULT_IDN, Optional ByVal load As Double = 10)
        intAddr = address
        strIdn = identity
        dblLoad = load
        Dim strField() As String = identity.Split(","c)
        If strField.Length > 3 Then dicSet("FW:VER") = strField(3)
        If strField.Length > 2 Then dicSet("SYST:SER") = strField(2)
        dicSet("DEV:ADDR") = address.ToString
        dicSet("STAT:MEAS:PAR") = "0,1"                       'machine id,並列数
        dicSet("VOLT:PROT") = POWER_ON_OVP
        dicSet("CURR:PROT") = POWER_ON_OCP
        tlListener = New TcpListener(IPAddress.Loopback, port)
    End Sub

#Region "公開メンバー"
    Public ReadOnly Property Port As Integer
        Get
            Return CType(tlListener.LocalEndpoint, IPEndPoint).Port
        End Get
    End Property

    Public Sub Start()
        tlListener.Start()
        thAccept = New Thread(AddressOf AcceptLoop)
        thAccept.IsBackground = True
        thAccept.Start()
    End Sub

    Public Sub [Stop]()
        tlListener.Stop()
        SyncLock objLock
            If tcClient IsNot Nothing Then tcClient.Close()
        End SyncLock
        thAccept.Join()
    End Sub

    ' 設定値をヘッダーで読む(未設定は "0")
    Public Function Value(ByVal header As String) As String
        SyncLock objLock
            If dicSet.ContainsKey(header) Then Return dicSet(header)
            Return "0"
        End SyncLock
    End Function

    ' 受信したコマンドの写し(";:" で分けたもの、順番通り)
    Public Function Commands() As String()
        SyncLock objLock
            Return lstCmd.ToArray()
        End SyncLock
    End Function

    Public ReadOnly Property MeasVolt As Double
        Get
            SyncLock objLock
                Return dblVolt
            End SyncLock
        End Get
    End Property

    Public ReadOnly Property MeasCurr As Double
        Get
            SyncLock objLock
                Return dblCurr
            End SyncLock
        End Get
    End Property

    Public ReadOnly Property Status As Integer
        Get
            SyncLock objLock
                Return intStat Or intAlarm
            End SyncLock
        End Get
    End Property
#End Region

#Region "通信処理"
    ' 接続を 1 本ずつ受け付ける。切断後は次の接続を待つ
    Private Sub AcceptLoop()
        Do
            Dim tc As TcpClient
            Try
                tc = tlListener.AcceptTcpClient()
            Catch ex As Exception
                Exit Do
            End Try
            SyncLock objLock
                tcClient = tc
            End SyncLock
            Try
                Dim ns As NetworkStream = tc.GetStream()
                Dim sr As New StreamReader(ns, Encoding.ASCII)
                Dim strLine As String = sr.ReadLine()
                Do While strLine IsNot Nothing
                    For Each strCmd As String In strLine.Split(New String() {";:"}, StringSplitOptions.RemoveEmptyEntries)
                        Dim strReply As String = Execute(strCmd.Trim())
                        If strReply IsNot Nothing Then
                            Dim bytReply() As Byte = Encoding.ASCII.GetBytes(strReply & vbCrLf)
                            ns.Write(bytReply, 0, bytReply.Length)
                        End If
                    Next
                    strLine = sr.ReadLine()
                Loop
            Catch ex As Exception
            End Try
            tc.Close()
        Loop
    End Sub

    ' 1 コマンドを処理し、返す行(無ければ Nothing)を返す
    Private Function Execute(ByVal strCmd As String) As String
        SyncLock objLock
            lstCmd.Add(strCmd)
            Dim intSp As Integer = strCmd.IndexOf(" "c)
            Dim strHead As String = If(intSp < 0, strCmd, strCmd.Substring(0, intSp))
            Dim strVal As String = If(intSp < 0, "", strCmd.Substring(intSp + 1).Trim())

            If strHead = "ADDR" Then
                intSel = CInt(Val(strVal))
                Return Nothing
            End If
            If intSel <> intAddr AndAlso intSel <> 0 Then Return Nothing '未選択は無応答

            Dim blnAckNow As Boolean = blnAck
            Dim strReply As String = Nothing
            If strHead.EndsWith("?") Then
                strReply = Query(strHead.TrimEnd("?"c))
            Else
                If strHead = "ALM:CLE" Then
                    intAlarm = 0
                ElseIf strVal <> "" Then
                    If strHead = "OUTP" Then
                        strVal = If(strVal = "ON" OrElse strVal = "1", "1", "0")
                    ElseIf IsNumeric(strVal) Then
                        strVal = Val(strVal).ToString(CultureInfo.InvariantCulture)
                    End If
                    dicSet(strHead) = strVal
                    If strHead = "SYST:COMM:SER:PACE" Then blnAck = (strVal = "ACK")
                End If
                If blnAckNow Then strReply = "OK"
                Measure()
            End If
            Return strReply
        End SyncLock
    End Function

    Private Function Query(ByVal strHead As String) As String
        Measure()
        Select Case strHead
            Case "*IDN"
                Return strIdn
            Case "MEAS:VOLT"
                Return dblVolt.ToString(CultureInfo.InvariantCulture)
            Case "MEAS:CURR"
                Return dblCurr.ToString(CultureInfo.InvariantCulture)
            Case "MEAS:POW"
                Return (dblVolt * dblCurr).ToString(CultureInfo.InvariantCulture)
            Case "STAT:MEAS:COND"
                Return (intStat Or intAlarm).ToString(CultureInfo.InvariantCulture)
            Case Else
                Return Value(strHead)
        End Select
    End Function
#End Region

#Region "計測"
    ' 抵抗負荷での出力を設定値から求め、OVP/OCP を判定する
    Private Sub Measure()
        dblVolt = 0
        dblCurr = 0
        intStat = 0
        If Value("OUTP") <> "1" Then Exit Sub
        dblCurr = Val(Value("VOLT")) / (dblLoad + Val(Value("RES")))
        intStat = STAT_CV_STS
        If dblCurr > Val(Value("CURR")) Then
            dblCurr = Val(Value("CURR"))
            intStat = STAT_CC_STS
        End If
        dblVolt = dblCurr * dblLoad
        If Val(Value("VOLT:PROT")) > 0 AndAlso dblVolt > Val(Value("VOLT:PROT")) Then intAlarm = intAlarm Or STAT_OVP_ALM
        If Val(Value("CURR:PROT")) > 0 AndAlso dblCurr > Val(Value("CURR:PROT")) Then intAlarm = intAlarm Or STAT_OCP_ALM
        If intAlarm <> 0 Then
            ' 保護動作で出力OFF
            dicSet("OUTP") = "0"
            dblVolt = 0
            dblCurr = 0
            intStat = 0
        End If
    End Sub
#End Region

End Class

Module Main

    ' 引数: [ポート(既定 5025)] [--addr n] [--idn "vendor,model,serial,version"] [--load ohms]
    Sub Main(ByVal args() As String)
        Dim intPort As Integer = 5025
        Dim intAddr As Integer = 1
        Dim strIdn As String = Unit.DEFAULT_IDN
        Dim dblLoad As Double = 10
        Dim i As Integer = 0
        Do While i < args.Length
            Select Case args(i)
                Case "--addr"
                    i += 1
                    intAddr = CInt(args(i))
                Case "--idn"
                    i += 1
                    strIdn = args(i)
                Case "--load"
                    i += 1
                    dblLoad = Val(args(i))
                Case Else
                    intPort = CInt(args(i))
            End Select
            i += 1
        Loop
        Dim psUnit As New Unit(intPort, intAddr, strIdn, dblLoad)
        psUnit.Start()
        Console.WriteLine("PowerSupply: 127.0.0.1:" & psUnit.Port & " addr " & intAddr)
        Thread.Sleep(Timeout.Infinite)
    End Sub

End Module
