Namespace 原位测试数据

    ''' <summary>
    ''' 动探数据结构
    ''' </summary>
    Public Structure 动探数据结构
        ''' <summary>
        ''' 本动探孔实际勘探深度
        ''' </summary>
        Dim dsd As Double
        ''' <summary>
        ''' 动探段顶深度
        ''' </summary>
        Dim 动探顶深度 As Double
        ''' <summary>
        ''' 动探锤击段顶深度
        ''' </summary>
        Dim dtgc As Double
        ''' <summary>
        ''' 动探类型，根据动探击数判定
        ''' </summary>
        Dim 动探类型 As 动探类型
        ''' <summary>
        ''' 动探锤击数，> 50/15cm
        ''' </summary>
        Dim dtjs As Double
        ''' <summary>
        ''' 修正动探击数 
        ''' </summary>
        Dim dtxzjs As Double


        ''' <summary>
        ''' zkbh is the first sort key and dsd the second in FuncSort动探集合按钻孔编号和动探深度排序函数. Both must
        ''' be filled before sorting.
        ''' </summary>
        Dim zkbh As String
    End Structure

    ''' <summary>
    ''' 动探类型枚举，根据动探击数判定
    ''' </summary>
    Public Enum 动探类型

        未定义
        ''' <summary>
        ''' &lt;10
        ''' </summary>
        轻型动力触探
        ''' <summary>
        ''' 10-120
        ''' </summary>
        重型动力触探
        ''' <summary>
        ''' &gt;120
        ''' </summary>
        超重型动力触探

    End Enum

    ''' <summary>
    ''' 标贯数据结构
    ''' </summary>
    Public Structure 标贯数据结构

        ''' <summary>
        ''' 标贯代表性深度点
        ''' </summary>
        Public dsd As Double
        ''' <summary>
        ''' 足尺标贯击数
        ''' </summary>
        Public bgjs As Double
        ''' <summary>
        ''' 计算液化指数时标贯击数大于临界值时标贯击数取值 
        ''' </summary>
        Public 计算液化指数时标贯击数大于临界值时标贯击数取值 As Double
        ''' <summary>
        ''' 修正标贯击数
        ''' </summary>
        Public bgxzjs As Double
        ''' <summary>
        ''' 标贯距离孔底固定锤击距离
        ''' </summary>
        Public bggc As Double
        ''' <summary>
        ''' 标贯所在钻孔编号
        ''' </summary>
        Public zkbh As String

        ''' <summary>
        ''' 标贯顶深度
        ''' </summary>
        Public 标贯顶深度 As Double

        ''' <summary>
        ''' 标贯所在土层的粘粒含量
        ''' </summary>
        Public 标贯所在土层的粘粒含量 As Double

        '液化计算临时字段
        ''' <summary>
        ''' 标贯液化计算锤击数基准值
        ''' </summary>
        Public 标贯液化计算锤击数基准值 As Double
        ''' <summary>
        ''' 标贯所在地面处的地下水位埋藏深度
        ''' </summary>
        Public 标贯所在孔地下水位 As Double

        ''' <summary>
        ''' 标贯液化计算调整系数
        ''' </summary>
        Public 标贯液化计算调整系数 As Double
        ''' <summary>
        ''' 标贯液化计算锤击数临界值 
        ''' </summary>
        Public 标贯液化计算锤击数临界值 As Double

        ''' <summary>
        ''' 标贯代表土层厚度
        ''' </summary>
        Public 标贯代表土层厚度 As Double

        ''' <summary>
        ''' 标贯代表土层中点深度
        ''' </summary>
        Public 标贯代表土层中点深度 As Double

        ''' <summary>
        ''' 标贯代表土层层位影响权函数 
        ''' </summary>
        Public 标贯代表土层层位影响权函数 As Double
    End Structure

    ''' <summary>
    ''' 体波波速单元数据结构
    ''' </summary>
    Public Structure 体波波速数据结构
        ''' <summary>
        ''' 波速测试点深度
        ''' </summary>
        Public dsd As Double
        ''' <summary>
        ''' 横波波速 
        ''' </summary>
        Public 横波波速 As Double

        ''' <summary>
        ''' 纵波波速
        ''' </summary>
        Public 纵波波速 As Double

        ''' <summary>
        ''' 波速测试孔编号
        ''' </summary>
        Public zkbh As String

    End Structure

    ''' <summary>
    ''' 地震波类型
    ''' </summary>
    Public Enum enum地震波类型
        横波
        纵波
    End Enum

    ''' <summary>
    ''' Starts at 1, so a default 0 is neither 体波 nor 面波.
    ''' </summary>
    Public Enum 波速类型
        体波 = 1
        面波
    End Enum

    ''' <summary>
    ''' 静探数据结构
    ''' </summary>
    Public Structure 静探数据结构
        ''' <summary>
        ''' 静探类型 is stored as Integer, not as the enum. Its 1 to 3 codes match the enum values, and
        ''' 0 matches none.
        ''' </summary>
        Public zkbh As String
        Public ps As Double
        Public qc As Double
        Public cmzl As Double
        ''' <summary>
        ''' 静探类型：1-单桥；2-双桥；3--多桥
        ''' </summary>
        Public 静探类型 As Integer


        ''' <summary>
        ''' 静探试验深度（标高）
        ''' </summary>
        Public dsd As Double
        ''' <summary>
        ''' 摩阻比(额外的)
        ''' </summary>
        Public 摩阻比 As Double
        ''' <summary>
        ''' 孔隙水压力(额外的)
        ''' </summary>
        Public 孔隙水压力 As Double

    End Structure

    ''' <summary>
    ''' These values must stay 1 to 3 to match the Integer codes in 静探数据结构.静探类型.
    ''' </summary>
    Public Enum 静探类型
        单桥 = 1
        双桥
        多桥
    End Enum
End Namespace
