' Pairs one stratum's data with a list of its geotechnical parameter entries, the list created
' empty.
Imports JalraNor.基本数据
Namespace 岩土工程参数取值
    Public Class cls综合表地层数据
        Public 地层数据 As 地层数据结构
        Public 岩土参数集合 As New List(Of stru综合表岩土参数)
    End Class
End Namespace
