' Writes each borehole's dynamic penetration records to its own text file in PubSaveFolder华宁工程文件夹,
' with the extension taken from Pub华宁文件名后缀. The all-holes routine gathers and sorts one hole's
' records at a time and passes them to the single-hole writer, which trims them, adjusts them and
' writes them out. A borehole-table row change raises 钻孔表发生了变化 only in manual-edit state.
Imports JalraNor.数据处理和排序函数.数据处理函数
Imports JalraNor.基本数据
Imports JalraNor.基本数据.数据处理函数
Imports JalraNor.数组和集合数据处理函数
Imports JalraNor.文本处理函数
Imports JalraNor.原位测试数据


Partial Public Class cls数据库管理器

#Region "数据成员"

    ''' <summary>
    ''' While False, borehole-table row changes raise no event.
    ''' </summary>
    Private Pub手动编辑状态 As Boolean

    Private Pub华宁文件名后缀 As String

    Private PubSaveFolder华宁工程文件夹 As String


    Public Event 钻孔表发生了变化 As 钻孔表发生了变化EventHandler
#End Region

#Region "私有方法"

#Region "新方法"

    ''' <summary>
    ''' 将所有的动探导出到华宁的动探文件中
    ''' </summary>
    Private Sub 将所有动探写入华宁动探文件()
        For Each zkb As 钻孔编号高程数据结构 In PubList本工程钻孔表集合
            ' FindAll returns a new list, so the writer's trimming never shrinks the shared raw
            ' collection.
            Dim lstDtOneZk As List(Of 动探数据结构) = PubList本工程动探原始数据集合.FindAll(Function(s) s.zkbh = zkb.ZKBH)
            ' A hole without records produces no file.
            If lstDtOneZk.Count > 0 Then
                lstDtOneZk.Sort(AddressOf FuncSort动探集合按钻孔编号和动探深度排序函数)
                将一个孔动探写入华宁动探文件(lstDtOneZk)
            End If
        Next
    End Sub

    ''' <summary>
    ''' 将一个孔动探的数据存入华宁动探文件
    ''' </summary>
    ''' <param name="lstDt"></param>
    Private Sub 将一个孔动探写入华宁动探文件(lstDt As List(Of 动探数据结构))
        ' This is the caller's list object, not a copy, so the removals below shrink it too.
        Dim tmplstDt As List(Of 动探数据结构) = lstDt
        '清除数据最后的0
        For i As Integer = tmplstDt.Count - 1 To 0 Step -1
            ' Only the trailing run of zero counts is dropped: [5,0,7,0,0] becomes [5,0,7], and
            ' the inner zero stays.
            If tmplstDt(i).dtjs = 0.0 Then
                tmplstDt.RemoveAt(i)
            Else
                Exit For
            End If
        Next
        ' If every count is zero, no file is written.
        If tmplstDt.Count = 0 Then Exit Sub


        '动探击数为0,贯入为0
        Dim tmpArrayDt As 动探数据结构() = tmplstDt.ToArray
        For index As Integer = 0 To tmpArrayDt.Length - 1
            ' A zero-count row keeps its line, but its dtgc is written as 0, so [5,0,7] gives
            ' lines ending ",5", then "0,0", then ",7".
            If tmpArrayDt(index).dtjs = 0.0 Then
                tmpArrayDt(index).dtgc = 0.0
            End If
        Next
        tmplstDt = tmpArrayDt.ToList


        '写入文件
        '动探文本内容
        Dim lstDz As List(Of String) = (From ss As 动探数据结构 In tmplstDt
                                        Select $"{ss.dtgc},{ss.dtjs}").ToList

        '最后一行
        lstDz.Add("END,END")


        ' The heavy type is read from the last record and the super-heavy type from the first. Any
        ' other type writes nothing. Heavy records go to N63 plus the hole number, and super-heavy
        ' records to N120 plus the hole number.
        If tmplstDt.Last.动探类型 = 原位测试数据.动探类型.重型动力触探 Then
            '重型动力触探
            '如果动探文件存储,则删除,否则会附加在文件的后面
            If IO.File.Exists($"{PubSaveFolder华宁工程文件夹}\N63{tmplstDt.First.zkbh}.{Pub华宁文件名后缀}") Then
                IO.File.Delete($"{PubSaveFolder华宁工程文件夹}\N63{tmplstDt.First.zkbh}.{Pub华宁文件名后缀}")
            End If
            IO.File.WriteAllLines($"{PubSaveFolder华宁工程文件夹}\N63{tmplstDt.First.zkbh}.{Pub华宁文件名后缀}", lstDz.ToArray)
        ElseIf tmplstDt.First.动探类型 = 原位测试数据.动探类型.超重型动力触探 Then
            '超重型动力触探
            '如果动探文件存储,则删除,否则会附加在文件的后面
            If IO.File.Exists($"{PubSaveFolder华宁工程文件夹}\N120{tmplstDt.First.zkbh}.{Pub华宁文件名后缀}") Then
                IO.File.Delete($"{PubSaveFolder华宁工程文件夹}\N120{tmplstDt.First.zkbh}.{Pub华宁文件名后缀}")
            End If
            IO.File.WriteAllLines($"{PubSaveFolder华宁工程文件夹}\N120{tmplstDt.First.zkbh}.{Pub华宁文件名后缀}", lstDz.ToArray)
        End If


    End Sub
#End Region

#Region "事件声明"
    Private Sub 本项目钻孔表DataTable_RowChanged(sender As Object, e As DataRowChangeEventArgs) Handles 本项目钻孔表DataTable.RowChanged
        If Pub手动编辑状态 = True Then
            RaiseEvent 钻孔表发生了变化()
        End If



    End Sub
#End Region

#End Region

End Class
