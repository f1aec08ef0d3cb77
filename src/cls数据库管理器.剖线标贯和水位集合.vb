' Rebuilds three in-memory project lists from tables in PubdSet本工程数据库的表集: section lines from
' "p_pouxian", SPT records from "z_y_biaoguan" and water levels from "z_g_shuiwei". Each loader
' clears its target list first, so a repeated call replaces the contents rather than adding to
' them. Section lines and water elevations look boreholes up in PubList本工程钻孔表集合, so that list must
' be filled before these loaders run. Most fields are read in their own Try with an empty Catch,
' so a missing or unconvertible field keeps the object's initial value and the row is still added.
Option Explicit On
Imports System.Data.OleDb
Imports System.Windows.Forms
Imports System.Math
Imports JalraNor.数据处理和排序函数.数据处理函数
Imports JalraNor.数据处理和排序函数.多字段排序函数
Imports JalraNor.基本数据.枚举和接口

Partial Public Class cls数据库管理器

    '定义工程信息和工程名称等

    Private Sub DataSet转换数据到剖线集合()
        Dim dbTable As DataTable = PubdSet本工程数据库的表集.Tables("p_pouxian")

        PubList本工程剖面号集合.Clear()
        Try
            ' One Try wraps the whole loop, so an exception here ends the load early; sections
            ' added before it stay in the list.
            For i As Integer = 0 To dbTable.Rows.Count - 1
                Dim cl剖面 As New 勘察方案说明.cls地质剖面
                With cl剖面
                    Dim pxkh() As String = {}
                    Try
                        .剖面名称 = dbTable.Rows(i).Item("pxbh")
                    Catch ex As Exception

                    End Try
                    Try
                        ' The "pxkh" field holds borehole numbers separated by commas, in order
                        ' along the section.
                        pxkh = Split(dbTable.Rows(i).Item("pxkh"), ",")
                    Catch ex As Exception

                    End Try
                    ' Only lines with at least two boreholes are filled; a single-borehole line, or one
                    ' with no borehole list, is still added, but with no boreholes and no spacings.
                    If UBound(pxkh) > 0 Then
                        For j As Integer = 0 To UBound(pxkh)
                            Dim curzk As 基本数据.钻孔编号高程数据结构 = PubList本工程钻孔表集合.Find(Function(zk) zk.zkbh = pxkh(j))
                            .相关钻孔集合.Add(curzk)
                            ' Each pair of neighbouring boreholes j and j+1 gets one spacing
                            ' entry, so n boreholes give n-1 spacings.
                            If j < UBound(pxkh) Then
                                Dim curzk1 As 基本数据.钻孔编号高程数据结构 = PubList本工程钻孔表集合.Find(Function(zk) zk.zkbh = pxkh(j))
                                Dim curzk2 As 基本数据.钻孔编号高程数据结构 = PubList本工程钻孔表集合.Find(Function(zk) zk.zkbh = pxkh(j + 1))
                                Dim curdist As 勘察方案说明.stru钻孔间距
                                curdist.startZK = curzk1
                                curdist.endZK = curzk2
                                ' Plan distance from the x and y coordinates only; for example,
                                ' boreholes at (0,0) and (3,4) are 5 apart.
                                curdist.dist = Math.Sqrt((curzk1.zkx - curzk2.zkx) ^ 2 + (curzk1.zky - curzk2.zky) ^ 2)
                                .钻孔间距集合.Add(curdist)

                            End If
                        Next
                    End If

                End With

                PubList本工程剖面号集合.Add(cl剖面)

            Next
        Catch ex As Exception

        End Try
    End Sub

    '定义工程的所有标贯数据结构的集合

    Private Sub DataSet转换数据到标贯集合()
        Dim dbTable As DataTable = PubdSet本工程数据库的表集.Tables("z_y_biaoguan")

        PubList本工程标贯原始数据集合.Clear()

        For i As Integer = 0 To dbTable.Rows.Count - 1
            Dim cldb As New 原位测试数据.标贯数据结构
            Try
                cldb.zkbh = dbTable.Rows(i).Item("zkbh")
            Catch ex As Exception

            End Try
            Try
                ' The depth is rounded to two decimals before the top depth is derived from it.
                cldb.dsd = Math.Round(dbTable.Rows(i).Item("bgdsd"), 2)
            Catch ex As Exception

            End Try
            ' The top of the test is taken as 0.3 above the recorded depth; for example, a depth
            ' of 5.45 gives 5.15.
            cldb.标贯顶深度 = cldb.dsd - 0.3
            Try
                cldb.bggc = Math.Round(dbTable.Rows(i).Item("bggc"), 2)
            Catch ex As Exception

            End Try
            Try
                cldb.bgjs = Math.Round(dbTable.Rows(i).Item("bgjs"), 2)
            Catch ex As Exception

            End Try

            Try
                cldb.bgxzjs = Math.Round(dbTable.Rows(i).Item("bgxzjs"), 2)
            Catch ex As Exception

            End Try

            PubList本工程标贯原始数据集合.Add(cldb)

        Next


    End Sub

    '定义工程的所有水位数据结构的集合

    Private Sub DataSet转换数据到水位集合()
        Dim dbTable As DataTable = PubdSet本工程数据库的表集.Tables("z_g_shuiwei")


        PubList本工程水位数据结构集合.Clear()

        For i As Integer = 0 To dbTable.Rows.Count - 1
            Dim cl水位 As New 基本数据.水位数据结构
            Try
                cl水位.钻孔号 = dbTable.Rows(i).Item("zkbh")
            Catch ex As Exception

            End Try
            Try
                cl水位.水位深度 = Math.Round(dbTable.Rows(i).Item("swsd"), 2)
            Catch ex As Exception

            End Try

            Try
                ' The elevation is the borehole's zkbg minus the water depth; for example, 12.50 −
                ' 3.20 = 9.30. If no borehole matches, the elevation keeps its initial value.
                cl水位.水位标高 = Math.Round(PubList本工程钻孔表集合.Find(Function(zk) zk.zkbh = cl水位.钻孔号).zkbg - cl水位.水位深度, 2)
            Catch ex As Exception

            End Try


            Try
                cl水位.地下水层号 = dbTable.Rows(i).Item("swch")
            Catch ex As Exception

            End Try
            Try
                cl水位.地下水类型 = dbTable.Rows(i).Item("swlx")
            Catch ex As Exception

            End Try

            PubList本工程水位数据结构集合.Add(cl水位)

        Next
    End Sub

    Private Function 把IEnumerable再根据钻孔编号分类并得出钻孔数(gg As IEnumerable) As Integer
        ' ss.zkbh is read late-bound on Object, so each element must expose zkbh at run time. For
        ' example, items with ZK1, ZK1 and ZK2 form two groups.
        Dim query As IEnumerable = From ss In gg.Cast(Of Object)() Group ss By ss.zkbh Into Group

        Return 计算一个枚举序列的个数(query)

    End Function

End Class
