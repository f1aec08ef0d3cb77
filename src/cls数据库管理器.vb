' Loads one geotechnical project into in-memory collections of strata, boreholes, sections,
' in-situ tests, water levels, core recovery and lab samples. It can load from a single database
' file (first constructor) or from a project folder plus a soil code-to-name file (second
' constructor). The public steps numbered 1 to 6 each run one processing routine over these shared
' collections and then raise 刚刚进行了数据分析, so listeners can refresh after every step. Results come
' back through read-only properties and through 取得所有原位测试的推导参数集合, which gathers what the statistics
' steps produced.
Imports System.Data.Common
Imports System.Data.OleDb

Partial Public Class cls数据库管理器

#Region "私有变量"

    ''' <summary>
    ''' Defaults to True; only the first constructor overwrites it from its parameter, so the
    ''' folder-based constructor always keeps True.
    ''' </summary>
    Dim Pub是否形成静探集合 As Boolean = True
    Dim Pub地层汇总分层检查OK As Boolean
    Dim Pub当前工程名称 As String


    Dim PubOleDbConn As New OleDbConnection

    Public WithEvents PubdSet本工程数据库的表集 As New DataSet

    Dim PubLstDGV地层一览表保存文件 As New List(Of String)


    Dim PubList华宁各钻孔土层描述 As New List(Of struZKBH_TCBH_描述)
    Dim PubList华宁土层编号名称对照表 As New List(Of 基本数据.地层数据结构)
#End Region

#Region "本工程数据集合"
    ''' <summary>
    ''' A ConcurrentBag lets several threads add strata at once but keeps no order, so code reading
    ''' it must not rely on insertion order.
    ''' </summary>
    Dim PubList本工程地层数据集合 As New Concurrent.ConcurrentBag(Of 基本数据.地层数据结构)
    Dim PubList本工程钻孔表集合 As New List(Of 基本数据.钻孔编号高程数据结构)
    Dim PubList本工程剖面号集合 As New List(Of 勘察方案说明.cls地质剖面)

    Dim PubList本工程标贯原始数据集合 As New List(Of 原位测试数据.标贯数据结构)
    Dim PubList本工程动探原始数据集合 As New List(Of 原位测试数据.动探数据结构)
    Dim PubList本工程静探原始数据集合 As New List(Of 原位测试数据.静探数据结构)
    Dim PubList本工程体波波速原始数据集合 As New List(Of 原位测试数据.体波波速数据结构)
    Dim PubList本工程采取率RQD原始数据集合 As New List(Of 基本数据.stru取芯)
    Dim PubList本工程水位数据结构集合 As New List(Of 基本数据.水位数据结构)

    Dim PubList本工程取样集合 As New List(Of 室内试验.取样数据结构)
    Dim PubList本工程岩石取样集合 As New List(Of 室内试验.取样数据结构)
    Dim PubList本工程固结试验集合 As New List(Of 室内试验.竖向固结试验数据结构)
    Dim PubList本工程直接剪切集合 As New List(Of 室内试验.直接剪切试验数据结构)


    Dim Publist本工程以地层编号进行分组的地层数据集合 As New List(Of 基本数据.地层数据结构)
    Dim PubCLS勘察工作量类实例 As New cls勘察工作量类

    ''' <summary>
    ''' 分析数据集合2和5的结果
    ''' </summary>
    Public ReadOnly Property 本工程以地层编号进行分组的地层数据集合 As List(Of 基本数据.地层数据结构)
        Get
            ' Returns the live list rather than a copy, so changes a caller makes to it alter this
            ' object's state.
            Return Publist本工程以地层编号进行分组的地层数据集合
        End Get
    End Property

    ''' <summary>
    ''' 分析数据集合3的结果
    ''' </summary>
    Public ReadOnly Property 勘察工作量 As cls勘察工作量类
        Get
            Return PubCLS勘察工作量类实例
        End Get
    End Property
#End Region

