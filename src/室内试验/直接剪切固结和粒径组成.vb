Namespace 室内试验
#Region "数据结构"

    ''' <summary>
    ''' 直接剪切试验结果结构
    ''' </summary>
    Public Structure 直接剪切试验数据结构

        ''' <summary>
        ''' 取样深度
        ''' </summary>
        Public qysd As Double '原来的名字为取样深度 !!不建议使用"取样深度"，因为取样深度也可以是标高，因此取样深度不表达它真实的物理含义。

        ''' <summary>
        ''' 钻孔编号
        ''' </summary>
        Public zkbh As String
        ''' <summary>
        ''' 土样名称
        ''' </summary>
        Public tymc As String '土样名称

        ''' <summary>
        ''' 土层编号
        ''' </summary>
        Public 土层编号 As String

        ''' <summary>
        ''' 取样编号，在读入理正试验数据文件时用到
        ''' </summary>
        Public 取样编号 As String

        '根据理正软件提供的两个测试页面（江苏地区/天津地区），获得以下属性

        ''' <summary>
        ''' 环刀面积
        ''' </summary>
        Public 环刀面积 As Double

        ''' <summary>
        ''' 试验方法
        ''' </summary>
        Public 试验方法 As 直接剪切试验方法

        ''' <summary>
        ''' 快剪粘聚力Cq
        ''' </summary>
        Public 快剪粘聚力 As Double

        ''' <summary>
        ''' 快剪内摩擦角φ
        ''' </summary>
        Public 快剪内摩擦角 As Double

        ''' <summary>
        ''' 固结快剪粘聚力Cq
        ''' </summary>
        Public 固结快剪粘聚力 As Double

        ''' <summary>
        ''' 固结快剪内摩擦角φ
        ''' </summary>
        Public 固结快剪内摩擦角 As Double

        ''' <summary>
        ''' 慢剪粘聚力Cs
        ''' </summary>
        Public 慢剪粘聚力 As Double

        ''' <summary>
        ''' 慢剪内摩擦角φs
        ''' </summary>
        Public 慢剪内摩擦角 As Double


    End Structure

    ''' <summary>
    ''' 直接剪切试验数据，按照工程原始记录单格式生成(待备份记录-->国土资源部标准)
    ''' </summary>
    Public Enum 直接剪切试验方法
        快剪
        慢剪
        固结快剪
    End Enum

#Region "土的固结试验结果"

    ''' <summary>
    ''' 竖向固结试验结果结构
    ''' </summary>
    Public Structure 竖向固结试验数据结构

        ''' <summary>
        ''' 取样深度
        ''' </summary>
        Public qysd As Double '原来的名字为取样深度 !!不建议使用"取样深度"，因为取样深度也可以是标高，因此取样深度不表达它真实的物理含义。

        ''' <summary>
        ''' 钻孔编号
        ''' </summary>
        Public zkbh As String
        ''' <summary>
        ''' 土样名称
        ''' </summary>
        Public tymc As String '土样名称

        ''' <summary>
        ''' 土层编号
        ''' </summary>
        Public 土层编号 As String

        ''' <summary>
        ''' 取样编号，在读入理正试验数据文件时用到
        ''' </summary>
        Public 取样编号 As String


        '根据理正软件提供的两个测试页面（江苏地区/天津地区），获得以下属性
        ''' <summary>
        ''' 试样高度
        ''' </summary>
        Public 试样高度 As Double
        ''' <summary>
        ''' 自重压力
        ''' </summary>
        Public 自重压力 As Double
        ''' <summary>
        ''' 压缩系数0-0.05
        ''' </summary>
        Public 压缩系数0_0dot05 '0_0dot05: ‘_’代表‘-’, ‘dot’代表‘.’
        ''' <summary>
        ''' 压缩系数0.05-0.1
        ''' </summary>
        Public 压缩系数0dot05_0dot1 As Double
        ''' <summary>
        ''' 压缩系数0.1-0.2
        ''' </summary>
        Public 压缩系数0dot1_0dot2 As Double
        ''' <summary>
        ''' 压缩系数0.2-0.3
        ''' </summary>
        Public 压缩系数0dot2_0dot3 As Double
        ''' <summary>
        ''' 压缩系数0.3-0.4
        ''' </summary>
        Public 压缩系数0dot3_0dot4 As Double
        ''' <summary>
        ''' 压缩系数0.4-0.5
        ''' </summary>
        Public 压缩系数0dot4_0dot5 As Double

        ''' <summary>
        ''' 压缩系数0.5-0.6
        ''' </summary>
        Public 压缩系数0dot5_0dot6 As Double

        ''' <summary>
        ''' 压缩系数0.6-0.7
        ''' </summary>
        Public 压缩系数0dot6_0dot7 As Double

        ''' <summary>
        ''' 压缩系数0.7-0.8
        ''' </summary>
        Public 压缩系数0dot7_0dot8 As Double


    End Structure

    ''' <summary>
    ''' 竖向固结试验方法
    ''' </summary>
    Public Enum 竖向固结试验方法
        快速
        常规
    End Enum

#End Region

#Region "土的粒径组成方法，筛分法（对于试样中不含粒径大于0.075mm的土颗粒时），比重计法(对于试样中长粒径大于0.075mm的土颗粒时)"

    ''' <summary>
    '''粒径组成数据结构
    ''' </summary>
    Public Structure 粒径组成
        ''' <summary>
        ''' 粒径组成名称，如≥20.0mm、0.075-0.25mm的颗粒的含量百分数
        ''' </summary>
        Public 粒径组成名称 As String

        ''' <summary>
        ''' 粒径含量：用百分数表示
        ''' </summary>
        Public 粒径含量 As Double


    End Structure

#End Region


#End Region

End Namespace
