' Loads the project's rock-sample and in-situ test tables from the shared DataSet into typed lists
' on the manager class. Each loader reads one named table, builds one structure per row, and fills
' a list that it first clears or replaces, so calling a loader again does not append duplicates.
' Every column read sits in its own Try, so a missing or unconvertible value leaves only that
' field at its default and the rest of the row still loads. The rock-sample loader also looks up
' the stratum list to copy layer attributes, and drives an optional progress window through the
' show, update and hide helpers in that order. The dynamic-probe loader converts rows in parallel
' and then sorts the result.
Imports Microsoft.VisualBasic
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports System.Collections.Concurrent

Partial Public Class cls数据库管理器

    ''' <summary>
    ''' Builds the rock-sample list from table t_yanshi. The stratum list must already be loaded,
    ''' because layer attributes are copied from it. Warnings for unmatched samples are appended to
    ''' lbl取样深度警告信息, which this method never resets.
    ''' </summary>
    Private Sub DataSet转换数据到岩石取样集合()
        Dim dt As DataTable = PubdSet本工程数据库的表集.Tables("t_yanshi")
        显示进度窗口并设置进度最小最大和初始值("正在生成岩石取样集合...", dt.Rows.Count, 0, 0)
        PubList本工程岩石取样集合.Clear()
        For i = 0 To dt.Rows.Count - 1
            Dim tmp原岩取样数据 As New 室内试验.取样数据结构
            进度窗口显示进度i(i)
            Try
                tmp原岩取样数据.zkbh = dt.Rows(i).Item("zkbh")
            Catch ex As Exception

            End Try
            Try
                tmp原岩取样数据.取样编号 = dt.Rows(i).Item("qybh")
            Catch ex As Exception

            End Try
            Try
                ' The sample's top depth is rounded to two decimals. A null or non-numeric value
                ' leaves qysd at its default.
                tmp原岩取样数据.qysd = Math.Round(dt.Rows(i).Item("qysdtop"), 2)
            Catch ex As Exception

            End Try

            Try
                ' If qycd is missing or cannot convert, the length falls back to 0.2, so the layer
                ' test below still has an interval to check.
                tmp原岩取样数据.QYCD取样长度 = Math.Round(dt.Rows(i).Item("qycd"), 2)
            Catch ex As Exception
                tmp原岩取样数据.QYCD取样长度 = 0.2
            End Try
            ' A layer matches only when the sample's top (qysd) and bottom (qysd + length) both
            ' lie inside the layer's top-to-bottom range in the same borehole. Example: a sample
            ' at 5.00 with length 0.2 spans 5.00 to 5.20. A layer from 3.0 to 5.1 fails because
            ' 5.20 is below its bottom, so a sample that crosses a boundary gets no layer.
            If Me.PubList本工程地层数据集合.ToList.Exists(Function(ss) ss.zkbh = tmp原岩取样数据.zkbh AndAlso ss.层顶深度 <= tmp原岩取样数据.qysd AndAlso ss.层底深度 >= tmp原岩取样数据.qysd AndAlso ss.层顶深度 <= tmp原岩取样数据.qysd + tmp原岩取样数据.QYCD取样长度 AndAlso ss.层底深度 >= tmp原岩取样数据.qysd + tmp原岩取样数据.QYCD取样长度) Then
                ' If several layers qualify, Find returns the first one in list order.
                Dim tmp地层数据结构 As 基本数据.地层数据结构 = Me.PubList本工程地层数据集合.ToList.Find(Function(ss) ss.zkbh = tmp原岩取样数据.zkbh AndAlso ss.层顶深度 <= tmp原岩取样数据.qysd AndAlso ss.层底深度 >= tmp原岩取样数据.qysd AndAlso ss.层顶深度 <= tmp原岩取样数据.qysd + tmp原岩取样数据.QYCD取样长度 AndAlso ss.层底深度 >= tmp原岩取样数据.qysd + tmp原岩取样数据.QYCD取样长度)
                tmp原岩取样数据.tymc = tmp地层数据结构.tcmc
                tmp原岩取样数据.土层编号 = tmp地层数据结构.TCBH
                tmp原岩取样数据.地质时代 = tmp地层数据结构.地质时代
                tmp原岩取样数据.地质成因 = tmp地层数据结构.地质成因
                tmp原岩取样数据.tcksx = tmp地层数据结构.tcksx
                tmp原岩取样数据.tcmsd = tmp地层数据结构.tcmsd
                tmp原岩取样数据.tcsid = tmp地层数据结构.tcsid
                tmp原岩取样数据.风化程度 = tmp地层数据结构.风化程度
            Else
                ' Each unmatched sample adds one line to the warning text, with a line break
                ' before its borehole number.
                lbl取样深度警告信息 = $"{lbl取样深度警告信息} {vbCrLf}{tmp原岩取样数据.zkbh}中的取样数据无法确定土层名称，因为取样深度超出了钻孔的深度范围或者取样跨越了两个土层。"
            End If
            Try
                ' Every record read from this table is tagged as a rock sample.
                tmp原岩取样数据.取样类型 = 室内试验.取样类型.岩样
            Catch ex As Exception

            End Try
            Try
                tmp原岩取样数据.天然含水率 = dt.Rows(i).Item("hsl")
            Catch ex As Exception

            End Try
            Try
                tmp原岩取样数据.天然密度 = dt.Rows(i).Item("trmd")
            Catch ex As Exception

            End Try
            Try
                tmp原岩取样数据.干密度 = dt.Rows(i).Item("gmd")
            Catch ex As Exception

            End Try
            Try
                tmp原岩取样数据.颗粒密度 = dt.Rows(i).Item("klmd")
            Catch ex As Exception

            End Try
            Try
                tmp原岩取样数据.吸水率 = dt.Rows(i).Item("xsl")
            Catch ex As Exception

            End Try
            Try
                tmp原岩取样数据.饱和吸水率 = dt.Rows(i).Item("bhxsl")
            Catch ex As Exception

            End Try
            Try
                tmp原岩取样数据.天然单轴抗压强度 = dt.Rows(i).Item("DZKYQD_TR")
            Catch ex As Exception

            End Try
            Try
                tmp原岩取样数据.烘干单轴抗压强度 = dt.Rows(i).Item("DZKYQD_HG")
            Catch ex As Exception

            End Try
            Try
                tmp原岩取样数据.饱和单轴抗压强度 = dt.Rows(i).Item("DZKYQD_BH")
            Catch ex As Exception

            End Try
            Try
                tmp原岩取样数据.抗剪断试验内摩擦角 = dt.Rows(i).Item("KJDQD_NMCJ")
            Catch ex As Exception

            End Try
            Try
                tmp原岩取样数据.抗剪断试验内聚力 = dt.Rows(i).Item("KJDQD_NJL")
            Catch ex As Exception

            End Try
            Try
                tmp原岩取样数据.直接剪切内摩擦角 = dt.Rows(i).Item("KJQJZJ_NMCJ")
            Catch ex As Exception

            End Try
            Try
                tmp原岩取样数据.直接剪切内聚力 = dt.Rows(i).Item("KJQJZJ_NJL")
            Catch ex As Exception

            End Try
            Try
                tmp原岩取样数据.纵波波速 = dt.Rows(i).Item("SBBS_ZBBS")
            Catch ex As Exception

            End Try
            Try
                tmp原岩取样数据.横波波速 = dt.Rows(i).Item("SBBS_HBBS")
            Catch ex As Exception

            End Try
            Try

            Catch ex As Exception

            End Try
            Try

            Catch ex As Exception

            End Try
            ' Samples are added even when no layer matched. Such samples keep empty layer fields.
            PubList本工程岩石取样集合.Add(tmp原岩取样数据)
        Next
        隐藏进度窗口()
    End Sub

    ''' <summary>
    ''' All three progress helpers do nothing unless _打开进度面板 is set. Callers pass the maximum before
    ''' the minimum.
    ''' </summary>
    Private Sub 显示进度窗口并设置进度最小最大和初始值(lbTxt As String, max As Integer, min As Integer, 初始值 As Integer)
        If _打开进度面板 Then
            PubFrm进度面板.Show()
            PubFrm进度面板.Text = lbTxt
            PubFrm进度面板.Refresh()
            PubFrm进度面板.ProgressBar1.Maximum = max
            PubFrm进度面板.ProgressBar1.Minimum = min
            PubFrm进度面板.ProgressBar1.Value = 初始值
            PubFrm进度面板.ProgressBar1.Refresh()
        End If
    End Sub
    Private Sub 进度窗口显示进度i(当前值 As Integer)
        If _打开进度面板 Then
            Try
                ' The Try absorbs the exception ProgressBar raises when a value falls outside its
                ' Minimum..Maximum range.
                PubFrm进度面板.ProgressBar1.Value = 当前值
                PubFrm进度面板.ProgressBar1.Refresh()
            Catch ex As Exception

            End Try
        End If
    End Sub
    Private Sub 隐藏进度窗口()
        If _打开进度面板 Then
            Try
                ' The bar is reset to zero before hiding, so the next call to the show helper
                ' starts from an empty bar.
                PubFrm进度面板.ProgressBar1.Value = 0
                PubFrm进度面板.ProgressBar1.Refresh()
                PubFrm进度面板.Hide()
            Catch ex As Exception

            End Try
        End If
    End Sub

    Private Sub DataSet转换数据到动探集合()
        Dim tmp局部函数 As New cls数据库管理器局部函数
        Dim dt As DataTable = PubdSet本工程数据库的表集.Tables("z_y_dongtan")
        ' The rows are copied into a ConcurrentBag, so Parallel.ForEach can hand them to worker
        ' threads independently of the DataTable.
        Dim queue As ConcurrentBag(Of DataRow) = New ConcurrentBag(Of DataRow)(dt.AsEnumerable)
        PubList本工程动探原始数据集合.Clear()
        ' A fresh ConcurrentBag is assigned before the parallel run. Results are read back from it
        ' afterwards, and this type supports concurrent adds.
        tmp局部函数.动探数据集合 = New ConcurrentBag(Of 原位测试数据.动探数据结构)
        ' Parallel.ForEach returns only after every row has been processed, so the bag is complete
        ' when the next line reads it.
        Parallel.ForEach(queue, AddressOf tmp局部函数.探访数据到动探数据结构)
        Me.PubList本工程动探原始数据集合 = tmp局部函数.动探数据集合.ToList
        ' Neither the parallel run nor the bag keeps any order, so the list is sorted by borehole
        ' and then by depth. Example: rows of one borehole at 2.0 and 1.0 finish in either order
        ' but end up as 1.0 then 2.0.
        Me.PubList本工程动探原始数据集合 = Me.PubList本工程动探原始数据集合.OrderBy(Function(ss) ss.zkbh).ThenBy(Function(ss) ss.dsd).ToList
    End Sub
    ''' <summary>
    ''' Loads static cone penetration rows from z_y_jingtan one at a time. It shows no progress
    ''' window and does not sort.
    ''' </summary>
    Private Sub DataSet转换数据到静探集合()

        Dim dt As DataTable = PubdSet本工程数据库的表集.Tables("z_y_jingtan")
        ' Each row starts from a new instance, so a field whose read fails stays empty rather than
        ' keeping the previous row's value. The RQD and wave-velocity loaders below do the same.
        PubList本工程静探原始数据集合.Clear()
        For i = 0 To dt.Rows.Count - 1
            Dim tmp静探原始数据 As New 原位测试数据.静探数据结构

            Try
                tmp静探原始数据.zkbh = dt.Rows(i).Item("zkbh")
            Catch ex As Exception

            End Try


            Try
                ' Depth and the resistance readings are rounded to two decimals. The type and
                ' pore-pressure values are stored as read.
                tmp静探原始数据.dsd = Math.Round(dt.Rows(i).Item("jtdsd"), 2)
            Catch ex As Exception

            End Try
            Try
                tmp静探原始数据.静探类型 = dt.Rows(i).Item("jtlx")
            Catch ex As Exception

            End Try
            Try
                tmp静探原始数据.孔隙水压力 = dt.Rows(i).Item("jtkxyl")
            Catch ex As Exception

            End Try
            Try
                tmp静探原始数据.ps = Math.Round(dt.Rows(i).Item("jtbgrzl"), 2)
            Catch ex As Exception

            End Try
            Try
                tmp静探原始数据.qc = Math.Round(dt.Rows(i).Item("jtztzl"), 2)
            Catch ex As Exception

            End Try
            Try
                tmp静探原始数据.cmzl = Math.Round(dt.Rows(i).Item("jtcmz"), 2)
            Catch ex As Exception

            End Try
            Try
                tmp静探原始数据.摩阻比 = Math.Round(dt.Rows(i).Item("jtmzb"), 2)
            Catch ex As Exception

            End Try
            PubList本工程静探原始数据集合.Add(tmp静探原始数据)
        Next
    End Sub

    ''' <summary>
    ''' Loads core recovery and RQD values per depth from z_g_yxrqd, rounding each to two decimals.
    ''' A failed read leaves that field at its default.
    ''' </summary>
    Private Sub DataSet转换数据到采取率RQD集合()
        Dim dt As DataTable = PubdSet本工程数据库的表集.Tables("z_g_yxrqd")
        PubList本工程采取率RQD原始数据集合.Clear()
        For i = 0 To dt.Rows.Count - 1
            Dim tmp采取率RQD原始测试数据 As New 基本数据.stru取芯
            Try
                tmp采取率RQD原始测试数据.zkbh = dt.Rows(i).Item("zkbh")
            Catch ex As Exception

            End Try

            Try
                tmp采取率RQD原始测试数据.dsd = Math.Round(dt.Rows(i).Item("yrsd"), 2)
            Catch ex As Exception

            End Try
            Try
                tmp采取率RQD原始测试数据.qxl = Math.Round(dt.Rows(i).Item("yrcql"), 2)
            Catch ex As Exception

            End Try
            Try
                tmp采取率RQD原始测试数据.rqd = Math.Round(dt.Rows(i).Item("yrrqd"), 2)
            Catch ex As Exception

            End Try
            PubList本工程采取率RQD原始数据集合.Add(tmp采取率RQD原始测试数据)
        Next
    End Sub

    ''' <summary>
    ''' Loads borehole wave-velocity readings from z_y_bosu. Depth and both velocities are rounded
    ''' to two decimals.
    ''' </summary>
    Private Sub DataSet转换数据到波速集合()
        Dim dt As DataTable = PubdSet本工程数据库的表集.Tables("z_y_bosu")
        PubList本工程体波波速原始数据集合.Clear()
        For i = 0 To dt.Rows.Count - 1
            Dim tmp体波波速原始测试数据 As New 原位测试数据.体波波速数据结构
            Try

                tmp体波波速原始测试数据.zkbh = dt.Rows(i).Item("zkbh")

            Catch ex As Exception

            End Try

            Try

                tmp体波波速原始测试数据.dsd = Math.Round(dt.Rows(i).Item("bssd"), 2)

            Catch ex As Exception

            End Try
            Try
                tmp体波波速原始测试数据.横波波速 = Math.Round(dt.Rows(i).Item("bshbs"), 2)
            Catch ex As Exception

            End Try
            Try
                tmp体波波速原始测试数据.纵波波速 = Math.Round(dt.Rows(i).Item("bszbs"), 2)
            Catch ex As Exception

            End Try
            PubList本工程体波波速原始数据集合.Add(tmp体波波速原始测试数据)
        Next
    End Sub

End Class
