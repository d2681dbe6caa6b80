' Declares the construction, disposal and shared state of a calculation form. The constructor
' builds the designer controls first and then creates the Calc.Jsc calculation object, which is
' held WithEvents so the form can handle its events. The fields hold table indexes, column
' positions for the labour-material-machine grid, the array of open grids, print settings, and
' working buffers for fees, formulas, measurement data and row dragging.
Option Strict Off
Option Explicit On

Imports C1.Win.C1FlexGrid
Imports System.Data.SqlClient


Partial Public Class FrmJs
    Inherits System.Windows.Forms.Form

#Region " Windows 窗体设计器生成的代码 "

    ''' <summary>
    ''' InitializeComponent must run before oJsc is assigned, so any code that reacts to the new
    ''' calculation object already finds the controls created.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        '此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        '在 InitializeComponent() 调用之后添加任何初始化
        oJsc = New Calc.Jsc          '实例一个计算对象
    End Sub


    'Windows 窗体设计器需要下一过程

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Designer components are released only on an explicit Dispose; on the finalizer path
        ' (disposing False) they are left alone.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base form is disposed in both cases, after the designer components.
        MyBase.Dispose(disposing)
    End Sub

#End Region

    ''' <summary>
    ''' Because the field is WithEvents, assigning a new Calc.Jsc detaches handlers from the old
    ''' instance and attaches them to the new one.
    ''' </summary>
    Private WithEvents oJsc As Calc.Jsc

    '属性声明
    Const miCols As Short = 16                      '所有列数（定额、工料机、费用、注册）
    Const miCols2 As Short = 12
    Const miCols3 As Short = 6                      '所有列数（总控表、连级表）
    ''' <summary>
    ''' i_De through i_Zb run from 0 to 3 and index msgDisp, whose bound of 3 gives exactly four
    ''' slots.
    ''' </summary>
    Const i_De As Short = 0                         '定额表
    Const i_Cl As Short = 1                         '工料机表
    Const i_Fy As Short = 2                         '费用表
    Const i_Zb As Short = 3                         '总控表

    '工料机表列定义
    Const fgCl_Name As Integer = 0                  '工料机名称
    Const fgCl_Dw As Integer = 1                    '单位
    Const fgCl_Dj As Integer = 2                    '单价
    Const fgCl_Data As Integer = 3                  '工料机下一行的测算数据
    Const fgCl_Types As Integer = 4                 '类型
    Const fgCl_JJ As Integer = 5                    '集团属性
    Const fgCl_Lx As Integer = 6                    '点击工料机名称，系统将自动填写本列，原代码中此列为隐藏列，只比工料机表多出来一列，内容包含：编辑某行列数，工料机名称，指标id

    '以下为公共变量
    Public msData As String                         '当前打开的数据库
    Public miWorkChange As Short                      '用于存放工作是否是从其它画面转过来的
    Public miChange As Short                          '判断表是是否已修改
    Public miSSTab As Integer                       '用于存放当前打开的表
    ''' <summary>
    ''' Declared with upper bound 3, so slots 0 to 3 match the table constants i_De to i_Zb.
    ''' </summary>
    Public msgDisp(3) As C1.Win.C1FlexGrid.C1FlexGrid   '指定当前打开的表格
    Public msgPrintersetting As New System.Drawing.Printing.PrinterSettings     '上2行：保存打印设置
    ''' <summary>
    ''' Field initializers run in declaration order, so msgPrintersetting already exists when this
    ''' page setting is built from it.
    ''' </summary>
    Public msgPageSetting As New System.Drawing.Printing.PageSettings(msgPrintersetting)

    '以下为私有变量
    Private mTableName As DeTableName               '当前表的一些名称
    Private mPrintSheet As PrintSheet
    Private mbOldRedraw As Boolean                  '用于表格调数时，主要避免表格重复绘制
    Private mbValueChange As Boolean                '判断当前表格是否变动值，即是否需要计算
    Private miClChange As Short                       '判断现场日志是否有变动
    Private mdPrvValue As Double                    '变动前的值，用于进行比较
    Private mbAfterSelChange As Boolean = False     '用于判断是否处于AfterSelChange事件中

    Private miCalcFlag As Integer                   '  计算标志 =1 定额分析、=2 定额计算表、=3 预算分析书
    Private mdFy(7) As Double                       '保存手续费、职工福利费、管理费、亏损贴补、变动差价、预备费
    '保存运输费率，增加公路运输费定义
    Private mdClDatas(3) As Double                  '用于保存当前工料机下一行的测算数据 长，宽，高，体积
    Private msClDws(3) As String                    '用于保存工料机测算数据的单位
    Private mbAddOrDelCl As Boolean                 '此开关用于是否增加工料机时，均不计算负荷率
    Private msTzxs(3) As String                     '分别存放主要工料机的调整系数，机械台班调整系数，其他工料机调整系数，系数调整后乘以定额消耗
    '数组的含义为定额、工料机、费用、总控表
    Private msLSTX(2, 3) As String            ' 用于存放工料机的连锁调整
    Private msAllCL() As String
    Private msCl() As String                   '用于保存工料机数据，该数据主要用于表格的自动填充
    Private miDirNum As Integer                         '用于定义拖拉时行的属性
    Private miDirLoc As Short                           '用于定义拖拉时的拖拉属性模式acrosscol.alldirections,permutecellsync
    Private mDirRow() As DirRowType                 '用于定义拖拉时的行属性
    Public miMouseFlag As Short                           ' 用于判断用户是否用鼠标右键选择了操作对象


    '***批量增加算法专用的变量定义
    Private miClID As Integer                       '当前记录的工料机编号
    Private msAddOrDel As String                    '记录加减操作的区别
    Private mbZZS As Boolean                        ' value false 表示计算不含增值税的结果，ture值表示含增值税的结果
    Private msScjName As String                     ' 用于自动生成生产价时的工料机名称
    Private msGs() As String                        ' 用于保存公式中数据
    Private msGs2() As String                       ' 用于保存公式中数据
    Private msJe() As String                        ' 用于保存每个公式的结果
    ''' <summary>
    ''' Upper bound 8 gives nine formula slots, indexed 0 to 8.
    ''' </summary>
    Private msFys(8) As String                      '用于保存费用的计算公式
    '***定额记录定义
    Private mPageHeight() As Integer                '定义每张表的高度
    Private mSheetWidths As Integer                 '获取表格的总宽度
    '对应于C1.win.C1Sizer.VB
    Const mGJ As Integer = 1
    Const mMM As Integer = 3
    Const mJS As Integer = 2
    Private miPages As Integer                      '页数
    Private miThePage As Integer

End Class
