' Plain value record of a stratum's spatial range: paired maxima and minima of top elevation, top
' depth, bottom elevation, thickness and section-line bottom slope.
Namespace 统计相关
    ''' <summary>
    ''' 地层在空间的分布数据结构
    ''' </summary>
    Public Structure 地层空间分布数据结构
        Public 地层最大顶标高 As Double
        Public 地层最小顶标高 As Double
        Public 地层最大顶埋深 As Double
        Public 地层最小顶埋深 As Double
        Public 地层最大底标高 As Double
        Public 地层最小底标高 As Double
        Public 地层最大厚度 As Double
        Public 地层最小厚度 As Double
        Public 地层在剖线上的最小层底坡度 As Double
        Public 地层在剖线上的最大层底坡度 As Double
    End Structure
End Namespace
