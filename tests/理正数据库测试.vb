Public Class 理正数据库测试
    <Fact>
    Public Sub 打开理正数据库得到钻孔表和地层表()
        Dim str文件夹 = 新文件夹()
        Dim str数据库 = 建立理正数据库(str文件夹, 两个钻孔)
        Using 记录 As New 消息框记录
            Dim 管理器 As New cls数据库管理器(str数据库, "", str文件夹)
            Assert.Equal({"ZK1", "ZK2"}, 管理器.本项目钻孔表DataTable.AsEnumerable.Select(Function(r) CStr(r("zkbh"))))
            Assert.Equal(5, 管理器.PubdSet本工程数据库的表集.Tables("z_g_tuceng").Rows.Count)
            Assert.Empty(记录.消息)
        End Using
    End Sub
End Class
