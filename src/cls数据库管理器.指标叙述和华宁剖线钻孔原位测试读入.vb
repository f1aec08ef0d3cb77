' Reads comma-separated text files exported by the 华宁 survey software (sections, boreholes with
' water levels, double-bridge cone soundings, dynamic penetration) into this class's in-memory
' lists, optionally adding rows to tables of the shared DataSet. It also builds each stratum's
' narrative text from the in-situ test statistics lists. Most readers stop at a line whose first
' field is "END" and report any failure through a message box rather than throwing. The section
' reader looks boreholes up in the borehole list, so the borehole file must be loaded first. The
' narrative builder needs the statistics lists filled beforehand.
Imports System.Data.OleDb
Imports System.IO
Imports JalraNor.勘察方案说明
Imports JalraNor.基本数据
Imports JalraNor.原位测试数据

Partial Public Class cls数据库管理器

    ''' <summary>
    ''' For each stratum, builds one narrative from up to six statistics lists, all matched on 数据类型
    ''' equal to the stratum's TCBH. Standard penetration text replaces whatever was there. Its
    ''' corrected sentence and each dynamic penetration corrected sentence join the text with no
    ''' separator. Heavy and super-heavy raw blocks go on a new line when text already exists.
    ''' </summary>
    Private Sub 生成各层土的原位测试指标特征叙述()
        With Me
            ' The text is written into elements of this array, and the array is turned back into
            ' the list at the end so the collection holds the updated entries.
            Dim 地层数组 As 基本数据.地层数据结构() = .Publist本工程以地层编号进行分组的地层数据集合.ToArray
            For 层序号 As Integer = 0 To .Publist本工程以地层编号进行分组的地层数据集合.Count - 1
                ' Exists followed by Find runs the same predicate twice. Only the first statistics
                ' entry with this layer number is used.
                If .PubLst标贯统计结果.Exists(Function(p) p.数据类型 = 地层数组(层序号).TCBH) Then

                    With .PubLst标贯统计结果.Find(Function(p) p.数据类型 = 地层数组(层序号).TCBH)
                        Dim strMi As String
                        ' A single value is shown when min equals max, otherwise a range: min 5
                        ' and max 12 gives "5-12", while min and max both 8 gives "8".
                        If .统计参数.最小值 = .统计参数.最大值 Then
                            strMi = CStr(.统计参数.最小值)
                        Else
                            strMi = $"{ .统计参数.最小值}-{ .统计参数.最大值}"
                        End If
                        ' This assignment replaces any earlier narrative, so this block has to
                        ' come first. A layer with no standard penetration result keeps whatever
                        ' text it already had until a later block changes it.
                        Dim strTemp As String = String.Format("本层共进行标准贯入{0}次，实测击数N为{1}击，实测平均值为{2}击，标准值{3}击。", .统计参数.统计频数, strMi, .统计参数.平均值, .统计参数.标准值)

                        地层数组(层序号).地层原位测试指标特征叙述 = strTemp
                    End With
                End If

                ' The corrected-count sentence follows the raw sentence directly, with no line
                ' break.
                If .PubLst标贯修正击数统计结果.Exists(Function(p) p.数据类型 = 地层数组(层序号).TCBH) Then

                    With .PubLst标贯修正击数统计结果.Find(Function(p) p.数据类型 = 地层数组(层序号).TCBH)
                        Dim strMi As String
                        If .统计参数.最小值 = .统计参数.最大值 Then
                            strMi = CStr(.统计参数.最小值)
                        Else
                            strMi = $"{ .统计参数.最小值}-{ .统计参数.最大值}"
                        End If
                        Dim strTemp As String = String.Format("修正击数N为{0}击，修正平均值为{1}击，修正标准值{2}击。", strMi, .统计参数.平均值, .统计参数.标准值)
                        地层数组(层序号).地层原位测试指标特征叙述 &= strTemp
                    End With
                End If

                If .PubLstN635动探原始击数统计结果.Exists(Function(p) p.数据类型 = 地层数组(层序号).TCBH) Then

                    With .PubLstN635动探原始击数统计结果.Find(Function(p) p.数据类型 = 地层数组(层序号).TCBH)
                        Dim strMi As String
                        If .统计参数.最小值 = .统计参数.最大值 Then
                            strMi = CStr(.统计参数.最小值)
                        Else
                            strMi = $"{ .统计参数.最小值}-{ .统计参数.最大值}"
                        End If
                        Dim strTemp As String = String.Format("本层共进行重型动力触探{0}次，实测击数N为{1}击，实测平均值为{2}击，标准值{3}击。", .统计参数.统计频数, strMi, .统计参数.平均值, .统计参数.标准值)

                        ' A new line starts only when earlier blocks already produced text, so a
                        ' layer tested only by heavy penetration has no leading blank line.
                        If 地层数组(层序号).地层原位测试指标特征叙述 = "" Then
                            地层数组(层序号).地层原位测试指标特征叙述 = strTemp
                        Else
                            地层数组(层序号).地层原位测试指标特征叙述 &= vbCrLf & strTemp
                        End If

                    End With

                End If


                ' The corrected heavy penetration sentence joins the raw one on the same line.
                If .PubLstN635动探统计结果.Exists(Function(p) p.数据类型 = 地层数组(层序号).TCBH) Then

                    With .PubLstN635动探统计结果.Find(Function(p) p.数据类型 = 地层数组(层序号).TCBH)
                        Dim strMi As String
                        If .统计参数.最小值 = .统计参数.最大值 Then
                            strMi = CStr(.统计参数.最小值)
                        Else
                            strMi = $"{ .统计参数.最小值}-{ .统计参数.最大值}"
                        End If
                        Dim strTemp As String = String.Format("修正击数N为{0}击，修正平均值为{1}击，修正标准值{2}击。", strMi, .统计参数.平均值, .统计参数.标准值)
                        地层数组(层序号).地层原位测试指标特征叙述 &= strTemp
                    End With

                End If


                ' Same pattern as the heavy penetration block: the raw super-heavy sentence starts
                ' a new line when text already exists.
                If .PubLstN120动探原始击数统计结果.Exists(Function(p) p.数据类型 = 地层数组(层序号).TCBH) Then

                    With .PubLstN120动探原始击数统计结果.Find(Function(p) p.数据类型 = 地层数组(层序号).TCBH)
                        Dim strMi As String
                        If .统计参数.最小值 = .统计参数.最大值 Then
                            strMi = CStr(.统计参数.最小值)
                        Else
                            strMi = $"{ .统计参数.最小值}-{ .统计参数.最大值}"
                        End If
                        Dim strTemp As String = String.Format("本层共进行超重型动力触探{0}次，实测击数N为{1}击，实测平均值为{2}击，标准值{3}击。", .统计参数.统计频数, strMi, .统计参数.平均值, .统计参数.标准值)

                        If 地层数组(层序号).地层原位测试指标特征叙述 = "" Then
                            地层数组(层序号).地层原位测试指标特征叙述 = strTemp
                        Else
                            地层数组(层序号).地层原位测试指标特征叙述 &= vbCrLf & strTemp
                        End If

                    End With

                End If

                ' The corrected super-heavy sentence is appended to the same line as its raw
                ' sentence.
                If .PubLstN120动探统计结果.Exists(Function(p) p.数据类型 = 地层数组(层序号).TCBH) Then

                    With .PubLstN120动探统计结果.Find(Function(p) p.数据类型 = 地层数组(层序号).TCBH)
                        Dim strMi As String
                        If .统计参数.最小值 = .统计参数.最大值 Then
                            strMi = CStr(.统计参数.最小值)
                        Else
                            strMi = $"{ .统计参数.最小值}-{ .统计参数.最大值}"
                        End If
                        Dim strTemp As String = String.Format("修正击数N为{0}击，修正平均值为{1}击，修正标准值{2}击。", strMi, .统计参数.平均值, .统计参数.标准值)
                        地层数组(层序号).地层原位测试指标特征叙述 &= strTemp
                    End With

                End If

            Next

            ' Replaces the collection with a new list built from the edited array.
            .Publist本工程以地层编号进行分组的地层数据集合 = 地层数组.ToList
        End With

    End Sub

    Private Sub 生成各层土的土工实验指标特征叙述()
    End Sub

    ''' <summary>
    ''' The file holds a header block of "section id,borehole count" lines ended by END, then
    ''' borehole lines consumed in order. Example: "1-1,2", "2-2,3", "END", then five borehole
    ''' lines. 已读取行数 becomes 3, so section 1-1 takes indexes 3–4 and 2-2 takes indexes 5–7.
    ''' </summary>
    Private Sub sbReadHuaning读取华宁剖线表(filePathStr As String, 是否写入数据表集 As Boolean)
        With Me
            Try

                Dim 已读取行数 As Integer
                Dim 已读钻孔行数 As Integer
                ' Clearing first means each call replaces the section list instead of adding to
                ' it.
                .PubList本工程剖面号集合.Clear()

                '读文件全部行
                Dim 文件全部行 As List(Of String) = File.ReadAllLines(filePathStr).ToList
                Dim lst本文件剖线集合 As New List(Of StruPx)
                For i = 0 To 文件全部行.Count - 1
                    Dim lst一行剖线数据 As List(Of String) = Split(文件全部行(i), ",").ToList
                    ' ToUpper makes the terminator case-insensitive here, unlike in the other
                    ' readers. 已读取行数 marks where borehole lines begin.
                    If lst一行剖线数据(0).ToUpper = "END" Then
                        已读取行数 = i + 1
                        Exit For
                    Else
                        Try
                            Dim px1 As StruPx
                            '如果是剖线第一行则赋值
                            px1.pxbh = lst一行剖线数据(0)
                            ' A non-numeric count throws. The message gives the 1-based line
                            ' number, and the method returns before any section is built.
                            px1.zks = CType(lst一行剖线数据(1), Integer)
                            lst本文件剖线集合.Add(px1)
                        Catch ex As Exception
                            MsgBox("读取第" & i + 1 & "行剖线数据出错" & Err.Description)
                            Exit Sub
                        End Try

                    End If
                Next
                Dim str剖线编号 As String
                Dim strpxkh As String = String.Empty
                Dim 已写入剖线数 As Integer = 0

                ' 已读钻孔行数 accumulates each section's count, so each section reads the lines right
                ' after those used by the previous section.
                For i1 = 0 To lst本文件剖线集合.Count - 1
                    str剖线编号 = lst本文件剖线集合(i1).pxbh

                    strpxkh = ""
                    Dim lst本剖面钻孔 As New List(Of 基本数据.钻孔编号高程数据结构)

                    For i3 = 0 To lst本文件剖线集合(i1).zks - 1
                        ' Boreholes are matched on the first field of the line. When no borehole
                        ' in the list has that id, Find yields the type's default value, which is
                        ' still added to the section.
                        Dim tmp钻孔 As 基本数据.钻孔编号高程数据结构 = .PubList本工程钻孔表集合.Find(Function(p) p.zkbh = Split(文件全部行(已读取行数 + 已读钻孔行数 + i3), ",")(0))
                        ' Builds the comma-joined id list for the pxkh column, with a trailing
                        ' comma removed before writing.
                        strpxkh &= Split(文件全部行(已读取行数 + 已读钻孔行数 + i3), ",")(0) & ","
                        lst本剖面钻孔.Add(tmp钻孔)
                    Next

                    已读钻孔行数 += lst本文件剖线集合(i1).zks
                    Dim tmpPx As New 勘察方案说明.cls地质剖面
                    With tmpPx
                        .剖面名称 = str剖线编号

                        .相关钻孔集合 = lst本剖面钻孔
                    End With

                    Me.PubList本工程剖面号集合.Add(tmpPx)
                    ' Sections are added to the in-memory list even when table writing is off or
                    ' later aborted.
                    If 是否写入数据表集 Then
                        ' The table may hold only rows this call has added, so writing starts only
                        ' on an empty p_pouxian table. Otherwise the method exits after the
                        ' message, keeping sections already built.
                        If Me.PubdSet本工程数据库的表集.Tables("p_pouxian").Rows.Count > 已写入剖线数 Then
                            MsgBox("剖线表中已经存在数据。")
                            Exit Sub
                        End If
                        Dim drNew As DataRow = Me.PubdSet本工程数据库的表集.Tables("p_pouxian").NewRow
                        drNew("pxbh") = str剖线编号

                        ' Drops the trailing comma, for example "56#,58#," becomes "56#,58#".
                        strpxkh = Left(strpxkh, strpxkh.Length - 1)
                        drNew("pxkh") = strpxkh '56#,58#
                        .PubdSet本工程数据库的表集.Tables("p_pouxian").Rows.Add(drNew)
                        已写入剖线数 += 1
                    End If

                Next

            Catch ex As Exception
                ' Any other failure, such as a missing file or a short borehole line, ends here
                ' with the error text.
                MsgBox(String.Format("读取华宁剖线表出错。{0}", Err.Description))
            End Try


        End With
    End Sub

    ''' <summary>
    ''' Column layout per line: 0 id, 1 elevation, 2 depth, 3 first-seen water depth, 4 stable water
    ''' depth, 5 drilling start date, 6 water observation date, 7 x, 8 y. Both the borehole and
    ''' water lists are cleared, so a call replaces their contents.
    ''' </summary>
    Private Sub sbReadHualin读华宁钻孔和水位表(filePathStr As String, 是否写入数据表集 As Boolean)
        With Me
            Try
                .PubList本工程钻孔表集合.Clear()
                .PubList本工程水位数据结构集合.Clear()
                '读文件全部行
                Dim lines As List(Of String) = File.ReadAllLines(filePathStr).ToList
                Dim 已写入钻孔数 As Integer = 0

                For i = 0 To lines.Count - 1
                    Dim lstData As List(Of String) = Split(lines(i), ",").ToList

                    ' The comparison is case-sensitive, unlike the section reader.
                    If lstData(0) = "END" Then
                        Exit For
                    Else
                        Dim zkbh As String
                        Dim zkbg As Double = 0
                        Dim zkx As Double = 0
                        Dim zky As Double = 0
                        Dim zknd As Double = 0
                        Dim kssj As String
                        Dim swrq As String
                        Try
                            zkbh = lstData(0)

                            ' Each optional numeric field gets its own Try, so a missing column or
                            ' a non-numeric value leaves that field at 0 without stopping the
                            ' line.
                            Try
                                zkbg = lstData(1)
                            Catch ex As Exception
                                '不强制要求有钻孔标高数据
                            End Try
                            Try
                                zkx = lstData(7)
                            Catch ex As Exception
                            End Try
                            Try
                                zky = lstData(8)
                            Catch ex As Exception
                            End Try

                            Try
                                zknd = lstData(2)
                            Catch ex As Exception
                                '不强制要求有钻孔深度数据
                            End Try

                            ' The date columns are required. A line with fewer than seven fields
                            ' shows the row message and ends the whole read.
                            kssj = lstData(5)
                            swrq = lstData(6)
                        Catch exM As Exception
                            MsgBox("读取华宁钻孔表第" & i + 1 & "行数据出错" & Err.Description)
                            Exit Sub
                        End Try
                        Dim swsd As Double = 0
                        ' A non-numeric first-seen water depth leaves swsd at 0 and produces no
                        ' first-seen water record.
                        If IsNumeric(lstData(3)) Then

                            swsd = CType(lstData(3), Double)
                        End If

                        Dim 稳定水位 As Double
                        If IsNumeric(lstData(4)) Then
                            稳定水位 = CDbl(lstData(4))
                        End If

                        Dim zktmp钻孔表 As 基本数据.钻孔编号高程数据结构
                        With zktmp钻孔表
                            .zkbh = zkbh
                            .zkbg = zkbg
                            .zkx = zkx
                            .zky = zky
                            ' The same depth fills both depth fields.
                            .华宁勘察文件钻孔深度 = zknd
                            .勘探深度 = zknd
                            .钻探开始日期 = kssj
                        End With
                        .PubList本工程钻孔表集合.Add(zktmp钻孔表)

                        ' Each numeric water column yields its own record, so one borehole line
                        ' gives zero, one or two water records. Both share the observation date
                        ' from column 6.
                        If IsNumeric(lstData(3)) Then
                            Dim zktmp水位表 As 基本数据.水位数据结构
                            zktmp水位表.钻孔号 = zkbh
                            zktmp水位表.水位深度 = swsd
                            zktmp水位表.水位类型 = 水位类型.初见水位
                            zktmp水位表.水位观测日期 = swrq
                            .PubList本工程水位数据结构集合.Add(zktmp水位表)
                        End If
                        If IsNumeric(lstData(4)) Then
                            Dim zktmp水位表 As 基本数据.水位数据结构
                            zktmp水位表.钻孔号 = zkbh
                            zktmp水位表.水位深度 = 稳定水位
                            zktmp水位表.水位类型 = 水位类型.稳定水位
                            zktmp水位表.水位观测日期 = swrq
                            .PubList本工程水位数据结构集合.Add(zktmp水位表)
                        End If

                        If 是否写入数据表集 Then
                            ' Same empty-table rule as the section reader: writing stops once
                            ' z_zuankong holds rows this call did not add.
                            If Me.PubdSet本工程数据库的表集.Tables("z_zuankong").Rows.Count > 已写入钻孔数 Then
                                MsgBox("钻孔表中存在已有钻孔数据。")
                                Exit Sub
                            End If
                            Dim dr钻孔表 As DataRow = Me.PubdSet本工程数据库的表集.Tables("z_zuankong").NewRow
                            ' A water row is written for every borehole, even without a reading,
                            ' in which case swsd is 0. Only the first-seen depth goes to the
                            ' table, not the stable level.
                            Dim dr水位表 As DataRow = Me.PubdSet本工程数据库的表集.Tables("z_g_shuiwei").NewRow
                            dr钻孔表("zkbh") = zkbh
                            dr钻孔表("zkbg") = zkbg
                            dr钻孔表("zkx") = zkx
                            dr钻孔表("zky") = zky

                            dr水位表("zkbh") = zkbh
                            dr水位表("swsd") = swsd
                            Me.PubdSet本工程数据库的表集.Tables("z_zuankong").Rows.Add(dr钻孔表)
                            Me.PubdSet本工程数据库的表集.Tables("z_g_shuiwei").Rows.Add(dr水位表)
                            已写入钻孔数 += 1
                        End If
                    End If

                Next

            Catch ex As Exception
                MsgBox("sbReadHualin读华宁钻孔和水位表出错" & Err.Description)
            End Try
        End With
    End Sub

    ''' <summary>
    ''' 打开华宁软件保存的静探txt
    ''' </summary>
    Private Sub sbreadhualin读取华宁双桥静探(filePathStr As String, zkbh As String, 是否写入数据表集 As Boolean, Optional StartDSD As Double = 0.1)
        With Me
            Try
                '读文件全部行
                Dim lines As List(Of String) = File.ReadAllLines(filePathStr).ToList
                ' Lines alternate between tip resistance and sleeve friction, and each pair is one
                ' depth point. Depth starts at StartDSD and grows by 0.1 per pair. With the
                ' default, six lines give points at 0.1, 0.2 and 0.3, and an odd last line is
                ' ignored by the integer division.
                Dim dsdjt As Double = StartDSD

                For i As Integer = 0 To (lines.Count \ 2) - 1
                    Dim ztzl As Double
                    Dim cmz As Double
                    Try
                        ' The string is compared to 0 by numeric conversion, so non-numeric text
                        ' throws into the Catch below. A negative value ends the whole read.
                        If lines(i * 2) >= 0 Then
                            ztzl = lines(i * 2)
                        Else
                            MsgBox(filePathStr & "双桥静探文件第" & i * 2 & "数据格式错误" & Err.Description)
                            Exit Sub
                        End If
                        If lines(i * 2 + 1) >= 0 Then
                            cmz = lines(i * 2 + 1)
                        Else
                            MsgBox(filePathStr & "双桥静探文件第" & i * 2 + 1 & "数据格式错误" & Err.Description)
                            Exit Sub
                        End If
                    Catch exG As Exception
                        MsgBox(zkbh & "双桥静探文件第" & i * 2 & "数据格式错误" & Err.Description)
                        Exit Sub
                    End Try
                    ' Without table writing, the parsed values are discarded. This reader keeps no
                    ' in-memory list and has no check for existing rows.
                    If 是否写入数据表集 Then
                        Dim drJt As DataRow = Me.PubdSet本工程数据库的表集.Tables("z_y_jingtan").NewRow
                        drJt("zkbh") = zkbh
                        drJt("jtdsd") = dsdjt
                        drJt("jtztzl") = ztzl
                        drJt("jtcmz") = cmz
                        drJt("jtlx") = 2
                        Me.PubdSet本工程数据库的表集.Tables("z_y_jingtan").Rows.Add(drJt)
                        Try
                            ' Update runs after every row, so rows written before a failure are
                            ' already stored in the database when the method exits.
                            Me.PubDA数据库适配器_jingtan.Update(Me.PubdSet本工程数据库的表集, "z_y_jingtan")
                        Catch ex As Exception
                            MsgBox(zkbh & "静探文件第" & i + 1 & "行写入数据库出错" & Err.Description)
                            Exit Sub
                        End Try
                    End If

                    ' Depth grows by repeated addition of 0.1, so values can carry small
                    ' floating-point drift.
                    dsdjt += 0.1
                Next

            Catch ex As Exception
                '空文件不报错（没有数据行）；文件不能读入或写入表出错时显示消息
                MsgBox($"读取华宁双桥静探文件出错。{Err.Description}")
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Each line is "hammer height, blow count". The borehole id comes from the file name and the
    ''' depth from the line index. Parsed rows go to the in-memory dynamic penetration list and,
    ''' optionally, to z_y_dongtan.
    ''' </summary>
    Private Sub sbreadHualin读华宁动探(filePathStr As String, 动探类型 As 原位测试数据.动探类型, 是否写入数据表集 As Boolean)
        With Me

            Try
                '读文件全部行
                Dim lines As List(Of String) = File.ReadAllLines(filePathStr).ToList
                Dim 已写入动探行数 As Integer = 0
                For i = 0 To lines.Count - 1
                    '声明读取的每行多个触探指标的集合
                    Dim lstData As List(Of String) = Split(lines(i), ",").ToList
                    If lstData(0) = "END" Then
                        Exit For
                    End If

                    Dim zkbh As String
                    Dim dtgc As Double
                    Dim dsd As Double
                    If 动探类型 = JalraNor.原位测试数据.动探类型.重型动力触探 Then
                        ' Takes the last path segment, keeps the text before its first dot and
                        ' removes the first 3 characters (heavy) or 4 (super-heavy). For example,
                        ' "ABCD12.txt" becomes "D12" for heavy and "12" for super-heavy. Any other
                        ' type returns on the first line without reading.
                        zkbh = Split(Split(filePathStr, "\")(UBound(Split(filePathStr, "\"))), ".")(0).Remove(0, 3)
                    ElseIf 动探类型 = JalraNor.原位测试数据.动探类型.超重型动力触探 Then
                        zkbh = Split(Split(filePathStr, "\")(UBound(Split(filePathStr, "\"))), ".")(0).Remove(0, 4)
                    Else
                        Exit Sub
                    End If

                    Dim dtjs As Double
                    Try
                        If Trim(lstData(0)) >= 0 Then
                            ' Depth is 0.1 m per line from the first line: index 0 gives 0.1,
                            ' index 4 gives 0.5.
                            dsd = (i + 1) * 0.1
                            dtgc = Trim(lstData(0))
                            dtjs = Trim(lstData(1))
                        Else
                            ' A negative first field is no reading: the line is skipped, and the
                            ' depths of the lines after it still follow their row index.
                            Continue For
                        End If
                    Catch ex As Exception
                        MsgBox(String.Format("数据库第{0}行数据格式错误。{1}", i + 1, Err.Description))
                        Exit Sub
                    End Try

                    Dim 本行动探数据 As 原位测试数据.动探数据结构
                    With 本行动探数据
                        .zkbh = zkbh
                        .dsd = dsd
                        .dtgc = dtgc
                        .dtjs = dtjs
                        .动探类型 = 动探类型
                    End With
                    ' The row joins the in-memory list before the table guard, so it stays there
                    ' even if writing is refused.
                    .PubList本工程动探原始数据集合.Add(本行动探数据)
                    If 是否写入数据表集 Then
                        ' Same empty-table rule: any z_y_dongtan row not added by this call stops
                        ' the read.
                        If Me.PubdSet本工程数据库的表集.Tables("z_y_dongtan").Rows.Count > 已写入动探行数 Then
                            MsgBox("数据库中已有动探数据")
                            Exit Sub
                        End If
                        Dim drDT As DataRow = Me.PubdSet本工程数据库的表集.Tables("z_y_dongtan").NewRow
                        drDT("zkbh") = zkbh
                        drDT("dtdsd") = dsd
                        drDT("dtgc") = dtgc
                        drDT("dtjs") = dtjs
                        ' The type is stored through its enum value.
                        drDT("dtlx") = 动探类型

                        Me.PubdSet本工程数据库的表集.Tables("z_y_dongtan").Rows.Add(drDT)
                        已写入动探行数 += 1
                    End If
                Next

            Catch ex As Exception
                MsgBox(String.Format("读取华宁动探表出错。{0}", Err.Description))
            End Try

        End With
    End Sub


End Class
