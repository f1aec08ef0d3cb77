Imports JalraNor.基本数据
Imports JalraNor.统计相关

Public Class 数据分析测试
    ''' <summary>
    ''' 各表数据之外：一个跨2、3层界线的标贯，ZK2的一个标贯，ZK1泥岩中的超重型动探
    ''' </summary>
    Private ReadOnly 分析数据 As String = 各表数据 &
        "INSERT INTO z_y_biaoguan (zkbh, bgdsd, bggc, bgjs, bgxzjs) VALUES ('ZK1', 6.15, 6, 30, 27), ('ZK2', 3.3, 3, 10, 9);
         INSERT INTO z_y_dongtan (zkbh, dtdsd, dtgc, dtjs, dtxzjs, dtlx) VALUES ('ZK1', 8, 8, 5, 4, 3);"

    <Fact>
    Public Sub 分析数据集合1至5()
        Dim str文件夹 = 新文件夹()
        Dim str数据库 = 建立理正数据库(str文件夹, 分析数据)
        ' Only 2-0-0 gets a row here, so its colour, description and names come from this file.
        ' 1-0-0 keeps a Nothing description.
        File.WriteAllLines(Path.Combine(str文件夹, "dgv地层一览表.txt"), {
            String.Join(vbTab, "地层编号", "三维地层颜色", "土层描述", "土层工程特征评价", "图例和报告显示岩土名称"),
            String.Join(vbTab, "2-0-0", "红", "可塑", "良好", "黏土")})
        Using 记录 As New 消息框记录
            Dim 管理器 As New cls数据库管理器(str数据库, "", str文件夹)
            Dim 次数 As Integer = 0
            ' Each of the five steps below must raise the event exactly once for the count to
            ' reach 5.
            AddHandler 管理器.刚刚进行了数据分析, Sub() 次数 += 1
            管理器.分析数据集合1读取DGV地层一览表保存文件(False, True)
            管理器.分析数据集合2获取本工程以地层编号进行分组的地层数据集合()
            管理器.分析数据集合3计算勘察工作量类()
            管理器.分析数据集合4统计原位测试成果()
            管理器.分析数据集合5生成各层土的原位测试指标特征叙述()
            Assert.Equal(5, 次数)
            Assert.Empty(记录.消息)

            Dim 地层 = 管理器.本工程以地层编号进行分组的地层数据集合
            Assert.Equal({"1-0-0", "2-0-0", "3-0-0"}, 地层.Select(Function(s) s.TCBH))
            With 地层(1)
                Assert.Equal({"粉质黏土", "红", "可塑", "良好", "黏土", "粉质黏土"}, {.tcmc, .color三维地层颜色, .Descrip描述, .sugestion本土层工程特性, .图例替代岩土名称, .填充图例名称})
                ' ZK1 (elevation 100) holds this layer from 2 to 6 m, giving top 98, bottom 94 and
                ' thickness 4. ZK2 (elevation 98) holds it from 1.5 to 5 m, giving top 96.5,
                ' bottom 93 and thickness 3.5.
                Assert.Equal("根据钻探揭露，该地层层底标高93.00-94.00m，层顶标高96.50-98.00m，地层埋深于地面下1.50-2.00m，地层厚度3.50-4.00m。", .地层空间分布叙述)
                ' Three SPTs count here: ZK1 at 4.3 m (20/18), ZK1 at 6.15 m (30/27) and ZK2 at
                ' 3.3 m (10/9). The means are 60/3 = 20 and 54/3 = 18.
                Assert.Equal("本层共进行标准贯入3次，实测击数N为10-30击，实测平均值为20击，标准值20击。修正击数N为9-27击，修正平均值为18击，修正标准值18击。", .地层原位测试指标特征叙述)
            End With
            Assert.Null(地层(0).Descrip描述)
            ' Only ZK2's two heavy probes fall in layer 1: 10 and 12 average 11, and the corrected
            ' 9 and 11 average 10.
            Assert.Equal("本层共进行重型动力触探2次，实测击数N为10-12击，实测平均值为11击，标准值11击。修正击数N为9-11击，修正平均值为10击，修正标准值10击。", 地层(0).地层原位测试指标特征叙述)
            ' The 6.15 m SPT counts here as well as in layer 2. The text for each test type is
            ' joined with vbCrLf.
            Assert.Equal("本层共进行标准贯入1次，实测击数N为30击，实测平均值为30击，标准值30击。修正击数N为27击，修正平均值为27击，修正标准值27击。" & vbCrLf &
                         "本层共进行超重型动力触探1次，实测击数N为5击，实测平均值为5击，标准值5击。修正击数N为4击，修正平均值为4击，修正标准值4击。", 地层(2).地层原位测试指标特征叙述)

            ' Each value matches a standard value above: the measured one for SPT (20, 30) and the
            ' corrected one for the probes (10, 4).
            Assert.Equal({"3-0-0 N120 超重型动力触探 4", "1-0-0 N635 重型动力触探 10", "2-0-0 N 标准贯入 20", "3-0-0 N 标准贯入 30"},
                         管理器.取得所有原位测试的推导参数集合.Select(Function(s) $"{s.tcbh} {s.来源} {s.推导参数名称} {s.推导参数取值}"))
        End Using
    End Sub

    ''' <summary>
    ''' 按钻孔分组时每个钻孔的平均值为一个统计频数
    ''' </summary>
    <Fact>
    Public Sub 标贯按钻孔分组统计()
        Dim str文件夹 = 新文件夹()
        Using 记录 As New 消息框记录
            Dim 管理器 As New cls数据库管理器(建立理正数据库(str文件夹, 分析数据), "", str文件夹)
            ' The configuration manager is private and is read by reflection. The changed setting
            ' is stored back at the same index before the statistics run.
            Dim 配置 As cls配置文件管理器 = 私有成员(管理器, "Pub配置文件管理器")
            Dim k = 配置.岩土统计参数设置集合.FindIndex(Function(s) s.岩土参数名 = "标准贯入")
            Dim 设置 = 配置.岩土统计参数设置集合(k)
            设置.统计分组方式 = 原位测试统计数据分组方式.考虑钻孔分组方式_每个钻孔数据取平均值作为一个统计频数
            配置.岩土统计参数设置集合(k) = 设置
            管理器.分析数据集合2获取本工程以地层编号进行分组的地层数据集合()
            管理器.统计_标贯()
            ' Grouped per borehole, layer 2 gets ZK1's (20 + 30) / 2 = 25 and ZK2's 10, which
            ' average 17.5. Layer 3 has ZK1's 30 alone, and no probe values appear because only
            ' SPT statistics ran.
            Assert.Equal({"2-0-0 17.5", "3-0-0 30"}, 管理器.取得所有原位测试的推导参数集合.Select(Function(s) $"{s.tcbh} {s.推导参数取值}"))
            Assert.Empty(记录.消息)
        End Using
    End Sub

    ''' <summary>
    ''' 钻探进尺的三种来源；全孔动探的钻孔不计入钻探孔数；静探每个记录0.1m
    ''' </summary>
    <Fact>
    Public Sub 钻探工作量的三种来源()
        Dim str文件夹 = 新文件夹()
        ' Twenty type-2 probe rows at 0.1, 0.2 … 2.0 m cover ZK3's single 2 m layer.
        Dim 全孔动探 = String.Join(",", Enumerable.Range(1, 20).Select(Function(i) $"('ZK3', {i / 10}, 2, 10, 2)"))
        Dim str数据库 = 建立理正数据库(str文件夹, 两个钻孔,
            "UPDATE z_zuankong SET ztsd = 10.5 WHERE zkbh = 'ZK1'",
            "INSERT INTO z_zuankong (zkbh, zkbg) VALUES ('ZK3', 96); INSERT INTO z_g_tuceng (zkbh, tczcbh, tcycbh, tccycbh, tcmc, tccdsd) VALUES ('ZK3', 1, 0, 0, '素填土', 2)",
            $"INSERT INTO z_y_dongtan (zkbh, dtdsd, dtgc, dtjs, dtlx) VALUES {全孔动探}",
            "INSERT INTO z_y_jingtan (zkbh, jtdsd, jtlx) VALUES ('ZK2', 0.1, 2)")
        Using 记录 As New 消息框记录
            Dim 管理器 As New cls数据库管理器(str数据库, "", str文件夹)
            ' Reruns step 1 with the given flags, reopens the database and recomputes the workload
            ' before reading the single drilling entry.
            Dim 钻探 = Function(使用钻探深度 As Boolean, 包含动探静探 As Boolean) As String
                           管理器.分析数据集合1读取DGV地层一览表保存文件(使用钻探深度, 包含动探静探)
                           管理器.重新打开理正数据库()
                           管理器.分析数据集合3计算勘察工作量类()
                           Return $"{管理器.勘察工作量.钻探工作量.Single.钻探进尺} {管理器.勘察工作量.钻探工作量.Single.钻孔数}"
                       End Function
            ' Only ZK1 has ztsd (10.5), so the result is 10.5 m in one borehole.
            Assert.Equal("10.5 1", 钻探(True, False))
            ' Layer bottoms give 10 + 5 + 2 = 17 m over three boreholes.
            Assert.Equal("17 3", 钻探(False, True))
            ' Without probes the footage is 17 − 2 (ZK3's twenty 0.1 m rows) − 0.1 (ZK2's static
            ' row) = 14.9 m. ZK3, probed over its whole depth, drops out, leaving two boreholes.
            Assert.Equal("14.9 2", 钻探(False, False))
            ' Probing totals 20 × 0.1 = 2 m and static testing one 0.1 m row. All three boreholes
            ' still count as actually drilled.
            Assert.Equal("2 0.1 3", $"{管理器.勘察工作量.动探工作量.Single.进尺} {管理器.勘察工作量.静探工作量.Single.进尺} {管理器.勘察工作量.实际施工钻孔数}")
            Assert.Empty(记录.消息)
        End Using
    End Sub

    ''' <summary>
    ''' 止于层界的标贯、动探只计入所覆盖的地层；一个跨层界的标贯计入两层
    ''' </summary>
    <Fact>
    Public Sub 止于层界的原位测试只计入所在地层()
        Dim str文件夹 = 新文件夹()
        Dim str数据库 = 建立理正数据库(str文件夹, 两个钻孔,
            "INSERT INTO z_y_biaoguan (zkbh, bgdsd, bggc, bgjs, bgxzjs) VALUES ('ZK1', 2.3, 3, 10, 9), ('ZK1', 6, 6, 20, 18), ('ZK1', 6.15, 6, 30, 27)",
            "INSERT INTO z_y_dongtan (zkbh, dtdsd, dtgc, dtjs, dtxzjs, dtlx) VALUES ('ZK1', 2, 2, 5, 4, 2), ('ZK1', 2.1, 2, 6, 5, 2), ('ZK1', 6.1, 6, 40, 30, 3)")
        Using 记录 As New 消息框记录
            Dim 管理器 As New cls数据库管理器(str数据库, "", str文件夹)
            管理器.分析数据集合2获取本工程以地层编号进行分组的地层数据集合()
            管理器.分析数据集合4统计原位测试成果()
            管理器.分析数据集合5生成各层土的原位测试指标特征叙述()
            ' The regex takes each test name together with its count from the texts. The probe at
            ' 2 m counts only in layer 1 and the one at 2.1 m only in layer 2. The SPTs at 2.3 and
            ' 6 m count only in layer 2, while the one at 6.15 m counts in layers 2 and 3.
            Assert.Equal({"重型动力触探1", "标准贯入3 重型动力触探1", "标准贯入1 超重型动力触探1"},
                         管理器.本工程以地层编号进行分组的地层数据集合.Select(Function(s) String.Join(" ", Regex.Matches(s.地层原位测试指标特征叙述, "共进行(\w+?\d+)次").Cast(Of Match).Select(Function(m) m.Groups(1).Value))))
            Assert.Empty(记录.消息)
        End Using
    End Sub

    <Fact>
    Public Sub 以地层编号分组及土层名称不统一()
        Dim 地层 = Function(zkbh As String, tcmc As String, 层顶 As Double, 层底 As Double) New 地层数据结构 With {.zkbh = zkbh, .zkbg = 100, .TCZCBH = 2, .tcmc = tcmc, .层顶深度 = 层顶, .层底深度 = 层底}
        Using 记录 As New 消息框记录
            ' The path does not exist, and only the grouping methods are used. The message box
            ' this raises is closed by 记录 and not checked.
            Dim 管理器 As New cls数据库管理器(Path.Combine(新文件夹(), "没有.mdb"), "", 新文件夹())
            Dim lstout As New List(Of 地层数据结构)
            管理器.获取以地层编号进行分组的地层数据集合(New List(Of 地层数据结构) From {地层("ZK1", "粉土", 1, 3), 地层("ZK2", "粉土", 2, 5)}, lstout)
            With lstout.Single
                Assert.Equal("粉土", .tcmc)
                ' ZK1 from 1 to 3 m gives bottom 97 and thickness 2. ZK2 from 2 to 5 m gives
                ' bottom 95 and thickness 3.
                Assert.Equal({95.0, 97.0, 2.0, 3.0}, {.地层空间分布统计.地层最小底标高, .地层空间分布统计.地层最大底标高, .地层空间分布统计.地层最小厚度, .地层空间分布统计.地层最大厚度})
            End With
            ' Differing names under one layer number give an empty name.
            Assert.Equal("", 管理器.returnTCMCfromIE(New List(Of 地层数据结构) From {地层("ZK1", "粉土", 1, 3), 地层("ZK2", "细砂", 2, 5)}))
        End Using
    End Sub

    ''' <summary>
    ''' 标准值：按平均值取值；按回归修正取值时n≥6为γs·φm（γs的正负号按设置），n&lt;6时按平均值、最小值或最大值；全为0或全相等时标准差为0
    ''' </summary>
    <Fact>
    Public Sub 统计标准值的各种取值方式()
        Using 记录 As New 消息框记录
            Dim 配置 As New cls配置文件管理器
            ' The mean is 15 and the squared deviations sum to 70, so the sample standard
            ' deviation is √(70/5) ≈ 3.742.
            Dim 六个 As New List(Of Double) From {10, 12, 14, 16, 18, 20}
            Dim 三个 As New List(Of Double) From {10, 20, 30}
            ' Replaces the whole settings list with one SPT entry rounded to one decimal. It then
            ' returns the standard value of a new statistics manager built over the given values.
            Dim 标准值 = Function(取值方式 As 统计时岩土参数标准值的取值方式, 正负号 As 回归计算修正系数时的正负号取值, 不足6个 As 标准值采用回归修正值时岩土参数频数不足6个时的处理方法, 数据 As List(Of Double)) As Double
                             配置.岩土统计参数设置集合 = New List(Of 岩土统计参数设置) From {New 岩土统计参数设置 With {.岩土参数名 = "标准贯入", .小数保留位数 = 1,
                                 .标准值的取值方式 = 取值方式, .计算修正系数时的正负号取值 = 正负号, .标准值按线性回归修正时频数不足6个时的处理方法 = 不足6个}}
                             Return New 一个岩土参数的统计及推荐取值管理器("N", New 地层数据结构, "标准贯入", 数据, 配置).统计参数.标准值
                         End Function
            Dim 回归 = 统计时岩土参数标准值的取值方式.按回归修正取值
            Dim 负 = 回归计算修正系数时的正负号取值.负号
            Assert.Equal(15.0, 标准值(统计时岩土参数标准值的取值方式.按平均值取值, 负, 0, 六个))
            ' The negative and positive signs give 11.9 and 18.1, each 3.1 away from the mean of
            ' 15.
            Assert.Equal(11.9, 标准值(回归, 负, 0, 六个))
            Assert.Equal(18.1, 标准值(回归, 回归计算修正系数时的正负号取值.正号, 0, 六个))
            ' Three values are fewer than six, so the chosen fallback gives the mean 20, the
            ' minimum 10 or the maximum 30.
            Assert.Equal(20.0, 标准值(回归, 负, 标准值采用回归修正值时岩土参数频数不足6个时的处理方法.按平均值取值, 三个))
            Assert.Equal(10.0, 标准值(回归, 负, 标准值采用回归修正值时岩土参数频数不足6个时的处理方法.按最小值取值, 三个))
            Assert.Equal(30.0, 标准值(回归, 负, 标准值采用回归修正值时岩土参数频数不足6个时的处理方法.按最大值取值, 三个))
            Assert.Equal(0.0, 标准值(回归, 负, 0, New List(Of Double)(New Double(5) {})))
            Assert.Equal(13.9, 标准值(回归, 负, 0, Enumerable.Repeat(13.9, 6).ToList))

            ' 配置 still holds the setting left by the last 标准值 call, including rounding to one
            ' decimal place.
            Dim 统计 = New 一个岩土参数的统计及推荐取值管理器("N", New 地层数据结构, "标准贯入", 六个, 配置).统计参数
            Assert.Equal({6.0, 10, 20, 15, 3.7}, {统计.统计频数, 统计.最小值, 统计.最大值, 统计.平均值, 统计.标准差})
            ' 3.742/15 ≈ 0.2494 comes from the unrounded standard deviation, not the 3.7 shown
            ' above.
            Assert.Equal(0.2494438, 统计.变异系数, 6)
            Assert.Empty(记录.消息)
        End Using
    End Sub
End Class
