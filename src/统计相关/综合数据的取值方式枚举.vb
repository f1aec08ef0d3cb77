Namespace 统计相关
    ''' <summary>
    ''' 勘察报告所包含的工程的综合数据
    ''' </summary>
    Public Enum 综合数据的取值方式枚举
        按平均值取值 = 1
        按最小值取值 = 2
        按最大值取值 = 3
    End Enum
End Namespace
