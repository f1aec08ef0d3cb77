' Text names for terrain zones at two levels and tectonic zones at four levels.
Namespace 工程地质条件和水文地质条件说明
    Public Structure stru地形分区
        Public 二级分区名 As String
        Public 三级分区名 As String
    End Structure

    Public Structure stru构造分区
        Public 一级构造分区 As String
        Public 二级构造分区 As String
        Public 三级构造分区 As String
        Public 四级构造分区 As String
    End Structure
End Namespace
