Namespace 岩土工程评价.结构物的评价
    ''' <summary>
    ''' 文本化存储的岩土工程设计限值区间数据结构体
    ''' </summary>
    Public Structure 限值区间数据结构
        ''' <summary>
        ''' 限值下限
        ''' </summary>
        Dim 限值下限 As Double
        ''' <summary>
        ''' 限值上限
        ''' </summary>
        Dim 限值上限 As Double
    End Structure
End Namespace
