Namespace 岩土工程评价结论
    ''' <summary>
    ''' 单个指标的安全评价结果枚举
    ''' </summary>
    ''' <remarks> mod 2023-12-16 更新安全枚举 </remarks>
    Public Enum enumFD结论
        未进行计算
        不满足要求
        满足要求
    End Enum
End Namespace
