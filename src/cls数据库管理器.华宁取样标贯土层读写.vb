' Reads comma-separated sample, penetration-test and soil-layer text files into the class's shared
' lists and, when asked, into new rows of the dataset tables, and writes the sample and
' penetration lists back out in the same layout. Each reader empties its list first, stops at a
' row whose first field is "END", and carries the borehole ID down from the last row that gave
' one. Layer import depends on the borehole list and on the description list built from the "ZN"
' files, and turns each layer code into three integers through the code converter and its
' digit/letter splitter. Option Strict Off lets text fields be compared with and assigned to
' Double directly, so a non-numeric field throws and the surrounding Try reports it.
Option Strict Off
Imports System.IO
Imports System.Collections.Concurrent
Imports JalraNor.基本数据
Imports JalraNor.原位测试数据
Imports JalraNor.室内试验
Imports JalraNor.数据处理和排序函数.数据处理函数

Partial Public Class cls数据库管理器
    ''' <summary>
    ''' Parses each line as borehole, depth, type code and length, and stops the whole import at the
    ''' first bad field; rows read before that stay in the list and table.
    ''' </summary>
    Private Sub sbreadHualin读华宁取样(filePathStr As String, 是否写入数据表集 As Boolean)
        Try
            Dim pubstr各行字符 As List(Of String) = File.ReadAllLines(filePathStr).ToList
            ' The list is emptied before the table check, so refusing because the table already
            ' has rows still leaves the list empty.
            PubList本工程取样集合.Clear()
            Dim pubstr各字符 As List(Of String)
            Dim strzkbh As String
            Dim dblqysd As Double
            Dim enumQYLX As 取样类型
            Dim dblqyhd As Double
            Dim pubstruQYParas As 取样数据结构
            ' Appending to a table that already holds rows would duplicate them, so the import is
            ' refused instead.
            If 是否写入数据表集 Then
                If PubdSet本工程数据库的表集.Tables("z_c_quyang").Rows.Count > 0 Then
                    MsgBox("数据库中已有取样数据")
                    Exit Sub
                End If
            End If
            For i = 0 To pubstr各行字符.Count - 1
                pubstr各字符 = Split(pubstr各行字符(i), ",").ToList
                ' Lines after the END marker are never read.
                If pubstr各字符(0) = "END" Then
                    Exit For
                End If
                ' An empty first field marks a continuation row that belongs to the last borehole
                ' named above it.
                If pubstr各字符(0) <> "" Then
                    strzkbh = pubstr各字符(0)
                End If
                Try
                    ' Zero or negative depth stops the import, and text that cannot convert throws
                    ' into the Catch.
                    If pubstr各字符(1) > 0.0 Then
                        dblqysd = pubstr各字符(1)
                    Else
                        MsgBox("取样文件第" & i + 1 & "行格式错误，取样深度小于0。" & Err.Description)
                        Exit Sub
                    End If
                Catch ex As Exception
                    MsgBox("取样文件第" & i + 1 & "行格式错误" & Err.Description)
                    Exit Sub
                End Try
                Try
                    ' Type codes map as empty to 原状土样, 1 to 扰动土样 and 2 to 岩样, the same mapping the
                    ' sample writer uses in reverse.
                    If pubstr各字符(2) = "" Then
                        enumQYLX = 取样类型.原状土样
                    Else
                        If CDbl(pubstr各字符(2)) = 1.0 Then
                            enumQYLX = 取样类型.扰动土样
                        Else
                            If CDbl(pubstr各字符(2)) = 2.0 Then
                                enumQYLX = 取样类型.岩样
                            End If
                        End If
                    End If
                Catch ex As Exception
                    MsgBox("取样文件第" & i + 1 & "行格式错误" & Err.Description)
                    Exit Sub
                End Try
                Try
                    If pubstr各字符(3) = "" Then
                        ' A missing length defaults to 0.2.
                        dblqyhd = 0.2
                    Else
                        dblqyhd = pubstr各字符(3)
                    End If
                Catch ex As Exception
                    MsgBox("取样文件第" & i + 1 & "行格式错误" & Err.Description)
                    Exit Sub
                End Try
                pubstruQYParas.zkbh = strzkbh
                pubstruQYParas.qysd = dblqysd
                pubstruQYParas.取样类型 = enumQYLX
                pubstruQYParas.QYCD取样长度 = dblqyhd
                PubList本工程取样集合.Add(pubstruQYParas)
                If 是否写入数据表集 Then
                    Dim dRow As DataRow = PubdSet本工程数据库的表集.Tables("z_c_quyang").NewRow
                    dRow("gcsy") = _GCSY
                    dRow("zkbh") = strzkbh
                    ' The sample number is the file line number counted from 1, so the third line
                    ' of the file gets 3.
                    dRow("qybh") = i + 1
                    dRow("qylx") = enumQYLX
                    dRow("qysd") = dblqysd
                    dRow("qyhd") = dblqyhd
                    PubdSet本工程数据库的表集.Tables("z_c_quyang").Rows.Add(dRow)
                End If
            Next
        Catch ex As Exception
            MsgBox($"读取华宁取样表出错。{Err.Description}")
        End Try
    End Sub
    ''' <summary>
    ''' Each line must hold exactly borehole, depth, the bggc value and the bgjs value, and every
    ''' numeric field must be above zero.
    ''' </summary>
    Private Sub sbreadHualin读华宁标贯(filePathStr As String, 是否写入数据表集 As Boolean)
        Try
            Dim pubstr各行字符 As List(Of String) = File.ReadAllLines(filePathStr).ToList
            PubList本工程标贯原始数据集合.Clear()
            Dim pubstr各字符 As List(Of String)
            Dim strzkbh As String
            Dim dblbgdsd As Double
            Dim dblbgjs As Double
            Dim dblbggc As Double
            Dim pubstruBGParas As 标贯数据结构
            If 是否写入数据表集 Then
                If PubdSet本工程数据库的表集.Tables("z_y_biaoguan").Rows.Count > 0 Then
                    MsgBox("数据库中已有标贯数据")
                    Exit Sub
                End If
            End If
            For i = 0 To pubstr各行字符.Count - 1
                pubstr各字符 = Split(pubstr各行字符(i), ",").ToList
                ' The field count is checked before the END test, so the END line also needs four
                ' fields, as in the "END,END,END,END" line the writer produces; a blank line fails
                ' here.
                If pubstr各字符.Count <> 4 Then
                    MsgBox("标贯文件第" & i + 1 & "行格式错误" & Err.Description)
                    Exit Sub
                End If
                If pubstr各字符(0) = "END" Then
                    Exit For
                End If
                If pubstr各字符(0) <> "" Then
                    strzkbh = pubstr各字符(0)
                End If
                Try
                    If pubstr各字符(1) > 0.0 Then
                        dblbgdsd = pubstr各字符(1)
                    Else
                        MsgBox("标贯文件第" & i + 1 & "行格式错误，标贯深度小于0。" & Err.Description)
                        Exit Sub
                    End If
                Catch ex As Exception
                    MsgBox("标贯文件第" & i + 1 & "行格式错误" & Err.Description)
                    Exit Sub
                End Try
                Try
                    If pubstr各字符(2) > 0.0 Then
                        dblbggc = pubstr各字符(2)
                    Else
                        MsgBox("标贯文件第" & i + 1 & "行格式错误" & Err.Description)
                        Exit Sub
                    End If
                Catch ex As Exception
                    MsgBox("标贯文件第" & i + 1 & "行格式错误" & Err.Description)
                    Exit Sub
                End Try
                Try
                    If pubstr各字符(3) > 0.0 Then
                        dblbgjs = pubstr各字符(3)
                    Else
                        MsgBox("标贯文件第" & i + 1 & "行格式错误" & Err.Description)
                        Exit Sub
                    End If
                Catch ex As Exception
                    MsgBox("标贯文件第" & i + 1 & "行格式错误" & Err.Description)
                    Exit Sub
                End Try
                pubstruBGParas.zkbh = strzkbh
                pubstruBGParas.dsd = dblbgdsd
                ' The top depth is taken 0.3 above the given depth, so a depth of 5.3 gives a top
                ' of 5.0.
                pubstruBGParas.标贯顶深度 = dblbgdsd - 0.3
                pubstruBGParas.bggc = dblbggc
                pubstruBGParas.bgjs = dblbgjs
                PubList本工程标贯原始数据集合.Add(pubstruBGParas)
                If 是否写入数据表集 Then
                    ' Only the given depth goes to the table; the top depth is derived again on
                    ' each read.
                    Dim dRow As DataRow = PubdSet本工程数据库的表集.Tables("z_y_biaoguan").NewRow
                    dRow("zkbh") = strzkbh
                    dRow("bgdsd") = dblbgdsd
                    dRow("bggc") = dblbggc
                    dRow("bgjs") = dblbgjs
                    PubdSet本工程数据库的表集.Tables("z_y_biaoguan").Rows.Add(dRow)
                End If
            Next
        Catch ex As Exception
            MsgBox($"读取华宁标贯表出错。{Err.Description}")
        End Try
    End Sub
    ''' <summary>
    ''' Builds a lookup of layer descriptions keyed by borehole ID and "z-y-c" layer key, taken from
    ''' the "ZN" files; it must run before the layer reader so descriptions can be attached.
    ''' </summary>
    Private Sub sbreadHualin读华宁钻孔土层描述到集合()
        PubList华宁各钻孔土层描述.Clear()
        Dim pubstrlist土层描述表文件名 As List(Of String) = 获取华宁符合指定起始字符的文件名集合("ZN")
        Try
            If pubstrlist土层描述表文件名.Count > 0 Then
                For Each strFile In pubstrlist土层描述表文件名
                    Dim pubstrSplit As String() = Split(strFile, "\")
                    Dim pubstrSplit文件名 As String() = Split(pubstrSplit(pubstrSplit.Length - 1), ".")
                    ' The borehole ID is the file name before its first dot with the first two
                    ' characters removed, so "ZNZK1.txt" gives "ZK1".
                    Dim strfile文件名 As String = pubstrSplit文件名(0).Substring(2, pubstrSplit文件名(0).Length - 2)
                    Dim pubstr各行字符 As List(Of String)
                    Dim str各字符 As String
                    ' These files are decoded as GBK, while the other readers use the default
                    ' encoding.
                    pubstr各行字符 = File.ReadAllLines(strFile, System.Text.Encoding.GetEncoding("GBK")).ToList
                    For Each line In pubstr各行字符
                        ' A blank line, or one with no description after a colon, is skipped, and
                        ' the other lines and files are still read.
                        If Split(line, ":").Length < 2 AndAlso Split(line, "：").Length < 2 Then Continue For
                        Dim zcbh As Integer = -1
                        Dim ycbh As Integer = -1
                        Dim cycbh As Integer = -1
                        ' The layer code is the text before the first comma; its result is not
                        ' checked, so a code that does not convert leaves all three parts at -1.
                        sbreadHuaLin将华宁土层代号转换成理正格式(Split(line, ",")(0), zcbh, ycbh, cycbh)
                        ' This key format must match the one the layer reader builds for its
                        ' description lookup.
                        Dim tcbh As String = $"{zcbh}-{ycbh}-{cycbh}"
                        Try
                            ' With no ASCII colon the split has one element and indexing throws,
                            ' which falls back to the full-width colon; only the text up to the
                            ' next colon is kept.
                            str各字符 = Split(line, ":")(1)
                        Catch ex As Exception
                            str各字符 = Split(line, "：")(1)
                        End Try
                        Dim stru临时 As struZKBH_TCBH_描述
                        stru临时.zkbh = strfile文件名
                        stru临时.tcbh = tcbh
                        stru临时.描述 = str各字符
                        PubList华宁各钻孔土层描述.Add(stru临时)
                    Next
                Next
            End If
        Catch ex As Exception
            '钻孔土层描述表不存在，或者打开失败。这里不进行处理。
        End Try
    End Sub
    ''' <summary>
    ''' Turns a code of one or two dash-separated parts into main, sub and sub-sub numbers; a
    ''' trailing letter is mapped to a number with Str2Enum, upper-cased, and moves to the next
    ''' level. Traces: "3" gives 3,0,0; "3-1" gives 3,1,0; "3a" gives 3, the enum value for A, 0;
    ''' "3-1b" gives 3,1 and the enum value for B.
    ''' </summary>
    Private Function sbreadHuaLin将华宁土层代号转换成理正格式(tcbh As String, ByRef zcbh As Integer, ByRef ycbh As Integer, ByRef cycbh As Integer) As Boolean
        Dim num As Integer = -1
        Dim str各字符 As List(Of String) = Split(tcbh, "-").ToList
        ' Three or more parts return False and leave the ByRef values untouched.
        If str各字符.Count >= 1 And str各字符.Count < 3 Then
            For i = 0 To str各字符.Count - 1
                If i = 0 Then
                    If IsNumeric(str各字符(i)) Then
                        zcbh = str各字符(i)
                    Else
                        Dim num临时 As Integer
                        Dim str临时 As String

                        sb提出字符串的字符和数字部分(str各字符(i), num临时, str临时)
                        zcbh = num临时
                        num = Str2Enum(str临时.ToUpper, "TorneRex.enum字母和数字对应枚举")
                    End If

                End If
                If i = 1 Then
                    ' A letter found on the first part fills the sub number here, and the second
                    ' part's text is then not read.
                    If num <> -1 Then
                        ycbh = num
                        num = -1
                    Else
                        If IsNumeric(str各字符(i)) Then
                            ycbh = str各字符(i)
                        Else
                            Dim num临时 As Integer
                            Dim str临时 As String

                            sb提出字符串的字符和数字部分(str各字符(i), num临时, str临时)
                            ycbh = num临时
                            num = Str2Enum(str临时.ToUpper, "TorneRex.enum字母和数字对应枚举")
                        End If

                    End If

                End If

            Next
            ' Levels that neither a part nor a letter filled become 0.
            If str各字符.Count = 1 Then
                If num <> -1 Then
                    ycbh = num
                Else
                    ycbh = 0
                End If
                cycbh = 0
            Else
                If str各字符.Count = 2 Then
                    If num <> -1 Then
                        cycbh = num

                    Else
                        cycbh = 0
                    End If

                End If

            End If

            Return True
        Else

            Return False
        End If
    End Function
    ''' <summary>
    ''' Reads borehole, layer code and bottom depth per line, looks up name, elevation and
    ''' description, and chains each layer's top depth to the bottom of the previous stored layer of
    ''' the same borehole.
    ''' </summary>
    Private Sub sbreadHualin读华宁钻孔土层(filePathStr As String, 是否写入数据表集 As Boolean)
        Try
            Dim strzkbh As String
            ' Empties the shared layer list from the last index down before reading.
            For i = PubList本工程地层数据集合.Count - 1 To 0 Step -1
                PubList本工程地层数据集合.TryTake(PubList本工程地层数据集合(i))
            Next
            Dim pubList各行 As List(Of String) = File.ReadAllLines(filePathStr).ToList
            If 是否写入数据表集 Then
                If PubdSet本工程数据库的表集.Tables("z_g_tuceng").Rows.Count > 0 Then
                    MsgBox("数据库中已有土层数据")
                    Exit Sub
                End If
            End If
            ' Holds the last layer actually added; skipped or failed rows do not change it.
            Dim stru前一层 As 地层数据结构
            For i = 0 To pubList各行.Count - 1
                Dim zcbh As Integer = -1
                Dim ycbh As Integer = -1
                Dim cycbh As Integer = -1
                Dim pubstr各字符 As List(Of String)
                Try
                    Dim struTuCeng As 地层数据结构
                    pubstr各字符 = Split(pubList各行(i), ",").ToList
                    If pubstr各字符(0) = "END" Then
                        Exit For
                    End If
                    If pubstr各字符(0) <> "" Then
                        strzkbh = pubstr各字符(0)
                    End If
                    ' A row with no layer code is skipped, but its borehole ID has already been
                    ' taken as the current one.
                    If pubstr各字符(1) = "" Then
                        GoTo 10
                    End If
                    ' A code with three or more parts stops the whole import; earlier layers stay.
                    If sbreadHuaLin将华宁土层代号转换成理正格式(pubstr各字符(1), zcbh, ycbh, cycbh) = False Then
                        MsgBox("第" & i + 1 & "行的土层编号不符合规则，导入土层数据失败")
                        Exit Sub
                    End If

                    struTuCeng.zkbh = strzkbh
                    struTuCeng.TCZCBH = zcbh
                    struTuCeng.TCYCBH = ycbh
                    struTuCeng.tccycbh = cycbh

                    Try
                        ' When no entry matches, the Catch keeps the row going and the name stays
                        ' unset.
                        struTuCeng.tcmc = PubList华宁土层编号名称对照表.Find(Function(p) p.tczcbh = struTuCeng.TCZCBH And p.tcycbh = struTuCeng.TCYCBH And p.tccycbh = struTuCeng.tccycbh).tcmc
                    Catch ex As Exception

                    End Try
                    ' The elevation, rounded to three decimals, comes from the borehole list; this
                    ' lookup has no Try of its own, so a failure here drops the row through the
                    ' row-level Catch.
                    struTuCeng.zkbg = Math.Round(Me.PubList本工程钻孔表集合.Find(Function(p) p.zkbh = struTuCeng.zkbh).zkbg, 3)
                    Try
                        struTuCeng.Descrip描述 = Me.PubList华宁各钻孔土层描述.Find(Function(p) p.zkbh = struTuCeng.zkbh And p.tcbh = $"{zcbh}-{ycbh}-{cycbh}").描述
                    Catch ex As Exception
                    End Try
                    ' A non-numeric bottom depth, such as an empty field, takes the borehole's
                    ' depth from the borehole list.
                    If IsNumeric(pubstr各字符(2)) Then
                        struTuCeng.层底深度 = pubstr各字符(2)
                    Else
                        struTuCeng.层底深度 = PubList本工程钻孔表集合.Find(Function(p) p.zkbh = strzkbh).华宁勘察文件钻孔深度
                    End If
                    ' The top depth is 0 for the first layer read or when the borehole changes,
                    ' compared case-insensitively; otherwise it is the previous bottom, so bottoms
                    ' of 2.5 and 6.0 in ZK1 give the second layer a top of 2.5.
                    If PubList本工程地层数据集合.Count = 0 Then
                        struTuCeng.层顶深度 = 0.0
                    Else
                        If stru前一层.zkbh.ToUpper = struTuCeng.zkbh.ToUpper Then
                            struTuCeng.层顶深度 = stru前一层.层底深度
                        Else
                            struTuCeng.层顶深度 = 0.0
                        End If
                    End If
                    PubList本工程地层数据集合.Add(struTuCeng)
                    stru前一层 = struTuCeng
                    ' The table keeps only the code parts and bottom depth; top depths are rebuilt
                    ' from row order.
                    If 是否写入数据表集 Then
                        Dim drRow As DataRow = PubdSet本工程数据库的表集.Tables("z_g_tuceng").NewRow
                        drRow("zkbh") = strzkbh
                        drRow("tczcbh") = zcbh
                        drRow("tcycbh") = ycbh
                        drRow("tccycbh") = cycbh
                        drRow("tccdsd") = struTuCeng.层底深度
                        PubdSet本工程数据库的表集.Tables("z_g_tuceng").Rows.Add(drRow)

                    End If
                Catch ex As Exception
                    ' Unlike the sample and penetration readers, a bad row is reported and reading
                    ' goes on with the next line.
                    MsgBox($"读取土层表{i + 1}行出错。{Err.Description}")
                End Try

10:
            Next
        Catch ex As Exception
            MsgBox($"读取华宁土层表出错。{Err.Description}")
        End Try

    End Sub

    ''' <summary>
    ''' Splits a leading number from the text after it. For "12a3" the first non-numeric prefix
    ''' "12a" sets num 12 and strOut "a3"; the next step's CInt("12a") throws, and the empty Catch
    ''' keeps those values.
    ''' </summary>
    Private Sub sb提出字符串的字符和数字部分(str As String, ByRef num As Integer, ByRef strOut As String)
        Try
            ' An empty string gives -1 and leaves strOut unchanged.
            If str.Length < 1 Then
                num = -1
                Exit Sub
            End If
            Dim sumstr As String
            For i = 0 To str.Length - 1
                sumstr = Left(str, i + 1)
                ' A first character that is not numeric gives -1 and returns the whole string, so
                ' "a1" gives -1 and "a1".
                If Not IsNumeric(sumstr) Then
                    If sumstr.Length > 1 Then
                        sumstr = Left(sumstr, sumstr.Length - 1)
                        num = CInt(sumstr)
                        strOut = Right(str, str.Length - sumstr.Length)
                    Else
                        num = -1
                        strOut = str
                        Exit Sub
                    End If
                End If
            Next
            ' Reached only for all-numeric input such as "12", which gives 12 and leaves strOut
            ' unchanged; with letters present this CInt throws and the Catch keeps the earlier
            ' result.
            num = CInt(str)

        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Writes the penetration and sample files, then sorts the probe list before the probe writer
    ''' runs.
    ''' </summary>
    Public Sub 将数据写入华宁文件夹()
        将所有标贯数据写入华宁文件()
        将所有取样数据写入华宁文件()
        PubList本工程动探原始数据集合.Sort(AddressOf FuncSort动探集合按钻孔编号和动探深度排序函数)
        将所有动探写入华宁动探文件()
    End Sub

    ''' <summary>
    ''' Sorting first puts each borehole's rows together, which the ID blanking below relies on.
    ''' </summary>
    Private Sub 将所有取样数据写入华宁文件()
        Me.PubList本工程取样集合.Sort(AddressOf FuncSort取样集合按钻孔编号和取样深度排序函数)
        Dim pubstr各行 As New List(Of String)
        With Me.PubList本工程取样集合
            For i = 0 To .Count - 1
                Dim str各行 As String
                Dim str取样类型 As String
                If .Item(i).取样类型 = 取样类型.原状土样 Then
                    str取样类型 = ""
                Else
                    If .Item(i).取样类型 = 取样类型.扰动土样 Then
                        str取样类型 = "1"
                    Else
                        If .Item(i).取样类型 = 取样类型.岩样 Then
                            str取样类型 = "2"
                        End If
                    End If
                End If
                ' The borehole ID is written only on the first row of each borehole, the
                ' continuation form the reader expects; the fifth field is ignored by the reader,
                ' which reads four.
                If i = 0 Then
                    str各行 = $"{.Item(i).zkbh},{.Item(i).qysd},{str取样类型},{.Item(i).QYCD取样长度},{.Item(i).取样编号}"
                Else
                    If .Item(i).zkbh <> .Item(i - 1).zkbh Then
                        str各行 = $"{.Item(i).zkbh},{.Item(i).qysd},{str取样类型},{.Item(i).QYCD取样长度},{.Item(i).取样编号}"
                    Else
                        str各行 = $",{.Item(i).qysd},{str取样类型},{.Item(i).QYCD取样长度},{.Item(i).取样编号}"
                    End If
                End If
                pubstr各行.Add(str各行)
                ' The END line follows the last item, so an empty list gives an empty file with no
                ' END line.
                If i = .Count - 1 Then
                    str各行 = "END,END,END,END"
                    pubstr各行.Add(str各行)
                End If
            Next
        End With

        If File.Exists($"{Me.PubSaveFolder华宁工程文件夹}\TY.{Me.Pub华宁文件名后缀}") Then
            File.Delete($"{Me.PubSaveFolder华宁工程文件夹}\TY.{Me.Pub华宁文件名后缀}")
        End If
        File.WriteAllLines($"{Me.PubSaveFolder华宁工程文件夹}\TY.{Me.Pub华宁文件名后缀}", pubstr各行.ToArray)
    End Sub
    ''' <summary>
    ''' Writes the depth as read, not the derived top, so reading the file back subtracts 0.3 once
    ''' again and gives the same top depth.
    ''' </summary>
    Private Sub 将所有标贯数据写入华宁文件()

        Me.PubList本工程标贯原始数据集合.Sort(AddressOf FuncSort标贯集合按钻孔编号和标贯深度排序函数)
        Dim pubstr各行 As New List(Of String)
        With Me.PubList本工程标贯原始数据集合
            For i = 0 To .Count - 1
                Dim str各行 As String
                If i = 0 Then
                    str各行 = $"{.Item(i).zkbh},{.Item(i).dsd},{.Item(i).bggc},{.Item(i).bgjs}"
                Else
                    If .Item(i).zkbh <> .Item(i - 1).zkbh Then
                        str各行 = $"{.Item(i).zkbh},{.Item(i).dsd},{.Item(i).bggc},{.Item(i).bgjs}"
                    Else
                        str各行 = $",{.Item(i).dsd},{.Item(i).bggc},{.Item(i).bgjs}"
                    End If
                End If
                pubstr各行.Add(str各行)
                ' The four-field END line passes the reader's field-count check.
                If i = .Count - 1 Then
                    str各行 = "END,END,END,END"
                    pubstr各行.Add(str各行)
                End If
            Next
        End With

        If File.Exists($"{Me.PubSaveFolder华宁工程文件夹}\BG.{Me.Pub华宁文件名后缀}") Then
            File.Delete($"{Me.PubSaveFolder华宁工程文件夹}\BG.{Me.Pub华宁文件名后缀}")
        End If
        File.WriteAllLines($"{Me.PubSaveFolder华宁工程文件夹}\BG.{Me.Pub华宁文件名后缀}", pubstr各行.ToArray)
    End Sub


End Class
