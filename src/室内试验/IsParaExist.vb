' A Friend structure pairing a parameter string with a found flag, visible only inside this
' assembly.
Namespace 室内试验
    ''' <summary>
    ''' 用于判断成果表格式中是否包含市场参数列的结构
    ''' </summary>
    Friend Structure IsParaExist
        Public paraStr As String
        Public exist As Boolean
    End Structure

End Namespace
