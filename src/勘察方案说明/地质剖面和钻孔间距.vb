' Types for profile planning: a profile-kind enum, a named borehole, and a pair of boreholes with
' the distance between them.
Namespace 勘察方案说明
    ''' <summary>
    ''' 地质剖面图剖面类型
    ''' </summary>
    Public Enum enum地质剖面类型
        建筑剖面
        公路纵剖面
        公路横剖面
    End Enum

    Public Structure stru钻孔

        Dim name As String
        Dim sd As Double '没什么意义，备用
    End Structure

    ''' <summary>
    ''' 钻孔间距结构
    ''' </summary>
    Public Structure stru钻孔间距
        Dim startZK As 基本数据.钻孔编号高程数据结构
        Dim endZK As 基本数据.钻孔编号高程数据结构
        ''' <summary>
        ''' dist is filled by callers; nothing here derives it from startZK and endZK.
        ''' </summary>
        Dim dist As Double
    End Structure
End Namespace
