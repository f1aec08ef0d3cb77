Imports JalraNor.基本数据
Imports JalraNor.原位测试数据
Imports JalraNor.室内试验

Public Class 华宁文件夹测试
    ''' <summary>
    ''' Each inner array is a file name followed by that file's lines. A blank hole number continues
    ''' the previous hole, END closes a table, and 华宁钻孔 supplies the borehole file.
    ''' </summary>
    Private ReadOnly 各文件 As String()() = New String()() {华宁钻孔,
        New String() {"TC.dat", "ZK1,1,2", ",2,6", ",3a,10", "ZK2,1,1.5", ",2,", "END"},
        New String() {"ZNZK1.dat", "2,粉质黏土:灰褐色，可塑"},
        New String() {"PX.dat", "1-1,2", "END", "ZK1", "ZK2"},
        New String() {"BG.dat", "ZK1,4.3,6,20", "ZK1,7.3,6,25", "END,END,END,END"},
        New String() {"TY.dat", "ZK1,3,,", "ZK1,8,2,0.3", "ZK2,1,1,", "END"},
        New String() {"N63ZK2.dat", "4,10", "4,0", "4,12", "3,0", "0,0", "END,END"},
        New String() {"N120ZK1.dat", "2,5", "END,END"}}

    <Fact>
    Public Sub 打开华宁文件夹()
        Using 记录 As New 消息框记录
            ' Private fields are read by name as strings, so renaming them in cls数据库管理器 breaks
            ' these tests only at run time.
            Dim 管理器 As New cls数据库管理器(建立华宁文件夹(各文件), 华宁对照文件())
            Assert.Empty(记录.消息)
            Assert.Equal(TorneRex.勘察数据格式.华宁, 私有成员(管理器, "_Pub勘察数据格式"))
            Dim 钻孔 As List(Of 钻孔编号高程数据结构) = 私有成员(管理器, "PubList本工程钻孔表集合")
            Assert.Equal({"100 10", "98 5"}, 钻孔.Select(Function(s) $"{s.zkbg} {s.勘探深度}"))
            Dim 水位 As List(Of 水位数据结构) = 私有成员(管理器, "PubList本工程水位数据结构集合")
            Assert.Equal({"ZK1 初见水位 2.5", "ZK1 稳定水位 3", "ZK2 稳定水位 4"}, 水位.Select(Function(s) $"{s.钻孔号} {s.水位类型} {s.水位深度}"))
            Dim 地层 As List(Of 地层数据结构) = CType(私有成员(管理器, "PubList本工程地层数据集合"), IEnumerable(Of 地层数据结构)).OrderBy(Function(s) s.zkbh).ThenBy(Function(s) s.层底深度).ToList
            ' TC.dat rows give hole, layer code and bottom depth. Each top is the previous bottom,
            ' 3a becomes 3-1-0, and the blank last bottom of ZK2 takes the hole depth 5.
            Assert.Equal({"ZK1 1-0-0 素填土 0-2", "ZK1 2-0-0 粉质黏土 2-6", "ZK1 3-1-0 泥岩 6-10", "ZK2 1-0-0 素填土 0-1.5", "ZK2 2-0-0 粉质黏土 1.5-5"},
                         地层.Select(Function(s) $"{s.zkbh} {s.TCBH} {s.tcmc} {s.层顶深度}-{s.层底深度}"))
            ' The text after the colon in ZNZK1.dat becomes the description of layer 2 in ZK1.
            Assert.Equal("灰褐色，可塑", 地层(1).Descrip描述)
            Dim 剖面 As List(Of 勘察方案说明.cls地质剖面) = 私有成员(管理器, "PubList本工程剖面号集合")
            Assert.Equal({"ZK1", "ZK2"}, 剖面.Single.相关钻孔集合.Select(Function(s) s.zkbh))
            Dim 标贯 As List(Of 标贯数据结构) = 私有成员(管理器, "PubList本工程标贯原始数据集合")
            ' 标贯顶深度 comes out 0.3 less than the depth in each row, 4.3 and 7.3.
            Assert.Equal({4.0, 7.0}, 标贯.Select(Function(s) Math.Round(s.标贯顶深度, 6)))
            Dim 取样 As List(Of 取样数据结构) = 私有成员(管理器, "PubList本工程取样集合")
            ' Each sample takes its name from the layer at its depth: ZK1 at 3 lies in 2–6, at 8
            ' in 6–10, and ZK2 at 1 in 0–1.5. A blank length reads as 0.2.
            Assert.Equal({"ZK1 原状土样 0.2 粉质黏土", "ZK1 岩样 0.3 泥岩", "ZK2 扰动土样 0.2 素填土"}, 取样.Select(Function(s) $"{s.zkbh} {s.取样类型} {s.QYCD取样长度} {s.tymc}"))
            管理器.分析数据集合3计算勘察工作量类()
            ' 分析数据集合3计算勘察工作量类 must run first; it counts the three samples as 岩样 1 and 原状土样 2.
            Assert.Equal({"岩样 1", "原状土样 2"}, 管理器.勘察工作量.取样工作量.Select(Function(s) $"{s.类型} {s.件数}"))
            Dim 动探 As List(Of 动探数据结构) = 私有成员(管理器, "PubList本工程动探原始数据集合")
            ' All five rows of N63ZK2.dat are read, zero rows included; N63 files give the heavy
            ' type and N120 files the super-heavy one.
            Assert.Equal(5, 动探.FindAll(Function(s) s.zkbh = "ZK2" AndAlso s.动探类型 = 动探类型.重型动力触探).Count)
            Assert.Equal(动探类型.超重型动力触探, 动探.Single(Function(s) s.zkbh = "ZK1").动探类型)
        End Using
    End Sub

    ''' <summary>
    ''' 华宁土层代号转换为理正格式；三段的代号使土层导入停止
    ''' </summary>
    <Fact>
    Public Sub 华宁土层代号的转换()
        Using 记录 As New 消息框记录
            ' A letter suffix sets the sub-sub number, so 3-2b becomes 3-2-2, while a plain 3a
            ' gives 3-1-0.
            Dim 管理器 As New cls数据库管理器(建立华宁文件夹(华宁钻孔, {"TC.dat", "ZK1,3,1", ",3-2,2", ",3a,3", ",3-2b,4", "END"}), 华宁对照文件())
            Dim 地层 As IEnumerable(Of 地层数据结构) = 私有成员(管理器, "PubList本工程地层数据集合")
            Assert.Equal({"3-0-0", "3-2-0", "3-1-0", "3-2-2"}, 地层.OrderBy(Function(s) s.层底深度).Select(Function(s) s.TCBH))
            Assert.Empty(记录.消息)

            管理器 = New cls数据库管理器(建立华宁文件夹(华宁钻孔, {"TC.dat", "ZK1,1,2", ",1-2-3,4", ",2,6", "END"}), 华宁对照文件())
            ' The message names the file line of the bad code, and the layer read before it is
            ' kept.
            Assert.Equal("第2行的土层编号不符合规则，导入土层数据失败", 记录.消息.Single)
            地层 = 私有成员(管理器, "PubList本工程地层数据集合")
            Assert.Equal("1-0-0", 地层.Single.TCBH)
        End Using
    End Sub

    ''' <summary>
    ''' 标贯行不足四个字段、取样深度为0：显示消息，读入停止，之前读入的保留
    ''' </summary>
    <Fact>
    Public Sub 格式错误的行使读入停止()
        Using 记录 As New 消息框记录
            Dim 管理器 As New cls数据库管理器(建立华宁文件夹(华宁钻孔,
                {"BG.dat", "ZK1,4.3,6,20", "ZK1,7.3,6", "ZK1,9.3,6,30", "END,END,END,END"},
                {"TY.dat", "ZK1,3,,", "ZK1,0,,", "ZK1,5,,", "END"}), 华宁对照文件())
            ' Each file stops at its first bad row, so the valid rows after it are not read.
            Assert.Equal(2, 记录.消息.Count)
            Assert.StartsWith("标贯文件第2行格式错误", 记录.消息(0))
            Assert.StartsWith("取样文件第2行格式错误", 记录.消息(1))
            Assert.Equal(4.3, CType(私有成员(管理器, "PubList本工程标贯原始数据集合"), List(Of 标贯数据结构)).Single.dsd)
            Assert.Equal(3.0, CType(私有成员(管理器, "PubList本工程取样集合"), List(Of 取样数据结构)).Single.qysd)
        End Using
    End Sub

    ''' <summary>
    ''' 钻孔的空字段不取上一行的值；动探的负值行不读入；土层描述文件中的空行跳过，其后的描述仍读入
    ''' </summary>
    <Fact>
    Public Sub 空字段负值行和空行()
        Using 记录 As New 消息框记录
            Dim 管理器 As New cls数据库管理器(建立华宁文件夹(
                {"ZK.dat", "ZK1,100,10,2.5,3.0,2024-01-01,2024-01-02,7,8", "ZK2,,,,,2024-01-03,2024-01-04,,", "END"},
                {"TC.dat", "ZK1,2,10", "END"},
                {"ZNZK1.dat", "", "2,粉质黏土:灰褐色，可塑"},
                {"N63ZK1.dat", "4,10", "-1,5", "4,12", "END,END"}), 华宁对照文件())
            Assert.Empty(记录.消息)
            Dim 钻孔 As List(Of 钻孔编号高程数据结构) = 私有成员(管理器, "PubList本工程钻孔表集合")
            ' The last two ZK.dat fields become the coordinates zkx and zky, which are 7 and 8 for
            ' ZK1.
            Assert.Equal({"100 10 7 8", "0 0 0 0"}, 钻孔.Select(Function(s) $"{s.zkbg} {s.勘探深度} {s.zkx} {s.zky}"))
            Dim 动探 As List(Of 动探数据结构) = 私有成员(管理器, "PubList本工程动探原始数据集合")
            ' Rows step 0.1 m in depth. The −1 row is skipped yet still advances the depth, so the
            ' kept rows sit at 0.1 and 0.3.
            Assert.Equal({"0.1 10", "0.3 12"}, 动探.Select(Function(s) $"{Math.Round(s.dsd, 6)} {s.dtjs}"))
            Dim 地层 As IEnumerable(Of 地层数据结构) = 私有成员(管理器, "PubList本工程地层数据集合")
            Assert.Equal("灰褐色，可塑", 地层.Single.Descrip描述)
        End Using
    End Sub

    <Fact>
    Public Sub 写入华宁文件夹后可读回()
        Dim str文件夹 = 建立华宁文件夹(各文件)
        Using 记录 As New 消息框记录
            Dim 管理器 As New cls数据库管理器(str文件夹, 华宁对照文件())
            管理器.将数据写入华宁文件夹()
            ' When written, the hole number appears only on the first row of each hole, and the
            ' END line has one field per column.
            Assert.Equal({"ZK1,4.3,6,20", ",7.3,6,25", "END,END,END,END"}, File.ReadAllLines(Path.Combine(str文件夹, "BG.dat")))
            ' The written N63ZK2.dat holds three rows where five were read, and reading it back
            ' yields those three.
            Assert.Equal({"4,10", "0,0", "4,12", "END,END"}, File.ReadAllLines(Path.Combine(str文件夹, "N63ZK2.dat")))
            Dim 读回 As New cls数据库管理器(str文件夹, 华宁对照文件())
            Assert.Empty(记录.消息)
            Dim 标贯 As List(Of 标贯数据结构) = 私有成员(读回, "PubList本工程标贯原始数据集合")
            Assert.Equal({"ZK1 4.3 6 20", "ZK1 7.3 6 25"}, 标贯.Select(Function(s) $"{s.zkbh} {s.dsd} {s.bggc} {s.bgjs}"))
            Dim 取样 As List(Of 取样数据结构) = 私有成员(读回, "PubList本工程取样集合")
            Assert.Equal({"ZK1 3 原状土样 0.2", "ZK1 8 岩样 0.3", "ZK2 1 扰动土样 0.2"}, 取样.Select(Function(s) $"{s.zkbh} {s.qysd} {s.取样类型} {s.QYCD取样长度}"))
            Dim 动探 As List(Of 动探数据结构) = 私有成员(读回, "PubList本工程动探原始数据集合")
            Assert.Equal({"ZK1 超重型动力触探 2 5", "ZK2 重型动力触探 4 10", "ZK2 重型动力触探 0 0", "ZK2 重型动力触探 4 12"},
                         动探.OrderBy(Function(s) s.zkbh).ThenBy(Function(s) s.dsd).Select(Function(s) $"{s.zkbh} {s.动探类型} {s.dtgc} {s.dtjs}"))
        End Using
    End Sub
End Class
