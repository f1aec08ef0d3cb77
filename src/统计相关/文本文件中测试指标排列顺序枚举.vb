Namespace 统计相关
    ''' <summary>
    ''' 文本文件中测试指标排列顺序 递增，递减
    ''' </summary>
    Public Enum 文本文件中测试指标排列顺序枚举
        递增
        递减
    End Enum

End Namespace
