Imports JalraNor.数据处理和排序函数.数据处理函数

''' <summary>
''' 配置文件的管理器：从本库旁的“配置文件”文件夹读入统计参数设置、图例对照表和杆长修正系数表
''' </summary>
Public Class cls配置文件管理器

    ''' <summary>
    ''' 岩土参数名称和单位
    ''' </summary>
    Public Structure stru岩土参数
        Dim 岩土参数名称 As String
        Dim 单位 As String
    End Structure

    ''' <summary>
    ''' Built from the application base folder with any trailing slash removed, so exactly one
    ''' backslash comes before 配置文件.
    ''' </summary>
    Private Pub配置文件夹 As String = $"{AppDomain.CurrentDomain.BaseDirectory.TrimEnd("\", "/")}\配置文件"
    ''' <summary>
    ''' Each table holds rows as returned by 读入系数表, and row 0 is the header.
    ''' </summary>
    Private Pub标贯杆长修正系数表 As List(Of Double())
    Private Pub重型动探杆长修正系数表 As List(Of Double())
    Private Pub超重型动探杆长修正系数表 As List(Of Double())

    Public 岩土统计参数设置集合 As New List(Of 统计相关.岩土统计参数设置)
    Public 图例对照表 As New List(Of 基本数据.地层数据结构)

    Public Sub New()
        ' Skip(1) drops the header row; a missing file yields an empty list, so the collection
        ' then stays empty.
        For Each 行 In 读入配置文件("岩土统计参数设置.txt").Skip(1)
            Dim 设置 As 统计相关.岩土统计参数设置
            ' Each column has its own Try, so a short row or unknown enum text leaves just that
            ' field at its default while the row is still added.
            Try
                设置.岩土参数名 = 行(0)
            Catch ex As Exception
            End Try
            Try
                设置.计算修正系数时的正负号取值 = Str2Enum(行(1), "统计相关.回归计算修正系数时的正负号取值")
            Catch ex As Exception
            End Try
            Try
                设置.小数保留位数 = CInt(行(2))
            Catch ex As Exception
            End Try
            Try
                设置.标准值的取值方式 = Str2Enum(行(3), "统计相关.统计时岩土参数标准值的取值方式")
            Catch ex As Exception
            End Try
            Try
                设置.统计分组方式 = Str2Enum(行(4), "统计相关.原位测试统计数据分组方式")
            Catch ex As Exception
            End Try
            Try
                设置.标准值按线性回归修正时频数不足6个时的处理方法 = Str2Enum(行(5), "统计相关.标准值采用回归修正值时岩土参数频数不足6个时的处理方法")
            Catch ex As Exception
            End Try
            岩土统计参数设置集合.Add(设置)
        Next
        For Each 行 In 读入配置文件("图例对照表.txt").Skip(1)
            Dim 图例 As 基本数据.地层数据结构
            Try
                图例.tcmc = 行(0)
            Catch ex As Exception
            End Try
            Try
                图例.填充图例名称 = 行(1)
            Catch ex As Exception
            End Try
            Try
                图例.填充图例叠加符号 = 行(2)
            Catch ex As Exception
            End Try
            图例对照表.Add(图例)
        Next
        Pub标贯杆长修正系数表 = 读入系数表("标贯杆长修正系数.txt")
        Pub重型动探杆长修正系数表 = 读入系数表("重型动力触探杆长修正系数.txt")
        Pub超重型动探杆长修正系数表 = 读入系数表("超重型动力触探杆长修正系数.txt")
    End Sub

    ''' <summary>
    ''' 读入以Tab分隔的配置文件的各行，首行为表头
    ''' </summary>
    Private Function 读入配置文件(文件名 As String) As List(Of String())
        Try
            ' Lines that are empty or only whitespace are dropped before the split on tabs, so
            ' blank lines never become rows.
            Return IO.File.ReadAllLines($"{Pub配置文件夹}\{文件名}").Where(Function(s) s.Trim <> "").Select(Function(s) Split(s, vbTab)).ToList
        Catch ex As Exception
            ' On any read failure the message is shown and an empty list is returned, so the
            ' constructor carries on with the other files.
            MsgBox($"读取配置文件{文件名}出错。{Err.Description}")
            Return New List(Of String())
        End Try
    End Function

    ''' <summary>
    ''' 读入系数表：第一行为各列的击数（首格为杆长的表头，记作0），以下每行为杆长及其各列系数
    ''' </summary>
    Private Function 读入系数表(文件名 As String) As List(Of Double())
        ' Cells that are not numeric become 0, which is how the header's first cell turns into the
        ' 0 noted above.
        Return 读入配置文件(文件名).Select(Function(行) 行.Select(Function(s) If(IsNumeric(s), CDbl(s), 0.0)).ToArray).ToList
    End Function

    ''' <summary>
    ''' 在x的各值之间线性内插y，超出两端时取端值
    ''' </summary>
    Private Function 线性内插(x As Double(), y As Double(), 值 As Double) As Double
        ' x must ascend. For x {2, 4}, y {1.0, 0.9} and 值 3: 1.0 + (0.9 − 1.0) × (3 − 2) / (4 − 2)
        ' = 0.95. Two equal x values never divide by zero, because a value at or below them has
        ' already returned.
        If 值 <= x.First Then Return y.First
        For k As Integer = 1 To x.Length - 1
            If 值 <= x(k) Then Return y(k - 1) + (y(k) - y(k - 1)) * (值 - x(k - 1)) / (x(k) - x(k - 1))
        Next
        Return y.Last
    End Function

    ''' <summary>
    ''' 标准贯入试验的杆长修正系数，如杆长6m为0.92
    ''' </summary>
    Public Function 获得标贯修正击数(杆长 As Double) As Double
        ' Column 0 is the rod length and column 1 the factor; any other columns are ignored.
        Dim 各行 = Pub标贯杆长修正系数表.Skip(1).ToList
        Return 线性内插(各行.Select(Function(s) s(0)).ToArray, 各行.Select(Function(s) s(1)).ToArray, 杆长)
    End Function

    ''' <summary>
    ''' 动力触探的杆长修正系数α，按杆长和击数内插（GB 50021-2001附录B）；没有系数表的类型为1
    ''' </summary>
    Public Function 获得动探修正击数(类型 As 原位测试数据.动探类型, 杆长 As Double, 击数 As Double) As Double
        Dim 系数表 As List(Of Double())
        Select Case 类型
            Case 原位测试数据.动探类型.重型动力触探
                系数表 = Pub重型动探杆长修正系数表
            Case 原位测试数据.动探类型.超重型动力触探
                系数表 = Pub超重型动探杆长修正系数表
            Case Else
                ' Any other type, the light one included, is left uncorrected.
                Return 1
        End Select
        Dim 击数列 As Double() = 系数表(0).Skip(1).ToArray
        Dim 各行 = 系数表.Skip(1).ToList
        ' Each rod-length row is first interpolated along the blow counts, and those results are
        ' then interpolated along rod length; inputs beyond the table take its edge values.
        Dim 各杆长的系数 As Double() = 各行.Select(Function(s) 线性内插(击数列, s.Skip(1).ToArray, 击数)).ToArray
        Return 线性内插(各行.Select(Function(s) s(0)).ToArray, 各杆长的系数, 杆长)
    End Function
End Class
