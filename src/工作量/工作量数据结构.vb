Namespace 工作量
    ''' <summary>
    ''' 钻探工作量
    ''' </summary>
    Public Structure 钻探工作量数据结构
        ''' <summary>
        ''' 钻探进尺
        ''' </summary>
        Public 钻探进尺 As Double
        ''' <summary>
        ''' 钻探孔数
        ''' </summary>
        Public 钻孔数 As Integer
        ''' <summary>
        ''' 护壁方式
        ''' </summary>
        Public 护壁方式 As 护壁方式
        ''' <summary>
        ''' The unit is free text, so nothing checks it against 钻探进尺.
        ''' </summary>
        Public unit As String
        ''' <summary>
        ''' 文本方式的钻探说明
        ''' </summary>
        Public 钻探说明文本 As String
    End Structure

    ''' <summary>
    ''' 测绘工作量
    ''' </summary>
    Public Structure 工程地质测绘工作量数据结构

        ''' <summary>
        ''' 测绘面积
        ''' </summary>
        Public 测绘面积 As Double
        ''' <summary>
        ''' 测绘比例
        ''' </summary>
        Public 测绘比例 As String
        ''' <summary>
        ''' 测绘工作量的相关单位
        ''' </summary>
        Public unit As String

        ''' <summary>
        ''' 文本化说明
        ''' </summary>
        Public text As String
    End Structure

    ''' <summary>
    ''' 标贯工作量
    ''' </summary>
    Public Structure 标贯工作量
        ''' <summary>
        ''' 标贯次数
        ''' </summary>
        Public 标贯次数 As Integer
        ''' <summary>
        ''' 标贯孔数
        ''' </summary>
        Public 标贯孔数 As Integer
    End Structure

    ''' <summary>
    ''' 取样工作量
    ''' </summary>
    Public Structure 取样工作量数据结构
        ''' <summary>
        ''' 件数 and 取样孔数 are separate counts and are not derived from each other.
        ''' </summary>
        Public 件数 As Integer
        Public 类型 As JalraNor.室内试验.取样类型
        Public 取样孔数 As Integer
    End Structure

    ''' <summary>
    ''' 动探工作量
    ''' </summary>
    Public Structure 动探工作量数据结构
        ''' <summary>
        ''' Sounding amount is a Double length, while wave-velocity work at 次数 is an Integer count.
        ''' </summary>
        Public 进尺 As Double
        Public 类型 As JalraNor.原位测试数据.动探类型
        Public 动探孔数 As Integer
    End Structure

    ''' <summary>
    ''' 静探工作量
    ''' </summary>
    Public Structure 静探工作量数据结构
        Public 进尺 As Double
        Public 类型 As JalraNor.原位测试数据.静探类型
        Public 静探孔数 As Integer
    End Structure

    ''' <summary>
    ''' 波速工作量
    ''' </summary>
    Public Structure 波速工作量数据结构
        Public 次数 As Integer
        Public 类型 As JalraNor.原位测试数据.波速类型
        Public 波速孔数 As Integer
    End Structure

    ''' <summary>
    ''' 测量工作量
    ''' </summary>
    Public Structure 测量工作量数据结构
        ''' <summary>
        ''' 工作量 is a bare number whose meaning comes from unit. scale is text, like 测绘比例.
        ''' </summary>
        Public 工作量 As Double
        Public 类型 As 测量类型
        Public unit As String
        Public text As String
        Public scale As String
    End Structure

    ''' <summary>
    ''' 室内试验工作量
    ''' </summary>
    Public Structure 室内实验工作量数据结构
        ''' <summary>
        ''' 试验件数
        ''' </summary>
        Public 件数 As Integer
        ''' <summary>
        ''' 试验类型
        ''' </summary>
        Public 类型 As JalraNor.室内试验.室内实验类型

    End Structure
End Namespace
