' Counts boreholes for in-situ test statistics from the project's shared raw-data lists. One
' function merges the distinct hole numbers from dynamic penetration, SPT, cone and wave-velocity
' data into a single distinct count. The other counts drilling-table holes whose depth still
' exceeds the length attributed to penetration and cone records.
Imports JalraNor.原位测试数据
Imports JalraNor.基本数据
Imports JalraNor.数据处理和排序函数

Partial Public Class cls数据库管理器

    Private Function 计算本工程所有原位测试孔总数() As Integer     '计算所有原位测试的总孔数，用于百分比计算时的作为分母，必须将动探、标贯、静探及波速的孔数总加，再除以4计算出。
        Dim list本工程所有原位测试孔总数 As New List(Of String)
        ' Only dynamic records with a positive value are counted. Grouping yields one entry per
        ' hole number, so a hole tested by several methods lands in the list once per method.
        Dim a = From i In PubList本工程动探原始数据集合 Where i.dtjs > 0.0 Group By Key = i.zkbh Into b = Group
                Select b(0).zkbh
        For Each i In a
            list本工程所有原位测试孔总数.Add(i)
        Next
        Dim b1 = From i In PubList本工程标贯原始数据集合 Group By Key = i.zkbh Into b = Group
                 Select b(0).zkbh
        For Each i In b1
            list本工程所有原位测试孔总数.Add(i)
        Next
        Dim c = From i In PubList本工程静探原始数据集合 Group By Key = i.zkbh Into b = Group
                Select b(0).zkbh
        For Each i In c
            list本工程所有原位测试孔总数.Add(i)
        Next

        Dim d = From i In PubList本工程体波波速原始数据集合 Group By Key = i.zkbh Into b = Group
                Select b(0).zkbh
        For Each i In d
            list本工程所有原位测试孔总数.Add(i)
        Next
        ' Regrouping the merged list collapses those repeats, so a hole with both SPT and cone
        ' data counts once.
        Dim e = From i In list本工程所有原位测试孔总数 Group By Key = i Into b = Group


        Dim sum As Integer = 数据处理函数.计算一个枚举序列的个数(e)

        Return sum
    End Function

    Private Function 计算扣除动探静探进尺后的钻探孔数() As Integer
        Dim sum As Integer
        Dim 动探总长 As Double
        Dim 静探总长 As Double
        For Each Row As 钻孔编号高程数据结构 In PubList本工程钻孔表集合
            动探总长 = 0
            静探总长 = 0
            ' Each light-type record stands for 0.3 of depth and each heavy-type record for 0.1,
            ' so the length comes from record counts rather than from recorded depths.
            If PubList本工程动探原始数据集合.FindAll(Function(i) i.zkbh = Row.zkbh).Count > 0 Then
                动探总长 = 动探总长 + PubList本工程动探原始数据集合.FindAll(Function(i) i.zkbh = Row.zkbh And i.动探类型 = 动探类型.轻型动力触探).Count * 0.3
            End If
            If PubList本工程动探原始数据集合.FindAll(Function(i) i.zkbh = Row.zkbh).Count > 0 Then
                动探总长 = 动探总长 + PubList本工程动探原始数据集合.FindAll(Function(i) i.zkbh = Row.zkbh And i.动探类型 = 动探类型.重型动力触探).Count * 0.1
            End If
            ' Each cone row stands for 0.1 of depth.
            If PubList本工程静探原始数据集合.FindAll(Function(i) i.zkbh = Row.zkbh).Count > 0 Then
                静探总长 = 静探总长 + PubList本工程静探原始数据集合.FindAll(Function(i) i.zkbh = Row.zkbh).Count * 0.1
            End If
            ' Depth 5 with 10 light records, 5 heavy records and 8 cone rows: 5-3.0-0.5-0.8=0.7, counted; zero
            ' or less is not.
            If Row.勘探深度 - 动探总长 - 静探总长 > 0 Then
                sum = sum + 1
            End If
        Next

        Return sum

    End Function

End Class
