' Declares nested structures and parameterless delegate types inside the database manager partial
' class, plus a holder class whose property exposes a list of parameter-selection settings.
Imports System.Data.OleDb
Imports System.Windows.Forms
Partial Public Class cls数据库管理器
    Public Structure StruPx
        Public pxbh As String
        Public zks As Integer
    End Structure
    Public Structure struZKBH_TCBH_描述
        ''' <summary>
        ''' 钻孔编号
        ''' </summary>
        Dim zkbh As String
        ''' <summary>
        ''' 图层编号
        ''' </summary>
        Dim tcbh As String
        Dim 描述 As String
    End Structure
    ''' <summary>
    ''' 钻孔表中是否发生了数据更新
    ''' </summary>
    ''' <remarks></remarks>
    Public Delegate Sub 钻孔表发生了变化EventHandler()
    ''' <summary>
    ''' 各种数据分析在完成后，都需要更新一下钻孔表，触发这个事件
    ''' </summary>
    ''' <remarks></remarks>
    Public Delegate Sub 刚刚进行了数据分析EventHandler()
End Class
''' <summary>
''' 综合表中，岩土工程参数选取设置
''' </summary>
''' <remarks></remarks>
Public Class cls综合表设置
    Private Pub综合表参数选取设置集合 As List(Of 综合表岩土参数选取设置.综合表岩土参数选取设置)

    Public Sub New()
        ' Creating the list here means the getter returns an empty list rather than Nothing,
        ' unless a caller later assigns Nothing through the setter.
        Pub综合表参数选取设置集合 = New List(Of 综合表岩土参数选取设置.综合表岩土参数选取设置)
    End Sub

    Public Property 综合表参数选取设置集合 As List(Of 综合表岩土参数选取设置.综合表岩土参数选取设置)
        Get
            Return Pub综合表参数选取设置集合
        End Get
        Set(value As List(Of 综合表岩土参数选取设置.综合表岩土参数选取设置))
            ' The caller's list reference is stored as-is, so later changes the caller makes to
            ' that list show through this property.
            Pub综合表参数选取设置集合 = value
        End Set
    End Property
End Class
