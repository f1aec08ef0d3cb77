Imports JalraNor.数据处理和排序函数.数据处理函数
Imports JalraNor.数学数据
Imports JalraNor.基本数据
Imports JalraNor.室内试验

Public Class 公共函数测试
    <Fact>
    Public Sub 两个区间的关系()
        Dim 重合 As New stru区间(-1, -1)
        ' [2,6] and [4,10] overlap on [4,6], which is written into 重合.
        Assert.Equal(区间之间的关系.有重合, 判断两个区间的关系(New stru区间(2, 6), New stru区间(4, 10), 重合))
        Assert.Equal({4.0, 6.0}, {重合.下限值, 重合.上限值})
        ' Intervals that share only an end point count as overlapping, with the overlap [5,5].
        Assert.Equal(区间之间的关系.有重合, 判断两个区间的关系(New stru区间(0, 5), New stru区间(5, 8), 重合))
        Assert.Equal({5.0, 5.0}, {重合.下限值, 重合.上限值})
        Assert.Equal(区间之间的关系.无重合, 判断两个区间的关系(New stru区间(0, 1), New stru区间(2, 3), 重合))
        ' With no overlap, 重合 keeps the values from the previous call.
        Assert.Equal({5.0, 5.0}, {重合.下限值, 重合.上限值})
    End Sub

    <Fact>
    Public Sub 字符串转换为枚举()
        ' Both the member name and its number as text are accepted, and unknown text returns
        ' Nothing.
        Assert.Equal(CHNFHCD.中风化, Str2Enum("中风化", "基本数据.CHNFHCD"))
        Assert.Equal(CHNFHCD.强风化, Str2Enum("3", "基本数据.CHNFHCD"))
        Assert.Null(Str2Enum("没有", "基本数据.CHNFHCD"))
    End Sub

    ''' <summary>
    ''' 按钻孔编号（文本）再按深度排序；地层按主层、亚层、次亚层编号排序
    ''' </summary>
    <Fact>
    Public Sub 排序函数()
        Dim 取样 As New List(Of 取样数据结构) From {
            New 取样数据结构 With {.zkbh = "ZK2", .qysd = 1}, New 取样数据结构 With {.zkbh = "ZK10", .qysd = 5}, New 取样数据结构 With {.zkbh = "ZK10", .qysd = 2}}
        取样.Sort(AddressOf FuncSort取样集合按钻孔编号和取样深度排序函数)
        ' Hole numbers compare as text, so ZK10 sorts before ZK2; within a hole, depth ascends.
        Assert.Equal({"ZK10 2", "ZK10 5", "ZK2 1"}, 取样.Select(Function(s) $"{s.zkbh} {s.qysd}"))
        Dim 动探 As New List(Of 原位测试数据.动探数据结构) From {
            New 原位测试数据.动探数据结构 With {.zkbh = "B", .dsd = 0.1}, New 原位测试数据.动探数据结构 With {.zkbh = "A", .dsd = 0.2}, New 原位测试数据.动探数据结构 With {.zkbh = "A", .dsd = 0.1}}
        动探.Sort(AddressOf FuncSort动探集合按钻孔编号和动探深度排序函数)
        Assert.Equal({"A 0.1", "A 0.2", "B 0.1"}, 动探.Select(Function(s) $"{s.zkbh} {s.dsd}"))
        Dim 地层 As New List(Of 地层数据结构) From {
            New 地层数据结构 With {.TCZCBH = 3, .TCYCBH = 1}, New 地层数据结构 With {.TCZCBH = 2, .TCYCBH = 2, .tccycbh = 1}, New 地层数据结构 With {.TCZCBH = 2, .TCYCBH = 2}, New 地层数据结构 With {.TCZCBH = 3}}
        地层.Sort(AddressOf funcSort地层集合按土层编号排序函数)
        ' Layers sort by main, sub and sub-sub number; unset parts are 0, so 3-0-0 comes before
        ' 3-1-0.
        Assert.Equal({"2-2-0", "2-2-1", "3-0-0", "3-1-0"}, 地层.Select(Function(s) s.TCBH))
        ' Grouping by main layer gives two groups, 2 and 3.
        Assert.Equal(2, 计算一个枚举序列的个数(From s In 地层 Group By s.TCZCBH Into Group))
    End Sub

    ''' <summary>
    ''' 文本框只能输入数字：数字通过，字母和第二个小数点被拒绝并显示消息
    ''' </summary>
    <Fact>
    Public Sub 文本框只能输入数字()
        Using 记录 As New 消息框记录
            Dim 文本框 As New TextBox With {.Text = "12"}
            ' Runs the handler for one key press; Handled = True means the key is rejected.
            Dim 按键 = Function(c As Char) As Boolean
                         Dim e As New KeyPressEventArgs(c)
                         验证文文本框只能输入数字过程(文本框, e)
                         Return e.Handled
                     End Function
            ' A digit and the first decimal point pass without any message.
            Assert.False(按键("5"c))
            Assert.False(按键("."c))
            Assert.Empty(记录.消息)
            Assert.True(按键("a"c))
            Assert.Equal("只能输入数字。", 记录.消息.Last)
            文本框.Text = "1.5"
            ' With 1.5 already in the box, a second point is rejected.
            Assert.True(按键("."c))
            Assert.Equal("不能输入两个小数点。", 记录.消息.Last)
        End Using
    End Sub

    <Fact>
    Public Sub 随机数()
        For i = 1 To 50
            Dim d = 数学函数.数学函数.getRndD(1, 3, 2)
            ' With 2 decimals, each value stays within [1, 3] and is already rounded; with −1
            ' decimals, the result is a whole number.
            Assert.InRange(d, 1.0, 3.0)
            Assert.Equal(d, Math.Round(d, 2))
            Dim e = 数学函数.数学函数.getRndD(1, 3, -1)
            Assert.Equal(e, Math.Round(e))
        Next
    End Sub

    <Fact>
    Public Sub 粒径组成和取样的物理指标()
        ' Builds a cls粒径 from the given contents and returns its validity check.
        Dim 粒径 = Function(含量 As Double()) New cls粒径(含量.Select(Function(s) New 粒径组成 With {.粒径含量 = s}).ToList).粒径组成数据是否合理
        Assert.True(粒径({30, 70}))
        Assert.True(粒径({0.1, 64.1, 35.8}))
        Assert.False(粒径({30, 60}))
        Assert.False(粒径({}))
        Dim 取样 As New 取样数据结构 With {.天然含水率 = 30, .塑限 = 20, .液限 = 40}
        Assert.Equal(0.5, 取样.液性指数)
        取样 = New 取样数据结构 With {.天然含水率 = 25, .比重 = 2.7, .天然密度 = 1.9}
        Assert.Equal(0.78, Math.Round(取样.孔隙比, 2))
        ' Compared to 6 decimals, because 1.9 × 9.8 is not exact in Double.
        Assert.Equal(18.62, 取样.天然重度, 6)
    End Sub
End Class
