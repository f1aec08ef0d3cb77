Imports System.Data.OleDb
Imports System.IO
Imports JalraNor.基本数据
Imports JalraNor.室内试验

Partial Public Class cls数据库管理器

    ''' <summary>
    ''' 调试输出的状态
    ''' </summary>
    Private Enum 状态枚举
        警告数据范围超出
    End Enum

    ''' <summary>
    ''' The enum member's name is put in brackets, giving for example [警告数据范围超出].
    ''' </summary>
    Private Function debug状态提示(状态 As 状态枚举) As String
        Return $"[{状态}]"
    End Function

    Private Sub 调试输出(text As String)
        ' Debug.WriteLine is conditional on DEBUG, so release builds print nothing.
        Debug.WriteLine(text)
    End Sub

    ''' <summary>
    ''' 取样位于本钻孔的该地层之内：qysd至qysd+取样长度在层顶和层底深度之间（含两端）
    ''' </summary>
    Private Function 判定土层与取样数据一致性的函数(地层 As 地层数据结构, 取样 As 取样数据结构) As Boolean
        ' For a layer from 2.0 to 5.0 in the same hole, a sample at 4.0 with length 0.2 fits
        ' because 4.2 ≤ 5.0, but one at 4.9 does not because 5.1 > 5.0.
        Return 地层.zkbh = 取样.zkbh AndAlso 地层.层顶深度 <= 取样.qysd AndAlso 地层.层底深度 >= 取样.qysd + 取样.QYCD取样长度
    End Function

    ''' <summary>
    ''' 原位测试所覆盖的顶深度至底深度与该地层重叠多于一点：深度取两位小数后比较，止于层界的不计入相邻地层
    ''' </summary>
    Private Function 判定深度区间与地层重叠的函数(顶深度 As Double, 底深度 As Double, 地层 As 地层数据结构) As Boolean
        ' Rounding removes floating-point noise. For example, a test from 3.0 to 4.0 against a
        ' layer from 4.0 to 6.0 gives 4.0 > 4.0, which is False, so it is not counted.
        Return Math.Round(顶深度, 2) < Math.Round(地层.层底深度, 2) AndAlso Math.Round(底深度, 2) > Math.Round(地层.层顶深度, 2)
    End Function

    ''' <summary>
    ''' 直接剪切试验所用的取样：钻孔编号和取样编号相同
    ''' </summary>
    Private Function 判定土层名与取样数据一致性的函数(取样 As 取样数据结构, 直接剪切 As 直接剪切试验数据结构) As Boolean
        ' CStr lets a numeric sample number match the test's string number.
        Return 取样.zkbh = 直接剪切.zkbh AndAlso CStr(取样.取样编号) = 直接剪切.取样编号
    End Function

    ''' <summary>
    ''' Each of these three wrappers pairs one adapter with its table name in the data set.
    ''' </summary>
    Public Function 将土层数据更新到数据库(ByVal 数据更新的方式 As TorneRex.enum更新到数据库的方式) As Boolean
        Return 将一个表更新到数据库(PubDA数据库适配器_z_g_tuceng, "z_g_tuceng")
    End Function

    Public Function 将标贯数据更新到数据库(ByVal 数据更新的方式 As TorneRex.enum更新到数据库的方式) As Boolean
        Return 将一个表更新到数据库(PubDA数据库适配器_biaoguan, "z_y_biaoguan")
    End Function

    Public Function 将动探数据更新到数据库(ByVal 数据更新的方式 As TorneRex.enum更新到数据库的方式) As Boolean
        Return 将一个表更新到数据库(PubDA数据库适配器_dongtan, "z_y_dongtan")
    End Function

    ''' <summary>
    ''' 将表集中的一个表更新到数据库，同将数据更新到数据库
    ''' </summary>
    Private Function 将一个表更新到数据库(适配器 As OleDbDataAdapter, 表名 As String) As Boolean
        ' The Finally block closes the connection on every exit, including the early return and
        ' connections that were already open on entry.
        Try
            If PubOleDbConn.ConnectionString = "" Then
                MsgBox("没有指定连接字符串。")
                Return False
            End If
            If Not (PubOleDbConn.State = ConnectionState.Open) Then
                PubOleDbConn.Open()
            End If
            Try
                适配器.Update(PubdSet本工程数据库的表集, 表名)
            Catch ex As Exception
                ' An adapter failure returns False here, while the outer handler covers failures
                ' to open the connection.
                MsgBox($"由于以下错误：{Err.Description}。{表名}的数据没有成功更新到数据库。")
                Return False
            End Try
            Return True
        Catch ex As Exception
            MsgBox(String.Format("发生以下错误：{0}", Err.Description))
            Return False
        Finally
            If PubOleDbConn.State = ConnectionState.Open Then PubOleDbConn.Close()
        End Try
    End Function

    ''' <summary>
    ''' 华宁工程文件夹中文件名以指定字符开始的文件，各为“文件夹\文件名”
    ''' </summary>
    Private Function 获取华宁符合指定起始字符的文件名集合(起始字符 As String) As List(Of String)
        ' Only the file name is matched, without regard to case, and the path is rebuilt with a
        ' backslash, so zk.txt in folder F gives F\zk.txt.
        Return Directory.GetFiles(PubSaveFolder华宁工程文件夹).Select(Function(s) Path.GetFileName(s)).Where(Function(s) s.StartsWith(起始字符, StringComparison.OrdinalIgnoreCase)).Select(Function(s) $"{PubSaveFolder华宁工程文件夹}\{s}").ToList
    End Function

    ''' <summary>
    ''' 读入华宁土层编号和名称对照文件，再读入华宁工程文件夹中的各文件（钻孔在先：土层和剖线要查找钻孔）
    ''' </summary>
    Private Sub 读入华宁到原始数据集合(是否写入数据表集 As Boolean)
        PubList华宁土层编号名称对照表.Clear()
        Try
            ' Each GBK line is read as a code, a comma and a name; lines with one field, or with a
            ' code the converter rejects, are skipped.
            For Each 行 In File.ReadAllLines(Pub华宁土层代号名称对照文件, System.Text.Encoding.GetEncoding("GBK"))
                Dim 字段 As String() = Split(行, ",")
                Dim zcbh, ycbh, cycbh As Integer
                If 字段.Length > 1 AndAlso sbreadHuaLin将华宁土层代号转换成理正格式(字段(0), zcbh, ycbh, cycbh) Then
                    Dim tmp地层 As 地层数据结构
                    tmp地层.TCZCBH = zcbh
                    tmp地层.TCYCBH = ycbh
                    tmp地层.tccycbh = cycbh
                    tmp地层.tcmc = 字段(1)
                    PubList华宁土层编号名称对照表.Add(tmp地层)
                End If
            Next
        Catch ex As Exception
            MsgBox($"读取华宁土层编号和名称对照文件出错。{Err.Description}")
        End Try
        ' A mapping-file error only shows a message, but a missing ZK. file ends the whole load,
        ' because First throws.
        Try
            Dim str钻孔文件 As String = 获取华宁符合指定起始字符的文件名集合("ZK.").First
            ' The boreholes file fixes the suffix for every other file, so F\ZK.txt gives txt.
            Pub华宁文件名后缀 = Split(str钻孔文件, ".").Last
            sbReadHualin读华宁钻孔和水位表(str钻孔文件, 是否写入数据表集)
        Catch ex As Exception
            MsgBox($"华宁工程文件夹中没有钻孔文件。{Err.Description}")
            Exit Sub
        End Try
        sbreadHualin读华宁钻孔土层描述到集合()
        ' Each optional file is named by its prefix plus the shared suffix and is read only if it
        ' exists.
        Dim str文件 As String = $"{PubSaveFolder华宁工程文件夹}\TC.{Pub华宁文件名后缀}"
        If File.Exists(str文件) Then sbreadHualin读华宁钻孔土层(str文件, 是否写入数据表集)
        str文件 = $"{PubSaveFolder华宁工程文件夹}\PX.{Pub华宁文件名后缀}"
        If File.Exists(str文件) Then sbReadHuaning读取华宁剖线表(str文件, 是否写入数据表集)
        str文件 = $"{PubSaveFolder华宁工程文件夹}\BG.{Pub华宁文件名后缀}"
        If File.Exists(str文件) Then sbreadHualin读华宁标贯(str文件, 是否写入数据表集)
        str文件 = $"{PubSaveFolder华宁工程文件夹}\TY.{Pub华宁文件名后缀}"
        If File.Exists(str文件) Then sbreadHualin读华宁取样(str文件, 是否写入数据表集)
        ' 取样的土层编号和岩土名取自包含它的地层（工作量按岩土名区分岩样和土样）
        For k As Integer = 0 To PubList本工程取样集合.Count - 1
            Dim tmp取样 As 取样数据结构 = PubList本工程取样集合(k)
            ' The bag is copied to a list once for each sample; when no layer contains a sample,
            ' its stratum number and name stay as they were read.
            Dim lst地层 As List(Of 地层数据结构) = PubList本工程地层数据集合.ToList.FindAll(Function(a) 判定土层与取样数据一致性的函数(a, tmp取样))
            If lst地层.Count > 0 Then
                tmp取样.土层编号 = lst地层(0).TCBH
                tmp取样.tymc = lst地层(0).tcmc
                ' The element is written back so the update holds whether the element type is a
                ' value type or a reference type.
                PubList本工程取样集合(k) = tmp取样
            End If
        Next
        ' The N63 prefix means heavy and N120 means super-heavy, and any number of files of each
        ' kind is read.
        For Each str动探文件 In 获取华宁符合指定起始字符的文件名集合("N63")
            sbreadHualin读华宁动探(str动探文件, 原位测试数据.动探类型.重型动力触探, 是否写入数据表集)
        Next
        For Each str动探文件 In 获取华宁符合指定起始字符的文件名集合("N120")
            sbreadHualin读华宁动探(str动探文件, 原位测试数据.动探类型.超重型动力触探, 是否写入数据表集)
        Next
    End Sub
End Class
