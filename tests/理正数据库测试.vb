Imports JalraNor.基本数据

Public Class 理正数据库测试
    ''' <summary>
    ''' 打开理正9x数据库后，各表都成为集合
    ''' </summary>
    <Fact>
    Public Sub 打开理正9x数据库各表成为集合()
        Dim str文件夹 = 新文件夹()
        ' The version row marks the database as 9x.
        Dim str数据库 = 建立理正数据库(str文件夹, 各表数据, "INSERT INTO version VALUES ('9.0')")
        Using 记录 As New 消息框记录
            Dim 管理器 As New cls数据库管理器(str数据库, "", str文件夹)
            管理器.分析数据集合1读取DGV地层一览表保存文件(False, True)
            管理器.分析数据集合2获取本工程以地层编号进行分组的地层数据集合()
            管理器.分析数据集合3计算勘察工作量类()
            Assert.Empty(记录.消息)
            Assert.Equal({"ZK1", "ZK2"}, 管理器.本项目钻孔表DataTable.AsEnumerable.Select(Function(r) CStr(r("zkbh"))))
            ' ZK1 contributes three layer rows and ZK2 two.
            Assert.Equal(5, 管理器.PubdSet本工程数据库的表集.Tables("z_g_tuceng").Rows.Count)

            Dim 钻孔 As List(Of 钻孔编号高程数据结构) = 私有成员(管理器, "PubList本工程钻孔表集合")
            ' Exploration depths are the deepest layer bottoms: 10 for ZK1 and 5 for ZK2.
            Assert.Equal({10.0, 5.0}, 钻孔.Select(Function(s) s.勘探深度))
            Assert.Equal({"一般孔", "控制孔"}, 钻孔.Select(Function(s) s.钻孔深度类型.ToString))
            Dim 粉质黏土 = 管理器.本工程以地层编号进行分组的地层数据集合.Single(Function(s) s.TCBH = "2-0-0")
            Assert.Equal("粉质黏土", 粉质黏土.tcmc)
            ' No layer list file was written to this folder, so the description stays Nothing.
            Assert.Null(粉质黏土.Descrip描述)
            With 粉质黏土.地层空间分布统计
                ' ZK2 (elevation 98, layer at 1.5–5 m) and ZK1 (elevation 100, layer at 2–6 m)
                ' give bottoms 93/94, tops 96.5/98, top depths 1.5/2 and thicknesses 3.5/4.
                Assert.Equal({93.0, 94.0, 96.5, 98.0, 1.5, 2.0, 3.5, 4.0}, {.地层最小底标高, .地层最大底标高, .地层最小顶标高, .地层最大顶标高, .地层最小顶埋深, .地层最大顶埋深, .地层最小厚度, .地层最大厚度})
            End With

            Dim 水位 As List(Of 水位数据结构) = 私有成员(管理器, "PubList本工程水位数据结构集合")
            ' Water at 3.2 m below ZK1's elevation of 100 gives 96.8.
            Assert.Equal(96.8, 水位.Single.水位标高)
            Dim 标贯 As List(Of 原位测试数据.标贯数据结构) = 私有成员(管理器, "PubList本工程标贯原始数据集合")
            ' The top depth lies 0.3 m above bgdsd 4.3, and the tolerance absorbs floating-point
            ' error.
            Assert.Equal(4.0, 标贯.Single.标贯顶深度, 6)
            Dim 动探 As List(Of 原位测试数据.动探数据结构) = 私有成员(管理器, "PubList本工程动探原始数据集合")
            ' Rows inserted as 0.2 then 0.1 come back sorted by depth, and dtlx 2 reads as the
            ' heavy type.
            Assert.Equal({0.1, 0.2}, 动探.Select(Function(s) s.dsd))
            Assert.Equal(原位测试数据.动探类型.重型动力触探, 动探(0).动探类型)
            Dim 取芯 As List(Of stru取芯) = 私有成员(管理器, "PubList本工程采取率RQD原始数据集合")
            Assert.Equal(60.0, 取芯.Single.rqd)
            Dim 取样 As List(Of 室内试验.取样数据结构) = 私有成员(管理器, "PubList本工程取样集合")
            ' Sample 1, at 3 m in ZK1, falls in the 2–6 m layer.
            Assert.Equal("2-0-0", 取样.Single(Function(s) s.取样编号 = 1).土层编号)
            Dim 岩石取样 As List(Of 室内试验.取样数据结构) = 私有成员(管理器, "PubList本工程岩石取样集合")
            ' The rock sample at 8 m in ZK1 takes the name of the 6–10 m layer.
            Assert.Equal("泥岩", 岩石取样.Single.tymc)
            Dim 剖面 As List(Of 勘察方案说明.cls地质剖面) = 私有成员(管理器, "PubList本工程剖面号集合")
            ' ZK1 at (0, 0) and ZK2 at (3, 4) are 5 apart.
            Assert.Equal(5.0, 剖面.Single.钻孔间距集合.Single.dist)

            With 管理器.勘察工作量
                Assert.Equal(2, .实际施工钻孔数)
                ' Step 1 ran with probes included and without drilling depth, so the footage is
                ' the layer bottoms 10 + 5.
                Assert.Equal(15.0, .钻探工作量.Single.钻探进尺)
                Assert.Equal(1, .水位观测次数)
                Assert.Equal(1, .标贯工作量.标贯次数)
                ' Two ZK2 probe rows give 0.1 m each, and the one static row gives 0.1 m.
                Assert.Equal(0.2, .动探工作量.Single.进尺, 6)
                Assert.Equal(0.1, .静探工作量.Single.进尺, 6)
                Assert.Equal(1, .波速孔数)
                ' Both boreholes have samples, counting ZK2's sample at 20 m, below its 5 m
                ' bottom.
                Assert.Equal(2, .取样总孔数)
                ' 9x的岩样取自岩石试验表，土样为有岩土名而不含“岩”的取样
                Assert.Equal({1, 1}, .取样工作量.Select(Function(s) s.件数))
                Assert.Equal({"岩样", "原状土样"}, .取样工作量.Select(Function(s) s.类型.ToString))
            End With
        End Using
    End Sub

    ''' <summary>
    ''' 理正8x数据库（无version表）：不读岩石试验表，岩样按岩土名判定；不在任何地层中的取样保留，但无地层
    ''' </summary>
    <Fact>
    Public Sub 理正8x数据库按岩土名区分岩样且保留地层外的取样()
        Dim str文件夹 = 新文件夹()
        ' Dropping the version table makes the database 8x, and qyhd on sample 1 becomes its
        ' sample length.
        Dim str数据库 = 建立理正数据库(str文件夹, 各表数据, "DROP TABLE version", "UPDATE z_c_quyang SET qyhd = 0.3 WHERE qybh = 1")
        Using 记录 As New 消息框记录
            Dim 管理器 As New cls数据库管理器(str数据库, "", str文件夹)
            管理器.分析数据集合3计算勘察工作量类()
            Assert.Empty(记录.消息)
            ' The t_yanshi table is not read into the table set at all.
            Assert.Null(管理器.PubdSet本工程数据库的表集.Tables("t_yanshi"))
            Dim 取样 As List(Of 室内试验.取样数据结构) = 私有成员(管理器, "PubList本工程取样集合")
            ' Sample 3, at 20 m, lies below ZK2's 5 m bottom; it is kept, but with no layer
            ' number.
            Assert.Null(取样.Single(Function(s) s.取样编号 = 3).土层编号)
            Assert.Equal(0.3, 取样.Single(Function(s) s.取样编号 = 1).QYCD取样长度)
            Assert.Equal(2, 管理器.勘察工作量.取样总孔数)
            ' One rock sample (sample 2, in 泥岩 by name) and one soil sample (sample 1).
            Assert.Equal({1, 1}, 管理器.勘察工作量.取样工作量.Select(Function(s) s.件数))
        End Using
    End Sub

    ''' <summary>
    ''' 读不出的字段为空，不取上一行的值；没有钻孔列表的剖线仍读入，其后的剖线也读入
    ''' </summary>
    <Fact>
    Public Sub 读不出的字段不取上一行的值()
        Dim str文件夹 = 新文件夹()
        ' Each table gets a second row with NULL fields, placed after a full row so that a
        ' carried-over value would show.
        Dim str数据库 = 建立理正数据库(str文件夹, 两个钻孔, "INSERT INTO version VALUES ('9.0')",
            "INSERT INTO z_y_biaoguan (zkbh, bgdsd, bggc, bgjs, bgxzjs) VALUES ('ZK1', 4.3, 6, 20, 18), ('ZK1', 5.3, 6, 22, NULL)",
            "INSERT INTO z_g_shuiwei (zkbh, swsd, swch) VALUES ('ZK1', 3.2, 1), ('ZK2', NULL, NULL)",
            "INSERT INTO t_yanshi (zkbh, qybh, qysdtop, qycd, hsl) VALUES ('ZK1', 4, 8, 0.2, 5), ('ZK1', 5, 20, 0.2, NULL)",
            "INSERT INTO p_pouxian (pxbh, pxkh) VALUES ('0-0', NULL), ('1-1', 'ZK1,ZK2'), ('2-2', NULL)",
            "INSERT INTO z_y_jingtan (zkbh, jtdsd, jtlx, jtztzl) VALUES ('ZK2', 0.1, 2, 3.5), ('ZK2', 0.2, NULL, NULL)",
            "INSERT INTO z_g_yxrqd (zkbh, yrsd, yrcql, yrrqd) VALUES ('ZK1', 8, 90, 60), ('ZK1', 9, NULL, NULL)",
            "INSERT INTO z_y_bosu (zkbh, bssd, bshbs) VALUES ('ZK1', 1, 150), ('ZK1', 2, NULL)")
        Using 记录 As New 消息框记录
            Dim 管理器 As New cls数据库管理器(str数据库, "", str文件夹)
            Assert.Empty(记录.消息)
            Assert.Equal({18.0, 0.0}, CType(私有成员(管理器, "PubList本工程标贯原始数据集合"), List(Of 原位测试数据.标贯数据结构)).Select(Function(s) s.bgxzjs))
            ' The ZK2 row with NULL depth and layer number reads as 0 0.
            Assert.Equal({"3.2 1", "0 0"}, CType(私有成员(管理器, "PubList本工程水位数据结构集合"), List(Of 水位数据结构)).Select(Function(s) $"{s.水位深度} {s.地下水层号}"))
            ' Sample 5, at 20 m, lies below ZK1's 10 m bottom, so its name is empty, and its NULL
            ' water content reads as 0.
            Assert.Equal({"泥岩 5", " 0"}, CType(私有成员(管理器, "PubList本工程岩石取样集合"), List(Of 室内试验.取样数据结构)).Select(Function(s) $"{s.tymc} {s.天然含水率}"))
            ' Sections with a NULL list have no boreholes, and 2-2, which follows 1-1, is still
            ' read.
            Assert.Equal({"0-0 0", "1-1 2", "2-2 0"}, CType(私有成员(管理器, "PubList本工程剖面号集合"), List(Of 勘察方案说明.cls地质剖面)).Select(Function(s) $"{s.剖面名称} {s.相关钻孔集合.Count}"))
            Assert.Equal({3.5, 0.0}, CType(私有成员(管理器, "PubList本工程静探原始数据集合"), List(Of 原位测试数据.静探数据结构)).Select(Function(s) s.qc))
            Assert.Equal({60.0, 0.0}, CType(私有成员(管理器, "PubList本工程采取率RQD原始数据集合"), List(Of stru取芯)).Select(Function(s) s.rqd))
            Assert.Equal({150.0, 0.0}, CType(私有成员(管理器, "PubList本工程体波波速原始数据集合"), List(Of 原位测试数据.体波波速数据结构)).Select(Function(s) s.横波波速))
        End Using
    End Sub

    ''' <summary>
    ''' 取样编号重复的行显示消息，只读入一个
    ''' </summary>
    <Fact>
    Public Sub 取样编号重复时显示消息()
        Dim str文件夹 = 新文件夹()
        Dim str数据库 = 建立理正数据库(str文件夹, 两个钻孔, "INSERT INTO z_c_quyang (zkbh, qybh, qysd) VALUES ('ZK1', 1, 3), ('ZK1', 1, 4)")
        Using 记录 As New 消息框记录
            Dim 管理器 As New cls数据库管理器(str数据库, "", str文件夹)
            ' Assert.Single on the message list means the duplicate is reported exactly once.
            Assert.StartsWith("第1行的取样编号重复", 记录.消息.Single)
            Assert.Single(CType(私有成员(管理器, "PubList本工程取样集合"), List(Of 室内试验.取样数据结构)))
        End Using
    End Sub

    <Fact>
    Public Sub 数据库文件不存在时显示消息且不含数据()
        Dim str文件夹 = 新文件夹()
        Using 记录 As New 消息框记录
            Dim 管理器 As New cls数据库管理器(Path.Combine(str文件夹, "没有.mdb"), "", str文件夹)
            ' A missing file gives one message, no borehole table and an empty table set.
            Assert.Single(记录.消息)
            Assert.Null(管理器.本项目钻孔表DataTable)
            Assert.Equal(0, 管理器.PubdSet本工程数据库的表集.Tables.Count)
        End Using
    End Sub

    <Fact>
    Public Sub 更新到数据库后重新打开可读回()
        Dim str文件夹 = 新文件夹()
        Dim str数据库 = 建立理正数据库(str文件夹, 两个钻孔)
        Using 记录 As New 消息框记录
            Dim 管理器 As New cls数据库管理器(str数据库, "", str文件夹)
            ' Edits an existing cell and adds ZK3, then adds rows holding only zkbh to three
            ' tables, so both updates and inserts must reach the file.
            With 管理器.PubdSet本工程数据库的表集.Tables("z_zuankong")
                .Rows(0)("zkbg") = 101.5
                Dim 新行 = .NewRow
                新行("zkbh") = "ZK3"
                新行("zkbg") = 97
                .Rows.Add(新行)
            End With
            For Each 表名 In {"z_c_zhijian", "z_c_gujie", "z_g_yxrqd"}
                With 管理器.PubdSet本工程数据库的表集.Tables(表名)
                    Dim 新行 = .NewRow
                    新行("zkbh") = "ZK1"
                    .Rows.Add(新行)
                End With
            Next
            Assert.True(管理器.将数据更新到数据库(TorneRex.enum更新到数据库的方式.从表集更新到数据库))
            ' These checks read the SQLite file directly rather than the table set.
            Assert.Equal(101.5, 查询(str数据库, "SELECT zkbg FROM z_zuankong WHERE zkbh = 'ZK1'"))
            Assert.Equal(97.0, 查询(str数据库, "SELECT zkbg FROM z_zuankong WHERE zkbh = 'ZK3'"))
            ' The SQLite count comes back as Long, so 3L is needed for Assert.Equal to match.
            Assert.Equal(3L, 查询(str数据库, "SELECT (SELECT count(*) FROM z_c_zhijian) + (SELECT count(*) FROM z_c_gujie) + (SELECT count(*) FROM z_g_yxrqd)"))
            管理器.重新打开理正数据库()
            Dim 钻孔 As List(Of 钻孔编号高程数据结构) = 私有成员(管理器, "PubList本工程钻孔表集合")
            ' After reopening, the borehole list holds the edited 101.5 and the new ZK3.
            Assert.Equal({101.5, 98.0, 97.0}, 钻孔.Select(Function(s) s.zkbg))
            Assert.Empty(记录.消息)
        End Using
    End Sub

    <Fact>
    Public Sub 填写土层序号()
        Dim str文件夹 = 新文件夹()
        Dim str数据库 = 建立理正数据库(str文件夹, 两个钻孔)
        Using 记录 As New 消息框记录
            Dim 管理器 As New cls数据库管理器(str数据库, "", str文件夹)
            管理器.填写土层表中各层土的序号()
            ' Numbers run from 0 within each borehole in depth order: ZK1 gets 0, 1, 2 and ZK2
            ' gets 0, 1.
            Assert.Equal("0,1,2,0,1", 查询(str数据库, "SELECT group_concat(tcxh) FROM (SELECT tcxh FROM z_g_tuceng ORDER BY zkbh, tccdsd)"))
            Assert.Empty(记录.消息)
        End Using
    End Sub

    ''' <summary>
    ''' 杆长修正：系数由配置文件中的表内插，乘以击数写回数据库；其它类型的动探不变
    ''' </summary>
    <Fact>
    Public Sub 标贯和动探杆长修正()
        Dim str文件夹 = 新文件夹()
        Dim str数据库 = 建立理正数据库(str文件夹, 两个钻孔,
            "INSERT INTO z_y_biaoguan (id, zkbh, bgdsd, bggc, bgjs) VALUES (1, 'ZK1', 6.3, 6, 20), (2, 'ZK1', 7.8, 7.5, 10)",
            "INSERT INTO z_y_dongtan (id, zkbh, dtdsd, dtgc, dtjs, dtxzjs, dtlx) VALUES (1, 'ZK2', 0.1, 4, 10, 0, 2), (2, 'ZK2', 0.2, 2, 3, 0, 3), (3, 'ZK2', 0.3, 4, 10, 7, 1)")
        Using 记录 As New 消息框记录
            Dim 管理器 As New cls数据库管理器(str数据库, "", str文件夹)
            管理器.对标贯进行杆长修正()
            管理器.对动力触探进行杆长修正()
            ' With a 6 m rod, 20 × 0.92 = 18.4.
            Assert.Equal(18.4, CDbl(查询(str数据库, "SELECT bgxzjs FROM z_y_biaoguan WHERE id = 1")), 6)
            ' 7.5m在6m和9m之间：0.92与0.86的中值0.89
            Assert.Equal(8.9, CDbl(查询(str数据库, "SELECT bgxzjs FROM z_y_biaoguan WHERE id = 2")), 6)
            ' Type 2 with a 4 m rod gives 10 × 0.95 = 9.5, replacing the stored 0.
            Assert.Equal(9.5, CDbl(查询(str数据库, "SELECT dtxzjs FROM z_y_dongtan WHERE id = 1")), 6)
            ' Type 3 with a 2 m rod gives 3 × 0.92 = 2.76.
            Assert.Equal(2.76, CDbl(查询(str数据库, "SELECT dtxzjs FROM z_y_dongtan WHERE id = 2")), 6)
            ' Type 1 keeps its stored 7.
            Assert.Equal(7.0, 查询(str数据库, "SELECT dtxzjs FROM z_y_dongtan WHERE id = 3"))
            Assert.Empty(记录.消息)
        End Using
    End Sub

    <Fact>
    Public Sub 钻孔表改变时触发事件_读入时不触发()
        Dim str文件夹 = 新文件夹()
        Dim str数据库 = 建立理正数据库(str文件夹, 两个钻孔)
        Using 记录 As New 消息框记录
            Dim 管理器 As New cls数据库管理器(str数据库, "", str文件夹)
            Dim 次数 As Integer = 0
            AddHandler 管理器.钻孔表发生了变化, Sub() 次数 += 1
            管理器.重新打开理正数据库()
            ' Loading the table does not raise the event, while a single cell edit raises it once.
            Assert.Equal(0, 次数)
            管理器.本项目钻孔表DataTable.Rows(0)("zkbg") = 99
            Assert.Equal(1, 次数)
            Assert.Empty(记录.消息)
        End Using
    End Sub
End Class
