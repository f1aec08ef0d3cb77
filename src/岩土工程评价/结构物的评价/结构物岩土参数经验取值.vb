Imports JalraNor.基本数据
Imports JalraNor.岩土工程评价.结构物的评价

Namespace 岩土工程评价.结构物的评价
    ''' <summary>
    ''' 结构物岩土参数经验取值结构体
    ''' </summary>
    Public Structure stru结构物岩土参数经验取值
        ''' <summary>
        ''' 内部包含岩土单元左边，结构物岩土参数经验取值所对应的地层
        ''' </summary>
        ''' <remarks>modify 2023-11-21 （取消了结构物岩土参数经验取值对地层的依赖，因此这里的地层是多余的），如果总地层数据或者结构物岩土参数经验取值中一个为空则另外一个也为空</remarks>
        Public 地层 As 地层数据结构
        ''' <summary>
        ''' This is plain text, not the 结构物类型 enum declared below, so nothing ties its value to the
        ''' enum members.
        ''' </summary>
        Public 结构物类型 As String
        ''' <summary>
        ''' 岩土参数结构体
        ''' </summary>
        Public 结构物岩土参数 As cls配置文件管理器.stru岩土参数
        ''' <summary>
        ''' 岩土参数适用的限值区间，岩土工程设计时某数据结构体配置文件中，同一类岩土参数可适用于不同的区间，范围，使用空格分隔的，包含限值上下限的，文本化存储
        ''' </summary>
        Public 岩土参数适用的限值区间 As String
        ''' <summary>
        ''' 岩土参数经验值范围，针对某一个岩土参数经验值范围，使用空格分隔的，包含经验值上下限的，文本化存储
        ''' </summary>
        Public 岩土参数经验值范围 As String
        ''' <summary>
        ''' 结构物岩土参数取值，最终的岩土参数取值
        ''' </summary>
        Public 结构物岩土参数取值 As Double
    End Structure

    ''' <summary>
    ''' Numbering starts at 1, so an unset variable of this enum holds 0, which names no member.
    ''' </summary>
    Public Enum 结构物类型
        挤土型桩基础 = 1
        非挤土型干作业桩基础 = 2
        非挤土型泥浆护壁成孔桩基础 = 3
    End Enum
End Namespace
