' Enums for lab test handling: parameter direction and layout, sample kind and test kind.
' Direction, layout and test kind start at 1.
Namespace 室内试验

    ''' <summary>
    ''' Friend, so usable only inside this assembly; values run from up = 1 through right = 4.
    ''' </summary>
    Friend Enum EnumParaDirection
        up = 1
        down
        left
        right
    End Enum

    Public Enum EnumParaArrayMode
        Horizontal = 1  '水平方向
        Vertical    '垂直方式
    End Enum

    ''' <summary>
    ''' 取样类型
    ''' </summary>
    Public Enum 取样类型
        原状土样 = 0
        扰动土样
        岩样
        水样
    End Enum

#Region "室内试验类型,用于进行试验资料查询"
    ''' <summary>
    ''' 室内试验类型,用于进行试验资料查询
    ''' </summary>
    Public Enum 室内实验类型
        土常规 = 1
        颗粒分析
        土压缩
        土剪切
        岩石抗压
        岩石剪切
        岩石结构面剪切
        土膨胀
        水化学分析
        土化学分析
    End Enum
#End Region


End Namespace
