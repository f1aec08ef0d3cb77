' Regression points, each pairing one or two measured test-indicator values with the geotechnical
' parameter value they correspond to.
Namespace 岩土测试指标_岩土参数关系
    ''' <summary>
    ''' 测试指标值与岩土参数值对，用于对回归数据进行索引
    ''' </summary>
    Public Structure stru测试指标_岩土参数值对
        Dim 测试指标值 As Double
        Dim 岩土参数值 As Double
    End Structure

    ''' <summary>
    ''' 两个测试指标值和岩土参数值对，用于对回归数据进行索引
    ''' </summary>
    Public Structure stru两个测试指标_岩土参数值对
        Dim 第一测试指标值 As Double
        Dim 第二测试指标值 As Double
        Dim 岩土参数值 As Double
    End Structure
End Namespace
