''' <summary>
''' 在地层一览表保存文件中查找单元格所在的行
''' </summary>
Public Class DGV地层一览表行匹配器
    Public PubDGV地层一览表CellInRow As DGV地层一览表CellInRow与行列索引
    ''' <summary>
    ''' This is the zero-based field position after a line is split on tabs.
    ''' </summary>
    Public DGV地层一览表CellInRow的地层编号index As Integer

    ''' <summary>
    ''' 以Tab分隔的行中，地层编号列的值是否为本单元格的地层编号
    ''' </summary>
    Public Function PredicateDGV地层一览表指定行Byte到Index(行 As String) As Boolean
        ' A line with too few fields throws instead of returning False.
        Return Split(行, vbTab)(DGV地层一览表CellInRow的地层编号index) = PubDGV地层一览表CellInRow.DGV地层一览表CellInRow的地层编号
    End Function
End Class
