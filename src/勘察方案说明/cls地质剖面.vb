Namespace 勘察方案说明
    ''' <summary>
    ''' 地质剖面，及其钻孔和钻孔间距
    ''' </summary>
    Public Class cls地质剖面
        Public 剖面名称 As String
        ''' <summary>
        ''' Holes on the section, in the order the section file lists them.
        ''' </summary>
        Public 相关钻孔集合 As New List(Of 基本数据.钻孔编号高程数据结构)
        Public 钻孔间距集合 As New List(Of stru钻孔间距)
    End Class
End Namespace
