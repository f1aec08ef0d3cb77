' Stand-in for the Access database engine (the ACE OLE DB provider), which does not run here.
' It holds only the members the library calls: the file named by the connection string's
' "data source=" part is opened as a SQLite database through Mono.Data.Sqlite (its schema is
' stubs/理正.sql), and the adapter and command builder hand on to Sqlite's own.
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb
    ''' <summary>
    ''' 数据库连接：打开连接字符串中data source指定的文件，文件不存在时拒绝打开
    ''' </summary>
    Public Class OleDbConnection
        Friend ReadOnly SqliteConn As New SqliteConnection
        Public Property ConnectionString As String = ""

        Public ReadOnly Property State As ConnectionState
            Get
                Return SqliteConn.State
            End Get
        End Property

        Public Sub Open()
            Dim str文件 As String = ""
            For Each str段 As String In Split(ConnectionString, ";")
                If str段.Trim.ToLower.StartsWith("data source=") Then str文件 = str段.Substring(str段.IndexOf("=") + 1).Trim.Replace("\", "/")
            Next
            SqliteConn.ConnectionString = $"Data Source={str文件};FailIfMissing=True"
            SqliteConn.Open()
        End Sub

        Public Sub Close()
            SqliteConn.Close()
        End Sub
    End Class

    ''' <summary>
    ''' 数据适配器：Fill读入查询结果，Update将表集中新增和修改的行写回数据库
    ''' </summary>
    Public Class OleDbDataAdapter
        Friend ReadOnly SqliteAdapter As SqliteDataAdapter

        Public Sub New(selectCommandText As String, selectConnection As OleDbConnection)
            SqliteAdapter = New SqliteDataAdapter(selectCommandText, selectConnection.SqliteConn)
        End Sub

        Public Function Fill(dataTable As DataTable) As Integer
            Return SqliteAdapter.Fill(dataTable)
        End Function

        Public Function Update(dataSet As DataSet, srcTable As String) As Integer
            Return SqliteAdapter.Update(dataSet, srcTable)
        End Function
    End Class

    ''' <summary>
    ''' 命令生成器：为适配器生成插入、更新和删除命令
    ''' </summary>
    Public Class OleDbCommandBuilder
        Private ReadOnly SqliteBuilder As SqliteCommandBuilder

        Public Sub New(adapter As OleDbDataAdapter)
            SqliteBuilder = New SqliteCommandBuilder(adapter.SqliteAdapter)
        End Sub
    End Class
End Namespace
