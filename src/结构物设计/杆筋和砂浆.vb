Namespace 结构物设计
    ''' <summary>
    ''' 杆、筋材类型
    ''' </summary>
    Public Enum 杆筋类型
        螺纹钢筋
        钢绞线
    End Enum
    ''' <summary>
    ''' 砂浆抗压强度的标准值
    ''' </summary>
    Public Enum 砂浆级别
        ''' <summary>
        ''' Member names match the grade text, so ToString gives "M25" and so on. Values are
        ''' implicit 0 to 2, so the default is M25.
        ''' </summary>
        M25
        M30
        M35
    End Enum
    ''' <summary>
    ''' 锚杆（索）砂浆锚固体或混凝土锚固体，钢筋或钢绞线与砂浆或混凝土之间的粘结强度标准值
    ''' </summary>
    Public Structure 钢筋和砂浆粘结强度
        ''' <summary>
        ''' 杆筋类型：螺纹钢筋，钢绞线
        ''' </summary>
        Dim 杆筋类型 As 结构物设计.杆筋类型
        ''' <summary>
        ''' 砂浆级别，M25,M30,M35
        ''' </summary>
        Dim 砂浆级别 As 结构物设计.砂浆级别
        ''' <summary>
        ''' 杆筋与砂浆之间的粘结强度标准值
        ''' </summary>
        Dim 粘结强度 As Double
    End Structure

    ''' <summary>
    ''' 钢筋设计强度
    ''' </summary>
    Public Structure 钢筋设计强度
        ''' <summary>
        ''' 钢筋牌号设计值
        ''' </summary>
        Dim 钢筋牌号 As String
        ''' <summary>
        ''' 抗拉强度设计值
        ''' </summary>
        Dim 抗拉强度设计值 As Double

        ''' <summary>
        ''' 抗压强度设计值
        ''' </summary>
        Dim 抗压强度设计值 As Double
    End Structure
End Namespace