#Region "类构造相关变量"

    Dim WithEvents PubFrm进度面板 As New frmProgressbar

    ''' <summary>
    ''' 计算主技工作量时，钻探进尺是否包含动探进尺和静探进尺
    ''' </summary>
    ''' <remarks></remarks>
    Dim Pub钻探进尺包含动探进尺和静探进尺 As Boolean

    ''' <summary>
    ''' 配置文件的管理器，用于统计各类原始数据
    ''' </summary>
    Dim Pub配置文件管理器 As New cls配置文件管理器

#End Region

#Region "统计结果"
    Dim PubLstN10动探统计结果 As New List(Of 统计相关.一个岩土参数的统计及推荐取值管理器)
    Dim PubLstN635动探统计结果 As New List(Of 统计相关.一个岩土参数的统计及推荐取值管理器)
    Dim PubLstN120动探统计结果 As New List(Of 统计相关.一个岩土参数的统计及推荐取值管理器)
    Dim PubLst标贯统计结果 As New List(Of 统计相关.一个岩土参数的统计及推荐取值管理器)
    Dim PubLstN10动探原始击数统计结果 As New List(Of 统计相关.一个岩土参数的统计及推荐取值管理器)
    Dim PubLstN635动探原始击数统计结果 As New List(Of 统计相关.一个岩土参数的统计及推荐取值管理器)
    Dim PubLstN120动探原始击数统计结果 As New List(Of 统计相关.一个岩土参数的统计及推荐取值管理器)
    Dim PubLst标贯修正击数统计结果 As New List(Of 统计相关.一个岩土参数的统计及推荐取值管理器)
    Dim PubLst静探统计结果 As New List(Of 统计相关.一个岩土参数的统计及推荐取值管理器)
    Dim PubLst水位统计结果 As New List(Of 统计相关.一个岩土参数的统计及推荐取值管理器)
#End Region

#Region "事件"

    ''' <summary>
    ''' Raised at the end of every numbered analysis step, including step 4 when its statistics
    ''' failed.
    ''' </summary>
    Public Event 刚刚进行了数据分析 As 刚刚进行了数据分析EventHandler

#End Region


    Private Pub华宁土层代号名称对照文件 As String

    Dim dtTempTC As DataTable

    ''' <summary>
    ''' 数据库管理器初始化，从理正工程文件中
    ''' </summary>
    ''' <param name="带路径的理正数据库文件名">理正工程文件，在QY全部数据库中保存</param>
    ''' <param name="InPub更新数据库的程序">理正工程文件中的cad_dwg路径是绝对路径，在不同电脑上打开的理正文件，其路径变量不一样。通过将该程序找出，可以更新dwg文件的存储路径，以该程序为关键词找出所在的路径字符串，然后用当前理正工程文件的路径替代，得到正确的dwg文件路径</param>
    ''' <param name="InPubSaveFolder当前工程保存文件夹"></param>
    ''' <param name="形成静探集合">当工程中包含大量静探数据是，如果每个工程都读取数据重新整理会很浪费时间，如果已有静探数据的合并文件，则可以将本变量设置位False</param>
    ''' <remarks></remarks>
    Sub New(带路径的理正数据库文件名 As String, InPub更新数据库的程序 As String, InPubSaveFolder当前工程保存文件夹 As String, Optional 打开进度面板 As Boolean = True, Optional 密码 As String = "", Optional 形成静探集合 As Boolean = True)
        PubDatabase带路径的理正数据库文件名 = 带路径的理正数据库文件名
        ' Takes the text after the last backslash, then the part before its first dot: "X\Y\P1.db"
        ' gives "P1", and "a.b.db" gives "a".
        Pub当前工程名称 = Split(Split(PubDatabase带路径的理正数据库文件名, "\").ToList.Last, ".").ToList.First
        Pub更新数据库的程序 = InPub更新数据库的程序
        PubSaveFolder当前工程保存文件夹 = InPubSaveFolder当前工程保存文件夹
        _打开进度面板 = 打开进度面板
        PubPSW理正数据库密码 = 密码
        Pub是否形成静探集合 = 形成静探集合
        连接数据库_读入数据表集_生成原始数据集合()
        ' Set only after loading has finished.
        Pub手动编辑状态 = True
    End Sub
    ''' <summary>
    ''' 数据库管理器初始化（用于读取以钻孔表、地层表为代表的选题的保存文件）
    ''' </summary>
    ''' <param name="华宁土层编号和名称对照文件">华宁土层编号和名称对照文件</param>
    ''' <remarks></remarks>
    Public Sub New(华宁工程文件夹 As String, 华宁土层编号和名称对照文件 As String, Optional 打开进度面板 As Boolean = True)

        PubSaveFolder华宁工程文件夹 = 华宁工程文件夹
        _打开进度面板 = 打开进度面板
        Pub华宁土层代号名称对照文件 = 华宁土层编号和名称对照文件
        ' Only this constructor sets the data format explicitly.
        _Pub勘察数据格式 = TorneRex.勘察数据格式.华宁
        读入华宁到原始数据集合(False)
        Pub手动编辑状态 = True
    End Sub


    ''' <summary>
    ''' Concatenates the derived parameters in a fixed order: N10, N120, N635, standard penetration,
    ''' then cone penetration. Raw-blow, corrected-blow and water-level results are not included.
    ''' The result is empty until statistics have filled these lists.
    ''' </summary>
    Public Function 取得所有原位测试的推导参数集合() As List(Of 岩土工程参数取值.推导岩土参数数据结构)
        Dim lst结果 As New List(Of 岩土工程参数取值.推导岩土参数数据结构)
        For Each aN10动探统计结果管理器 In PubLstN10动探统计结果
            lst结果.AddRange(aN10动探统计结果管理器.推导岩土参数集合)
        Next
        For Each aN120动探统计结果管理器 In PubLstN120动探统计结果
            lst结果.AddRange(aN120动探统计结果管理器.推导岩土参数集合)
        Next
        For Each aN635动探统计结果管理器 In PubLstN635动探统计结果
            lst结果.AddRange(aN635动探统计结果管理器.推导岩土参数集合)
        Next
        For Each a标贯统计结果管理器 In PubLst标贯统计结果
            lst结果.AddRange(a标贯统计结果管理器.推导岩土参数集合)
        Next


        For Each a静探管理器 In PubLst静探统计结果
            lst结果.AddRange(a静探管理器.推导岩土参数集合)
        Next

        Return lst结果
    End Function

    ''' <summary>
    ''' 
    '''   1、读取各单位制定的华宁土层编号和名称对照表
    '''   2、读取各钻孔地层小结文件，将其按照钻孔-地层编号-地层描述放到一个极其臃肿的钻孔土层描述中（List(OF struZKBH_TCBH_描述)）
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub 分析数据集合1读取DGV地层一览表保存文件(使用钻孔表中的钻探深度字段 As Boolean, 钻探进尺包含动探进尺和静探进尺 As Boolean)
        ' Kept in class fields so the options outlive this call and other methods of the class can
        ' read them.
        Pub使用钻孔表中的钻探深度字段 = 使用钻孔表中的钻探深度字段
        Pub钻探进尺包含动探进尺和静探进尺 = 钻探进尺包含动探进尺和静探进尺
        读取DGV地层一览表保存文件()
        RaiseEvent 刚刚进行了数据分析()
    End Sub
    ''' <summary>
    ''' 从PubList华宁各钻孔土层描述通过筛选生成PubList本工程以地层编号进行分组的地层数据集合
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub 分析数据集合2获取本工程以地层编号进行分组的地层数据集合()
        获取本工程以地层编号进行分组的地层数据集合()
        RaiseEvent 刚刚进行了数据分析()
    End Sub


    Public Sub 分析数据集合3计算勘察工作量类()
        计算勘察工作量类()
        RaiseEvent 刚刚进行了数据分析()
    End Sub

    Public Sub 分析数据集合4统计原位测试成果()
        Try
            ' Each dynamic-probe type is analysed only if at least one record of that type exists.
            ' Standard penetration runs only for a non-empty list.
            If PubList本工程动探原始数据集合.Exists(Function(ss) ss.动探类型 = 原位测试数据.动探类型.轻型动力触探) Then 统计_动探(原位测试数据.动探类型.轻型动力触探)
            If PubList本工程动探原始数据集合.Exists(Function(ss) ss.动探类型 = 原位测试数据.动探类型.重型动力触探) Then 统计_动探(原位测试数据.动探类型.重型动力触探)
            If PubList本工程动探原始数据集合.Exists(Function(ss) ss.动探类型 = 原位测试数据.动探类型.超重型动力触探) Then 统计_动探(原位测试数据.动探类型.超重型动力触探)
            If PubList本工程标贯原始数据集合.Count > 0 Then 统计_标贯()
        Catch ex As Exception
            MsgBox("统计原始数据出错")
        End Try
        RaiseEvent 刚刚进行了数据分析()
    End Sub
    Public Sub 分析数据集合5生成各层土的原位测试指标特征叙述()
        生成各层土的原位测试指标特征叙述()
        RaiseEvent 刚刚进行了数据分析()
    End Sub

    Public Sub 分析数据集合6生成各层土的土工实验指标特征叙述()
        生成各层土的土工实验指标特征叙述()
        RaiseEvent 刚刚进行了数据分析()
    End Sub



End Class
