' Computes corrected blow counts for standard penetration and dynamic penetration rows in the
' project dataset, numbers the layers within each borehole, and builds per-layer statistics from
' the in-memory test records. The correction routines multiply each row's raw count by a factor
' from Pub配置文件管理器 and then write the dataset tables back to the database. The two statistics
' routines follow one pattern. For each layer number they walk every borehole and gather the
' records whose depth range overlaps that borehole's layers with that number. They then either
' pool all values or average them per borehole, depending on the configured grouping mode. Each
' layer that has data gets a 统计相关.一个岩土参数的统计及推荐取值管理器 for corrected counts and one for raw counts;
' these go into public result lists that are cleared at the start of each run.
Imports System.Collections.Concurrent
Imports System.Data
Imports System.Data.OleDb

Partial Public Class cls数据库管理器




#Region "sb统计_标贯()"
    ''' <summary>
    ''' Both result lists are cleared before the Try. A run that fails partway therefore leaves only
    ''' the layers that finished before the error.
    ''' </summary>
    Public Sub 统计_标贯() '以地层作为分组，统计每一个地层的标贯击数，要考虑的是系统设置中是否选中“按钻孔分组（所有相同岩土名的地层统一归类到钻孔）”,如果按钻孔分组我们需要对同一个钻孔获得的击数采取平均，如不按钻孔分组则直接把所有地层中的数据加入到一个list中
        Dim 本次统计分组方式 As 统计相关.原位测试统计数据分组方式
        Dim frm进度条窗口 As New frmProgressbar
        PubLst标贯统计结果.Clear()
        PubLst标贯修正击数统计结果.Clear()
        Try

            ' If no matching setting exists, the grouping mode keeps the enum's zero value. If
            ' that matches neither grouping branch below, nothing is collected and no statistics
            ' are produced.
            If Pub配置文件管理器.岩土统计参数设置集合.Exists(Function(ss As 统计相关.岩土统计参数设置) ss.岩土参数名 = "标准贯入") Then
                本次统计分组方式 = Pub配置文件管理器.岩土统计参数设置集合.Find(Function(ss As 统计相关.岩土统计参数设置) ss.岩土参数名 = "标准贯入").统计分组方式
            End If
            ' Each entry stands for one layer number (TCBH). The same number can appear in many
            ' boreholes, and more than once in one borehole. That is why the inner loop searches
            ' PubList本工程地层数据集合 again for each borehole.
            For Each 地层类型分组编号数据集合 As 基本数据.地层数据结构 In Publist本工程以地层编号进行分组的地层数据集合
                Dim lst某类型地层的标贯击数集合 As New List(Of Double)  '同一个地层可能在多个钻孔都出现，所以这个lst要移到下面这个循环的前面
                Dim lst某类型地层的标贯修正击数集合 As New List(Of Double)  '同一个地层可能在多个钻孔都出现，所以这个lst要移到下面这个循环的前面

                ' The progress range is reset for every layer number. The bar therefore runs from
                ' 1 to the borehole count once per layer, not once for the whole run.
                frm进度条窗口.设置进度最小最大值初始值并显示进度窗口("", 0, PubList本工程钻孔表集合.Count, 0)
                Dim i As Integer = 1
                For Each pubLst钻孔表数据结构 As 基本数据.钻孔编号高程数据结构 In PubList本工程钻孔表集合
                    frm进度条窗口.显示进度i("正在进行标贯统计，正在读取" & 地层类型分组编号数据集合.TCBH & "在" & pubLst钻孔表数据结构.zkbh & "中的标贯数据。", i)
                    ' Collects all layer pieces with this layer number in this borehole. A layer
                    ' that repeats in the borehole gives several pieces, and their records are
                    ' pooled into one list below.
                    Dim lst对应某岩土名的地层 As List(Of 基本数据.地层数据结构) = PubList本工程地层数据集合.ToList.FindAll(Function(ss As 基本数据.地层数据结构)
                                                                                                           Return ss.TCBH = 地层类型分组编号数据集合.TCBH AndAlso ss.ZKBH = pubLst钻孔表数据结构.zkbh
                                                                                                       End Function)
                    Dim lst本岩土名对应于本钻孔的标贯数据 As New List(Of 原位测试数据.标贯数据结构)
                    For Each pub某岩土名在某钻孔的地层 In lst对应某岩土名的地层
                        lst本岩土名对应于本钻孔的标贯数据.AddRange(PubList本工程标贯原始数据集合.FindAll(Function(ss As 原位测试数据.标贯数据结构)
                                                                                                ' A record counts for this layer when its 标贯顶深度 to
                                                                                                ' dsd interval overlaps the layer's top to bottom by more
                                                                                                ' than a point. A record across a layer boundary is
                                                                                                ' counted for both layers.
                                                                                                Return ss.zkbh = pubLst钻孔表数据结构.zkbh AndAlso 判定深度区间与地层重叠的函数(ss.标贯顶深度, ss.dsd, pub某岩土名在某钻孔的地层)
                                                                                            End Function))
                    Next
                    ' A borehole with no matching record adds nothing, so it never adds a zero
                    ' sample or pulls an average toward zero.
                    If lst本岩土名对应于本钻孔的标贯数据.Count > 0 Then
                        ' In pooled mode every record is one sample: records 10 and 14 in one
                        ' borehole add both 10 and 14.
                        If 本次统计分组方式 = 统计相关.原位测试统计数据分组方式.不考虑钻孔分组方式_每个数据作为一个统计频数 Then
                            lst某类型地层的标贯击数集合.AddRange(lst本岩土名对应于本钻孔的标贯数据.Select(Function(ss As 原位测试数据.标贯数据结构)
                                                                                                  Return ss.bgjs

                                                                                              End Function).ToList)

                            lst某类型地层的标贯修正击数集合.AddRange(lst本岩土名对应于本钻孔的标贯数据.Select(Function(ss As 原位测试数据.标贯数据结构)
                                                                                                    Return ss.bgxzjs
                                                                                                End Function).ToList)

                        ElseIf 本次统计分组方式 = 统计相关.原位测试统计数据分组方式.考虑钻孔分组方式_每个钻孔数据取平均值作为一个统计频数 Then
                            ' In per-borehole mode the records of this borehole become one sample,
                            ' their mean: records 10 and 14 add a single 12. Average cannot meet
                            ' an empty list here because Count > 0 was checked above.
                            Dim d平均击数 = lst本岩土名对应于本钻孔的标贯数据.Select(Function(ss As 原位测试数据.标贯数据结构)
                                                                            Return ss.bgjs
                                                                        End Function).ToList.Average
                            lst某类型地层的标贯击数集合.Add(d平均击数)
                            Dim d平均修正击数 = lst本岩土名对应于本钻孔的标贯数据.Select(Function(ss As 原位测试数据.标贯数据结构)
                                                                              Return ss.bgxzjs
                                                                          End Function).ToList.Average
                            lst某类型地层的标贯修正击数集合.Add(d平均修正击数)
                        End If
                    End If
                    i += 1
                Next
                ' A layer with no samples in any borehole gets no entry. The result lists can
                ' therefore be shorter than the layer list and must be matched by layer, not by
                ' index. Both lists are filled together, so they stay aligned with each other.
                If lst某类型地层的标贯击数集合.Count > 0 Then
                    Dim a统计结果 As New 统计相关.一个岩土参数的统计及推荐取值管理器("N", 地层类型分组编号数据集合, "标准贯入", lst某类型地层的标贯击数集合, Pub配置文件管理器)
                    PubLst标贯统计结果.Add(a统计结果)
                    Dim a统计结果1 As New 统计相关.一个岩土参数的统计及推荐取值管理器("N", 地层类型分组编号数据集合, "标准贯入", lst某类型地层的标贯修正击数集合, Pub配置文件管理器)
                    PubLst标贯修正击数统计结果.Add(a统计结果1)
                End If
            Next

            frm进度条窗口.终止显示()
        Catch ex As Exception
            ' The progress window is closed on this path too, so an exception does not leave it
            ' open.
            frm进度条窗口.终止显示()
            MsgBox($"统计标贯出错。{Err.Description}")
        End Try

    End Sub

    ''' <summary>
    ''' Assigns tcxh as a running index within each borehole, starting again at 0 whenever zkbh
    ''' differs from the previous row. It compares only neighbouring rows, so it relies on the rows
    ''' being grouped by zkbh: for zkbh A, A, B, A the values are 0, 1, 0, 0.
    ''' </summary>
    Public Sub 填写土层表中各层土的序号() '该功能的作用是：因为当遇到一个钻孔中土的名（地层类型）重复出现时，要引用在地层表中的编号。
        Try
            重新打开理正数据库()
            For i As Integer = 0 To Me.PubdSet本工程数据库的表集.Tables("z_g_tuceng").Rows.Count - 1
                Dim dr当前行数据 As DataRow = Me.PubdSet本工程数据库的表集.Tables("z_g_tuceng").Rows(i)
                If i = 0 Then '第一行，第一个土层序号只能是0
                    dr当前行数据("tcxh") = 0
                Else
                    Dim dr上一行数据 As DataRow = Me.PubdSet本工程数据库的表集.Tables("z_g_tuceng").Rows(i - 1)
                    If dr当前行数据("zkbh") = dr上一行数据("zkbh") Then '如果不是第一行，而且zkbh与上一行相同
                        ' Builds on the value just written to the previous row, so the loop must
                        ' run in row order.
                        dr当前行数据("tcxh") = dr上一行数据("tcxh") + 1
                    Else '如果不是第一行，而且zkbh与上一行不相同
                        dr当前行数据("tcxh") = 0
                    End If
                End If
            Next
            将土层数据更新到数据库(TorneRex.enum更新到数据库的方式.从表集更新到数据库)
        Catch ex As Exception
            ' Any exception, including one from the write to the database, ends the numbering and
            ' shows this message. Rows already numbered stay changed in the dataset.
            MsgBox("计算土层序号出错。" & Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Fills bgxzjs for each row: the absolute value of the factor returned for the row's bggc,
    ''' times bgjs. A factor of 0.9 or -0.9 with bgjs 20 gives 18.
    ''' </summary>
    Public Sub 对标贯进行杆长修正()
        Dim dtb本工程标贯 As DataTable = Me.PubdSet本工程数据库的表集.Tables("z_y_biaoguan")
        For Each dr标贯数据 As DataRow In dtb本工程标贯.Rows
            ' The Try is per row. A row with a missing or non-numeric value shows a message and
            ' keeps its old bgxzjs, and the loop goes on. The table is written back after the loop
            ' no matter how many rows failed.
            Try
                dr标贯数据("bgxzjs") = Math.Abs(Pub配置文件管理器.获得标贯修正击数(CDbl(dr标贯数据("bggc")))) * dr标贯数据("bgjs")
            Catch ex As Exception
                MsgBox("sb对数据表中的动力触探进行杆长修正出错" & Err.Description)
            End Try
        Next
        将标贯数据更新到数据库(TorneRex.enum更新到数据库的方式.从表集更新到数据库)
    End Sub
#End Region

#Region "sb对动力触探进行杆长修正()"
    ''' <summary>
    ''' Fills dtxzjs only for rows whose dtlx is 3 or 2. Each passes the matching 动探类型 with dtgc and
    ''' dtjs to 获得动探修正击数; rows with any other dtlx keep their existing dtxzjs. Unlike the standard
    ''' penetration routine, the absolute value is taken of the whole product: a factor of 0.8 with
    ''' dtjs 15 gives 12.
    ''' </summary>
    Public Sub 对动力触探进行杆长修正()
        Try
            Dim dtb本工程动探 As DataTable = Me.PubdSet本工程数据库的表集.Tables("z_y_dongtan") '理正库中的动力触探表正式名字
            For Each dr动力触探数据 As DataRow In dtb本工程动探.Rows
                ' With a Try per row, a failing row shows a message and the remaining rows are
                ' still processed. The write to the database sits outside both Try blocks. It
                ' therefore runs even after an outer error, and any exception it raises is not
                ' caught here.
                Try
                    If dr动力触探数据("dtlx") = 3 Then '超重型
                        dr动力触探数据("dtxzjs") = Math.Abs(Pub配置文件管理器.获得动探修正击数(原位测试数据.动探类型.超重型动力触探, CDbl(dr动力触探数据("dtgc")), CDbl(dr动力触探数据("dtjs"))) * dr动力触探数据("dtjs"))
                    End If
                    If dr动力触探数据("dtlx") = 2 Then '重型
                        dr动力触探数据("dtxzjs") = Math.Abs(Pub配置文件管理器.获得动探修正击数(原位测试数据.动探类型.重型动力触探, CDbl(dr动力触探数据("dtgc")), CDbl(dr动力触探数据("dtjs"))) * dr动力触探数据("dtjs"))
                    End If
                Catch ex As Exception
                    MsgBox("sb对数据表中的动力触探进行杆长修正出错" & Err.Description)
                End Try
            Next

        Catch ex As Exception
            MsgBox("sb对数据表中的动力触探进行杆长修正外部出错" & Err.Description)
        End Try
        将动探数据更新到数据库(TorneRex.enum更新到数据库的方式.从表集更新到数据库)
    End Sub

#End Region

#Region "sb统计_动探"
    ''' <summary>
    ''' Follows the same layer-by-borehole walk as 统计_标贯, with two differences. Only records whose
    ''' 动探类型 equals the argument are used, and each record's depth range comes from dsd and a
    ''' per-reading depth. The argument also selects the configuration entry, the result lists to
    ''' clear and fill, and the label passed to the statistics manager.
    ''' </summary>
    Public Sub 统计_动探(ByVal 动探类型 As 原位测试数据.动探类型)
        Dim 本次统计分组方式 As 统计相关.原位测试统计数据分组方式
        Try
            ' The per-reading depth is 0.3 for the light type and 0.1 for the heavy and
            ' super-heavy types. For any other enum value no case matches. The grouping mode and
            ' this depth then keep their default values, and no result list is cleared or filled.
            Dim d每次贯入深度 As Double
            Select Case 动探类型
                Case 原位测试数据.动探类型.轻型动力触探
                    If Pub配置文件管理器.岩土统计参数设置集合.Exists(Function(ss As 统计相关.岩土统计参数设置) ss.岩土参数名 = "轻型动力触探") Then
                        本次统计分组方式 = Pub配置文件管理器.岩土统计参数设置集合.Find(Function(ss As 统计相关.岩土统计参数设置) ss.岩土参数名 = "轻型动力触探").统计分组方式
                    End If
                    PubLstN10动探统计结果.Clear()
                    PubLstN10动探原始击数统计结果.Clear()
                    d每次贯入深度 = 0.3
                Case 原位测试数据.动探类型.重型动力触探
                    If Pub配置文件管理器.岩土统计参数设置集合.Exists(Function(ss As 统计相关.岩土统计参数设置) ss.岩土参数名 = "重型动力触探") Then
                        本次统计分组方式 = Pub配置文件管理器.岩土统计参数设置集合.Find(Function(ss As 统计相关.岩土统计参数设置) ss.岩土参数名 = "重型动力触探").统计分组方式
                    End If
                    PubLstN635动探统计结果.Clear()
                    PubLstN635动探原始击数统计结果.Clear()
                    d每次贯入深度 = 0.1
                Case 原位测试数据.动探类型.超重型动力触探
                    If Pub配置文件管理器.岩土统计参数设置集合.Exists(Function(ss As 统计相关.岩土统计参数设置) ss.岩土参数名 = "超重型动力触探") Then
                        本次统计分组方式 = Pub配置文件管理器.岩土统计参数设置集合.Find(Function(ss As 统计相关.岩土统计参数设置) ss.岩土参数名 = "超重型动力触探").统计分组方式
                    End If
                    PubLstN120动探统计结果.Clear()
                    PubLstN120动探原始击数统计结果.Clear()
                    d每次贯入深度 = 0.1
            End Select
            For Each 地层类型分组编号数据集合 As 基本数据.地层数据结构 In Publist本工程以地层编号进行分组的地层数据集合
                Dim lst某类型地层的动探修正击数集合 As New List(Of Double)
                Dim lst某类型地层的动探原始击数集合 As New List(Of Double)
                Dim i As Integer = 1
                For Each pubLst钻孔表数据结构 As 基本数据.钻孔编号高程数据结构 In PubList本工程钻孔表集合
                    Dim lst对应某岩土名的地层 As List(Of 基本数据.地层数据结构) = PubList本工程地层数据集合.ToList.FindAll(Function(ss As 基本数据.地层数据结构)
                                                                                                           Return ss.TCBH = 地层类型分组编号数据集合.TCBH AndAlso ss.ZKBH = pubLst钻孔表数据结构.zkbh
                                                                                                       End Function)
                    Dim lst本岩土名对应于本钻孔的动探数据 As New List(Of 原位测试数据.动探数据结构)
                    For Each pub某岩土名在某钻孔的地层 In lst对应某岩土名的地层
                        lst本岩土名对应于本钻孔的动探数据.AddRange(PubList本工程动探原始数据集合.FindAll(Function(ss As 原位测试数据.动探数据结构)
                                                                                                ' The record covers dsd minus the per-reading depth
                                                                                                ' up to dsd. With the light type (0.3), dsd 2.4
                                                                                                ' covers 2.1 to 2.4, and it counts for each layer whose
                                                                                                ' top to bottom overlaps that range by more than a point.
                                                                                                Return ss.zkbh = pubLst钻孔表数据结构.zkbh AndAlso ss.动探类型 = 动探类型 AndAlso 判定深度区间与地层重叠的函数(ss.dsd - d每次贯入深度, ss.dsd, pub某岩土名在某钻孔的地层)
                                                                                            End Function))
                    Next
                    ' Both grouping branches fill the corrected list and the raw list from the
                    ' same records, so the two lists end up the same length.
                    If lst本岩土名对应于本钻孔的动探数据.Count > 0 Then
                        If 本次统计分组方式 = 统计相关.原位测试统计数据分组方式.不考虑钻孔分组方式_每个数据作为一个统计频数 Then
                            lst某类型地层的动探修正击数集合.AddRange(lst本岩土名对应于本钻孔的动探数据.Select(Function(ss As 原位测试数据.动探数据结构)
                                                                                                    Return ss.dtxzjs
                                                                                                End Function).ToList)

                            lst某类型地层的动探原始击数集合.AddRange(lst本岩土名对应于本钻孔的动探数据.Select(Function(ss As 原位测试数据.动探数据结构)
                                                                                                    Return ss.dtjs
                                                                                                End Function).ToList)

                        ElseIf 本次统计分组方式 = 统计相关.原位测试统计数据分组方式.考虑钻孔分组方式_每个钻孔数据取平均值作为一个统计频数 Then
                            ' d平均击数 is reused: first it holds the mean of dtxzjs for the corrected
                            ' list, then the mean of dtjs for the raw list.
                            Dim d平均击数 = lst本岩土名对应于本钻孔的动探数据.Select(Function(ss As 原位测试数据.动探数据结构)
                                                                            Return ss.dtxzjs
                                                                        End Function).ToList.Average
                            lst某类型地层的动探修正击数集合.Add(d平均击数)
                            d平均击数 = lst本岩土名对应于本钻孔的动探数据.Select(Function(ss As 原位测试数据.动探数据结构)
                                                                        Return ss.dtjs
                                                                    End Function).ToList.Average
                            lst某类型地层的动探原始击数集合.Add(d平均击数)
                        End If
                    End If
                    i += 1
                Next
                ' Only the corrected list is tested. Because it matches the raw list in length,
                ' either both statistics are built or neither is. 动探类型.ToString passes the enum
                ' member's name as the parameter name.
                If lst某类型地层的动探修正击数集合.Count > 0 Then
                    Select Case 动探类型
                        Case 原位测试数据.动探类型.轻型动力触探
                            Dim a统计结果 As New 统计相关.一个岩土参数的统计及推荐取值管理器("N10", 地层类型分组编号数据集合, 动探类型.ToString, lst某类型地层的动探修正击数集合, Pub配置文件管理器)
                            PubLstN10动探统计结果.Add(a统计结果)
                            a统计结果 = New 统计相关.一个岩土参数的统计及推荐取值管理器("N10", 地层类型分组编号数据集合, 动探类型.ToString, lst某类型地层的动探原始击数集合, Pub配置文件管理器)
                            PubLstN10动探原始击数统计结果.Add(a统计结果)
                        Case 原位测试数据.动探类型.重型动力触探
                            Dim a统计结果 As New 统计相关.一个岩土参数的统计及推荐取值管理器("N635", 地层类型分组编号数据集合, 动探类型.ToString, lst某类型地层的动探修正击数集合, Pub配置文件管理器)
                            PubLstN635动探统计结果.Add(a统计结果)
                            a统计结果 = New 统计相关.一个岩土参数的统计及推荐取值管理器("N635", 地层类型分组编号数据集合, 动探类型.ToString, lst某类型地层的动探原始击数集合, Pub配置文件管理器)
                            PubLstN635动探原始击数统计结果.Add(a统计结果)
                        Case 原位测试数据.动探类型.超重型动力触探
                            Dim a统计结果 As New 统计相关.一个岩土参数的统计及推荐取值管理器("N120", 地层类型分组编号数据集合, 动探类型.ToString, lst某类型地层的动探修正击数集合, Pub配置文件管理器)
                            PubLstN120动探统计结果.Add(a统计结果)
                            a统计结果 = New 统计相关.一个岩土参数的统计及推荐取值管理器("N120", 地层类型分组编号数据集合, 动探类型.ToString, lst某类型地层的动探原始击数集合, Pub配置文件管理器)
                            PubLstN120动探原始击数统计结果.Add(a统计结果)
                    End Select
                End If
            Next
        Catch ex As Exception
            MsgBox($"统计动探出错。{Err.Description}")
        End Try

    End Sub

#End Region

#Region "取得综合岩土参数表"
    Public Sub 取得综合岩土参数表()
    End Sub
#End Region

End Class
