Namespace 室内试验
    Public Class cls粒径
        Dim _lst粒径 As List(Of 粒径组成)
        Public Sub New(ByVal 粒径组成集合 As List(Of 粒径组成))
            ' The caller's list is kept by reference, not copied, so later changes to it show up
            ' here.
            _lst粒径 = 粒径组成集合
        End Sub

        Public ReadOnly Property 粒径组成数据是否合理 As Boolean
            Get
                ' The contents must total 100 once the sum is rounded to 6 decimals, so that decimal
                ' percentages such as 0.1, 64.1 and 35.8 count as 100. An empty list sums to 0 and
                ' counts as not valid.
                If Math.Round(_lst粒径.Sum(Function(ss) ss.粒径含量), 6) = 100 Then
                    Return True
                Else
                    Return False
                End If

            End Get
        End Property



    End Class
End Namespace
