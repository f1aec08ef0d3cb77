' Holds one borehole's expansive-soil deformation inputs and results: influence depths, empirical
' coefficients, moisture data at 1 m, calculation mode, foundation level, computed deformation and
' grade, and an initially empty layer list.
Namespace 特殊性岩土.膨胀土评价
    Public Class cls膨胀土变形计算钻孔
        Public 钻孔编号 As String
        Public 钻孔标高 As Double
        Public 大气影响深度 As Double
        Public 大气急剧影响深度 As Double
        Public 膨胀计算经验系数 As Double
        Public 收缩计算经验系数 As Double
        Public 胀缩计算经验系数 As Double
        Public 地表下1米处的含水率 As Double
        Public 地表下1米处的塑限 As Double
        Public 计算模式 As enum膨胀土变形计算模式
        Public 基底标高 As Double
        Public 基础埋深 As Double
        Public 地基变形 As Double
        Public 胀缩等级 As enum膨胀土胀缩等级
        Public 分层集合 As New List(Of stru膨胀土变形计算分层)
        Public 地表下4m存在不透水基岩 As Boolean
    End Class

End Namespace
