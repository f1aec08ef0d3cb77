Namespace 统计相关
    ''' <summary>
    ''' 数值取整方式
    ''' </summary>
    Public Enum 数值取整方式
        个位数取整
        十位数取整
        百位数取整
    End Enum

    ''' <summary>
    ''' 统计时岩土参数标准值的取值方式
    ''' </summary>
    Public Enum 统计时岩土参数标准值的取值方式
        按平均值取值 = 1
        按回归修正取值 = 2
    End Enum

    ''' <summary>
    ''' 当标准值采用回归修正值时，岩土参数频数不足6个时的处理方法
    ''' </summary>
    ''' <remarks>mod 2023-11-23 更改赋值从0作为起始枚举值修改为1，标准值的取值方式1为平均值2为回归修正值，则标准值按线性回归修正时频数不足6个时的处理方法说明标准值取值方式即计算值1为按平均值取值</remarks>
    Public Enum 标准值采用回归修正值时岩土参数频数不足6个时的处理方法
        按平均值取值 = 1
        按最小值取值 = 2
        按最大值取值 = 3
    End Enum

    ''' <summary>
    ''' 原位测试统计时，数据分组方式
    ''' </summary>
    Public Enum 原位测试统计数据分组方式
        不考虑钻孔分组方式_每个数据作为一个统计频数
        考虑钻孔分组方式_每个钻孔数据取平均值作为一个统计频数
    End Enum

    ''' <summary>
    ''' 统计岩土参数为岩土测试指标时，回归计算时正负号的取值
    ''' </summary>
    Public Enum 回归计算修正系数时的正负号取值
        负号
        正号
    End Enum

    ''' <summary>
    ''' 正负号
    ''' </summary>
    Public Enum PlusOrMinus
        ''' <summary>
        ''' These values start at 1, while 回归计算修正系数时的正负号取值 has 负号 = 0 and 正号 = 1, so casting between
        ''' the two swaps or misses signs.
        ''' </summary>
        plus = 1
        minus = 2
    End Enum

    ''' <summary>
    ''' 岩土统计参数设置，同时要包含岩土测试指标，以作为岩土参数统计的一个必要参数
    ''' </summary>
    Public Structure 岩土统计参数设置
        ''' <summary>
        ''' In a default structure, the sign is 负号, rounding is 个位数取整 and grouping is per data
        ''' point. 标准值的取值方式 and the fallback field are 0, which names no member, since both enums
        ''' start at 1.
        ''' </summary>
        Dim 岩土参数名 As String
        Dim 计算修正系数时的正负号取值 As 回归计算修正系数时的正负号取值
        Dim 小数保留位数 As Integer
        Dim 取整方式 As 数值取整方式
        Dim 标准值的取值方式 As 统计时岩土参数标准值的取值方式
        Dim 统计分组方式 As 原位测试统计数据分组方式
        ''' <summary>
        ''' Values match 综合数据的取值方式枚举: 1 average, 2 minimum, 3 maximum. 按平均值取值 = 1 also matches the
        ''' standard-value mode.
        ''' </summary>
        Dim 标准值按线性回归修正时频数不足6个时的处理方法 As 标准值采用回归修正值时岩土参数频数不足6个时的处理方法
    End Structure

    ''' <summary>
    ''' 输出的统计参数
    ''' </summary>
    Public Structure 统计参数的输出设置
        ''' <summary>
        ''' 是否输出频数
        ''' </summary>
        Dim 是否输出频数 As Boolean
        ''' <summary>
        ''' 是否输出最小值
        ''' </summary>
        Dim 是否输出最小值 As Boolean
        ''' <summary>
        ''' 是否输出最大值
        ''' </summary>
        Dim 是否输出最大值 As Boolean
        ''' <summary>
        ''' 是否输出平均值
        ''' </summary>
        Dim 是否输出平均值 As Boolean
        ''' <summary>
        ''' 是否输出标准差
        ''' </summary>
        Dim 是否输出标准差 As Boolean
        ''' <summary>
        ''' 是否输出变异系数
        ''' </summary>
        Dim 是否输出变异系数 As Boolean
        ''' <summary>
        ''' 是否输出修正系数
        ''' </summary>
        Dim 是否输出修正系数 As Boolean
        ''' <summary>
        ''' 是否输出标准值
        ''' </summary>
        Dim 是否输出标准值 As Boolean
    End Structure

    ''' <summary>
    ''' 岩土参数统计后的统计参数
    ''' </summary>
    Public Structure 统计参数
        Public 统计频数 As Integer
        Public 最小值 As Double
        Public 最大值 As Double
        Public 平均值 As Double
        Public 标准差 As Double
        ''' <summary>
        ''' The coefficient of variation is 标准差 over 平均值; for example, 2 / 20 = 0.1. It is undefined
        ''' when 平均值 is 0.
        ''' </summary>
        Public 变异系数 As Double
        Public 回归修正系数 As Double
        Public 标准值 As Double
    End Structure
End Namespace
