' Checks whether a group of stratum records agrees on one attribute, giving one function per
' attribute: tcmc, tclm, 风化程度, tcmsd, tcsid and tcksx. Each function groups the list by its field
' to get the distinct values. If exactly one value exists, it returns that value from the first
' record. Otherwise it appends a warning to the shared lbl警告信息 text and returns "" or the enum's
' 未定义 member. Warnings build up across calls, because each one adds to the earlier text after a
' line break.
Imports System.Data.OleDb

Partial Public Class cls数据库管理器
#Region "从数据库中获取指定工程下地层数据"
    ''' <summary>
    ''' Grouping by tcmc leaves one entry per distinct value, so M.Count is 1 only when every record
    ''' agrees. For example, values "A","A","A" return "A", while "A","A","B" give two groups, a
    ''' warning and "".
    ''' </summary>
    Public Function returnTCMCfromIE(ByVal L As List(Of 基本数据.地层数据结构)) As String

        Dim Group_cond = From di In L
                         Group di By di.tcmc Into ydls = Group
                         Select tcmc
        Dim M As New List(Of String)
        For Each item In Group_cond
            M.Add(item)
        Next

        ' A shared but blank tcmc is returned as "" and also warned about, so callers get "" for
        ' both blank and mixed names.
        If M.Count = 1 Then
            If L(0).tcmc = "" Then
                ' Keeps the earlier lbl警告信息 text, then names the layer by the first record's
                ' TCZCBH, TCYCBH and tccycbh.
                lbl警告信息 = String.Format("{0} {1}数据库中{2}-{3}-{4}层未定义土层名称，或者名称不统一，请先对土层进行定义，并在定义完毕之后刷新一次软件。", lbl警告信息, vbCrLf, L(0).TCZCBH, L(0).TCYCBH, L(0).tccycbh)
            End If
            Return L(0).tcmc
        Else
            ' L must hold at least one record, because this branch also runs on an empty list and
            ' reads L(0).
            lbl警告信息 = String.Format("{0} {1}数据库中{2}-{3}-{4}层未定义土层名称，或者名称不统一，请先对土层进行定义，并在定义完毕之后刷新一次软件。", lbl警告信息, vbCrLf, L(0).TCZCBH, L(0).TCYCBH, L(0).tccycbh)
            Return ""
        End If

    End Function
    ''' <summary>
    ''' Same agreement check and warning rules as returnTCMCfromIE, applied to tclm.
    ''' </summary>
    Private Function returntclmfromIE(ByVal L As List(Of 基本数据.地层数据结构)) As String

        Dim Group_cond = From di In L
                         Group di By di.tclm Into ydls = Group
                         Select tclm
        Dim M As New List(Of String)
        For Each item In Group_cond
            M.Add(item)
        Next
        If M.Count = 1 Then
            If L(0).tclm = "" Then
                lbl警告信息 = String.Format("{0} {1}数据库中{2}-{3}-{4}层未定义土层类名，或者名称不统一，请在本软件中对土层进行定义，并在定义完毕之后刷新一次软件。", lbl警告信息, vbCrLf, L(0).TCZCBH, L(0).TCYCBH, L(0).tccycbh)
            End If
            Return L(0).tclm
        Else
            lbl警告信息 = String.Format("{0} {1}数据库中{2}-{3}-{4}层未定义土层类名，或者名称不统一，请在本软件中对土层进行定义，并在定义完毕之后刷新一次软件。", lbl警告信息, vbCrLf, L(0).TCZCBH, L(0).TCYCBH, L(0).tccycbh)
            Return ""
        End If
    End Function
    ''' <summary>
    ''' Enum checks return 未定义 on a mismatch, and they do not warn when every record shares a value,
    ''' even if that value is 未定义.
    ''' </summary>
    Private Function returnFHCDfromIE(ByVal L As List(Of 基本数据.地层数据结构)) As 基本数据.CHNFHCD
        Dim Group_cond = From di In L
                         Group di By di.风化程度 Into ydls = Group
                         Select fhcd = 风化程度
        Dim M As New List(Of 基本数据.CHNFHCD)
        For Each item In Group_cond
            M.Add(item)
        Next

        If M.Count = 1 Then
            Return L(0).风化程度
        Else
            lbl警告信息 = String.Format("{0} {1}数据库中{2}-{3}-{4}层风化程度不统一，请在本软件中对土层进行定义，并在定义完毕之后刷新一次软件。", lbl警告信息, vbCrLf, L(0).TCZCBH, L(0).TCYCBH, L(0).tccycbh)
            Return 基本数据.CHNFHCD.未定义
        End If
    End Function
    ''' <summary>
    ''' Same check on tcmsd, and it returns MISIDU.未定义 when the values differ.
    ''' </summary>
    Private Function returnMSDfromIE(ByVal L As List(Of 基本数据.地层数据结构)) As 基本数据.MISIDU
        Dim Group_cond = From di In L
                         Group di By di.tcmsd Into ydls = Group
                         Select tcmsd
        Dim M As New List(Of 基本数据.MISIDU)
        For Each item In Group_cond
            M.Add(item)
        Next

        If M.Count = 1 Then
            Return L(0).tcmsd
        Else
            lbl警告信息 = String.Format("{0} {1}数据库中{2}-{3}-{4}层密实度不统一，请在本软件中对土层进行定义，并在定义完毕之后刷新一次软件。", lbl警告信息, vbCrLf, L(0).TCZCBH, L(0).TCYCBH, L(0).tccycbh)
            Return 基本数据.MISIDU.未定义
        End If
    End Function
    ''' <summary>
    ''' Same check on tcsid, and it returns SIDU.未定义 when the values differ.
    ''' </summary>
    Private Function returnSIDfromIE(ByVal L As List(Of 基本数据.地层数据结构)) As 基本数据.SIDU
        Dim Group_cond = From di In L
                         Group di By di.tcsid Into ydls = Group
                         Select tcsid
        Dim M As New List(Of 基本数据.SIDU)
        For Each item In Group_cond
            M.Add(item)
        Next

        If M.Count = 1 Then
            Return L(0).tcsid
        Else
            lbl警告信息 = String.Format("{0} {1}数据库中{2}-{3}-{4}层湿度不统一，请在本软件中对土层进行定义，并在定义完毕之后刷新一次软件。", lbl警告信息, vbCrLf, L(0).TCZCBH, L(0).TCYCBH, L(0).tccycbh)
            Return 基本数据.SIDU.未定义
        End If
    End Function
    ''' <summary>
    ''' Same check on tcksx, and it returns KESUXING.未定义 when the values differ.
    ''' </summary>
    Private Function returnKeSuXingfromIE(ByVal L As List(Of 基本数据.地层数据结构)) As 基本数据.KESUXING
        Dim Group_cond = From di In L
                         Group di By di.tcksx Into ydls = Group
                         Select tcksx
        Dim M As New List(Of 基本数据.KESUXING)
        For Each item In Group_cond
            M.Add(item)
        Next

        If M.Count = 1 Then
            Return L(0).tcksx
        Else
            lbl警告信息 = String.Format("{0} {1}数据库中{2}-{3}-{4}层可塑性不统一，请在本软件中对土层进行定义，并在定义完毕之后刷新一次软件。", lbl警告信息, vbCrLf, L(0).TCZCBH, L(0).TCYCBH, L(0).tccycbh)
            Return 基本数据.KESUXING.未定义
        End If
    End Function

#End Region

End Class
