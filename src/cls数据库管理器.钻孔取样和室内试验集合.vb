' Turns the project DataSet's borehole, consolidation, direct-shear and sampling tables into the
' typed in-memory lists the rest of the class uses. Each row becomes one record, and each field is
' read in its own Try, so a field that fails to read keeps its default and the rest of the row is
' still read. The methods depend on each other's output: boreholes and samples look up the layer
' list, and direct-shear records look up the sample list, so samples must be converted before
' direct shear. Both lookups append to one shared warning text when a record matches no layer or
' sample. Samples are converted in parallel, and rows that repeat a sample number are dropped.
Imports System.Collections.Concurrent
Imports JalraNor.基本数据
Imports JalraNor.室内试验
Imports JalraNor.数据处理和排序函数

Partial Public Class cls数据库管理器
    ''' <summary>
    ''' Warning text that grows by one line for each sample or direct-shear record that cannot be
    ''' matched; the methods here only add to it and never reset it.
    ''' </summary>
    Private lbl取样深度警告信息 As String
    ''' <summary>
    ''' When True, the borehole conversion also fills 钻探进尺深度 from column ztsd, rounded to 2
    ''' decimals; otherwise that field keeps its default.
    ''' </summary>
    Private Pub使用钻孔表中的钻探深度字段 As Boolean
    ''' <summary>
    ''' Builds one borehole record per row of z_zuankong. Layer data must already be loaded,
    ''' because the explored depth is computed from it. Any field that fails to read keeps its
    ''' default value, and the row is still added.
    ''' </summary>
    Private Sub DataSet转换数据到钻孔集合()

        ' The table lookup is outside any Try, so z_zuankong must be present in the DataSet or the
        ' method stops here.
        Dim dt工程钻孔信息 As DataTable = PubdSet本工程数据库的表集.Tables("z_zuankong")
        ' Clearing first makes a repeated call rebuild the list instead of appending duplicates.
        PubList本工程钻孔表集合.Clear()

        For i = 0 To dt工程钻孔信息.Rows.Count - 1
            Dim tmp钻孔编号高程数据 As New 钻孔编号高程数据结构
            Try
                ' The cell is an Object converted on assignment; a DBNull or unconvertible value
                ' throws, and the catch leaves the field at its default.
                tmp钻孔编号高程数据.zkbh = dt工程钻孔信息.Rows(i)("zkbh")
            Catch ex As Exception
            End Try

            Try
                ' Elevation is kept to 2 decimals, e.g. 45.6789 becomes 45.68.
                tmp钻孔编号高程数据.zkbg = Math.Round(dt工程钻孔信息.Rows(i)("zkbg"), 2)
            Catch ex As Exception
            End Try

            Try
                tmp钻孔编号高程数据.zkx = dt工程钻孔信息.Rows(i)("zkx")
            Catch ex As Exception
            End Try
            Try
                tmp钻孔编号高程数据.zky = dt工程钻孔信息.Rows(i)("zky")
            Catch ex As Exception
            End Try
            Try
                ' Explored depth is the sum of TCHD over every layer whose zkbh equals this
                ' borehole's, e.g. layers 1.5, 3.25 and 4.004 give 8.754, stored as 8.75; a
                ' borehole with no layers gets 0. It relies on zkbh having been read above.
                tmp钻孔编号高程数据.勘探深度 = Math.Round(PubList本工程地层数据集合.ToList.FindAll(Function(a As 地层数据结构) a.zkbh = tmp钻孔编号高程数据.zkbh).Sum(Function(s As 地层数据结构) s.TCHD), 2)
            Catch ex As Exception
            End Try
            Try
                tmp钻孔编号高程数据.设计勘探深度 = dt工程钻孔信息.Rows(i)("zksjsd")
            Catch ex As Exception
            End Try

            Try
                ' The stored text is converted to the 钻孔深度类型 enum by type name; if the conversion
                ' fails, the default enum value stays.
                tmp钻孔编号高程数据.钻孔深度类型 = CType(数据处理函数.Str2Enum(dt工程钻孔信息.Rows(i)("zksdlx"), "基本数据.钻孔深度类型"), 钻孔深度类型)
            Catch ex As Exception
            End Try
            Try
                If Pub使用钻孔表中的钻探深度字段 Then
                    tmp钻孔编号高程数据.钻探进尺深度 = Math.Round(dt工程钻孔信息.Rows(i)("ztsd"), 2)
                End If
            Catch ex As Exception
            End Try

            Try
                tmp钻孔编号高程数据.zklx = dt工程钻孔信息.Rows(i)("zklx")
            Catch ex As Exception
            End Try
            Try
                tmp钻孔编号高程数据.钻孔钻机类型 = dt工程钻孔信息.Rows(i)("zkzjlx")
            Catch ex As Exception
            End Try
            Try
                tmp钻孔编号高程数据.钻探开始日期 = dt工程钻孔信息.Rows(i)("ZKKSRQ")
            Catch ex As Exception
            End Try
            Try
                tmp钻孔编号高程数据.钻探结束日期 = dt工程钻孔信息.Rows(i)("ZKZZRQ")
            Catch ex As Exception
            End Try
            Try
                tmp钻孔编号高程数据.zklc = dt工程钻孔信息.Rows(i)("zklc")
            Catch ex As Exception
            End Try
            Try
                tmp钻孔编号高程数据.zkpil = dt工程钻孔信息.Rows(i)("zkpil")
            Catch ex As Exception
            End Try
            ' The record is added even when every field failed to read, so the list has one entry
            ' per table row.
            PubList本工程钻孔表集合.Add(tmp钻孔编号高程数据)
        Next

    End Sub
    ''' <summary>
    ''' Builds one consolidation record per row of z_c_gujie and advances the progress window once
    ''' per row. Each row starts from an empty record, so a field that fails to read stays empty.
    ''' </summary>
    Private Sub DataSet转换数据到固结试验集合()

        Dim dt工程固结试验信息 As DataTable = PubdSet本工程数据库的表集.Tables("z_c_gujie")
        显示进度窗口并设置进度最小最大和初始值("正在生成固结试验集合...", dt工程固结试验信息.Rows.Count, 0, 0)

        PubList本工程固结试验集合.Clear()
        For i As Integer = 0 To dt工程固结试验信息.Rows.Count - 1
            Dim tmp固结试验 As New 竖向固结试验数据结构
            进度窗口显示进度i(i)
            Try
                tmp固结试验.zkbh = dt工程固结试验信息.Rows(i)("zkbh")
            Catch ex As Exception
            End Try
            Try
                tmp固结试验.取样编号 = dt工程固结试验信息.Rows(i)("qybh")
            Catch ex As Exception
            End Try
            Try
                ' Each compression-coefficient field is filled from the column for its pressure
                ' interval.
                tmp固结试验.压缩系数0dot05_0dot1 = dt工程固结试验信息.Rows(i)("GJXS00501")
            Catch ex As Exception
            End Try
            Try
                tmp固结试验.压缩系数0dot1_0dot2 = dt工程固结试验信息.Rows(i)("GJXS0102")
            Catch ex As Exception
            End Try
            Try
                tmp固结试验.压缩系数0dot2_0dot3 = dt工程固结试验信息.Rows(i)("GJXS0203")
            Catch ex As Exception
            End Try
            Try
                tmp固结试验.压缩系数0dot3_0dot4 = dt工程固结试验信息.Rows(i)("GJXS0304")
            Catch ex As Exception
            End Try
            Try
                tmp固结试验.压缩系数0dot4_0dot5 = dt工程固结试验信息.Rows(i)("GJXS0405")
            Catch ex As Exception
            End Try
            Try
                tmp固结试验.压缩系数0dot5_0dot6 = dt工程固结试验信息.Rows(i)("GJXS0506")
            Catch ex As Exception
            End Try
            Try
                tmp固结试验.压缩系数0dot6_0dot7 = dt工程固结试验信息.Rows(i)("GJXSP0005")
            Catch ex As Exception
            End Try
            Try
                tmp固结试验.压缩系数0dot7_0dot8 = dt工程固结试验信息.Rows(i)("")
            Catch ex As Exception
            End Try
            Try
                tmp固结试验.压缩系数0_0dot05 = dt工程固结试验信息.Rows(i)("")
            Catch ex As Exception
            End Try
            Try
                ' Sample height and self-weight pressure are read in the same way; a failure
                ' leaves the field empty.
                tmp固结试验.试样高度 = dt工程固结试验信息.Rows(i)("gjsygd")
            Catch ex As Exception
            End Try
            Try
                tmp固结试验.自重压力 = dt工程固结试验信息.Rows(i)("gjzzp0")
            Catch ex As Exception
            End Try

            ' Added whatever was read, so the list keeps the table's row order.
            PubList本工程固结试验集合.Add(tmp固结试验)
        Next
        隐藏进度窗口()
    End Sub


    ''' <summary>
    ''' Builds one direct-shear record per row of z_c_zhijian, then copies soil name, layer number
    ''' and sampling depth from the first sample that 判定土层名与取样数据一致性的函数 matches; the sample list must
    ''' already be built, or every record raises a warning.
    ''' </summary>
    Private Sub DataSet转换数据到直接剪切试验集合()
        Dim dt工程直剪试验信息 As DataTable = PubdSet本工程数据库的表集.Tables("z_c_zhijian")
        显示进度窗口并设置进度最小最大和初始值("正在生成直接剪切集合...", dt工程直剪试验信息.Rows.Count, 0, 0)

        PubList本工程直接剪切集合.Clear()

        For i = 0 To dt工程直剪试验信息.Rows.Count - 1
            Dim tmp直接剪切试验 As New 直接剪切试验数据结构
            进度窗口显示进度i(i)
            Try
                tmp直接剪切试验.zkbh = dt工程直剪试验信息.Rows(i)("zkbh")
            Catch ex As Exception
            End Try
            Try
                tmp直接剪切试验.取样编号 = dt工程直剪试验信息.Rows(i)("qybh")
            Catch ex As Exception
            End Try
            Try
                tmp直接剪切试验.环刀面积 = dt工程直剪试验信息.Rows(i)("zjmj")
            Catch ex As Exception
            End Try
            Try
                tmp直接剪切试验.试验方法 = dt工程直剪试验信息.Rows(i)("zjsyff")  '/////20240207
            Catch ex As Exception
            End Try
            Try
                ' Cohesion (NJL) and friction angle (NMJ) columns come in pairs; suffix 00 fills
                ' the quick-shear fields, 10 the consolidated quick-shear fields and 11 the
                ' slow-shear fields.
                tmp直接剪切试验.快剪粘聚力 = dt工程直剪试验信息.Rows(i)("ZJNJL00")
            Catch ex As Exception
            End Try
            Try
                tmp直接剪切试验.快剪内摩擦角 = dt工程直剪试验信息.Rows(i)("ZJNMJ00")
            Catch ex As Exception
            End Try
            Try
                tmp直接剪切试验.固结快剪粘聚力 = dt工程直剪试验信息.Rows(i)("ZJNJL10")
            Catch ex As Exception
            End Try
            Try
                tmp直接剪切试验.固结快剪内摩擦角 = dt工程直剪试验信息.Rows(i)("ZJNMJ10")
            Catch ex As Exception
            End Try
            Try
                tmp直接剪切试验.慢剪粘聚力 = dt工程直剪试验信息.Rows(i)("ZJNJL11")
            Catch ex As Exception
            End Try
            Try
                tmp直接剪切试验.慢剪内摩擦角 = dt工程直剪试验信息.Rows(i)("ZJNMJ11")
            Catch ex As Exception
            End Try
            Try
                ' The match uses the record's zkbh and 取样编号 read above, so it must come after
                ' them; Exists and Find use the same predicate, and Find returns the first match.
                If PubList本工程取样集合.Exists(Function(a As 取样数据结构) 判定土层名与取样数据一致性的函数(a, tmp直接剪切试验)) Then
                    Dim tmp取样数据 = PubList本工程取样集合.Find(Function(a As 取样数据结构) 判定土层名与取样数据一致性的函数(a, tmp直接剪切试验))
                    tmp直接剪切试验.tymc = tmp取样数据.tymc
                    tmp直接剪切试验.土层编号 = tmp取样数据.土层编号
                    tmp直接剪切试验.qysd = tmp取样数据.qysd
                Else
                    ' One line is appended per unmatched record: the earlier text, a space, a line
                    ' break, then the borehole number, e.g. "A" and ZK1 give "A " followed by a
                    ' new line starting "ZK1中的直接剪切数据…".
                    lbl取样深度警告信息 = String.Format("{0} {1}{2}中的直接剪切数据无法确定土层名称，原因是取样深度超出了钻孔的深度范围或者取样跨越了两个土层。", lbl取样深度警告信息, vbCrLf, tmp直接剪切试验.zkbh)
                End If
            Catch ex As Exception

            End Try
            ' Unmatched records are still added, with soil name, layer number and depth left at
            ' their defaults.
            PubList本工程直接剪切集合.Add(tmp直接剪切试验)
        Next
        隐藏进度窗口()
    End Sub

    Private Sub DataSet转换数据到取样集合()

        Dim dt工程取样信息 As DataTable = PubdSet本工程数据库的表集.Tables("z_c_quyang")

        ' The rows are copied into a bag that the parallel loop reads from, so the order of the
        ' resulting list does not follow the table's row order.
        Dim ConcurrentBag本工程取样集合 = New ConcurrentBag(Of System.Data.DataRow)(dt工程取样信息.AsEnumerable)
        PubList本工程取样集合.Clear()
        Dim ConcurrentBag取样结果集合 As New ConcurrentBag(Of 取样数据结构)
        ' Used as a set of sample numbers already taken; TryAdd is atomic, so among rows that
        ' share a qybh exactly one is converted, and which one depends on thread timing.
        Dim 已读入的取样编号 As New ConcurrentDictionary(Of Object, Boolean)

        Parallel.ForEach(ConcurrentBag本工程取样集合,
            Sub(row As DataRow)
                ' A duplicate row only shows a message and is dropped; it never reaches the result
                ' list.
                If Not 已读入的取样编号.TryAdd(row("qybh"), True) Then
                    MessageBox.Show(String.Format("第{0}行的取样编号重复，这有可能是本工程的取样信息从其它工程复制粘贴或者合并时，" &
                                    String.Format("未清理重叠钻孔{0}的原有信息而引起的，请打开本工程的取样表对该编号重复的行进行删除或者更新重叠钻孔信息并重新加入。", vbCrLf), row("qybh")))
                Else
                    ' A fresh record per row, so nothing carries over between rows or threads.
                    Dim tmp取样数据 As New 取样数据结构
                    Try
                        ' Unlike the other conversions, each failed field is logged through 调试输出
                        ' with the exception text before the default is kept.
                        tmp取样数据.取样编号 = row("qybh")
                    Catch ex As Exception
                        调试输出("取样的取样编号数据读入时出错" & ex.ToString)
                    End Try
                    Try
                        tmp取样数据.qyxz = row("qyxz")
                    Catch ex As Exception
                        调试输出("取样的取样性质数据读入出错" & ex.ToString)
                    End Try
                    Try
                        tmp取样数据.取样类型 = row("qylx")
                    Catch ex As Exception
                        调试输出("取样的取样类型数据读入出错" & ex.ToString)
                    End Try
                    Try
                        tmp取样数据.qysd = row("qysd")
                    Catch ex As Exception
                        调试输出("取样的取样深度数据读入出错" & ex.ToString)
                    End Try
                    Try
                        tmp取样数据.QYCD取样长度 = row("qyhd")
                    Catch ex As Exception
                        调试输出("取样的取样长度数据读入出错" & ex.ToString)
                    End Try
                    Try
                        tmp取样数据.qysgd = row("qysgd")
                    Catch ex As Exception
                        调试输出("取样的取样上孔段深度数据读入出错" & ex.ToString)
                    End Try
                    Try
                        tmp取样数据.qyxgd = row("qyxgd")
                    Catch ex As Exception
                        调试输出("取样的取样下孔段深度数据读入出错" & ex.ToString)
                    End Try
                    Try
                        tmp取样数据.bhsd = row("bhsd")
                    Catch ex As Exception
                        调试输出("取样的保护深度数据读入出错" & ex.ToString)
                    End Try
                    Try
                        tmp取样数据.cqsj = row("cqsj")
                    Catch ex As Exception
                        调试输出("取样的采取时间数据读入出错" & ex.ToString)
                    End Try
                    Try
                        tmp取样数据.qygd = row("qygd")
                    Catch ex As Exception
                        调试输出("取样的取样高度区段数据读入出错" & ex.ToString)
                    End Try
                    Try
                        tmp取样数据.zkbh = row("zkbh")
                    Catch ex As Exception
                        调试输出("取样的钻孔编号数据读入出错" & ex.ToString)
                    End Try
                    Try
                        tmp取样数据.bzd = row("bzd")
                    Catch ex As Exception
                        调试输出("取样的保质期数据读入出错" & ex.ToString)
                    End Try
                    Try
                        tmp取样数据.bzdx = row("bzdx")
                    Catch ex As Exception
                        调试输出("取样的保质等效数据读入出错" & ex.ToString)
                    End Try

                    Try
                        tmp取样数据.cybc = row("cybc")
                    Catch ex As Exception
                        调试输出("取样的采取部位数据读入出错" & ex.ToString)
                    End Try
                    Try
                        tmp取样数据.bzdj = row("bzdj")
                    Catch ex As Exception
                        调试输出("取样的保质等级数据读入出错" & ex.ToString)
                    End Try
                    Try
                        tmp取样数据.cydw = row("cydw")
                    Catch ex As Exception
                        调试输出("取样的取样单位数据读入出错" & ex.ToString)
                    End Try
                    Try
                        tmp取样数据.ptype = row("ptype")
                    Catch ex As Exception
                        调试输出("取样的ptype数据读入出错" & ex.ToString)
                    End Try
                    Try
                        tmp取样数据.qyzk = row("qyzk")
                    Catch ex As Exception
                        调试输出("取样的qyzk数据读入出错" & ex.ToString)
                    End Try

                    Try
                        ' The layer list is copied with ToList on each call; the first layer
                        ' accepted by 判定土层与取样数据一致性的函数 supplies the layer number and soil name, and
                        ' it relies on depth and borehole number having been read above.
                        If PubList本工程地层数据集合.ToList.Exists(Function(a As 地层数据结构) 判定土层与取样数据一致性的函数(a, tmp取样数据)) Then

                            Dim tmp地层数据 = PubList本工程地层数据集合.ToList.Find(Function(a As 地层数据结构) 判定土层与取样数据一致性的函数(a, tmp取样数据))
                            tmp取样数据.土层编号 = tmp地层数据.TCBH
                            tmp取样数据.tymc = tmp地层数据.tcmc
                        Else

                            ' Several threads can append here at once, and the lock keeps their
                            ' updates from overwriting each other's lines.
                            SyncLock Me
                                lbl取样深度警告信息 = String.Format("{0} {1}报告单{2}的取样数据无法确定土层名称，原因是取样深度超出了钻孔的深度范围或者取样跨越了两个土层。", lbl取样深度警告信息, vbCrLf, tmp取样数据.取样编号)
                            End SyncLock
                            调试输出(debug状态提示(状态枚举.警告数据范围超出) & "报告单" & tmp取样数据.取样编号)

                        End If
                    Catch ex As Exception
                        调试输出("取样的划分深度和钻孔深度对应的土层编号error2023/02/02" & ex.ToString)

                    End Try

                    ' ConcurrentBag.Add can be called from many threads, so no extra lock is
                    ' needed here.
                    ConcurrentBag取样结果集合.Add(tmp取样数据)
                End If
            End Sub)
        ' The collection is replaced only after every row has been processed, so during the loop
        ' it stays as cleared above; repeated sample numbers are found through 已读入的取样编号.
        PubList本工程取样集合 = ConcurrentBag取样结果集合.ToList
    End Sub
End Class
