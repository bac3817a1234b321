' Designer half of the control form, plus the public and private state that the form's other code
' and other forms read and write. That state covers OVP and OCP label coordinates, values of types
' nested in frmMain, voltage, current and limit settings, and unsized arrays for the program
' table. Dispose releases the designer's component container before the base form tears itself
' down.
Imports System.Text.RegularExpressions

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmControl
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes sure MyBase.Dispose still runs if disposing the component
        ' container throws.
        Try
            ' Components are released only on an explicit Dispose (disposing True), not during
            ' finalisation. The container may be Nothing when the designer added no components.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' This runs for both values of disposing, so the base form always releases its own
            ' window resources.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these controls are WithEvents, Handles clauses in this class can bind to their
    ''' events.
    ''' </summary>
    Friend WithEvents LblOvpPointText As System.Windows.Forms.Label
    Friend WithEvents LblOcpPointText As System.Windows.Forms.Label
    Friend WithEvents LblOcpPoint As System.Windows.Forms.Label
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents chkProgStop As System.Windows.Forms.CheckBox

    '声明X坐标点位置
    Public intOvpPointX As Integer
    Public intOvpPointY As Integer
    Public intOvpPointTextX As Integer
    Public intOvpPointTextY As Integer
    Public intOcpPointX As Integer
    Public intOcpPointY As Integer
    Public intOcpPointTextX As Integer
    Public intOcpPointTextY As Integer


    '公共控件传递方式
    Public pspCtrl As frmMain.PowerSupplyProperty       '组合框控件 powersupply控件属性
    ''' <summary>
    ''' These fields use types nested in frmMain, so values of those types can be passed directly
    ''' between the two forms.
    ''' </summary>
    Public seCtrl As frmMain.StopEvent                  '停止事件属性
    Public pmCtrl As frmMain.ProgramManage              '程序管理属性
    ''' <summary>
    ''' PRG_ROW_MAX + 1 rows, made when the form loads.
    ''' </summary>
    Public prCtrl As frmMain.ProgramRow()               '编程输出模式表格属性
    Public dblVolt As Double                            '电压
    Public dblCurr As Double                            '电流
    Public dblDeltaR As Double                           '设置deltaR

    ' ----- 负载受控点属性 -----
    Public dblOvp As Double         '的OVP
    Public dblOcp As Double         '当前的OCP

    '测试项目
    Public blnVoltUpper_Ena As Boolean          '电压上限控制        20161121更改
    ''' <summary>
    ''' This value is paired with the enable flag above it. The same flag-then-value layout is used
    ''' for the lower voltage limit and the upper current limit.
    ''' </summary>
    Public dblVoltUpper As Double
    Public blnVoltLower_Ena As Boolean          '电压下限控制        20161121更改
    Public dblVoltLower As Double
    Public blnCurrUpper_Ena As Boolean          '电流上限控制        20161121更改
    Public dblCurrUpper As Double
    Public blnElapsedTime_Ena As Boolean
    Public tsElapsedTime As TimeSpan            '掐断时间
    Public lngElapsedTime As Long
    Public blnPauseClick As Boolean              '编程暂停控制参数
    Public blnGlobalOutp As Boolean              '编程后 OUTP控制参数
    '串口
    Private intDevAddr As Integer
    Private intPreDevAddr As Integer
    '下拉菜单
    Private chg As Boolean
    Private intCmbdisCnt As Integer

    Public strEndcell As String
    '表格
    Public intCol As Integer
    Public intRow As Integer
    ''' <summary>
    ''' A plain decimal number, set when the form loads.
    ''' </summary>
    Public number As Regex
    '表格
    Public arrayDGVolt() As Double
    ''' <summary>
    ''' These arrays are declared without bounds, so each one is Nothing until an array is assigned
    ''' to it. Indexing one before that throws.
    ''' </summary>
    Public arrayDGAmp() As Double
    Public arrayDGTime() As Double
    Public arrayDGMode() As Double
    Public ProgMode As Integer
    Public intProgEnd As Integer
    Public SelectRow As Integer
    Public blnCheckCell As Boolean                 '表格的选择判断
    Public blnDownCtrV As Boolean               '电压的数显键盘
    '表格用到的时间变量，public可以作用域不变化，
    Public dbl_TIME_MAX As Double             '时间最大值
    Public dbl_TIME_MIN As Double             '最小值
    Public dbl_TIME_FORMAT As String                     '时间格式


    '-----------实现图片大小自动调节----------
    Private mlngHeight As Integer '原始高度
    Private mlngWidth As Integer '原始宽度
    '记录改变的控件的坐标
    Private mintSelectCol As Short
    Private mintSelectRow As Short
    Public mblnEdit As Boolean
    Private mintOutputMode As Short
    '-----------实现图片大小自动调节----------
End Class
