''' <summary>
''' 地层一览表保存文件中的一个单元格：所在行的地层编号和所在列的列名
''' </summary>
Public Class DGV地层一览表CellInRow与行列索引
    ''' <summary>
    ''' This is the key compared with the stratum-number field of a tab-separated line.
    ''' </summary>
    Public DGV地层一览表CellInRow的地层编号 As String
    Public DGV地层一览表CellInRow的HeaderText As String

    ''' <summary>
    ''' 列名是否为本单元格所在列
    ''' </summary>
    Public Function PredicateDGV地层一览表段落HeaderText(列名 As String) As Boolean
        ' This is an exact, case-sensitive comparison, so it fits a Predicate(Of String).
        Return 列名 = DGV地层一览表CellInRow的HeaderText
    End Function
End Class
