' Pairs a stratum with one named rock-soil parameter, its value, its unit, an empirical range and
' a remark.
Namespace 地层经验参数
    Public Structure stru地层经验参数
        Dim 地层 As 基本数据.地层数据结构
        Dim 岩土参数名称 As String '岩土参数的名称
        Dim 取值 As Double ' 取值
        Dim 单位 As String
        Dim 经验值下限 As Double
        Dim 经验值上限 As Double
        Dim 备注 As String
    End Structure

End Namespace
