Namespace 数学数据
    ''' <summary>
    ''' 区间之间的关系枚举
    ''' </summary>
    Public Enum 区间之间的关系
        有重合
        无重合
    End Enum
End Namespace
