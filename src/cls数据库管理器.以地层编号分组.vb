' Collapses a list of stratum records into one record per distinct combination of the three layer
' numbers (TCZCBH, TCYCBH, tccycbh). Descriptive fields come from the returnXXfromIE helpers
' applied to each group, and elevation, depth and thickness ranges come from each group's minima
' and maxima. Results are written into the caller's list.
Imports JalraNor.基本数据

Partial Public Class cls数据库管理器
    ''' <summary>
    ''' 获取以地层编号进行分组的地层数据集合
    ''' </summary>
    Public Sub 获取以地层编号进行分组的地层数据集合(lstin As List(Of 地层数据结构), ByRef lstout As List(Of 地层数据结构))
        Try
            ' Groups are never empty, so Min and Max always have values. For example, keys
            ' (1,2,0), (1,2,0) and (1,3,0) yield two groups; if the first group's thicknesses are
            ' 2.5 and 4.0, it gets minTCHD 2.5 and maxTCHD 4.0.
            Dim p2 As IEnumerable = From e1 In lstin _
                     Group By e1.TCZCBH, e1.TCYCBH, e1.tccycbh Into gg = Group _
                     Select tczcbh = TCZCBH,
                         tcycbh = TCYCBH,
                         tccycbh,
                         tcmc = returnTCMCfromIE(gg.ToList),
                         tclm = returntclmfromIE(gg.ToList),
                         风化程度 = returnFHCDfromIE(gg.ToList),
                         tcmsd = returnMSDfromIE(gg.ToList),
                         tcsid = returnSIDfromIE(gg.ToList),
                         tcksx = returnKeSuXingfromIE(gg.ToList),
                         地质时代 = returnDZSDfromIE(gg.ToList),
                         地质成因 = returnDZCYfromIE(gg.ToList),
                         minCengdibiaogao = gg.ToList.Min(Function(s) s.层底标高),
                         maxCengdibiaogao = gg.ToList.Max(Function(s) s.层底标高),
                         minCengdishengdu = gg.ToList.Min(Function(s) s.层底深度),
                         maxCengdishengdu = gg.ToList.Max(Function(s) s.层底深度),
                         minCengdingbiaogao = gg.ToList.Min(Function(s) s.层顶标高),
                         maxCengdingbiaogao = gg.ToList.Max(Function(s) s.层顶标高),
                         minCengdingshendu = gg.ToList.Min(Function(s) s.层顶深度),
                         maxCengdingshendu = gg.ToList.Max(Function(s) s.层顶深度),
                         minTCHD = gg.ToList.Min(Function(s) s.TCHD),
                         maxTCHD = gg.ToList.Max(Function(s) s.TCHD)
            ' The query is deferred and only runs inside the loop below, after this clear. An
            ' error thrown by a helper leaves lstout holding only the groups added so far. An
            ' empty lstin leaves lstout empty.
            lstout.Clear()
            ' Items are anonymous types read through late binding, and VB matches member names
            ' case-insensitively, so vari.mincengdibiaogao reads minCengdibiaogao.
            For Each vari As Object In p2
                Dim curtcms1 As 地层数据结构
                curtcms1.TCZCBH = vari.tczcbh
                curtcms1.TCYCBH = vari.tcycbh
                curtcms1.tccycbh = vari.tccycbh
                curtcms1.tcmc = vari.tcmc
                curtcms1.tclm = vari.tclm
                curtcms1.风化程度 = vari.风化程度
                curtcms1.tcmsd = vari.tcmsd
                curtcms1.tcsid = vari.tcsid
                curtcms1.tcksx = vari.tcksx
                curtcms1.地质时代 = vari.地质时代
                curtcms1.地质成因 = vari.地质成因
                With curtcms1.地层空间分布统计
                    .地层最小底标高 = vari.mincengdibiaogao
                    .地层最大底标高 = vari.maxcengdibiaogao
                    .地层最小顶标高 = vari.mincengdingbiaogao
                    .地层最大顶标高 = vari.maxcengdingbiaogao
                    .地层最小顶埋深 = vari.mincengdingshendu
                    .地层最大顶埋深 = vari.maxcengdingshendu
                    .地层最小厚度 = vari.mintchd
                    .地层最大厚度 = vari.maxtchd
                End With
                lstout.Add(curtcms1)
            Next

        Catch ex As Exception
            ' Errors are only shown to the user and are not rethrown, so the caller cannot tell
            ' failure from success.
            MsgBox("获取本工程以地层编号进行分组的地层数据集合" & Err().Description)
        End Try
    End Sub
End Class
