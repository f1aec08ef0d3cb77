''' <summary>
''' 本工程的勘察工作量
''' </summary>
Public Class cls勘察工作量类
    ''' <summary>
    ''' The manager replaces the whole instance on each workload run, so these lists start empty and
    ''' nothing accumulates.
    ''' </summary>
    Public 动探工作量 As New List(Of 工作量.动探工作量数据结构)
    Public 静探工作量 As New List(Of 工作量.静探工作量数据结构)
    Public 钻探工作量 As New List(Of 工作量.钻探工作量数据结构)
    Public 取样工作量 As New List(Of 工作量.取样工作量数据结构)
    Public 标贯工作量 As 工作量.标贯工作量
    Public 原位测试的总孔数 As Integer
    Public 实际施工钻孔数 As Integer
    Public 波速孔数 As Integer
    Public 水位观测次数 As Integer
    Public 取样总孔数 As Integer
End Class
