Namespace 基本数据
    ''' <summary>
    ''' 一个钻孔中的一个地层，由地层表读入，并供各项分析使用
    ''' </summary>
    Public Structure 地层数据结构
        Public zkbh As String
        ''' <summary>
        ''' 层顶标高 and 层底标高 subtract the depths from this value, so it must share their unit.
        ''' </summary>
        Public zkbg As Double
        ''' <summary>
        ''' 土层主层编号、亚层编号、次亚层编号
        ''' </summary>
        Public TCZCBH As Short
        Public TCYCBH As Short
        Public tccycbh As Short
        ''' <summary>
        ''' cls配置文件管理器 also fills this field when it reads 图例对照表 into this structure.
        ''' </summary>
        Public tcmc As String
        Public tclm As String
        Public 岩土类型 As RockOrSoil
        Public 取样类型 As 室内试验.取样类型
        Public 土层颜色 As String
        Public 风化程度 As CHNFHCD
        Public 地质成因 As DZCY
        Public 地质时代 As DZSD
        Public 岩层倾向 As Double
        Public 岩层倾角 As Double
        Public tcmsd As MISIDU
        Public tcksx As KESUXING
        Public tcsid As SIDU
        Public 层顶深度 As Double
        Public 层底深度 As Double
        Public 地层空间分布统计 As 统计相关.地层空间分布数据结构
        Public 地层空间分布叙述 As String
        Public 地层原位测试指标特征叙述 As String
        Public Descrip描述 As String
        Public sugestion本土层工程特性 As String
        Public color三维地层颜色 As String
        Public 图例替代岩土名称 As String
        Public 填充图例名称 As String
        Public 填充图例叠加符号 As String

        ''' <summary>
        ''' 地层编号，如3-1-0
        ''' </summary>
        Public ReadOnly Property TCBH As String
            Get
                ' Unset numbers show as 0, so main layer 3 alone gives 3-0-0.
                Return $"{TCZCBH}-{TCYCBH}-{tccycbh}"
            End Get
        End Property

        ''' <summary>
        ''' 土层厚度
        ''' </summary>
        Public ReadOnly Property TCHD As Double
            Get
                ' For example, depths 2 to 6 give 4.
                Return 层底深度 - 层顶深度
            End Get
        End Property

        Public ReadOnly Property 层顶标高 As Double
            Get
                ' zkbg 100 with top depth 2 gives 98: the level falls as depth grows.
                Return zkbg - 层顶深度
            End Get
        End Property

        Public ReadOnly Property 层底标高 As Double
            Get
                Return zkbg - 层底深度
            End Get
        End Property
    End Structure

    ''' <summary>
    ''' 岩芯采取率和RQD
    ''' </summary>
    Public Structure stru取芯
        Public zkbh As String
        Public dsd As Double
        Public qxl As Double
        Public rqd As Double
    End Structure
End Namespace
