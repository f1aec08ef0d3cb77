Namespace 统计相关
    ''' <summary>
    ''' 特定统计条件下的指标-参数值结构体，用于回归计算修正系数
    ''' </summary>
    Public Structure 岩土线性指标值
        ''' <summary>
        ''' 指标值
        ''' </summary>
        Dim 指标 As Double
        ''' <summary>
        ''' 参数值
        ''' </summary>
        Dim 值 As Double
    End Structure
End Namespace
