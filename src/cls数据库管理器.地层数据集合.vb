' Turns the rows of the z_g_tuceng table into a shared bag of stratum records, then fills in each
' layer's top depth from the layer above it in the same borehole. The conversion sub handles rows
' in parallel. It reads each column separately, so a bad column leaves only that field at its
' default. Borehole elevation comes from the borehole list, which must already be loaded. The two
' helpers check that a group of records agrees on geologic age or origin, and append a warning to
' lbl警告信息 when it does not.
Imports System.Collections.Concurrent
Imports JalraNor.地质函数库
Imports JalraNor.基本数据
Imports JalraNor.数据处理和排序函数.数据处理函数
Imports JalraNor.数据处理和排序函数.排序函数
Imports JalraNor.室内试验

Partial Public Class cls数据库管理器


#Region "数据表"
#End Region

    ''' <summary>
    ''' Returns the geologic age shared by every record in L, or DZSD.未定义 when the records hold more
    ''' than one distinct age. L must hold at least one record, since L(0) is read in both branches.
    ''' </summary>
    Private Function returnDZSDfromIE(L As List(Of 地层数据结构)) As DZSD
        Dim d As DZSD
        ' Grouping by age yields one entry per distinct value, so h.Count is the number of
        ' different ages. For ages {Q4, Q4, Q3} it is 2, and the Else branch runs.
        Dim e As IEnumerable = From i In L Group By i.地质时代 Into gg = Group Select New With {地质时代}
        Dim h As New List(Of DZSD)
        For Each m In e
            h.Add(m.地质时代)
        Next
        If h.Count = 1 Then
            d = L(0).地质时代
        Else
            ' The new warning goes after the existing text on a new line, so warnings for several
            ' layers accumulate. It names the layer by the three layer numbers of the first
            ' record.
            lbl警告信息 = String.Format("{0} {1}数据库中{2}-{3}-{4}层地质时代不统一，请在本软件中对土层进行定义，并在定义完毕之后刷新一次软件。", lbl警告信息, vbCrLf, L(0).TCZCBH, L(0).TCYCBH, L(0).tccycbh)
            d = DZSD.未定义
        End If
        Return d
    End Function

    ''' <summary>
    ''' Applies the same check as returnDZSDfromIE to geologic origin, returning DZCY.未定义 with an
    ''' origin warning when the records disagree.
    ''' </summary>
    Private Function returnDZCYfromIE(L As List(Of 地层数据结构)) As DZCY
        Dim d As DZCY
        Dim e As IEnumerable = From i In L Group By i.地质成因 Into gg = Group Select New With {地质成因}
        Dim h As New List(Of DZCY)
        For Each m In e
            h.Add(m.地质成因)
        Next
        If h.Count = 1 Then
            d = L(0).地质成因
        Else
            lbl警告信息 = String.Format("{0} {1}数据库中{2}-{3}-{4}层地质成因不统一，请在本软件中对土层进行定义，并在定义完毕之后刷新一次软件。", lbl警告信息, vbCrLf, L(0).TCZCBH, L(0).TCYCBH, L(0).tccycbh)
            d = DZCY.未定义
        End If
        Return d
    End Function

    Private Sub DataSet转换数据到地层数据集合并计算土层厚度层底标高等()
        Dim b As DataTable = PubdSet本工程数据库的表集.Tables("z_g_tuceng")
        ' The shared collection is replaced first, so records from an earlier load are dropped
        ' before the new rows are added.
        PubList本工程地层数据集合 = New ConcurrentBag(Of 地层数据结构)
        Dim e As New ConcurrentBag(Of DataRow)(b.AsEnumerable)
        ' Rows are handled concurrently and added to the bag in no fixed order. The sort after the
        ' loop restores borehole and depth order.
        Parallel.ForEach(e, Sub(ss As DataRow)
                                Dim xe As 地层数据结构
                                Try
                                    xe.zkbh = CStr(ss("zkbh"))
                                Catch ex As Exception
                                End Try
                                Dim t As Double
                                Try
                                    ' Elevation is taken from the record in PubList本工程钻孔表集合 whose
                                    ' zkbh matches, rounded to three decimals. If the lookup
                                    ' fails, a message box reports it and the row is still added.
                                    t = PubList本工程钻孔表集合.Find(Function(z) z.zkbh = xe.zkbh).zkbg
                                    xe.zkbg = Math.Round(t, 3)
                                Catch ex As Exception
                                    MsgBox("读取钻孔标高出错" & Err.Description)
                                End Try
                                Try
                                    If Not IsDBNull(ss("tczcbh")) Then xe.TCZCBH = CShort(ss("tczcbh"))
                                Catch ex As Exception
                                End Try
                                Try
                                    If Not IsDBNull(ss("tcycbh")) Then xe.TCYCBH = CShort(ss("tcycbh"))
                                Catch ex As Exception
                                End Try
                                Try
                                    If Not IsDBNull(ss("tccycbh")) Then xe.tccycbh = CShort(ss("tccycbh"))
                                Catch ex As Exception
                                End Try
                                Try
                                    If Not IsDBNull(ss("tcmc")) Then xe.tcmc = CStr(ss("tcmc"))
                                Catch ex As Exception
                                End Try
                                ' Classification rests only on the name's last character. A name
                                ' ending in 岩, such as 中风化砂岩, marks a rock layer sampled as rock.
                                ' Every other name, including an empty one, counts as soil with
                                ' undisturbed samples.
                                If xe.tcmc Like "*岩" Then
                                    xe.岩土类型 = RockOrSoil.Rock
                                    xe.取样类型 = 取样类型.岩样
                                Else
                                    xe.岩土类型 = RockOrSoil.Soil
                                    xe.取样类型 = 取样类型.原状土样
                                End If
                                Try
                                    If Not IsDBNull(ss("tccdsd")) Then
                                        xe.层底深度 = Math.Round(ss("tccdsd"), 2)
                                    End If
                                Catch ex As Exception
                                End Try
                                Try
                                    If Not IsDBNull(ss("tclm")) Then xe.tclm = CStr(ss("tclm"))
                                Catch ex As Exception
                                End Try
                                Try
                                    ' Str2Enum receives the enum's qualified name as text. If the
                                    ' column is null or the conversion fails, the field keeps its
                                    ' default.
                                    xe.地质时代 = Str2Enum(CStr(ss("tcdzsd")), "基本数据.DZSD")
                                Catch ex As Exception
                                End Try
                                Try
                                    xe.地质成因 = Str2Enum(CStr(ss("tcdzcy")), "基本数据.DZCY")
                                Catch ex As Exception
                                End Try
                                Try
                                    xe.土层颜色 = CStr(ss("tcys"))
                                Catch ex As Exception
                                End Try
                                Try
                                    xe.风化程度 = Str2Enum(CStr(ss("tcfhcd")), "基本数据.CHNFHCD")
                                Catch ex As Exception
                                End Try
                                Try
                                    xe.tcmsd = Str2Enum(CStr(ss("tcmsd")), "基本数据.MISIDU")
                                Catch ex As Exception
                                End Try
                                Try
                                    xe.tcksx = Str2Enum(CStr(ss("tcksx")), "基本数据.KESUXING")
                                Catch ex As Exception
                                End Try
                                Try
                                    xe.tcsid = Str2Enum(CStr(ss("tcsid")), "基本数据.SIDU")
                                Catch ex As Exception
                                End Try
                                Try
                                    xe.岩层倾向 = Math.Round(ss("tcysqx"), 2)
                                Catch ex As Exception
                                End Try
                                Try
                                    xe.岩层倾角 = Math.Round(ss("tcysqj"), 2)
                                Catch ex As Exception
                                End Try
                                Try
                                    xe.Descrip描述 = CStr(ss("tcms"))
                                Catch ex As Exception
                                End Try
                                Try
                                    xe.sugestion本土层工程特性 = CStr(ss("tcpj"))
                                Catch ex As Exception
                                End Try
                                Try
                                    xe.color三维地层颜色 = CStr(ss("swys"))
                                Catch ex As Exception
                                End Try
                                Try
                                    xe.图例替代岩土名称 = CStr(ss("tltidai"))
                                Catch ex As Exception
                                End Try
                                PubList本工程地层数据集合.Add(xe)
                            End Sub)
        Dim h As List(Of 地层数据结构) = PubList本工程地层数据集合.ToList
        ' Sorting by borehole, then by bottom depth, lists each borehole's layers from top to
        ' bottom, which the top-depth pass relies on.
        h = h.OrderBy(Function(ss) ss.zkbh).ThenBy(Function(ss) ss.层底深度).ToList
        ' With no rows, the bag stays empty and no top depths are computed.
        If h.Count = 0 Then Exit Sub
        Dim arr地层() As 地层数据结构 = h.ToArray
        ' Each layer's top is the previous layer's bottom in the same borehole, and a borehole's
        ' first layer starts at 0. For example, ZK1 bottoms of 2.5 and 6.0 give tops of 0 and 2.5,
        ' and the next borehole restarts at 0.
        For k As Integer = 0 To h.Count - 1
            If k = 0 Then
                arr地层(k).层顶深度 = 0
            ElseIf arr地层(k).zkbh = arr地层(k - 1).zkbh Then
                arr地层(k).层顶深度 = arr地层(k - 1).层底深度
            Else
                arr地层(k).层顶深度 = 0
            End If
        Next
        Try
            ' The bag is rebuilt from the array, so the stored records carry the computed top
            ' depths.
            PubList本工程地层数据集合 = New ConcurrentBag(Of 地层数据结构)(arr地层)
        Catch ex As Exception
            MsgBox("fffffffff" & Err.Description)
        End Try
    End Sub

End Class
