' Shared helpers: an interval overlap test, a string-to-enum lookup by type name, ascending
' comparers for sorting records, an element counter, a numeric-only KeyPress handler and a rounded
' random number. Most comparers order first by borehole number as a string, then by depth. They
' return 1, 0 or -1, the shape Comparison(Of T) expects.
Imports System.Windows.Forms

Namespace 数据处理和排序函数
    Public Module 数据处理函数
        ''' <summary>
        ''' The overlap runs from the larger lower bound to the smaller upper bound: [1,5] and [3,8]
        ''' give [3,5] and 有重合. Touching ranges [1,3] and [3,5] also overlap, as [3,3], because the
        ''' test is &lt;=. On 无重合, 重合的区间 is left as passed in.
        ''' </summary>
        Public Function 判断两个区间的关系(ByVal 区间1 As 数学数据.stru区间, ByVal 区间2 As 数学数据.stru区间, ByRef 重合的区间 As 数学数据.stru区间) As 数学数据.区间之间的关系
            Dim max As Double
            max = New Double() {区间1.下限值, 区间2.下限值}.Max()

            Dim min As Double
            min = New Double() {区间1.上限值, 区间2.上限值}.Min()

            '计算，如果最大值小于等于最小值，则有重合区间
            If max <= min Then
                '如果最大值都大于它们的下限值
                重合的区间.下限值 = max

                '如果最小值都小于它们的上限值
                重合的区间.上限值 = min

                Return 数学数据.区间之间的关系.有重合
            Else
                '如果最大值大于最小值，则无交叉区间
                Return 数学数据.区间之间的关系.无重合

            End If
        End Function


        ''' <summary>
        ''' Prefixes typeName with the executing assembly's name, so typeName must carry the
        ''' namespace path. For example, "基本数据.DZSD" resolves only when the root namespace equals
        ''' the assembly name. Enum.Parse here is case-sensitive and also accepts numeric strings
        ''' such as "3".
        ''' </summary>
        Public Function Str2Enum(ByVal instr As String, ByVal typeName As String) As Object
            Try
                Dim ret As Object = Nothing

                Dim assemblyName As String = Reflection.Assembly.GetExecutingAssembly().GetName().Name

                Dim tp As Type = Type.GetType(assemblyName + "." + typeName)

                ' An unknown type leaves tp as Nothing, and an unknown name throws. In both cases
                ' the Catch swallows the error and the function returns Nothing, the default for
                ' Object.
                ret = [Enum].Parse(tp, instr)

                If ret Is Nothing Then
                    Return 0
                Else
                    Return ret
                End If

            Catch ex As Exception

            End Try
        End Function

        ''' <summary>
        ''' Compares the column's boxed values through late binding. Because of the extra fieldName
        ''' argument, callers must wrap it, for example in a lambda, to use it as a Comparison(Of
        ''' DataRow).
        ''' </summary>
        Public Function FuncSortDatarowList排序函数(ByVal fieldName As String, ByVal x As DataRow, ByVal y As DataRow) As Integer
            If x(fieldName) > y(fieldName) Then
                Return 1
            ElseIf x(fieldName) = y(fieldName) Then
                Return 0
            Else
                Return -1
            End If
        End Function

        ''' <summary>
        ''' 根据钻孔编号和层底深度(原来排序代码中倒序了层底深度)
        ''' </summary>
        Public Function FuncSort地层集合按钻孔编号和层底深度排序函数(ByVal x As 基本数据.地层数据结构, ByVal y As 基本数据.地层数据结构) As Integer
            ' Borehole numbers compare character by character, so "ZK10" sorts before "ZK2".
            ' Within one borehole, the shallower 层底深度 comes first.
            If x.zkbh > y.zkbh Then
                Return 1
            ElseIf x.zkbh = y.zkbh Then
                '钻孔编号相同
                '再比较层底深度
                If x.层底深度 > y.层底深度 Then
                    Return 1
                ElseIf x.层底深度 = y.层底深度 Then
                    Return 0
                Else
                    Return -1
                End If

            Else
                Return -1
            End If
        End Function

        ''' <summary>
        ''' 根据钻孔编号和取样深度排序
        ''' </summary>
        Public Function FuncSort取样集合按钻孔编号和取样深度排序函数(ByVal x As 室内试验.取样数据结构, ByVal y As 室内试验.取样数据结构) As Integer
            ' Same ordering as the stratum comparer, keyed on zkbh, then qysd.
            If x.zkbh > y.zkbh Then
                Return 1
            ElseIf x.zkbh = y.zkbh Then
                '钻孔编号相同
                '再比较取样深度
                If x.qysd > y.qysd Then
                    Return 1
                ElseIf x.qysd = y.qysd Then
                    Return 0
                Else
                    Return -1
                End If

            Else
                Return -1
            End If
        End Function

        ''' <summary>
        ''' 根据钻孔编号和标贯深度排序
        ''' </summary>
        Public Function FuncSort标贯集合按钻孔编号和标贯深度排序函数(ByVal x As JalraNor.原位测试数据.标贯数据结构, ByVal y As JalraNor.原位测试数据.标贯数据结构) As Integer
            ' Keyed on zkbh, then on dsd, the representative depth of each point.
            If x.zkbh > y.zkbh Then
                Return 1
            ElseIf x.zkbh = y.zkbh Then
                '钻孔编号相同
                '再比较标贯深度
                If x.dsd > y.dsd Then
                    Return 1
                ElseIf x.dsd = y.dsd Then
                    Return 0
                Else
                    Return -1
                End If

            Else
                Return -1
            End If
        End Function

        ''' <summary>
        ''' 根据钻孔编号和动探的底深度排序
        ''' </summary>
        Public Function FuncSort动探集合按钻孔编号和动探深度排序函数(ByVal x As JalraNor.原位测试数据.动探数据结构, ByVal y As JalraNor.原位测试数据.动探数据结构) As Integer
            ' Keyed on zkbh, then on dsd.
            If x.zkbh > y.zkbh Then
                Return 1
            ElseIf x.zkbh = y.zkbh Then
                '钻孔编号相同
                '再比较动探深度
                If x.dsd > y.dsd Then
                    Return 1
                ElseIf x.dsd = y.dsd Then
                    Return 0
                Else
                    Return -1
                End If

            Else
                Return -1
            End If
        End Function

        '地层集合按土层编号排序
        Public Function funcSort地层集合按土层编号排序函数(ByVal x As 基本数据.地层数据结构, ByVal y As 基本数据.地层数据结构) As Integer

            ' A three-level ascending key: TCZCBH, then TCYCBH, then tccycbh. Borehole and depth
            ' play no part, so equal layer numbers from different holes compare as 0.
            If x.TCZCBH > y.TCZCBH Then
                Return 1
            ElseIf x.TCZCBH = y.TCZCBH Then
                If x.TCYCBH > y.TCYCBH Then
                    Return 1
                ElseIf x.TCYCBH = y.TCYCBH Then
                    If x.tccycbh > y.tccycbh Then
                        Return 1
                    ElseIf x.tccycbh = y.tccycbh Then
                        '连续土层次序编号相等
                        Return 0
                    Else
                        Return -1
                    End If
                Else
                    Return -1
                End If
            Else
                Return -1
            End If
        End Function

        '波速数据排序
        ''' <summary>
        ''' 根据钻孔编号和波速测试点深度排序
        ''' </summary>
        Public Function sort波速数据(ByVal x As JalraNor.原位测试数据.体波波速数据结构, ByVal y As JalraNor.原位测试数据.体波波速数据结构) As Integer
            ' Keyed on zkbh, then on the test-point depth dsd.
            If x.zkbh > y.zkbh Then
                Return 1
            ElseIf x.zkbh = y.zkbh Then
                '钻孔编号相同
                '再比较波速测试点深度
                If x.dsd > y.dsd Then
                    Return 1
                ElseIf x.dsd = y.dsd Then
                    Return 0
                Else
                    Return -1
                End If

            Else
                Return -1
            End If
        End Function

        ''' <summary>
        ''' 计算一个枚举序列中元素的个数
        ''' </summary>
        Public Function 计算一个枚举序列的个数(ByVal ie As IEnumerable) As Integer
            ' Walks the whole non-generic sequence once, so a lazy query runs in full; an empty
            ' sequence gives 0.
            Dim count As Integer = 0
            For Each item As Object In ie
                count += 1
            Next
            Return count
        End Function

        ''' <summary>
        ''' 文本框的KeyPress事件处理过程，只允许输入数字和小数点
        ''' </summary>
        Public Sub 验证文文本框只能输入数字过程(ByVal sender As Object, ByVal e As KeyPressEventArgs)
            Try
                Dim tb As TextBox = CType(sender, TextBox)
                ' 46 is '.'. It is refused while the text is not yet numeric (for example, empty)
                ' or already contains a dot. The check reads the whole text, not the caret
                ' position.
                If Asc(e.KeyChar) = 46 Then
                    If Not IsNumeric(tb.Text) Then
                        e.Handled = True
                        MsgBox("输入小数点前必须有数字。")
                        Exit Sub
                    End If
                    If Not (tb.Text.IndexOf(".") < 0) Then
                        e.Handled = True
                        MessageBox.Show("不能输入两个小数点。")
                        Exit Sub
                    End If
                End If

                ' And binds tighter than Or, so this accepts digits 48 to 57, plus Enter 13,
                ' Backspace 8 and a dot 46 that passed the checks above.
                If Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57 Or Asc(e.KeyChar) = 13 Or Asc(e.KeyChar) = 8 Or Asc(e.KeyChar) = 46 Then
                    e.Handled = False
                Else
                    e.Handled = True
                    MessageBox.Show("只能输入数字。")
                End If
            Catch ex As Exception
                ' Err.Description carries the message of the exception just caught.
                MsgBox(String.Format("文本框的keypress事件处理过程出错。 {0}", Err.Description))
            End Try
        End Sub

    End Module

End Namespace

Namespace 数学函数
    Public Module 数学函数

        ''' <summary>
        ''' 获取随即数
        ''' </summary>
        ''' <param name="l">随机数下限</param>
        ''' <param name="u">随机数上限</param>
        ''' <param name="Decimals">取小数的位数</param>
        Function getRndD(ByVal l As Double, ByVal u As Double, ByVal Decimals As Integer) As Double
            '设置随机种子
            Randomize()
            Dim _Decimals As Integer
            ' Math.Round takes 0 to 15 digits, so a negative count is lifted to 0 here.
            If Decimals < 0 Then

                _Decimals = 0
            Else
                _Decimals = Decimals

            End If

            ' Math.Round rounds midpoints to even by default, so 2.125 at two places gives 2.12.
            getRndD = Math.Round(Rnd() * (u - l) + l, _Decimals) '产生初始随机数序列

        End Function

    End Module

End Namespace
