' Value types for choosing rock-soil parameters: a numeric range, a named parameter with its
' range, a summary-table entry and a derived parameter.
Namespace 岩土工程参数取值
    Public Structure stru区间
        Dim 下限 As Double
        Dim 上限 As Double

    End Structure


    Public Structure stru相关参数
        Dim 参数名 As String
        ''' <summary>
        ''' Nests stru区间 as a value, so the range is copied whenever the structure is assigned.
        ''' </summary>
        Dim 适用区间 As stru区间
    End Structure

    ''' <summary>
    ''' 综合岩土参数结构.
    ''' </summary>
    Public Structure stru综合表岩土参数
        Dim 岩土参数名称 As String   '地层的一些参数代号，如含水率,比重
        Dim 来源 As String
        Dim 是否取值 As Boolean
        Dim 值 As Double
        Dim 参考值范围 As String
        Dim 备注 As String


    End Structure
    ''' <summary>
    ''' 推导岩土参数来源枚举
    ''' </summary>
    Public Enum 推导岩土参数数据来源枚举
        原位测试 = 1
        土工实验
    End Enum
    ''' <summary>
    ''' 需要推导岩土参数结构
    ''' </summary>
    Public Structure 推导岩土参数数据结构
        Dim tcbh As String
        Dim tcmc As String
        Dim tclm As String

        ''' <summary>
        ''' 来源 is a String; the source enum declared just above is not used by this structure.
        ''' </summary>
        Dim 来源 As String
        Dim 推导参数名称 As String
        Dim 推导参数取值 As Double
    End Structure


End Namespace
