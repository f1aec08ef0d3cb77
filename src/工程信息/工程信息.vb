Namespace 工程信息
    ''' <summary>
    ''' 适用于录入或者表示整个工程的工程信息
    ''' modify 2021-9-27 增加省名称、市名称、区县名称、村镇街道名称
    ''' </summary>
    <Serializable()> Public Structure 工程信息
        ''' <summary>
        ''' 工程名称
        ''' </summary>
        Dim 工程名称 As String
        ''' <summary>
        ''' 建设单位
        ''' </summary>
        Dim 建设单位 As String
        ''' <summary>
        ''' 设计单位
        ''' </summary>
        Dim 设计单位 As String
        ''' <summary>
        ''' 勘察单位
        ''' </summary>
        Dim 勘察单位 As String
        ''' <summary>
        ''' 测试单位
        ''' </summary>
        Dim 测试单位 As String
        ''' <summary>
        ''' 设计阶段
        ''' </summary>
        Dim 设计阶段 As String
        ''' <summary>
        ''' 设计人
        ''' </summary>
        Dim 设计人 As String
        ''' <summary>
        ''' 测试人
        ''' </summary>
        Dim 测试人 As String
        ''' <summary>
        ''' 制图
        ''' </summary>
        Dim 制图 As String
        ''' <summary>
        ''' 审核
        ''' </summary>
        Dim 审核 As String
        ''' <summary>
        ''' 审定
        ''' </summary>
        Dim 审定 As String
        ''' <summary>
        ''' 项目负责人
        ''' </summary>
        Dim 项目负责人 As String
        ''' <summary>
        ''' 工程地址，一个工程中各个钻孔可能位于不同的行政区划，
        ''' 最大的行政区划完全包含所有的钻孔
        ''' </summary>
        Dim 工程地址 As String
        ''' <summary>
        ''' 工程编号，在数据库中，工程编号与工程是一对一的关系，因此工程编号是唯一的，不可以更改
        ''' </summary>
        Dim 工程编号 As String
    End Structure

    ''' <summary>
    ''' This structure is separate from the 工程地址 field of 工程信息, which is a single String. This
    ''' structure splits the address into province, city, county, town or street, and detail. The
    ''' field is not of this type, so moving an address between the two means joining or splitting
    ''' the text by hand.
    ''' </summary>
    <Serializable> Public Structure 工程地址
        ''' <summary>
        ''' 省名称
        ''' </summary>
        Dim 省 As String
        ''' <summary>
        ''' 市名称
        ''' </summary>
        Dim 市 As String
        ''' <summary>
        ''' 区县名称
        ''' </summary>
        Dim 区县 As String
        ''' <summary>
        ''' 村镇街道名称
        ''' </summary>
        Dim 村镇街道 As String
        ''' <summary>
        ''' 详细地址
        ''' </summary>
        Dim 详细地址 As String
    End Structure

    ''' <summary>
    ''' 设计阶段枚举
    ''' </summary>
    ''' <remarks> mod 2023-12-13 增加初步勘察</remarks>
    Public Enum 设计阶段
        可行性研究
        初步设计
        初步勘察
        施工图设计
        详细勘察
    End Enum

End Namespace
