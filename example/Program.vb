''' <summary>
''' 打开一个华宁工程文件夹（其中有“土层编号和名称对照.txt”）或一个理正数据库文件，进行数据分析并输出结果
''' </summary>
Module Program
    Sub Main(args As String())
        Dim 管理器 As cls数据库管理器
        ' The first command-line argument is the only input, and it is made absolute so the folder
        ' test and the paths built from it do not depend on the working directory.
        Dim str路径 As String = Path.GetFullPath(args(0))
        ' A folder is read as an export folder with the mapping file inside it; anything else is
        ' opened as a database file, its own folder becomes the save folder, and the
        ' update-program argument is empty.
        If Directory.Exists(str路径) Then
            管理器 = New cls数据库管理器(str路径, $"{str路径}\土层编号和名称对照.txt", False)
        Else
            管理器 = New cls数据库管理器(str路径, "", Path.GetDirectoryName(str路径), False)
        End If
        管理器.分析数据集合1读取DGV地层一览表保存文件(False, False)
        管理器.分析数据集合2获取本工程以地层编号进行分组的地层数据集合()
        管理器.分析数据集合3计算勘察工作量类()
        管理器.分析数据集合4统计原位测试成果()
        管理器.分析数据集合5生成各层土的原位测试指标特征叙述()

        ' These totals come from step 3, which builds a new workload instance on each run.
        With 管理器.勘察工作量
            Console.WriteLine("勘察工作量")
            For Each 钻探 In .钻探工作量
                ' Only the drilling entry carries its own unit text; the other footage lines print
                ' a fixed m or no unit.
                Console.WriteLine($"钻探：{钻探.钻孔数}孔，进尺{钻探.钻探进尺}{钻探.unit}，{钻探.钻探说明文本}")
            Next
            Console.WriteLine($"实际施工钻孔数：{ .实际施工钻孔数}")
            For Each 动探 In .动探工作量
                Console.WriteLine($"{动探.类型}：{动探.动探孔数}孔，进尺{动探.进尺}m")
            Next
            For Each 静探 In .静探工作量
                Console.WriteLine($"静探（{静探.类型}）：{静探.静探孔数}孔，进尺{静探.进尺}")
            Next
            ' The hole count is the number of distinct boreholes, while the test count includes
            ' every record.
            Console.WriteLine($"标准贯入：{ .标贯工作量.标贯孔数}孔，{ .标贯工作量.标贯次数}次")
            Console.WriteLine($"波速孔数：{ .波速孔数}，水位观测次数：{ .水位观测次数}，取样孔数：{ .取样总孔数}")
            For Each 取样 In .取样工作量
                Console.WriteLine($"{取样.类型}：{取样.取样孔数}孔，{取样.件数}件")
            Next
        End With

        Console.WriteLine()
        For Each 地层 In 管理器.本工程以地层编号进行分组的地层数据集合
            Console.WriteLine($"{地层.TCBH} {地层.tcmc}")
            Console.WriteLine(地层.地层空间分布叙述)
            ' A stratum with no in-situ description prints only its spatial line.
            If 地层.地层原位测试指标特征叙述 <> "" Then Console.WriteLine(地层.地层原位测试指标特征叙述)
        Next

        Console.WriteLine()
        Console.WriteLine("原位测试的推导参数")
        ' Rows come out grouped by test kind in the manager's fixed order, not by stratum.
        For Each 参数 In 管理器.取得所有原位测试的推导参数集合
            Console.WriteLine($"{参数.tcbh} {参数.tcmc} {参数.推导参数名称}（{参数.来源}）：{参数.推导参数取值}")
        Next
    End Sub
End Module
