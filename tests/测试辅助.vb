Imports System.Reflection
Imports Mono.Data.Sqlite

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' 关闭测试中弹出的模态消息框（也关闭工作线程上弹出的），并记下其文字
''' </summary>
Public Class 消息框记录
    Implements IDisposable
    ''' <summary>
    ''' Holds the texts of the closed message boxes, in the order they were found.
    ''' </summary>
    Public ReadOnly 消息 As New List(Of String)
    ''' <summary>
    ''' Tracks forms already handled, so a box still closing when the timer fires again is neither
    ''' recorded nor closed twice.
    ''' </summary>
    Private ReadOnly 已关闭 As New HashSet(Of Form)
    ''' <summary>
    ''' Fires every 50 ms on a thread-pool thread, so boxes are caught even while the test thread
    ''' sits in a modal loop.
    ''' </summary>
    Private ReadOnly 定时器 As New Threading.Timer(AddressOf 关闭模态窗口, Nothing, 50, 50)

    Private Sub 关闭模态窗口(state As Object)
        ' Callbacks can overlap when one takes longer than 50 ms, so the lock guards both 已关闭 and
        ' 消息.
        SyncLock 已关闭
            ' OpenForms is process-wide, which is why the assembly turns off parallel tests.
            ' ToList takes a snapshot because forms may open or close meanwhile on their own
            ' threads.
            For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList
                ' BeginInvoke needs a created handle. Add returns False for a form seen before.
                If frm.Modal AndAlso frm.IsHandleCreated AndAlso 已关闭.Add(frm) Then
                    ' Only forms with a private msgbox_text field have their text recorded. Other
                    ' modal forms are closed without a record.
                    Dim fld = frm.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                    If fld IsNot Nothing Then 消息.Add(CStr(fld.GetValue(frm)))
                    ' BeginInvoke runs Close on the form's own thread rather than on this timer
                    ' thread.
                    frm.BeginInvoke(New MethodInvoker(AddressOf frm.Close))
                End If
            Next
        End SyncLock
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        定时器.Dispose()
    End Sub
End Class

