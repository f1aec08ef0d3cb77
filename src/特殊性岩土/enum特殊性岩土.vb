Namespace 特殊性岩土
    ''' <summary>
    ''' 特殊性岩土枚举
    ''' </summary>
    ''' <remarks>非特殊性岩土包括杂填土、素填土、曾经被破坏的膨胀土、软土、混合土、风化岩和残积土</remarks>
    Public Enum enum特殊性岩土
        非特殊性岩土
        填土
        膨胀土
        冻土
        湿陷性土
        红黏土
        软土
        混合土
        盐渍土
        风化岩和残积土
        污染土
    End Enum
End Namespace
