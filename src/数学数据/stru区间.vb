Namespace 数学数据
    ''' <summary>
    ''' 区间结构体
    ''' </summary>
    Public Structure stru区间
        ''' <summary>
        ''' No check is made that 下限值 is not above 上限值; both values are stored as given.
        ''' </summary>
        Public 下限值 As Double
        Public 上限值 As Double
        ''' <summary>
        ''' 构造方法，输入区间的下限值和上限值。
        ''' </summary>
        ''' <param name="下限值_">下限值。</param>
        ''' <param name="上限值_">上限值。</param>
        Public Sub New(下限值_ As Double, 上限值_ As Double)
            下限值 = 下限值_
            上限值 = 上限值_
        End Sub

    End Structure
End Namespace
