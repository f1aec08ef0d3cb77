' Builds the project's stratum summary list by grouping every layer record on three layer-number
' fields and turning each group's depth, elevation and thickness ranges into a Chinese narrative
' sentence. Each summary then pulls saved column values from a tab-separated table file and
' fill-pattern names from the legend lookup. The saved-file lines are a shared list, filled by
' 读取DGV地层一览表保存文件 and read by 查询上次保存DGV地层一览表字段, so that loader must run before lookups can return
' values.
Option Explicit On
Imports System.Reflection
Partial Public Class cls数据库管理器


#Region "钻孔历史数据查看"

    ''' <summary>
    ''' 需要在地层一览表设计完成前调用
    ''' </summary>
    Sub 获取本工程以地层编号进行分组的地层数据集合()
        Try

            ' Cleared first so a rerun rebuilds the list rather than appending duplicates.
            Publist本工程以地层编号进行分组的地层数据集合.Clear()

            ' Anonymous-type Key fields make records with equal TCZCBH, TCYCBH and tccycbh fall
            ' into one group; text fields come from helper functions over the group and numeric
            ' fields from per-group Min/Max.
            Dim varqueryresults As IEnumerable =
                From dcdata In PubList本工程地层数据集合
                Group dcdata By key = New With {
                     Key dcdata.TCZCBH,
                     Key dcdata.TCYCBH,
                     Key dcdata.tccycbh} Into gg = Group
                Select tczcbh = key.TCZCBH,
                       tcycbh = key.TCYCBH,
                       tccycbh = key.tccycbh,
                       tcmc = returnTCMCfromIE(gg.ToList),
                       tclm = returntclmfromIE(gg.ToList),
                       风化程度 = returnFHCDfromIE(gg.ToList),
                       tcmsd = returnMSDfromIE(gg.ToList),
                       tcsid = returnSIDfromIE(gg.ToList),
                       tcksx = returnKeSuXingfromIE(gg.ToList),
                       地质时代 = returnDZSDfromIE(gg.ToList),
                       地质成因 = returnDZCYfromIE(gg.ToList),
                       minCengdibiaogao = gg.ToList.Min(Function(s) s.层底标高),
                       maxCengdibiaogao = gg.ToList.Max(Function(s) s.层底标高),
                       minCengdishengdu = gg.ToList.Min(Function(s) s.层底深度),
                       maxCengdishengdu = gg.ToList.Max(Function(s) s.层底深度),
                       minCengdingbiaogao = gg.ToList.Min(Function(s) s.层顶标高),
                       maxCengdingbiaogao = gg.ToList.Max(Function(s) s.层顶标高),
                       minCengdingshendu = gg.ToList.Min(Function(s) s.层顶深度),
                       maxCengdingshendu = gg.ToList.Max(Function(s) s.层顶深度),
                       minTCHD = gg.ToList.Min(Function(s) s.TCHD),
                       maxTCHD = gg.ToList.Max(Function(s) s.TCHD)

            ' The query elements are anonymous types read through Object, so member access is late
            ' bound and case-insensitive at run time, which is why var.mincengdibiaogao finds
            ' minCengdibiaogao.
            For Each var As Object In varqueryresults

                Dim var地层 As New 基本数据.地层数据结构

                var地层.TCZCBH = var.tczcbh
                var地层.TCYCBH = var.tcycbh
                var地层.tccycbh = var.tccycbh

                var地层.tcmc = var.tcmc
                var地层.tclm = var.tclm
                var地层.风化程度 = var.风化程度
                var地层.tcmsd = var.tcmsd
                var地层.tcsid = var.tcsid
                var地层.tcksx = var.tcksx
                var地层.地质时代 = var.地质时代
                var地层.地质成因 = var.地质成因

                With var地层.地层空间分布统计
                    Dim tcbg As String
                    Dim tcdbg As String
                    Dim tcdmsh As String
                    Dim tchd As String

                    .地层最小底标高 = var.mincengdibiaogao
                    .地层最大底标高 = var.maxcengdibiaogao
                    .地层最小顶标高 = var.mincengdingbiaogao
                    .地层最大顶标高 = var.maxcengdingbiaogao
                    .地层最小顶埋深 = var.mincengdingshendu
                    .地层最大顶埋深 = var.maxcengdingshendu
                    .地层最小厚度 = var.mintchd
                    .地层最大厚度 = var.maxtchd

                    ' Comparison is on two-decimal text, so min 12.344 and max 12.341 both give
                    ' "12.34" and print once, while 10.5 and 12.25 print as "10.50-12.25".
                    If .地层最小底标高.ToString("0.00") = .地层最大底标高.ToString("0.00") Then
                        tcbg = (.地层最小底标高.ToString("0.00"))
                    Else
                        tcbg = (.地层最小底标高.ToString("0.00") & "-" & .地层最大底标高.ToString("0.00"))
                    End If

                    If .地层最小顶标高.ToString("0.00") = .地层最大顶标高.ToString("0.00") Then
                        tcdbg = ("层顶标高" & (.地层最小顶标高.ToString("0.00")))
                    Else
                        tcdbg = ("层顶标高" & (.地层最小顶标高.ToString("0.00") & "-" & .地层最大顶标高.ToString("0.00")))
                    End If

                    If .地层最小顶埋深.ToString("0.00") = .地层最大顶埋深.ToString("0.00") Then
                        tcdmsh = ("地层埋深于地面下" & (.地层最小顶埋深.ToString("0.00")))
                    Else
                        tcdmsh = ("地层埋深于地面下" & (.地层最小顶埋深.ToString("0.00") & "-" & .地层最大顶埋深.ToString("0.00")))
                    End If

                    If .地层最小厚度.ToString("0.00") = .地层最大厚度.ToString("0.00") Then
                        tchd = ("地层厚度" & (.地层最小厚度.ToString("0.00")))
                    Else
                        tchd = ("地层厚度" & (.地层最小厚度.ToString("0.00") & "-" & .地层最大厚度.ToString("0.00")))
                    End If

                    var地层.地层空间分布叙述 = $"根据钻探揭露，该地层层底标高{tcbg}m，{tcdbg}m，{tcdmsh}m，{tchd}m。"
                End With
                ' Each lookup is wrapped separately so a failing column leaves only that field at
                ' its default and the rest still load.
                Try
                    var地层.color三维地层颜色 = 查询上次保存DGV地层一览表字段(var地层.TCBH, "三维地层颜色")
                Catch ex As Exception

                End Try
                Try
                    var地层.Descrip描述 = 查询上次保存DGV地层一览表字段(var地层.TCBH, "土层描述")
                Catch ex As Exception

                End Try
                Try
                    var地层.sugestion本土层工程特性 = 查询上次保存DGV地层一览表字段(var地层.TCBH, "土层工程特征评价")
                Catch ex As Exception

                End Try
                Try
                    var地层.图例替代岩土名称 = 查询上次保存DGV地层一览表字段(var地层.TCBH, "图例和报告显示岩土名称")
                Catch ex As Exception

                End Try

                Try
                    ' If no legend entry has this tcmc and Find yields Nothing, the member access
                    ' throws and the catch leaves the fill name unset.
                    var地层.填充图例名称 = Pub配置文件管理器.图例对照表.Find(Function(e1) e1.tcmc = var地层.tcmc).填充图例名称
                Catch ex As Exception
                End Try

                Try
                    var地层.填充图例叠加符号 = Pub配置文件管理器.图例对照表.Find(Function(e1) e1.tcmc = var地层.tcmc).填充图例叠加符号
                Catch ex As Exception
                End Try

                Publist本工程以地层编号进行分组的地层数据集合.Add(var地层)


            Next

            ' Sorted with a comparison delegate, so list order is set by that function rather than
            ' by grouping order.
            Publist本工程以地层编号进行分组的地层数据集合.Sort(AddressOf 数据处理和排序函数.数据处理函数.funcSort地层集合按土层编号排序函数)

        Catch ex As Exception
            ' Any failure above ends the whole loop, leaving the list with only the strata added
            ' so far.
            MsgBox("获取本工程以地层编号进行分组的地层数据集合" & Err.Description)
        End Try


    End Sub

    Private Sub 对数据结构的成员进行操作演示(字段名 As String)

        Dim yatype As Type = GetType(基本数据.地层数据结构)

        ' 获取类型所包含的所有字段
        Try
            ' GetFields with no arguments returns only public fields.
            Dim fields As FieldInfo() = yatype.GetFields
            For Each 字段 In fields

                If 字段.Name = 字段名 Then

                End If
            Next
        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' 需要在地层一览表设计完成后进行
    ''' </summary>
    Private Sub 读取DGV地层一览表保存文件()
        ' Cleared before reading, so when the file is absent the list stays empty and every lookup
        ' returns Nothing.
        PubLstDGV地层一览表保存文件.Clear()
        Dim file二维地层一览表路径 As String = $"{PubSaveFolder当前工程保存文件夹}\dgv地层一览表.txt"
        If IO.File.Exists(file二维地层一览表路径) Then
            PubLstDGV地层一览表保存文件 = System.IO.File.ReadAllLines(file二维地层一览表路径).ToList

        End If
    End Sub

    ''' <summary>
    ''' 需要在地层一览表设计完成后进行
    ''' </summary>
    Private Function 查询上次保存DGV地层一览表字段(tcbh As String, HeaderText As String) As String
        Dim dgv地层一览表单元格 As New DGV地层一览表CellInRow与行列索引
        dgv地层一览表单元格.DGV地层一览表CellInRow的地层编号 = tcbh
        dgv地层一览表单元格.DGV地层一览表CellInRow的HeaderText = HeaderText

        ' Needs a header line plus at least one data line; otherwise the function returns Nothing,
        ' the default for String.
        If PubLstDGV地层一览表保存文件.Count > 1 Then

            ' 创建 DGV地层一览表行匹配器 的实例
            Dim 行匹配器 As New DGV地层一览表行匹配器 With {.PubDGV地层一览表CellInRow = dgv地层一览表单元格}

            ' The first line is the header; its tab-separated names give the column positions used
            ' for every row.
            Dim lst表头 As List(Of String) = Split(PubLstDGV地层一览表保存文件.First, vbTab).ToList

            ' 获取 HeaderText 的索引
            Dim headerTextIndex As Integer = lst表头.FindIndex(AddressOf 行匹配器.PubDGV地层一览表CellInRow.PredicateDGV地层一览表段落HeaderText)

            ' 获取 "地层编号" 的索引
            行匹配器.DGV地层一览表CellInRow的地层编号index = lst表头.FindIndex(Function(ss) ss = "地层编号")


            ' 查找第一个第"dgv地层一览表CellInRow.地层编号"列等于相应地层编号的行
            Dim 指定行 As String = PubLstDGV地层一览表保存文件.Find(AddressOf 行匹配器.PredicateDGV地层一览表指定行Byte到Index)

            ' 获取指定行中的HeaderText列指定的值
            Dim 返回列表中的值 As String = Split(指定行, vbTab)(headerTextIndex)


            查询上次保存DGV地层一览表字段 = 返回列表中的值
        Else

            Exit Function

        End If
    End Function
#End Region

End Class
