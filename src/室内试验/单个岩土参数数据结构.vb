Namespace 室内试验

#Region "单个岩土参数数据所属结构"
    ''' <summary>
    ''' 单个岩土参数数据结构
    ''' </summary>
    Public Structure 单个岩土参数数据结构

        ''' <summary>
        ''' cy says whether value holds data. This matters because value's default 0 could also be a
        ''' real reading.
        ''' </summary>
        Dim 岩土参数名称 As String '岩土参数的名称

        ''' <summary>
        ''' 参数含有数据？
        ''' </summary>
        Dim cy As Boolean

        ''' <summary>
        ''' Read only when cy is True.
        ''' </summary>
        Dim value As Double

        ''' <summary>
        ''' "本参数出现在Excel单元格中",
        ''' </summary>
        Dim 本参数出现在Excel单元格中 As Boolean

        ''' <summary>
        ''' 本参数在成果表中出现的位置的索引号
        ''' </summary>
        Dim 本参数在Excel中的位置索引 As Integer

        ''' <summary>
        ''' 适用的相关参数区间，如果独立试验，则参数区间为下限和上限都为0
        ''' </summary>
        Dim 适用的相关参数区间 As 岩土工程参数取值.stru相关参数

    End Structure

#End Region

End Namespace
