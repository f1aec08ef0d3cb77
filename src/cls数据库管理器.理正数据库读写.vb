Imports JalraNor.TorneRex
Imports System.Data.OleDb
Imports System.IO

Partial Public Class cls数据库管理器


    '要存入数据的条件
    '1、通过保存按钮命令保存（原数据集到原数据集合）
    '2、通过工具栏保存按钮自动保存
    Private _GCSY As Integer

    Private _Pub勘察数据格式 As JalraNor.TorneRex.勘察数据格式
    Private _Pub理正数据库格式 As JalraNor.TorneRex.理正数据库版本

    ''' <summary>
    ''' Program name written to the second line of the read-record file by 创建数据库读取记录文件, followed by
    ''' a tab and the read flag.
    ''' </summary>
    Private Pub更新数据库的程序 As String
    ''' <summary>
    ''' Folder that holds the read-record file 数据库读写记录.txt. Both the writer and the reader build the
    ''' same path from this folder.
    ''' </summary>
    Private PubSaveFolder当前工程保存文件夹 As String
    ''' <summary>
    ''' Password put into the connection string by 连接数据库_读入数据表集_生成原始数据集合 each time the database is
    ''' reopened.
    ''' </summary>
    Private PubPSW理正数据库密码 As String
    ''' <summary>
    ''' The version adapter only reads the table to detect the database format. Unlike the others,
    ''' it has no command builder and is not used by 将数据更新到数据库.
    ''' </summary>
    Private PubDA数据库适配器_version As OleDbDataAdapter
    Private PubDA数据库适配器_z_zuankong As OleDbDataAdapter
    Private PubDA数据库适配器_pouxian As OleDbDataAdapter
    Private PubDA数据库适配器_z_g_tuceng As OleDbDataAdapter
    Private PubDA数据库适配器_quyang As OleDbDataAdapter
    Private PubDA数据库适配器_岩石试验 As OleDbDataAdapter
    Private PubDA数据库适配器_竖向固结 As OleDbDataAdapter
    Private PubDA数据库适配器_直接剪切 As OleDbDataAdapter
    Private PubDA数据库适配器_dongtan As OleDbDataAdapter
    Private PubDA数据库适配器_biaoguan As OleDbDataAdapter
    Private PubDA数据库适配器_bosu As OleDbDataAdapter
    Private PubDA数据库适配器_采取率RQD As OleDbDataAdapter
    Private PubDA数据库适配器_jingtan As OleDbDataAdapter
    Private PubDA数据库适配器_shuiwei As OleDbDataAdapter

    ''' <summary>
    ''' The same object is added to the dataset as z_zuankong, so edits made through the dataset's
    ''' table raise this field's events. Reloading replaces it with a new table.
    ''' </summary>
    Public WithEvents 本项目钻孔表DataTable As DataTable


    ''' <summary>
    ''' Each builder generates the insert, update and delete commands for its adapter. Update can
    ''' only write back tables whose adapter got a builder at load time.
    ''' </summary>
    Private cbforZuankong As OleDbCommandBuilder
    Private cbforTuceng As OleDbCommandBuilder
    Private cbforpouxian As OleDbCommandBuilder
    Private cbforquyang As OleDbCommandBuilder
    Private cbfor岩石试验 As OleDbCommandBuilder
    Private cbfor竖向固结 As OleDbCommandBuilder
    Private cbfor直接剪切 As OleDbCommandBuilder
    Private cbfordongtan As OleDbCommandBuilder
    Private cbforbiaoguan As OleDbCommandBuilder
    Private cbforbosu As OleDbCommandBuilder
    Private cbforCQLRQD As OleDbCommandBuilder
    Private cbforjingtan As OleDbCommandBuilder
    Private cbforshuiwei As OleDbCommandBuilder
    ''' <summary>
    ''' Full path of the database file used as the data source when the connection string is
    ''' rebuilt.
    ''' </summary>
    Private PubDatabase带路径的理正数据库文件名 As String

    ''' <summary>
    ''' When True, the table load drives PubFrm进度面板 through steps 1 to 13. When False, no progress
    ''' is shown during the load.
    ''' </summary>
    Private _打开进度面板 As Boolean
    ''' <summary>
    ''' Cleared together with the sample-depth warnings after each reopen.
    ''' </summary>
    Private lbl警告信息 As String

    ''' <summary>
    ''' Writes the changed rows of each dataset table back through the adapter created for it at
    ''' load time, so the load must have run first. Each Update commits on its own. If a later table
    ''' fails, the tables written before it stay written and the method returns False.
    ''' </summary>
    Public Function 将数据更新到数据库(ByVal 数据更新的方式 As TorneRex.enum更新到数据库的方式) As Boolean
        Try
            If 数据更新的方式 = TorneRex.enum更新到数据库的方式.从数据集合更新到数据库 Then

            End If
            ' An empty connection string stops the method before any adapter runs. The Finally
            ' block still runs.
            If PubOleDbConn.ConnectionString = "" Then
                MsgBox("没有指定连接字符串。")
                Return False
            Else
                If Not (PubOleDbConn.State = ConnectionState.Open) Then
                    PubOleDbConn.Open()
                End If
                Try
                    ' Each Update looks up its table by name, so these names must match the
                    ' TableName values set during the load.
                    PubDA数据库适配器_z_zuankong.Update(PubdSet本工程数据库的表集, "z_zuankong")
                    PubDA数据库适配器_z_g_tuceng.Update(PubdSet本工程数据库的表集, "z_g_tuceng")
                    PubDA数据库适配器_pouxian.Update(PubdSet本工程数据库的表集, "p_pouxian")
                    PubDA数据库适配器_dongtan.Update(PubdSet本工程数据库的表集, "z_y_dongtan")
                    PubDA数据库适配器_quyang.Update(PubdSet本工程数据库的表集, "z_c_quyang")
                    ' The rock-test adapter exists only when a 9x database was loaded. This guard
                    ' keeps the call in step with the load.
                    If _Pub勘察数据格式 = 勘察数据格式.理正 And _Pub理正数据库格式 = 理正数据库版本.理正9x Then
                        PubDA数据库适配器_岩石试验.Update(PubdSet本工程数据库的表集, "t_yanshi")
                    End If
                    PubDA数据库适配器_shuiwei.Update(PubdSet本工程数据库的表集, "z_g_shuiwei")
                    PubDA数据库适配器_biaoguan.Update(PubdSet本工程数据库的表集, "z_y_biaoguan")
                    PubDA数据库适配器_jingtan.Update(PubdSet本工程数据库的表集, "z_y_jingtan")
                    PubDA数据库适配器_bosu.Update(PubdSet本工程数据库的表集, "z_y_bosu")
                    PubDA数据库适配器_直接剪切.Update(PubdSet本工程数据库的表集, "z_c_zhijian")
                    PubDA数据库适配器_竖向固结.Update(PubdSet本工程数据库的表集, "z_c_gujie")
                    PubDA数据库适配器_采取率RQD.Update(PubdSet本工程数据库的表集, "z_g_yxrqd")
                Catch ex As Exception
                    ' Any failing table aborts the remaining updates in this list.
                    MsgBox("由于以下错误：" + Err.Description + "。刚刚输入的勘察原始数据没有成功更新到数据库，请返回数据录入模块，重新输入正确后再提交到数据库。")
                    Return False
                End Try

                Return True
            End If
        Catch ex As Exception
            MsgBox(String.Format("发生以下错误：{0}", Err.Description))
            Return False
        Finally
            ' The connection is closed on every path, including the early return for a missing
            ' connection string.
            If PubOleDbConn.State = ConnectionState.Open Then PubOleDbConn.Close()
        End Try

    End Function


    ''' <summary>
    ''' Writes a two-line, tab-separated file: a header, then the program name followed by False. An
    ''' existing file is overwritten, and write errors are swallowed.
    ''' </summary>
    Private Sub 创建数据库读取记录文件()

        Try
            Dim str文件内容集 As New List(Of String)
            str文件内容集.Add(String.Format("最新更新数据库的程序{0}最新更新是否被读取", vbTab))
            str文件内容集.Add(String.Format("{0}{1}False", Pub更新数据库的程序, vbTab))
            Dim strSaveTo As String = String.Format("{0}\{1}.txt", PubSaveFolder当前工程保存文件夹, "数据库读写记录")
            System.IO.File.WriteAllLines(strSaveTo, str文件内容集.ToArray)
        Catch ex As Exception

        Finally

        End Try
    End Sub


    ''' <summary>
    ''' Reads every table into the shared dataset, sets up an adapter and command builder for each
    ''' editable table, and decides the database format from whether a version table can be read.
    ''' Returns False if the connection cannot be opened or any table fails to load.
    ''' </summary>
    Private Function 连接数据库_读入数据表集_生成原始数据集合_将数据库所有表读入dataset() As Boolean
        Try
            ' Clearing first is needed because adding a second table with the same name to a
            ' DataSet throws.
            Me.PubdSet本工程数据库的表集.Tables.Clear()
            Dim strSQL As String
            '数据库版本和数据库密码
            If Not (PubOleDbConn.State = ConnectionState.Open) Then
                Try
                    PubOleDbConn.Open()
                Catch ex As Exception
                    MsgBox(Err.Description)
                End Try

                ' If the open failed, the message has already been shown, and the load stops here
                ' without touching any table.
                If Not (PubOleDbConn.State = ConnectionState.Open) Then
                    Return False
                End If
            End If

            If _打开进度面板 Then PubFrm进度面板.设置进度最小最大值初始值并显示进度窗口("打开数据库...", 1, 13, 1)

            '数据库版本,当与数据库连接时，会检查是否为理正6.5或理正8
            strSQL = "select * from version"
            Try
                ' Opening the version table doubles as the format test. If the table exists, the
                ' database is treated as 9x. Any exception, such as a missing table, falls back to
                ' 8x. Later steps use this result to decide about t_yanshi.
                PubDA数据库适配器_version = New OleDbDataAdapter(strSQL, PubOleDbConn)
                Dim dt数据库版本 As DataTable
                dt数据库版本 = New DataTable
                dt数据库版本.TableName = "version"
                PubDA数据库适配器_version.Fill(dt数据库版本)
                PubdSet本工程数据库的表集.Tables.Add(dt数据库版本)
                _Pub理正数据库格式 = TorneRex.理正数据库版本.理正9x
            Catch ex As Exception
                _Pub理正数据库格式 = TorneRex.理正数据库版本.理正8x

            End Try

            If _打开进度面板 Then PubFrm进度面板.显示进度i("", 1)
            '钻孔表
            strSQL = "select * from z_zuankong order by zkbh asc"
            PubDA数据库适配器_z_zuankong = New OleDbDataAdapter(strSQL, PubOleDbConn)
            ' Binding the builder right after the adapter is created lets later Update calls on
            ' this adapter generate their commands from this single-table select.
            cbforZuankong = New OleDbCommandBuilder(PubDA数据库适配器_z_zuankong)
            本项目钻孔表DataTable = New DataTable
            本项目钻孔表DataTable.TableName = "z_zuankong"
            PubDA数据库适配器_z_zuankong.Fill(本项目钻孔表DataTable)
            PubdSet本工程数据库的表集.Tables.Add(本项目钻孔表DataTable)

            ' With no boreholes, _GCSY keeps its earlier value. A gcsy value that cannot be
            ' converted to Integer also leaves it unchanged.
            If PubdSet本工程数据库的表集.Tables("z_zuankong").Rows.Count > 0 Then
                Try
                    _GCSY = CInt(PubdSet本工程数据库的表集.Tables("z_zuankong").Rows(0).Item("gcsy")) '第一行第一个记录的勘察阶段为设计。
                Catch ex As Exception

                End Try
            End If
            If _打开进度面板 Then PubFrm进度面板.显示进度i("", 2)

            '地层表
            strSQL = "select * from z_g_tuceng order by zkbh,tccdsd asc"
            PubDA数据库适配器_z_g_tuceng = New OleDbDataAdapter(strSQL, PubOleDbConn)
            cbforTuceng = New OleDbCommandBuilder(PubDA数据库适配器_z_g_tuceng)
            Dim dtz_g_tuceng As DataTable
            dtz_g_tuceng = New DataTable
            dtz_g_tuceng.TableName = "z_g_tuceng"
            PubDA数据库适配器_z_g_tuceng.Fill(dtz_g_tuceng)
            PubdSet本工程数据库的表集.Tables.Add(dtz_g_tuceng)
            If _打开进度面板 Then PubFrm进度面板.显示进度i("", 3)

            '剖线表
            strSQL = "select gcsy,pxbh,pxkh,PXKJ from p_pouxian order by pxbh"
            ' Only four columns are selected, so this dataset table holds only these fields, and
            ' Update writes only these back.
            PubDA数据库适配器_pouxian = New OleDbDataAdapter(strSQL, PubOleDbConn)
            cbforpouxian = New OleDbCommandBuilder(PubDA数据库适配器_pouxian)
            Dim dtp_pouxian As DataTable
            dtp_pouxian = New DataTable
            dtp_pouxian.TableName = "p_pouxian"
            PubDA数据库适配器_pouxian.Fill(dtp_pouxian)
            PubdSet本工程数据库的表集.Tables.Add(dtp_pouxian)
            If _打开进度面板 Then PubFrm进度面板.显示进度i("", 4)

            '动探等
            strSQL = "select * from z_y_dongtan order by zkbh,dtdsd asc"
            PubDA数据库适配器_dongtan = New OleDbDataAdapter(strSQL, PubOleDbConn)
            cbfordongtan = New OleDbCommandBuilder(PubDA数据库适配器_dongtan)
            Dim dtz_y_dongtan As DataTable
            dtz_y_dongtan = New DataTable
            dtz_y_dongtan.TableName = "z_y_dongtan"
            PubDA数据库适配器_dongtan.Fill(dtz_y_dongtan)
            PubdSet本工程数据库的表集.Tables.Add(dtz_y_dongtan)
            If _打开进度面板 Then PubFrm进度面板.显示进度i("", 5)
            '标贯
            strSQL = "select * from z_y_biaoguan order by zkbh,bgdsd asc"
            PubDA数据库适配器_biaoguan = New OleDbDataAdapter(strSQL, PubOleDbConn)
            cbforbiaoguan = New OleDbCommandBuilder(PubDA数据库适配器_biaoguan)
            Dim dtz_y_biaoguan As DataTable
            dtz_y_biaoguan = New DataTable
            dtz_y_biaoguan.TableName = "z_y_biaoguan"
            PubDA数据库适配器_biaoguan.Fill(dtz_y_biaoguan)
            PubdSet本工程数据库的表集.Tables.Add(dtz_y_biaoguan)
            If _打开进度面板 Then PubFrm进度面板.显示进度i("", 6)

            '静探
            strSQL = "select * from z_y_jingtan order by zkbh,jtdsd asc"
            PubDA数据库适配器_jingtan = New OleDbDataAdapter(strSQL, PubOleDbConn)
            cbforjingtan = New OleDbCommandBuilder(PubDA数据库适配器_jingtan)
            Dim dtz_y_jingtan As DataTable
            dtz_y_jingtan = New DataTable
            dtz_y_jingtan.TableName = "z_y_jingtan"
            PubDA数据库适配器_jingtan.Fill(dtz_y_jingtan)
            PubdSet本工程数据库的表集.Tables.Add(dtz_y_jingtan)
            If _打开进度面板 Then PubFrm进度面板.显示进度i("", 7)

            '地下水
            strSQL = "select * from z_g_shuiwei order by zkbh,swsd asc"
            PubDA数据库适配器_shuiwei = New OleDbDataAdapter(strSQL, PubOleDbConn)
            cbforshuiwei = New OleDbCommandBuilder(PubDA数据库适配器_shuiwei)
            Dim dtz_g_shuiwei As DataTable
            dtz_g_shuiwei = New DataTable
            dtz_g_shuiwei.TableName = "z_g_shuiwei"
            PubDA数据库适配器_shuiwei.Fill(dtz_g_shuiwei)
            PubdSet本工程数据库的表集.Tables.Add(dtz_g_shuiwei)
            If _打开进度面板 Then PubFrm进度面板.显示进度i("", 8)

            '取样
            strSQL = "select * from z_c_quyang order by zkbh,qysd asc"
            PubDA数据库适配器_quyang = New OleDbDataAdapter(strSQL, PubOleDbConn)
            cbforquyang = New OleDbCommandBuilder(PubDA数据库适配器_quyang)
            Dim dtz_c_quyang As DataTable
            dtz_c_quyang = New DataTable
            dtz_c_quyang.TableName = "z_c_quyang"
            PubDA数据库适配器_quyang.Fill(dtz_c_quyang)
            PubdSet本工程数据库的表集.Tables.Add(dtz_c_quyang)

            ' On an 8x database, t_yanshi is never read. Step 9 is skipped, so the progress goes
            ' from 8 to 10.
            If _Pub理正数据库格式 = JalraNor.TorneRex.理正数据库版本.理正9x Then
                If _打开进度面板 Then PubFrm进度面板.显示进度i("", 9)
                '岩石试验
                strSQL = "select * from t_yanshi order by zkbh,qysdtop asc"
                PubDA数据库适配器_岩石试验 = New OleDbDataAdapter(strSQL, PubOleDbConn)
                cbfor岩石试验 = New OleDbCommandBuilder(PubDA数据库适配器_岩石试验)
                Dim dtz_t_yanshi As DataTable
                dtz_t_yanshi = New DataTable
                dtz_t_yanshi.TableName = "t_yanshi"
                PubDA数据库适配器_岩石试验.Fill(dtz_t_yanshi)
                PubdSet本工程数据库的表集.Tables.Add(dtz_t_yanshi)
            End If
            If _打开进度面板 Then PubFrm进度面板.显示进度i("", 10)

            '直接剪切
            strSQL = "select * from z_c_zhijian order by zkbh,qybh asc"

            PubDA数据库适配器_直接剪切 = New OleDbDataAdapter(strSQL, PubOleDbConn)
            cbfor直接剪切 = New OleDbCommandBuilder(PubDA数据库适配器_直接剪切)
            Dim dtz_c_zhijian As DataTable
            dtz_c_zhijian = New DataTable
            dtz_c_zhijian.TableName = "z_c_zhijian"
            PubDA数据库适配器_直接剪切.Fill(dtz_c_zhijian)
            PubdSet本工程数据库的表集.Tables.Add(dtz_c_zhijian)
            If _打开进度面板 Then PubFrm进度面板.显示进度i("", 11)
            '竖向固结
            strSQL = "select * from z_c_gujie order by zkbh,qybh asc"
            PubDA数据库适配器_竖向固结 = New OleDbDataAdapter(strSQL, PubOleDbConn)
            cbfor竖向固结 = New OleDbCommandBuilder(PubDA数据库适配器_竖向固结)
            Dim dtz_c_gujie As DataTable
            dtz_c_gujie = New DataTable
            dtz_c_gujie.TableName = "z_c_gujie"
            PubDA数据库适配器_竖向固结.Fill(dtz_c_gujie)
            PubdSet本工程数据库的表集.Tables.Add(dtz_c_gujie)
            If _打开进度面板 Then PubFrm进度面板.显示进度i("", 12)
            '波速
            strSQL = "select * from z_y_bosu order by zkbh,bssd asc"
            PubDA数据库适配器_bosu = New OleDbDataAdapter(strSQL, PubOleDbConn)
            cbforbosu = New OleDbCommandBuilder(PubDA数据库适配器_bosu)
            Dim dtz_y_bosu As DataTable
            dtz_y_bosu = New DataTable
            dtz_y_bosu.TableName = "z_y_bosu"
            PubDA数据库适配器_bosu.Fill(dtz_y_bosu)
            PubdSet本工程数据库的表集.Tables.Add(dtz_y_bosu)
            If _打开进度面板 Then PubFrm进度面板.显示进度i("", 13)
            '采取率RQD表
            strSQL = "select * from z_g_yxrqd order by zkbh,yrsd asc"
            PubDA数据库适配器_采取率RQD = New OleDbDataAdapter(strSQL, PubOleDbConn)
            cbforCQLRQD = New OleDbCommandBuilder(PubDA数据库适配器_采取率RQD)
            Dim dtz_g_yxrqd As DataTable
            dtz_g_yxrqd = New DataTable
            dtz_g_yxrqd.TableName = "z_g_yxrqd"
            PubDA数据库适配器_采取率RQD.Fill(dtz_g_yxrqd)
            PubdSet本工程数据库的表集.Tables.Add(dtz_g_yxrqd)
            If _打开进度面板 Then PubFrm进度面板.终止显示()

            ' The adapters keep a reference to this connection. 将数据更新到数据库 reopens it before
            ' writing.
            If PubOleDbConn.State = ConnectionState.Open Then
                PubOleDbConn.Close()
            End If

            Return True
        Catch ex As Exception
            ' Tables read before the failure stay in the dataset. The progress panel is closed
            ' here because the normal close above was not reached.
            MsgBox("连接数据库_读入数据表集_生成原始数据集合_将数据库所有表读入dataset过程出错，错误描述：" + Err.Description)
            If PubOleDbConn.State = ConnectionState.Open Then PubOleDbConn.Close()
            If _打开进度面板 Then PubFrm进度面板.终止显示()
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The return value of the reload is ignored. Any failure inside it has already shown its own
    ''' message box.
    ''' </summary>
    Public Sub 重新打开理正数据库()
        Try
            ' 与构造时一样，读入期间不触发钻孔表发生了变化
            Pub手动编辑状态 = False
            连接数据库_读入数据表集_生成原始数据集合()
            Pub手动编辑状态 = True
            lbl警告信息 = ""
            lbl取样深度警告信息 = ""
        Catch ex As Exception

        End Try

    End Sub


    ''' <summary>
    ''' Rebuilds the connection string, loads all tables, marks the read-record file as read, and
    ''' then converts the tables into the in-memory collections. Returns False without converting if
    ''' the load fails.
    ''' </summary>
    Private Function 连接数据库_读入数据表集_生成原始数据集合() As Boolean

        Try
            ' The connection is closed first because the connection string cannot be changed while
            ' the connection is open.
            If (PubOleDbConn.State = ConnectionState.Open) Then PubOleDbConn.Close()
            PubOleDbConn.ConnectionString = "provider=Microsoft.ACE.OLEDB.12.0;data source=" + PubDatabase带路径的理正数据库文件名 _
            + String.Format(";Jet OLEDB:Database Password={0};persist security info=false", PubPSW理正数据库密码)

            ' When the load fails, neither the record file nor the collections are touched.
            If Not 连接数据库_读入数据表集_生成原始数据集合_将数据库所有表读入dataset() Then Return False


            '说明： 当第二次打开数据库时，有数据更新，但软件在加载数据库表时，没有将更新的表集加入，故数据不完整。问题的解决方法是：
            '在第一次读入数据库表时，增加一个记录更新内容的功能，每次调用数据库加入时，先查阅记录更改文件，如果已经加入有效数据，就不再加入，没有更新，就加入。

            Try
                Dim List文件内容 As New List(Of String)
                Dim strSaveTo As String = String.Format("{0}\{1}.txt", PubSaveFolder当前工程保存文件夹, "数据库读写记录")
                ' Only the flag on the second line changes. For example, "prog<tab>False" becomes
                ' "prog<tab>True". A file with fewer than two lines throws, and the error is
                ' swallowed.
                If System.IO.File.Exists(strSaveTo) Then
                    List文件内容 = File.ReadAllLines(strSaveTo).ToList
                    List文件内容(1) = String.Format("{0}{1}True", Split(List文件内容(1), vbTab)(0), vbTab)
                    File.WriteAllLines(strSaveTo, List文件内容.ToArray)
                End If

            Catch ex As Exception

            End Try

            DataSet转换数据集到原始数据集合()
            Return True
        Catch ex As Exception
            MsgBox("打开数据库过程出错" + Err.Description)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Converts the loaded tables into the collections in a fixed order, shown in its own progress
    ''' window of 11 steps. The order matters: the samples are matched against layers, so layers
    ''' must be loaded before samples. The direct-shear and consolidation converters are not called
    ''' here.
    ''' </summary>
    Private Sub DataSet转换数据集到原始数据集合()

        Dim frm进度面板 As frmProgressbar
        frm进度面板 = New JalraNor.frmProgressbar
        frm进度面板.设置进度最小最大值初始值并显示进度窗口("", 1, 11, 1)
        frm进度面板.显示进度i("", 1)
        DataSet转换数据到钻孔集合()
        frm进度面板.显示进度i("", 2)
        DataSet转换数据到地层数据集合并计算土层厚度层底标高等()
        ' 地层要用钻孔标高，钻孔的勘探深度要用地层厚度，故地层读入后再读一次钻孔
        DataSet转换数据到钻孔集合()
        frm进度面板.显示进度i("", 3)
        DataSet转换数据到水位集合()
        frm进度面板.显示进度i("", 4)
        DataSet转换数据到标贯集合()
        frm进度面板.显示进度i("", 5)
        DataSet转换数据到波速集合()
        frm进度面板.显示进度i("", 6)
        DataSet转换数据到采取率RQD集合()
        frm进度面板.显示进度i("", 7)
        DataSet转换数据到动探集合()
        frm进度面板.显示进度i("", 8)
        ' When the flag is off, the cone-penetration collection is left as it was and is not
        ' rebuilt.
        If Pub是否形成静探集合 = True Then
            DataSet转换数据到静探集合()
        End If
        frm进度面板.显示进度i("", 9)
        DataSet转换数据到取样集合()
        ' Rock samples are converted only when the 9x format was detected, because only then does
        ' t_yanshi exist in the dataset.
        If _Pub理正数据库格式 = JalraNor.TorneRex.理正数据库版本.理正9x Then
            frm进度面板.显示进度i("", 10)
            DataSet转换数据到岩石取样集合()
        End If
        frm进度面板.显示进度i("", 11)
        ' Section lines come last and use only the p_pouxian table read with its four columns.
        DataSet转换数据到剖线集合()
        frm进度面板.终止显示()
    End Sub

End Class
