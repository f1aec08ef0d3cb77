' Holds one row of a sheet from the extracted soil-test file: sample identity, depths and
' descriptions, the matched database stratum with its comparison result, a delete flag, and
' parameter entries keyed by preset names.
Namespace 室内试验
    ''' <summary>
    ''' 该类对应着土工试验抽取文件里的每一个sheet的每一行。
    ''' </summary>
    Public Class 土工试验文件数据行类
        Public ytmc As String   '土的名称
        Public 试样在理正数据库中的土层编号 As String
        Public 钻孔编号 As String
        Public 取样编号 As Integer  '取样编号
        ''' <summary>
        ''' 试样顶深度，不是取样顶深度。两者有时会相差0.1米。
        ''' </summary>
        Public 取样顶深度 As Double
        ''' <summary>
        ''' 试样底深度，不是取样底深度。两者有时会相差0.1米。
        ''' </summary>
        Public 取样底深度 As Double

        Public syzhuangtai As String  '试样状态
        Public fhcd As String '风化程度
        Public btbh As Integer   '所在页码
        Public btrow As Integer   '所在行号
        Public 数据库中的土层名称 As String
        Public 数据库中的状态 As String
        Public 数据库中的土层类别名称 As String
        Public 本试样和数据库中相应土层的比对结果 As String
        Public 删除标记 As Boolean    '如果删除为True
        Public 单个岩土参数数据结构集合 As List(Of 单个岩土参数数据结构)
        ''' <summary>
        ''' Makes one entry per preset name, in the same order, setting only the name; duplicate
        ''' names give duplicate entries.
        ''' </summary>
        Public Sub New(ByVal 预设岩土参数名称集合 As List(Of String))
            单个岩土参数数据结构集合 = New List(Of 单个岩土参数数据结构)
            For Each tp In 预设岩土参数名称集合
                Dim st As 单个岩土参数数据结构
                st.岩土参数名称 = tp
                单个岩土参数数据结构集合.Add(st)
            Next
        End Sub

    End Class
End Namespace
