Namespace 统计相关
    ''' <summary>
    ''' 动探标贯统计修正方法
    ''' </summary>
    Public Enum 动探标贯统计值类型
        原始击数
        修正击数
    End Enum
End Namespace
