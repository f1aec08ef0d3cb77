' Computes a project's survey workload summary from the project-wide raw data lists and stores it
' in a new shared workload instance, advancing a six-step progress window as it goes. Dynamic and
' static penetration footage is worked out first, because one drilling footage mode subtracts it
' from the total layer thickness. Hole counts come from grouping records by hole number. Sampling
' is split into a rock entry and an undisturbed soil entry, and where the rock samples are read
' from depends on the data format.
Imports JalraNor.BaseMethods
Imports JalraNor.数据处理和排序函数
Imports JalraNor.基础图形函数
Imports JalraNor.三维模块
Imports JalraNor.岩土图形生成
Imports JalraNor.工作量
Imports JalraNor.岩土参数类
Imports JalraNor.数值和字符串转换及比较
Imports JalraNor.科研课题
Imports System.Math
Imports System.Data.OleDb
Imports JalraNor.基本数据
Imports JalraNor.室内试验
Imports JalraNor.原位测试数据
Partial Public Class cls数据库管理器
    ''' <summary>
    ''' Each call replaces PubCLS勘察工作量类实例, so earlier results are dropped. Any exception is shown in
    ''' a message box and is not rethrown.
    ''' </summary>
    Private Sub 计算勘察工作量类()
        Try
            PubCLS勘察工作量类实例 = New cls勘察工作量类
            显示进度窗口并设置进度最小最大和初始值("正在计算勘察工作量", 6, 0, 0)
            With PubCLS勘察工作量类实例
                进度窗口显示进度i(1)
                ' Only records with dtjs above zero are counted. Each record is one test segment,
                ' so 进尺 is a record count per type, and 钻孔数 is the number of distinct holes within
                ' that group.
                Dim 查询结果 As IEnumerable = From i In PubList本工程动探原始数据集合
                        Where i.dtjs > 0
                        Group By key = New With {Key i.动探类型} Into gg = Group
                        Select 进尺 = gg.Count, [type] = key.动探类型, 钻孔数 = 把IEnumerable再根据钻孔编号分类并得出钻孔数(gg)
                Dim 动探工作量项 As 动探工作量数据结构
                For Each Item In 查询结果
                    动探工作量项.类型 = Item.type
                    动探工作量项.动探孔数 = Item.钻孔数
                    ' Light-type segments count as 0.3 m each and other types as 0.1 m. For
                    ' example, 10 light records give 3.0 m, and 10 records of another type give
                    ' 1.0 m.
                    If 动探工作量项.类型 = 动探类型.轻型动力触探 Then
                        动探工作量项.进尺 = Item.进尺 * 0.3
                    Else
                        动探工作量项.进尺 = Item.进尺 * 0.1
                    End If
                    .动探工作量.Add(动探工作量项)
                Next
                进度窗口显示进度i(2)
                查询结果 = From i In PubList本工程静探原始数据集合
                        Group By key = New With {Key i.静探类型} Into gg = Group
                        Select 进尺 = gg.Count, [type] = key.静探类型, 钻孔数 = 把IEnumerable再根据钻孔编号分类并得出钻孔数(gg)


                Dim 静探工作量项 As 静探工作量数据结构
                ' Every static record is taken as 0.1 m, so 250 records give 25 m. Unlike the
                ' dynamic data, no record filter is applied here.
                For Each Item In 查询结果
                    静探工作量项.静探孔数 = Item.钻孔数
                    静探工作量项.类型 = Item.type
                    静探工作量项.进尺 = Item.进尺 * 0.1

                    .静探工作量.Add(静探工作量项)
                Next
                .原位测试的总孔数 = 计算本工程所有原位测试孔总数()
                进度窗口显示进度i(3)
                Dim 钻探工作量项 As 钻探工作量数据结构
                钻探工作量项.护壁方式 = 护壁方式.植物胶
                钻探工作量项.unit = "m"
                ' There are three footage modes: the borehole table's own drilling-depth field,
                ' the total layer thickness, or the layer thickness minus the penetration footage.
                If Pub使用钻孔表中的钻探深度字段 = True Then
                    钻探工作量项.钻探进尺 = Round(PubList本工程钻孔表集合.Sum(Function(ss As 钻孔编号高程数据结构) ss.钻探进尺深度), 2)
                    钻探工作量项.钻孔数 = PubList本工程钻孔表集合.FindAll(Function(ss As 钻孔编号高程数据结构) ss.钻探进尺深度 > 0).Count
                Else
                    If Pub钻探进尺包含动探进尺和静探进尺 = True Then
                        钻探工作量项.钻探进尺 = Round(PubList本工程地层数据集合.Sum(Function(s As 地层数据结构) s.TCHD), 2)
                        钻探工作量项.钻孔数 = PubList本工程钻孔表集合.Count
                    Else
                        ' This relies on the dynamic and static lists filled above. For example,
                        ' 50.5 m of layers minus 3.0 m and 1.0 m gives 46.5 m.
                        Dim 地层总厚度 As Double = PubList本工程地层数据集合.Sum(Function(s As 地层数据结构) s.TCHD)
                        Dim 动探进尺 As Double = .动探工作量.Sum(Function(ss As 动探工作量数据结构) ss.进尺)
                        Dim 静探进尺 As Double = .静探工作量.Sum(Function(ss As 静探工作量数据结构) ss.进尺)

                        钻探工作量项.钻探进尺 = Round(地层总厚度 - 动探进尺 - 静探进尺, 2)
                        钻探工作量项.钻孔数 = 计算扣除动探静探进尺后的钻探孔数()
                    End If

                End If
                钻探工作量项.钻探说明文本 = "全断面取芯(护壁方式:  " & 钻探工作量项.护壁方式.ToString & ")"
                .钻探工作量.Add(钻探工作量项)



                ' Counts only holes whose exploration depth is above zero, whichever footage mode
                ' was used.
                .实际施工钻孔数 = PubList本工程钻孔表集合.FindAll(Function(ss As 钻孔编号高程数据结构) ss.勘探深度 > 0).Count
                进度窗口显示进度i(4)
                .标贯工作量.标贯次数 = PubList本工程标贯原始数据集合.Count

                查询结果 = From i In PubList本工程标贯原始数据集合 Group By key = New With {Key i.zkbh} Into gg = Group
                ' The number of groups is the number of distinct hole numbers that have at least
                ' one SPT record.
                .标贯工作量.标贯孔数 = 计算一个枚举序列的个数(查询结果)

                进度窗口显示进度i(5)
                查询结果 = From i In PubList本工程体波波速原始数据集合 Group By key = New With {Key i.zkbh} Into gg = Group
                .波速孔数 = 计算一个枚举序列的个数(查询结果)
                .水位观测次数 = PubList本工程水位数据结构集合.Count

                进度窗口显示进度i(6)
                ' If there are no samples at all, no sampling entries are added and 取样总孔数 keeps
                ' its default value.
                If PubList本工程取样集合.Count > 0 Then

                    查询结果 = From i In PubList本工程取样集合 Group By key = New With {Key i.zkbh} Into gg = Group
                    .取样总孔数 = 计算一个枚举序列的个数(查询结果)
                    Dim 岩样工作量 As 取样工作量数据结构
                    ' VB evaluates And before Or, so this reads as (理正 and 8x) or 华宁. These
                    ' formats keep rock samples in the general sample list, where they are
                    ' recognised by "岩" in the sample name.
                    If _Pub勘察数据格式 = TorneRex.勘察数据格式.理正 And _Pub理正数据库格式 = TorneRex.理正数据库版本.理正8x Or _Pub勘察数据格式 = TorneRex.勘察数据格式.华宁 Then
                        If PubList本工程取样集合.FindAll(Function(s As 取样数据结构) s.tymc Like "*岩*").Count > 0 Then
                            岩样工作量.件数 = PubList本工程取样集合.FindAll(Function(s As 取样数据结构) s.tymc Like "*岩*").Count
                            查询结果 = From i In PubList本工程取样集合 Where i.tymc Like "*岩*" Group By key = New With {Key i.zkbh} Into gg = Group
                            岩样工作量.取样孔数 = 计算一个枚举序列的个数(查询结果)
                            岩样工作量.类型 = 取样类型.岩样
                        End If


                        If 岩样工作量.件数 > 0 Then .取样工作量.Add(岩样工作量)
                    ElseIf _Pub勘察数据格式 = TorneRex.勘察数据格式.理正 And _Pub理正数据库格式 = TorneRex.理正数据库版本.理正9x Then
                        ' The 9x format keeps rock samples in a separate collection, so the counts
                        ' come from that collection instead of from name matching.
                        If PubList本工程岩石取样集合.Count > 0 Then
                            With 岩样工作量
                                .件数 = PubList本工程岩石取样集合.Count
                                查询结果 = From i In PubList本工程岩石取样集合 Group By key = New With {Key i.zkbh} Into gg = Group
                                .取样孔数 = 计算一个枚举序列的个数(查询结果)
                                .类型 = 取样类型.岩样
                            End With

                            If 岩样工作量.件数 > 0 Then .取样工作量.Add(岩样工作量)
                        End If
                    End If

                    ' Soil samples are those with a non-empty name that does not contain "岩", and
                    ' they are recorded as undisturbed soil. Samples with a blank name still count
                    ' toward 取样总孔数 but go into neither entry.
                    If PubList本工程取样集合.FindAll(Function(s As 取样数据结构) s.tymc <> "" And Not s.tymc Like "*岩*").Count > 0 Then
                        Dim 土样工作量 As 取样工作量数据结构
                        土样工作量.件数 = PubList本工程取样集合.FindAll(Function(s As 取样数据结构) s.tymc <> "" And Not s.tymc Like "*岩*").Count
                        查询结果 = From i In PubList本工程取样集合 Where i.tymc <> "" And Not i.tymc Like "*岩*" Group By key = New With {Key i.zkbh} Into gg = Group
                        土样工作量.取样孔数 = 计算一个枚举序列的个数(查询结果)
                        土样工作量.类型 = 取样类型.原状土样
                        .取样工作量.Add(土样工作量)
                    End If
                End If

            End With
            隐藏进度窗口()
        Catch ex As Exception
            MsgBox("计算勘察工作量类过程出错" & Err.Description)
        End Try
    End Sub
End Class
