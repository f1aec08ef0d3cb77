Imports System.Collections.Concurrent

''' <summary>
''' 数据库管理器并行读入数据表时使用的函数
''' </summary>
Public Class cls数据库管理器局部函数
    ''' <summary>
    ''' Shared by every thread of the Parallel.ForEach that calls 探访数据到动探数据结构, so it must be
    ''' assigned before the first call; ConcurrentBag keeps no order, so rows do not come out in
    ''' table order.
    ''' </summary>
    Public 动探数据集合 As ConcurrentBag(Of 原位测试数据.动探数据结构)

    ''' <summary>
    ''' 读入z_y_dongtan表的一行，加入动探数据集合（在Parallel.ForEach中运行）
    ''' </summary>
    Public Sub 探访数据到动探数据结构(row As DataRow)
        ' Each field is read in its own Try, so a missing column or a value that won't convert
        ' leaves only that field at its default, and the row is still added.
        Dim tmp动探数据 As 原位测试数据.动探数据结构
        Try
            tmp动探数据.zkbh = row("zkbh")
        Catch ex As Exception
        End Try
        Try
            tmp动探数据.dsd = Math.Round(row("dtdsd"), 2)
        Catch ex As Exception
        End Try
        Try
            tmp动探数据.dtgc = Math.Round(row("dtgc"), 2)
        Catch ex As Exception
        End Try
        Try
            tmp动探数据.dtjs = row("dtjs")
        Catch ex As Exception
        End Try
        Try
            tmp动探数据.dtxzjs = row("dtxzjs")
        Catch ex As Exception
        End Try
        Try
            ' dtlx 1、2、3即枚举的轻型、重型、超重型
            tmp动探数据.动探类型 = CType(CInt(row("dtlx")), 原位测试数据.动探类型)
        Catch ex As Exception
        End Try
        动探数据集合.Add(tmp动探数据)
    End Sub
End Class
