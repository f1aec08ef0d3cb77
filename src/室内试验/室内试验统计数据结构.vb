' Holds three things: one statistics row per test indicator, a temporary row used while parsing
' lab files, and a shorter statistics row. No code here fills them.
Namespace 室内试验

    ''' <summary>
    ''' 一个试验指标的统计数据结构
    ''' </summary>
    Public Structure 室内试验一个试验指标的统计数据结构

        ''' <summary>
        ''' Grouping keys for one statistics row: layer number, sample name, state, weathering
        ''' degree and layer code.
        ''' </summary>
        Dim tcbh As String
        Dim ytmc As String '样本名称，如水位上、下降土样...
        Dim 状态 As String
        Dim fhcd As String
        Dim tclm As String
        Dim 岩土参数名称 As String
        Dim 最终成果表格中本地层的代号 As String
        Dim 最终成果表格中本地层的单位 As String
        ''' <summary>
        ''' count, min, max, ave and stev are set by whatever routine fills the row; this structure
        ''' computes nothing.
        ''' </summary>
        Dim count As Integer
        Dim min As Double
        Dim max As Double
        Dim ave As Double
        Dim stev As Double
        Dim 变异系数 As Double
        Dim 修正系数 As Double
        Dim 标准值 As Double
        Dim 统计参数输出设置 As 统计相关.统计参数的输出设置

    End Structure

    ''' <summary>
    ''' 用于解析土工试验文件数据行类集合的临时数据结构
    ''' </summary>
    Public Structure 用于解析土工试验文件数据行类集合的临时数据结构
        Dim tcbh As String
        Dim tclm As String '后期使用时根据土层编号从地层集合中查找相关地层的土层次类，从而分辨土状态下的物理性质指标还是流塑态下的物理性质指式。
        Dim ytmc As String
        Dim zhuangtai As String
        Dim fhcd As String
        Dim paraname As String
        Dim paraValue As Double

    End Structure


    ''' <summary>
    ''' Lacks the layer number, layer code, output code and unit, coefficient of variation and
    ''' output settings of the fuller statistics structure above.
    ''' </summary>
    Public Structure staticPara
        Dim ytmc As String '统一名字
        Dim zhuangtai As String
        Dim fhcd As String
        Dim ParaName As String
        Dim count As Integer
        Dim min As Double
        Dim max As Double
        Dim average As Double
        Dim stev As Double
        Dim xiuzhengxishu As Double
        Dim biaozhunzhi As Double

    End Structure
End Namespace
