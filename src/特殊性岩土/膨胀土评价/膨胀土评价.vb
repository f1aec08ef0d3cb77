Namespace 特殊性岩土.膨胀土评价
    ''' <summary>
    ''' 膨胀土等级枚举
    ''' </summary>
    ''' <remarks>I类膨胀土属于非膨胀土，不需要进行膨胀土评价，
    '''          本枚举中不包含该类膨胀土，
    '''          非膨胀土按无处理
    ''' </remarks>
    Public Enum enum膨胀土胀缩等级
        无
        Ⅰ级
        Ⅱ级
        Ⅲ级
    End Enum
    ''' <summary>
    '''  膨胀土膨胀潜势
    ''' </summary>
    Public Enum enum膨胀土膨胀潜势
        无
        弱
        中
        强
    End Enum
    ''' <summary>
    ''' 膨胀土湿度系数和大气影响
    ''' </summary>
    Public Structure stru膨胀土湿度系数和大气影响深度关系
        ''' <summary>
        ''' 湿度系数
        ''' </summary>
        Dim 湿度系数 As Double
        ''' <summary>
        ''' 大气影响深度
        ''' </summary>
        Dim 大气影响深度 As Double
    End Structure

    ''' <summary>
    ''' 计算膨胀土的变形值时选择的计算模式
    ''' </summary>
    Public Enum enum膨胀土变形计算模式
        按膨胀计算
        按收缩计算
        按胀缩计算
    End Enum

    ''' <summary>
    ''' 计算膨胀土变形时的分层参数
    ''' </summary>
    Public Structure stru膨胀土变形计算分层
        ''' <summary>
        ''' Top of the layer; 下限深度 is the bottom. 取样起始深度 and 取样终止深度 are separate fields for the
        ''' sample interval. In a zero-initialized layer, every depth is 0 and 膨胀潜势 is 无, the first
        ''' member.
        ''' </summary>
        Dim 上限深度 As Double
        ''' <summary>
        ''' 膨胀土分层的下限深度
        ''' </summary>
        Dim 下限深度 As Double
        ''' <summary>
        ''' 分层膨胀率
        ''' </summary>
        Dim 膨胀率 As Double
        ''' <summary>
        ''' 自由膨胀率
        ''' </summary>
        Dim 自由膨胀率 As Double
        ''' <summary>
        ''' 膨胀潜势,强、中、弱
        ''' </summary>
        Dim 膨胀潜势 As enum膨胀土膨胀潜势
        ''' <summary>
        ''' 膨胀土得收缩系数   
        ''' </summary>
        Dim 收缩系数 As Double
        ''' <summary>
        ''' 膨胀土分层的地层编号
        ''' </summary>
        Dim 土层名称 As String
        ''' <summary>
        ''' 膨胀土分层的取样上深度
        ''' </summary>
        Dim 取样起始深度 As Double
        ''' <summary>
        ''' 膨胀土分层的取样下深度
        ''' </summary>
        Dim 取样终止深度 As Double
        ''' <summary>
        ''' 观测年降水量，蒸发量之差l上＜1.0m时，取 2.50；l上=2.5m时，取 1.50；当 l上>5.0m 时，
        ''' 取 1.00；中间值采用内插法，数值准确到 0.01。
        ''' </summary>
        Dim 含水率变化 As Double
        ''' <summary>
        ''' 膨胀土变形计算取值的 备注
        ''' </summary>
        Dim 备注 As String
    End Structure
End Namespace
