Imports System.Reflection
Imports Mono.Data.Sqlite

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' 关闭测试中弹出的模态消息框，并记下其文字
''' </summary>
Public Class 消息框记录
    Implements IDisposable
    Public ReadOnly 消息 As New List(Of String)
    Private WithEvents 定时器 As New Timer With {.Interval = 50}

    Public Sub New()
        定时器.Start()
    End Sub

    Private Sub 关闭模态窗口(sender As Object, e As EventArgs) Handles 定时器.Tick
        For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList
            If frm.Modal Then
                Dim fld = frm.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                If fld IsNot Nothing Then 消息.Add(CStr(fld.GetValue(frm)))
                frm.Close()
            End If
        Next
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
        Dim str文件夹 = Path.Combine(Path.GetTempPath, "JalraNor测试", Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(str文件夹)
        Return str文件夹
    End Function

    ''' <summary>
    ''' 按stubs/理正.sql建立理正工程数据库，再执行给出的SQL语句
    ''' </summary>
    Public Function 建立理正数据库(文件夹 As String, ParamArray 语句 As String()) As String
        Dim str文件 = Path.Combine(文件夹, "工程.mdb")
        Using conn As New SqliteConnection($"Data Source={str文件}")
            conn.Open()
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
End Module
