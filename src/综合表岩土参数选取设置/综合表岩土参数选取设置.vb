Imports JalraNor.统计相关

Namespace 综合表岩土参数选取设置
    ''' <summary>
    ''' 岩土参数综合取值方式 starts at 1, so a default structure holds 0, which names no member.
    ''' </summary>
    Public Structure 综合表岩土参数选取设置
        ''' <summary>
        ''' 含私有的岩土参数项目
        ''' </summary>
        Public 岩土参数名称 As String
        ''' <summary>
        ''' 按综上所述编写方式，岩土参数为指标时，按本岩土参数值统计来综合，此属性不起作用；针对承载力，混凝土桩侧极限侧摩阻力等岩土参数
        ''' </summary>
        Public 岩土参数综合取值方式 As 综合数据的取值方式枚举
        ''' <summary>
        ''' 按地质条件编写文本时，如果岩土参数为地质条件信息是否将本参数选入综合表
        ''' </summary>
        Public 是否选入综合表 As Boolean

    End Structure

End Namespace