Public Module 测试数据
    ''' <summary>
    ''' 新建一个空文件夹
    ''' </summary>
    Public Function 新文件夹() As String
        ' A GUID in N format gives each test its own folder. The folders are not deleted.
        Dim str文件夹 = Path.Combine(Path.GetTempPath, "JalraNor测试", Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(str文件夹)
        Return str文件夹
    End Function

    ''' <summary>
    ''' 按stubs/理正.sql建立理正工程数据库，再执行给出的SQL语句
    ''' </summary>
    Public Function 建立理正数据库(文件夹 As String, ParamArray 语句 As String()) As String
        ' The file keeps the .mdb name but is created as an SQLite database.
        Dim str文件 = Path.Combine(文件夹, "工程.mdb")
        Using conn As New SqliteConnection($"Data Source={str文件}")
            conn.Open()
            ' The schema script from the test output folder runs first, then each given string in
            ' order. One string may hold several ';'-separated statements, as 各表数据 does.
            For Each str语句 In {File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "理正.sql"))}.Concat(语句)
                Using cmd As New SqliteCommand(str语句, conn)
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
        Return str文件
    End Function

    ''' <summary>
    ''' 执行查询，返回第一行第一列
    ''' </summary>
    Public Function 查询(数据库 As String, sql As String) As Object
        Using conn As New SqliteConnection($"Data Source={数据库}")
            conn.Open()
            Using cmd As New SqliteCommand(sql, conn)
                ' SQLite integers come back as Long and reals as Double, so callers compare
                ' against values such as 3L or 101.5.
                Return cmd.ExecuteScalar
            End Using
        End Using
    End Function

    ''' <summary>
    ''' 两个钻孔及其地层
    ''' </summary>
    Public ReadOnly 两个钻孔 As String =
        "INSERT INTO z_zuankong (gcsy, zkbh, zkbg, zkx, zky) VALUES (1, 'ZK1', 100, 0, 0), (1, 'ZK2', 98, 3, 4);
         INSERT INTO z_g_tuceng (zkbh, tczcbh, tcycbh, tccycbh, tcmc, tccdsd) VALUES
           ('ZK1', 1, 0, 0, '素填土', 2), ('ZK1', 2, 0, 0, '粉质黏土', 6), ('ZK1', 3, 0, 0, '泥岩', 10),
           ('ZK2', 1, 0, 0, '素填土', 1.5), ('ZK2', 2, 0, 0, '粉质黏土', 5);"

    ''' <summary>
    ''' 两个钻孔、其地层及各表中的数据（理正9x还需加入version表）
    ''' </summary>
    Public ReadOnly 各表数据 As String = 两个钻孔 &
        "UPDATE z_zuankong SET zksdlx = CASE zkbh WHEN 'ZK1' THEN '一般孔' ELSE '控制孔' END;
         INSERT INTO z_g_shuiwei (zkbh, swsd) VALUES ('ZK1', 3.2);
         INSERT INTO z_y_biaoguan (zkbh, bgdsd, bggc, bgjs, bgxzjs) VALUES ('ZK1', 4.3, 6, 20, 18);
         INSERT INTO z_y_dongtan (zkbh, dtdsd, dtgc, dtjs, dtxzjs, dtlx) VALUES ('ZK2', 0.2, 4, 12, 11, 2), ('ZK2', 0.1, 4, 10, 9, 2);
         INSERT INTO z_y_jingtan (zkbh, jtdsd, jtlx) VALUES ('ZK2', 0.1, 2);
         INSERT INTO z_y_bosu (zkbh, bssd, bshbs) VALUES ('ZK1', 1, 150);
         INSERT INTO z_g_yxrqd (zkbh, yrsd, yrcql, yrrqd) VALUES ('ZK1', 8, 90, 60);
         INSERT INTO z_c_quyang (zkbh, qybh, qylx, qysd) VALUES ('ZK1', 1, 0, 3), ('ZK1', 2, 2, 8), ('ZK2', 3, 0, 20);
         INSERT INTO t_yanshi (zkbh, qybh, qysdtop, qycd) VALUES ('ZK1', 4, 8, 0.2);
         INSERT INTO p_pouxian (pxbh, pxkh) VALUES ('1-1', 'ZK1,ZK2');"

    ''' <summary>
    ''' 读取管理器的私有成员（调用者看不到的集合）
    ''' </summary>
    Public Function 私有成员(管理器 As cls数据库管理器, 名称 As String) As Object
        ' An unknown field name makes GetField return Nothing, which then fails here with a
        ' NullReferenceException.
        Return GetType(cls数据库管理器).GetField(名称, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(管理器)
    End Function

    ''' <summary>
    ''' 在新文件夹中写入华宁文件（后缀dat；对照表和ZN文件为GBK），文件内容为名称之后的各行
    ''' </summary>
    Public Function 建立华宁文件夹(ParamArray 文件 As String()()) As String
        Dim str文件夹 = 新文件夹()
        For Each 一个文件 In 文件
            ' Element 0 is the file name and the rest are its lines. Names starting with ZN are
            ' written in GBK, others in UTF-8.
            Dim 编码 = If(一个文件(0).StartsWith("ZN"), Text.Encoding.GetEncoding("GBK"), Text.Encoding.UTF8)
            File.WriteAllLines(Path.Combine(str文件夹, 一个文件(0)), 一个文件.Skip(1), 编码)
        Next
        Return str文件夹
    End Function

    ''' <summary>
    ''' 华宁土层编号和名称对照文件（GBK）
    ''' </summary>
    Public Function 华宁对照文件() As String
        Dim str文件 = Path.Combine(新文件夹(), "土层对照.txt")
        File.WriteAllLines(str文件, {"1,素填土", "2,粉质黏土", "3a,泥岩"}, Text.Encoding.GetEncoding("GBK"))
        Return str文件
    End Function

    ''' <summary>
    ''' Holds the file name first, then two borehole lines and END, in the shape 建立华宁文件夹 expects.
    ''' </summary>
    Public ReadOnly 华宁钻孔 As String() = {"ZK.dat", "ZK1,100,10,2.5,3.0,2024-01-01,2024-01-02,0,0", "ZK2,98,5,,4.0,2024-01-03,2024-01-04,3,4", "END"}
End Module
